Namespace NnsTextBox
    ''' <summary>
    ''' A text box that checks its own value by mode when it is left.
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum USE_MODE
            TYPE_Num
            TYPE_Date
            TYPE_Time
            TYPE_StringFull
        End Enum

        Public Enum CHAR_MODE
            ALPHABET_NUMERIC_SIGN
        End Enum

        Public Shared NnsErrValueSh As Boolean

        Public Property NnsMode As USE_MODE
        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsMinValue As Decimal
        Public Property NnsMaxValue As Decimal
        Public Property NnsMaxByte As Integer
        Public Property NnsDecimal As Integer
        Public Property NnsFormat As String = ""
        Public Property NnsDefault As String = ""
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsErrValue As Boolean
    End Class
End Namespace
