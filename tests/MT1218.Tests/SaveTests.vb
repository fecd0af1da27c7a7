''' <summary>
''' The store and number checks, and the saves of 新規, 変更 and 削除 through F12, read back from the database.
''' </summary>
Public Class SaveTests
    Inherits TestBase

    ''' <summary>
    ''' Save results appear on the footer panel, not in a message box, so they never reach Messages.
    ''' </summary>
    Private Function Message() As String
        Return CType(Ctl("CntFP"), cntFkeyPanel.cntFkeyPanel).mcntFPstrMsg
    End Function

    ''' <summary>
    ''' Fills every header field of a store-1 mix, leaving quantity and amount 2 and 3 empty.
    ''' </summary>
    Private Sub TypeNew(ByVal strCd As String)
        Type("txtTENPO", "1")
        Type("txtCD", strCd)
        Type("txtﾐｯｸｽﾏｯﾁ名", "菓子よりどり")
        Type("txt適用日付", "20261216")
        Type("txt適用時間", "0930")
        Type("txt適用戻日", "20261231")
        Type("txt適用戻時間", "2100")
        Type("txt数量１", "3")
        Type("txt金額１", "1500")
    End Sub

    <Fact>
    Public Sub TheStoreAndTheNumberAreChecked()
        StartForm()
        UI(Sub()
               ' Store 9 is not in the sample data.
               Type("txtTENPO", "9")
               Assert.Equal("店舗未登録", CType(Ctl("lbl店舗名称"), Label).Text)
               ' The number insists on being typed once a store is there: F3 starts again.
               Key(Keys.F3)
               Type("txtTENPO", "1")
               Assert.Equal("本店", CType(Ctl("lbl店舗名称"), Label).Text)
               ' With number 1 already stored, typing it here empties the box and shows the first
               ' expected message. Under F7, the unknown number 9 gives the label text and the
               ' second message.
               Key(Keys.F6)
               Type("txtCD", "1")
               Assert.Equal("", CType(Ctl("txtCD"), TextBox).Text)
               Key(Keys.F7)
               Type("txtCD", "9")
               Assert.Equal("9 は未登録です。", CType(Ctl("lblミックスマッチコメント"), Label).Text)
           End Sub)
        Assert.Equal({"すでにミックスマッチ番号登録済みです。", "ミックスマッチ番号は未登録です。"}, Messages)
    End Sub

    <Fact>
    Public Sub ANewMixIsSavedWithItsProductsSendRowsAndLogLine()
        StartForm()
        UI(Sub()
               TypeNew("5")
               Assert.Equal(gstr新規処理, CType(Ctl("lbl処理区分"), Label).Text)
               ' Entering a JAN in row 0 links that product to the new mix.
               Grid()(0, "JAN").Text = "4901234567818"
               Key(Keys.F12)
               Assert.Equal("ミックスマッチコード : 5 を新規登録しました。", Message())
               Assert.Equal("", CType(Ctl("txtCD"), TextBox).Text)
           End Sub)
        Dim row As DataRow = clsCommDB.fncSQL_Table("SELECT * FROM m_mixmt WHERE kaisya = 1 AND tenpo = 1 AND cd = 5").Rows(0)
        ' Times are stored as integers. 0930 becomes 93000, losing its leading zero, and the end
        ' time 2100 becomes 210059, the last second of that minute.
        Assert.Equal({"菓子よりどり", "20261216", "93000", "20261231", "210059", "3", "1500", "1", "MT1218"},
                     {row("nm"), row("strdate"), row("strtime"), row("enddate"), row("endtime"), row("kosu1"), row("kin1"), row("tanto"), row("pgmid")}.Select(Function(o) CStr(o)))
        Assert.Equal(5, CInt(DBValue("SELECT mix FROM m_syohn WHERE tenpo = 1 AND cd = 4901234567818")))
        ' Send rows come in seq order: the mix row first, then one row per linked product. New and
        ' changed rows carry kbn 1; deletes carry kbn 2.
        Assert.Equal("MIXMT 1 5,SYOHN 1 4901234567818", DBValue("SELECT string_agg(file || ' ' || kbn || ' ' || cd, ',' ORDER BY seq) FROM t_send"))
        ' The log pads the number to three digits and the operator to five, so 5 becomes 005 and 1
        ' becomes 00001.
        Assert.Contains("ﾐｯｸｽﾏｯﾁコード:005,商品件数:1,担当者:00001 をミックスマッチマスターに新規登録しました。",
                        IO.File.ReadAllText(IO.Path.Combine(gstrAPL_PATH, "LOG", "MT1218.log")))
    End Sub

    <Fact>
    Public Sub AChangeSavesTheEnabledFieldsAndRelinksTheProducts()
        StartForm()
        UI(Sub()
               Type("txtTENPO", "1")
               Type("txtCD", "1")
               Assert.Equal(gstr変更処理, CType(Ctl("lbl処理区分"), Label).Text)
               ' The sample mix's two linked products fill rows 0 and 1.
               Assert.Equal({"4901234567801", "4901234567894"}, {Grid()(0, "JAN").Text, Grid()(1, "JAN").Text})
               Type("txtﾐｯｸｽﾏｯﾁ名", "お茶まとめ")
               ' A hidden field keeps its stored value.
               Form.mbln有効(8) = False
               Type("txt適用戻時間", "2200")
               ' The first product's box ticked with Space, as the keyboard gives it to the sheet; F12 follows at once.
               Dim g As MultiRowSheet = Grid()
               g.Focus()
               g.CurrentCell = g.Rows(0).Cells("DELCHK")
               ' Sends key-down, then key-up, for Space through the sheet's protected WndProc via
               ' reflection. The sheet then handles it as real keyboard input, not as a set cell
               ' value.
               For Each intMsg As Integer In {&H100, &H101}
                   Dim msg As Windows.Forms.Message = Windows.Forms.Message.Create(g.Handle, intMsg, New IntPtr(CInt(Keys.Space)), IntPtr.Zero)
                   GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {msg})
               Next
               Key(Keys.F12)
               Assert.Equal("ミックスマッチコード : 1 を変更登録しました。", Message())
           End Sub)
        ' The name changed, but endtime stays 210059; the typed 2200 would have given 220059.
        Assert.Equal("お茶まとめ 210059", DBValue("SELECT nm || ' ' || endtime FROM m_mixmt WHERE tenpo = 1 AND cd = 1"))
        ' The ticked first product is unlinked, leaving only the second.
        Assert.Equal("4901234567894", CStr(DBValue("SELECT string_agg(cd::text, ',') FROM m_syohn WHERE tenpo = 1 AND mix = 1")))
        Assert.Equal(1L, DBValue("SELECT count(*) FROM t_send WHERE file = 'MIXMT' AND kbn = 1 AND cd = 1"))
    End Sub

    <Fact>
    Public Sub ADeleteRemovesTheMixAndUnlinksItsProducts()
        StartForm()
        UI(Sub()
               Key(Keys.F8)
               Type("txtTENPO", "1")
               Type("txtCD", "1")
               ' Opened in delete mode, row 1 already shows its box ticked.
               Assert.Equal("Checked", Grid()(1, "DELCHK").Text)
               Key(Keys.F12)
               Assert.Equal("ミックスマッチコード : 1 を削除しました。", Message())
           End Sub)
        Assert.Equal(0L, DBValue("SELECT count(*) FROM m_mixmt WHERE tenpo = 1 AND cd = 1"))
        ' Deleting the mix also clears the mix link of every product that had it.
        Assert.Equal(0L, DBValue("SELECT count(*) FROM m_syohn WHERE mix = 1"))
        Assert.Equal(1L, DBValue("SELECT count(*) FROM t_send WHERE file = 'MIXMT' AND kbn = 2 AND cd = 1"))
    End Sub

    <Fact>
    Public Sub ASaveThatFailsIsUndoneAndTheNextSaveWorks()
        StartForm()
        UI(Sub()
               TypeNew("5")
               ' Another terminal registers the same number meanwhile.
               clsCommDB.fncSQL_Exec("INSERT INTO m_mixmt (kaisya, tenpo, cd, nm) VALUES (1, 1, 5, '他端末')", Nothing)
               ' This save fails on the duplicate number.
               Key(Keys.F12)
               ' A step that raises: an empty quantity.
               TypeNew("7")
               Type("txt数量１", "")
               Key(Keys.F12)
               TypeNew("6")
               Key(Keys.F12)
               Assert.Equal("ミックスマッチコード : 6 を新規登録しました。", Message())
           End Sub)
        ' The duplicate error is the second message box. Only its first line, up to the carriage
        ' return, is compared.
        Assert.Equal("すでに登録されています。", Messages(1).Split(CChar(vbCr))(0))
        ' Neither failed save left send rows, so each was rolled back whole.
        Assert.Equal(0L, DBValue("SELECT count(*) FROM t_send WHERE cd IN (5, 7)"))
        ' Message 4 is the failure for number 7. Its wording names registration or deletion even
        ' for a new save.
        Assert.Equal("ミックスマッチコード : 7 の登録(削除)に失敗しました。", Messages(4))
    End Sub

    <Fact>
    Public Sub ABrokenDefinitionFileShowsMessage90()
        ' A separate folder holds a definition file with only the store entry. Setup points
        ' gstrAPL_PATH there before the screen is created, so the real INI folder is untouched.
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MT1218_broken")
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        IO.File.WriteAllText(IO.Path.Combine(strDir, "INI", "MT1218ミックスマッチマスタメンテ.xml"), "<XmlData><Xml店舗コード>店舗</Xml店舗コード></XmlData>")
        StartForm(Sub() gstrAPL_PATH = strDir)
        Assert.Equal({"画面定義ファイルの指定に誤りがあります。"}, Messages)
    End Sub

End Class
