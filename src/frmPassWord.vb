''' <summary>
''' Asks for the operator's numeric password.
''' </summary>
Public Class frmPassWord
    Inherits Form

    ''' <summary>What was typed; 0 when cancelled.</summary>
    Public mintPassWord As Integer
End Class
