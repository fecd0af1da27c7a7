Namespace cntHaedPanel
    ''' <summary>
    ''' The header panel at the top of the screen.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(9) As String

        Public Sub mcntHP_Init()
            Throw New NotImplementedException()
        End Sub

        Public Sub mcntHP_Disp()
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
