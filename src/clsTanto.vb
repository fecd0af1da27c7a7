''' <summary>
''' The operator master.
''' </summary>
Public Class clsTanto

    Public mintKAISYA As Integer
    Public mlngCD As Long
    Public mstrTANTO_Name As String
    Public mintLevel As Integer
    ''' <summary>0 = the operator has no password.</summary>
    Public mintPassWord As Integer

    ''' <summary>
    ''' Looks up operator (mintKAISYA, mlngCD). True with name, level and password.
    ''' </summary>
    Public Function fncTANTO_Check() As Boolean
        Dim tbl As DataTable = clsCommDB.fncSQL_Table("SELECT nm, level, password FROM m_tanto WHERE kaisya = @kaisya AND cd = @cd", "kaisya", mintKAISYA, "cd", mlngCD)
        mstrTANTO_Name = ""
        mintLevel = 0
        mintPassWord = 0
        If tbl.Rows.Count = 0 Then
            Return False
        End If
        mstrTANTO_Name = CStr(tbl.Rows(0)("nm"))
        mintLevel = CInt(tbl.Rows(0)("level"))
        mintPassWord = CInt(tbl.Rows(0)("password"))
        Return True
    End Function

End Class
