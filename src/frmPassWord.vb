''' <summary>
''' Asks for the operator's numeric password.
''' </summary>
Public Class frmPassWord
    Inherits frmModal

    ''' <summary>What was typed; 0 when cancelled.</summary>
    Public mintPassWord As Integer

    Private WithEvents txtPassWord As New TextBox
    Private WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New()
        Dim lbl As New Label

        Text = "パスワード入力"
        Font = New Font("ＭＳ ゴシック", 11.25!)
        ClientSize = New Size(300, 110)

        lbl.Text = "パスワード"
        lbl.SetBounds(15, 22, 100, 20)
        txtPassWord.SetBounds(120, 18, 160, 24)
        txtPassWord.PasswordChar = "*"c
        ' Nine digits at most keep the number within Integer: 999999999 is below 2147483647, so
        ' CInt in btnOK_Click cannot overflow on typed input.
        txtPassWord.MaxLength = 9
        btnOK.Text = "OK"
        btnOK.SetBounds(90, 65, 90, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(190, 65, 90, 30)
        btnCancel.DialogResult = DialogResult.Cancel

        Controls.AddRange(New Control() {lbl, txtPassWord, btnOK, btnCancel})
        ' Enter anywhere in the dialog runs btnOK_Click, and Esc closes it with Cancel, leaving
        ' mintPassWord at the 0 set on opening.
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Every opening starts empty, with 0 as the answer until OK.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            mintPassWord = 0
            txtPassWord.Text = ""
            ActiveControl = txtPassWord
        End If
    End Sub

    ''' <summary>
    ''' Only digits can be typed.
    ''' </summary>
    Private Sub txtPassWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPassWord.KeyPress
        ' Char.IsControl lets Backspace and the other control keys through, so typed digits can
        ' still be corrected.
        If (e.KeyChar < "0"c OrElse e.KeyChar > "9"c) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Val of an empty box gives 0, so OK with nothing typed answers the same as a cancel;
        ' leading zeros drop, as "0042" gives 42.
        mintPassWord = CInt(Val(txtPassWord.Text))
        DialogResult = DialogResult.OK
    End Sub

End Class
