''' <summary>
''' The mix-match master: one bundle price of a store.
''' </summary>
Public Class clsMixmt

    Public Structure MIXMT
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mintCD As Integer
        Dim mstrNM As String
        Dim mintSTRDATE As Integer   'yyyymmdd
        Dim mintSTRTIME As Integer   'hhmmss
        Dim mintENDDATE As Integer
        Dim mintENDTIME As Integer
        Dim mintKOSU1 As Integer
        Dim mintKIN1 As Integer
        Dim mintKOSU2 As Integer
        Dim mintKIN2 As Integer
        Dim mintKOSU3 As Integer
        Dim mintKIN3 As Integer
        Dim mintTNMTNO As Integer
        Dim mstrPGMID As String
    End Structure

    Public mudtMIXMT() As MIXMT
    Public mintKAISYA As Integer
    Public mintTENPO As Integer
    Public mintCD As Integer
    Public mlngTANTO As Long
    ''' <summary>
    ''' The screen's enabled fields, by field number; an update writes only these.
    ''' </summary>
    Public mbln有効(50) As Boolean
    Public mtrnOracle As NpgsqlTransaction

    ''' <summary>
    ''' Columns of the fields 4 to 14, by field number.
    ''' </summary>
    Private Shared ReadOnly mstrColumn() As String = {"", "", "", "", "nm", "strdate", "strtime", "enddate", "endtime", "kosu1", "kin1", "kosu2", "kin2", "kosu3", "kin3"}

    Private Const mstrKEY As String = " WHERE kaisya = @kaisya AND tenpo = @tenpo AND cd = @cd"

    ''' <summary>
    ''' Reads the record whose key is in mudtMIXMT(0). True when found.
    ''' </summary>
    Public Function fncミックスマッチ_get() As Boolean
        Dim tbl As DataTable
        With mudtMIXMT(0)
            tbl = clsCommDB.fncSQL_Table("SELECT * FROM m_mixmt" & mstrKEY, "kaisya", .mintKAISYA, "tenpo", .mintTENPO, "cd", .mintCD)
            If tbl.Rows.Count = 0 Then
                Return False
            End If
            Dim row As DataRow = tbl.Rows(0)
            .mstrNM = CStr(row("nm"))
            .mintSTRDATE = CInt(row("strdate"))
            .mintSTRTIME = CInt(row("strtime"))
            .mintENDDATE = CInt(row("enddate"))
            .mintENDTIME = CInt(row("endtime"))
            .mintKOSU1 = CInt(row("kosu1"))
            .mintKIN1 = CInt(row("kin1"))
            .mintKOSU2 = CInt(row("kosu2"))
            .mintKIN2 = CInt(row("kin2"))
            .mintKOSU3 = CInt(row("kosu3"))
            .mintKIN3 = CInt(row("kin3"))
            .mintTNMTNO = CInt(row("tnmtno"))
            .mstrPGMID = CStr(row("pgmid"))
        End With
        Return True
    End Function

    ''' <summary>
    ''' Leaves one cleared record.
    ''' </summary>
    Public Sub subミックスマッチ_Clear_All()
        ReDim mudtMIXMT(0)
        mudtMIXMT(0).mstrNM = ""
        mudtMIXMT(0).mstrPGMID = ""
    End Sub

    Public Sub sub新規_SQL(ByRef strSQL As String)
        strSQL = "INSERT INTO m_mixmt (kaisya, tenpo, cd, nm, strdate, strtime, enddate, endtime, kosu1, kin1, kosu2, kin2, kosu3, kin3, tnmtno, pgmid, tanto, upddt)" &
            " VALUES (@kaisya, @tenpo, @cd, @nm, @strdate, @strtime, @enddate, @endtime, @kosu1, @kin1, @kosu2, @kin2, @kosu3, @kin3, @tnmtno, @pgmid, @tanto, now())"
    End Sub

    ''' <summary>
    ''' The update sets only the enabled fields, so a hidden field keeps its stored value.
    ''' </summary>
    Public Sub sub変更_SQL(ByRef strSQL As String)
        strSQL = "UPDATE m_mixmt SET "
        For intI As Integer = 4 To UBound(mstrColumn)
            If mbln有効(intI) Then
                strSQL &= mstrColumn(intI) & " = @" & mstrColumn(intI) & ", "
            End If
        Next
        strSQL &= "tnmtno = @tnmtno, pgmid = @pgmid, tanto = @tanto, upddt = now()" & mstrKEY
    End Sub

    Public Sub sub削除_SQL(ByRef strSQL As String)
        strSQL = "DELETE FROM m_mixmt" & mstrKEY
    End Sub

    ''' <summary>
    ''' Runs a statement of the builders above with the values of mudtMIXMT(0), in mtrnOracle.
    ''' </summary>
    Public Function FncSQL_write_Exec_No(ByVal strSQL As String) As Boolean
        With mudtMIXMT(0)
            Return clsCommDB.fncSQL_Exec(strSQL, mtrnOracle, "kaisya", .mintKAISYA, "tenpo", .mintTENPO, "cd", .mintCD, "nm", .mstrNM,
                "strdate", .mintSTRDATE, "strtime", .mintSTRTIME, "enddate", .mintENDDATE, "endtime", .mintENDTIME,
                "kosu1", .mintKOSU1, "kin1", .mintKIN1, "kosu2", .mintKOSU2, "kin2", .mintKIN2, "kosu3", .mintKOSU3, "kin3", .mintKIN3,
                "tnmtno", .mintTNMTNO, "pgmid", .mstrPGMID, "tanto", mlngTANTO)
        End With
    End Function

    ''' <summary>
    ''' Leaves the send row of mix (mintKAISYA, mintTENPO, mintCD): 1 register, 2 delete.
    ''' </summary>
    Public Function Fnc送信ミックス処理(ByVal intKbn As Integer) As Boolean
        Return clsCommDB.fncSend("MIXMT", intKbn, mintKAISYA, mintTENPO, mintCD, mtrnOracle)
    End Function

End Class
