''' <summary>
''' The store master.
''' </summary>
Public Class clsTenpo

    Public Structure TENPO
        Dim mintKAISYA As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
    End Structure

    Public mudtTENPO() As TENPO
    Public mintKAISYA As Integer
    Public mintCD As Integer
    Public mstrTENPO_Name As String

    ''' <summary>
    ''' Looks up store (mintKAISYA, mintCD). True with its name in mstrTENPO_Name and mudtTENPO(0).
    ''' </summary>
    Public Function fncTENPO_Check() As Boolean
        Dim tbl As DataTable = clsCommDB.fncSQL_Table("SELECT nm FROM m_tenpo WHERE kaisya = @kaisya AND cd = @cd", "kaisya", mintKAISYA, "cd", mintCD)
        ReDim mudtTENPO(0)
        mstrTENPO_Name = ""
        If tbl.Rows.Count = 0 Then
            Return False
        End If
        mstrTENPO_Name = CStr(tbl.Rows(0)("nm"))
        mudtTENPO(0).mintKAISYA = mintKAISYA
        mudtTENPO(0).mintCD = mintCD
        mudtTENPO(0).mstrNM = mstrTENPO_Name
        Return True
    End Function

End Class
