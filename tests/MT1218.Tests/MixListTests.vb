''' <summary>
''' The mix list (Home/F11 on the number, F9 出力) and the settings dialog (Shift+F5), each through the screen.
''' Store 1 gets a second mix and store 2 one of its own besides the sample mix (1, 1).
''' </summary>
Public Class MixListTests
    Inherits TestBase

    ''' <summary>
    ''' Adds two mixes to the sample data, each inserted after StartForm has reset the database.
    ''' Store 1 gets number 2, so its list holds two rows. Store 2 gets number 5, which must never
    ''' show in store 1's list or CSV.
    ''' </summary>
    Private Sub StartWithMixes()
        StartForm()
        UI(Sub() clsCommDB.fncSQL_Exec("INSERT INTO m_mixmt (kaisya, tenpo, cd, nm, strdate, strtime, enddate, endtime, kosu1, kin1, " &
            "kosu2, kin2, kosu3, kin3, tnmtno, pgmid, tanto) VALUES (1, 1, 2, '菓子セット', 20261210, 100000, 20261220, 200000, 3, 300, 0, 0, 0, 0, 1, 'MT1218', 1), " &
            "(1, 2, 5, '駅前パン', 20261201, 70000, 20261215, 90000, 2, 250, 4, 480, 6, 700, 1, 'MT1218', 1)", Nothing))
    End Sub

    ''' <summary>Answers the next dialog by selecting a row of its list and pressing its button, as a user does.</summary>
    Private Sub Pick(ByVal intRow As Integer, ByVal strButton As String, ByVal lstRows As List(Of String))
        ' Adds a handler to Answers, so the timer in TestBase hands it the next modal dialog.
        ' Every list row is recorded as first column, a dash and second column before the chosen
        ' row is selected.
        Answers.Enqueue(Sub(dlg As Form)
                            Dim lvw As ListView = dlg.Controls.OfType(Of ListView)().Single()
                            For Each itm As ListViewItem In lvw.Items
                                lstRows.Add(itm.Text & "-" & itm.SubItems(1).Text)
                            Next
                            lvw.Items(intRow).Selected = True
                            ' The click is posted instead of run at once, so the dialog handles it
                            ' from its own message loop after this handler returns, with the
                            ' selection already made.
                            dlg.BeginInvoke(Sub() dlg.Controls.OfType(Of Button)().Single(Function(b) b.Text = strButton).PerformClick())
                        End Sub)
    End Sub

    <Fact>
    Public Sub APickFromTheListOfTheEnteredStoreShowsThatMix()
        Dim lstRows As New List(Of String)
        StartWithMixes()
        Pick(1, "選択", lstRows)
        UI(Sub()
               Type("txtTENPO", "1")
               Key(Keys.Home)
               ' Only store 1's numbers 1 and 2 are listed. Row 1 is therefore number 2, which
               ' fills the screen.
               Assert.Equal({"1-1", "1-2"}, lstRows)
               ' The stored endtime 200000 shows as 20:00, and the row switches the screen to
               ' change mode.
               Assert.Equal({"1", "2", "菓子セット", "2026/12/10", "20:00", "3", "300"},
                            {Ctl("txtTENPO").Text, Ctl("txtCD").Text, Ctl("txtﾐｯｸｽﾏｯﾁ名").Text, Ctl("txt適用日付").Text,
                             Ctl("txt適用戻時間").Text, Ctl("txt数量１").Text, Ctl("txt金額１").Text})
               Assert.Equal(gstr変更処理, Ctl("lbl処理区分").Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub F9WritesEveryMixOfTheEnteredStoreToTheCsvAndTellsWhere()
        StartWithMixes()
        ' F9 also opens the list, so that dialog is answered with its output button. The row
        ' choice does not limit the export.
        Pick(0, "出力", New List(Of String))
        UI(Sub()
               Type("txtTENPO", "1")
               Key(Keys.F9)
           End Sub)
        ' The only message box names the written file. Stripping its fixed suffix leaves the path.
        Dim strFile As String = Messages.Single().Replace(" に出力しました。", "")
        Try
            Assert.StartsWith(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OUT"), strFile)
            ' The file is Shift_JIS with names quoted and rows in number order. Store 2's mix is
            ' left out; for example, sample strtime 90000 becomes 09:00.
            Assert.Equal({"店舗,番号,名称,適用日,適用時間,適用戻日,適用戻時間,数量1,金額1,数量2,金額2,数量3,金額3",
                          "1,1,""お茶よりどり"",2026/12/01,09:00,2026/12/31,21:00,2,200,3,280,0,0",
                          "1,2,""菓子セット"",2026/12/10,10:00,2026/12/20,20:00,3,300,0,0,0,0"},
                         IO.File.ReadAllLines(strFile, System.Text.Encoding.GetEncoding("Shift_JIS")))
        Finally
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub ALevelSetToZeroInTheSettingsHidesTheFieldAtTheNextStart()
        ' The definition file is kept as bytes so the Finally block restores it exactly, since the
        ' settings dialog rewrites it.
        Dim strXml As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", "MT1218ミックスマッチマスタメンテ.xml")
        Dim bytXml() As Byte = IO.File.ReadAllBytes(strXml)
        Try
            StartForm()
            Answers.Enqueue(Sub(dlg As Form)
                                dlg.Controls.OfType(Of ListView)().Single().Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Xml適用戻時間").Selected = True
                                Dim txt As TextBox = dlg.Controls.OfType(Of TextBox)().Single()
                                ' Changes the value after the field label from 5 to 0 in the
                                ' selected entry's text.
                                txt.Text = txt.Text.Replace("時間:,5,", "時間:,0,")
                                dlg.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                            End Sub)
            UI(Sub()
                   Assert.True(Ctl("txt適用戻時間").Visible)
                   Key(Keys.Shift Or Keys.F5)
                   ' The form is disposed so the next StartForm builds a new screen from the
                   ' rewritten file.
                   Form.Dispose()
               End Sub)
            StartForm()
            UI(Sub()
                   Assert.False(Ctl("txt適用戻時間").Visible)
                   ' Only the edited entry is hidden; the neighbouring start-time box stays
                   ' visible.
                   Assert.True(Ctl("txt適用時間").Visible)
               End Sub)
        Finally
            IO.File.WriteAllBytes(strXml, bytXml)
        End Try
    End Sub

End Class
