''' <summary>
''' The product master of each store, and the products' link to a mix.
''' </summary>
Public Class clsSyohn

    Public Structure SYOHN
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mlngCD As Long          'JAN
        Dim mstrNM As String
        Dim mintBUMON As Integer
        Dim mdecDKINS As Decimal
        Dim mdecUKINS As Decimal
        Dim mintMIX As Integer      '0 = in no mix
    End Structure

    Public mudtSYOHN() As SYOHN
    Public mintKaisya As Integer
    Public mintTenpo As Integer
    Public mintMix As Integer
    Public mlngCd As Long
    Public mtrnOracle As NpgsqlTransaction
    Public mDBTable As DataTable

    Public Sub sub商品_Clear_All()
        ReDim mudtSYOHN(0)
        mudtSYOHN(0).mstrNM = ""
    End Sub

    ''' <summary>
    ''' Reads the product whose key (company, store, JAN) is in mudtSYOHN(0). True when found.
    ''' </summary>
    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            Dim tbl As DataTable = clsCommDB.fncSQL_Table("SELECT nm, bumon, dkins, ukins, mix FROM m_syohn WHERE kaisya = @kaisya AND tenpo = @tenpo AND cd = @cd",
                "kaisya", .mintKAISYA, "tenpo", .mintTENPO, "cd", .mlngCD)
            If tbl.Rows.Count = 0 Then
                Return False
            End If
            Dim row As DataRow = tbl.Rows(0)
            .mstrNM = CStr(row("nm"))
            .mintBUMON = CInt(row("bumon"))
            .mdecDKINS = CDec(row("dkins"))
            .mdecUKINS = CDec(row("ukins"))
            .mintMIX = CInt(row("mix"))
        End With
        Return True
    End Function

    ''' <summary>
    ''' True when the store has products in mix mintMix.
    ''' </summary>
    Public Function fnc商品複数MIX_get() As Boolean
        Dim tbl As DataTable = clsCommDB.fncSQL_Table("SELECT count(*) FROM m_syohn WHERE kaisya = @kaisya AND tenpo = @tenpo AND mix = @mix",
            "kaisya", mintKaisya, "tenpo", mintTenpo, "mix", mintMix)
        Return CLng(tbl.Rows(0)(0)) > 0
    End Function

    ''' <summary>
    ''' The products of mix mintMix: columns 0 JAN, 1 name, 2 department, 4 UKINS and 6 DKINS.
    ''' </summary>
    Public Sub subミックス検索(ByRef strSQL As String)
        strSQL = "SELECT cd, nm, bumon, tenpo, ukins, mix, dkins FROM m_syohn" &
            " WHERE kaisya = @kaisya AND tenpo = @tenpo AND mix = @mix ORDER BY cd"
    End Sub

    Public Function fncSQL_DataTable_EXEC(ByVal strSQL As String) As Boolean
        Try
            mDBTable = clsCommDB.fncSQL_Table(strSQL, "kaisya", mintKaisya, "tenpo", mintTenpo, "mix", mintMix, "cd", mlngCd)
            Return True
        Catch ex As NpgsqlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the mix of every product of the store in mix mintMix.
    ''' </summary>
    Public Function Fncミックス削除(ByRef strSQL As String) As Boolean
        strSQL = "UPDATE m_syohn SET mix = 0 WHERE kaisya = @kaisya AND tenpo = @tenpo AND mix = @mix"
        Return True
    End Function

    ''' <summary>
    ''' Sets product mlngCd's mix to mintMix.
    ''' </summary>
    Public Function Fncミックス登録(ByRef strSQL As String) As Boolean
        strSQL = "UPDATE m_syohn SET mix = @mix WHERE kaisya = @kaisya AND tenpo = @tenpo AND cd = @cd"
        Return True
    End Function

    Public Function FncSQL_write_Exec_No(ByVal strSQL As String) As Boolean
        Return clsCommDB.fncSQL_Exec(strSQL, mtrnOracle, "kaisya", mintKaisya, "tenpo", mintTenpo, "mix", mintMix, "cd", mlngCd)
    End Function

    ''' <summary>
    ''' Leaves the send row of the product whose key is in mudtSYOHN(0): 1 register, 2 delete.
    ''' </summary>
    Public Function Fnc送信商品ファイル処理(ByVal intKbn As Integer) As Boolean
        With mudtSYOHN(0)
            Return clsCommDB.fncSend("SYOHN", intKbn, .mintKAISYA, .mintTENPO, .mlngCD, mtrnOracle)
        End With
    End Function

End Class
