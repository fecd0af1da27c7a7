' Stand-in for the commercial GrapeCity ElTabelle grid: only the members that MT1218 uses.
Namespace GrapeCity.Win.ElTabelle

    Public Enum MKeyAction
        NextColumn
        CurrentCellSave
    End Enum

    Public Enum EditType
        GotFocus
    End Enum

    Public Enum DirectionMode
        None
    End Enum

    Public Class MLeaveCellEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class MRowInsertedEventArgs
        Inherits EventArgs
    End Class

    Public Class TemplateData
    End Class

    Public Class SheetCell
        Public Property Text As String
        Public Property Value As Object
        Public Property Enabled As Boolean
        Public Property CanActivate As Boolean
    End Class

    Public Class HeaderSettings
        Public Property AllowResize As DirectionMode
        Public Property MaxMHeaders As Integer
        Public Property MaxMFooters As Integer
    End Class

    Public Class MultiRowSheet
        Inherits DataGridView

        Public Event LeaveCell(ByVal sender As Object, ByVal e As MLeaveCellEventArgs)
        Public Event MRowInserted(ByVal sender As Object, ByVal e As MRowInsertedEventArgs)

        Public ReadOnly Property ColumnHeaders As New HeaderSettings
        Public ReadOnly Property RowHeaders As New HeaderSettings
        Public ReadOnly Property RowFooters As New HeaderSettings
        Public ReadOnly Property Shortcuts As New Dictionary(Of Keys, MKeyAction())
        Public Property ExitOnArrows As Boolean
        Public Property Data As TemplateData
        Public Property KeepHighlighted As Boolean
        Public Property EditType As EditType
        Public Property HighlightEditText As Boolean
        Public Property AllowUserToAddMRows As Boolean
        Public Property MaxMRows As Integer
        Public ReadOnly Property ActiveMRowIndex As Integer
        Public ReadOnly Property ActiveCellKey As String

        Public Sub Clear()
            Throw New NotImplementedException()
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal intRow As Integer, ByVal strKey As String) As SheetCell
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Sub KeyAction(ByVal action As MKeyAction)
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
