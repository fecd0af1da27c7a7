Namespace cntFkeyPanel
    ''' <summary>
    ''' The function-key panel at the bottom of the screen.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String

        Public Event cntFkey_Down(ByVal intKey As Integer)
        Public Event cntFkey_Mouse(ByVal blnDown As Boolean, ByVal intKey As Integer)

        Public Sub mcntFP_Init()
            Throw New NotImplementedException()
        End Sub

        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Throw New NotImplementedException()
        End Sub

        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
