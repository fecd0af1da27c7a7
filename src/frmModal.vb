''' <summary>
''' The program's dialogs. As on Windows, the screen's focused box holds the focus when a dialog opens
''' and gets it back when the dialog closes: the screen's LostFocus checks, and its SelectNextControl
''' after a pick, rely on that. Mono with no window manager gives the focus to nothing after a dialog.
''' </summary>
Public Class frmModal
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
    End Sub

    Public Shadows Function ShowDialog() As DialogResult
        Dim conCaller As Control = Nothing

        For Each frm As Form In Application.OpenForms
            If frm IsNot Me AndAlso frm.ActiveControl IsNot Nothing Then
                conCaller = frm.ActiveControl
            End If
        Next
        If conCaller IsNot Nothing Then conCaller.Focus()
        ShowDialog = MyBase.ShowDialog()
        If conCaller IsNot Nothing Then conCaller.Focus()
    End Function

End Class
