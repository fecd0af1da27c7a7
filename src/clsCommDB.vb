''' <summary>
''' Messages from the message table, the program's log, and the commands that the data objects run.
''' </summary>
Public Class clsCommDB

    Public mstrMsg_1 As String

    ''' <summary>
    ''' Puts message (kind, no) into mstrMsg_1. True when found.
    ''' </summary>
    Public Function FncGET_MSG(ByVal intKind As Integer, ByVal intNo As Integer) As Boolean
        Dim tbl As DataTable = fncSQL_Table("SELECT msg FROM m_msg WHERE kind = @kind AND no = @no", "kind", intKind, "no", intNo)
        mstrMsg_1 = ""
        If tbl.Rows.Count = 0 Then
            Return False
        End If
        mstrMsg_1 = CStr(tbl.Rows(0)(0))
        Return True
    End Function

    ''' <summary>
    ''' Appends a dated line to LOG\MT1218.log in the program's folder.
    ''' </summary>
    Public Sub psbログ出力(ByVal strText As String)
        Dim strDir As String = IO.Path.Combine(gstrAPL_PATH, "LOG")
        IO.Directory.CreateDirectory(strDir)
        IO.File.AppendAllText(IO.Path.Combine(strDir, gstrPGMID & ".log"), Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & strText & vbCrLf)
    End Sub

    ''' <summary>
    ''' A command on gcnnMate in trn, with name/value pairs as its parameters.
    ''' </summary>
    Public Shared Function fncSQL_Command(ByVal strSQL As String, ByVal trn As NpgsqlTransaction, ByVal ParamArray objParam() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(strSQL, gcnnMate, trn)
        For intI As Integer = 0 To UBound(objParam) Step 2
            cmd.Parameters.AddWithValue(CStr(objParam(intI)), objParam(intI + 1))
        Next
        Return cmd
    End Function

    Public Shared Function fncSQL_Table(ByVal strSQL As String, ByVal ParamArray objParam() As Object) As DataTable
        Dim tbl As New DataTable
        Using cmd As NpgsqlCommand = fncSQL_Command(strSQL, Nothing, objParam)
            Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                tbl.Load(rdr)
            End Using
        End Using
        Return tbl
    End Function

    ''' <summary>
    ''' Runs a write in trn. False when it fails.
    ''' </summary>
    Public Shared Function fncSQL_Exec(ByVal strSQL As String, ByVal trn As NpgsqlTransaction, ByVal ParamArray objParam() As Object) As Boolean
        Try
            Using cmd As NpgsqlCommand = fncSQL_Command(strSQL, trn, objParam)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As NpgsqlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One row of the send table for the registers: file, 1 register / 2 delete, and the key.
    ''' </summary>
    Public Shared Function fncSend(ByVal strFile As String, ByVal intKbn As Integer, ByVal intKaisya As Integer, ByVal intTenpo As Integer, ByVal lngCd As Long, ByVal trn As NpgsqlTransaction) As Boolean
        Return fncSQL_Exec("INSERT INTO t_send (file, kbn, kaisya, tenpo, cd, tnmtno, pgmid) VALUES (@file, @kbn, @kaisya, @tenpo, @cd, @tnmtno, @pgmid)", trn,
            "file", strFile, "kbn", intKbn, "kaisya", intKaisya, "tenpo", intTenpo, "cd", lngCd, "tnmtno", gintIni端末, "pgmid", gstrPGMID)
    End Function

End Class
