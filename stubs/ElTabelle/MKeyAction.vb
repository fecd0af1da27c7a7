' Stands in for the commercial GrapeCity ElTabelle grid: the enums and event data that MT1218 uses.
Namespace GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' What KeyAction and Shortcuts do.
    ''' </summary>
    Public Enum MKeyAction
        NextColumn = 1
        CurrentCellSave = 2
        ''' <summary>Moves to the first cell that can be entered in the rows below (the next row's code).</summary>
        NextMRow = 11
    End Enum

    Public Enum EditType
        ''' <summary>A cell is in edit as soon as it is entered.</summary>
        GotFocus
    End Enum

    Public Enum DirectionMode
        None
    End Enum

    Public Class MLeaveCellEventArgs
        Inherits EventArgs
        ''' <summary>True keeps the current cell.</summary>
        Public Property Cancel As Boolean
    End Class

    Public Class MRowInsertedEventArgs
        Inherits EventArgs
    End Class

End Namespace
