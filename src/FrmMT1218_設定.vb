''' <summary>
''' The settings dialog: edits and saves the screen definition file.
''' </summary>
Public Class FrmMT1218_設定
    Inherits Form
End Class
