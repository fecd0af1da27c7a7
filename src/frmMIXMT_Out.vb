Namespace frmMIXMT_Out
    ''' <summary>
    ''' The mix list: inquiry (mode 0) and output to a CSV file (mode 1). Lists the company's mix
    ''' masters of the store range with the fields that mblnIn有効 enables.
    ''' </summary>
    Public Class mFrmMIXMT_OUT
        Inherits frmModal

        ''' <summary>
        ''' 0 inquiry, 1 output.
        ''' </summary>
        Public mintInMode As Integer
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        ''' <summary>
        ''' Field numbers as on the screen: 2 store, 3 number, 4 name, 5 to 8 dates and times,
        ''' 9 to 14 the three quantity and amount pairs.
        ''' </summary>
        Public mblnIn有効(50) As Boolean
        ''' <summary>
        ''' In inquiry, a pick returns the mix and closes.
        ''' </summary>
        Public mbln選択 As Boolean
        ''' <summary>
        ''' Store range. Both 0 means none was set, and 0 to 99999 is used.
        ''' </summary>
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        ''' <summary>
        ''' The store range boxes. The caller may make them read-only before ShowDialog.
        ''' </summary>
        Public txtinPnl1_F As New TextBox
        Public txtinPnl1_T As New TextBox
        Public mblnOutFlag As Boolean
        Public mlngOutTENPO As Long
        Public mlngOutCD As Long

        Private lvwMIX As New ListView
        Private btnOK As New Button
        Private mtblMIX As DataTable

        Private Shared ReadOnly mstrHead() As String = {"", "", "店舗", "番号", "名称", "適用日", "適用時間", "適用戻日", "適用戻時間", "数量1", "金額1", "数量2", "金額2", "数量3", "金額3"}
        Private Shared ReadOnly mstrColumn() As String = {"", "", "tenpo", "cd", "nm", "strdate", "strtime", "enddate", "endtime", "kosu1", "kin1", "kosu2", "kin2", "kosu3", "kin3"}
        Private Const mintMax_項目 As Integer = 14

        Public Sub New()
            Dim lbl As New Label
            Dim lbl2 As New Label
            Dim btn表示 As New Button
            Dim btn終了 As New Button

            Me.Text = "ミックスマッチ一覧"
            Me.ClientSize = New Size(900, 460)
            Me.KeyPreview = True

            lbl.Text = "店舗"
            lbl.SetBounds(10, 13, 40, 20)
            txtinPnl1_F.SetBounds(50, 10, 60, 20)
            lbl2.Text = "～"
            lbl2.SetBounds(115, 13, 20, 20)
            txtinPnl1_T.SetBounds(135, 10, 60, 20)
            btn表示.Text = "表示"
            btn表示.SetBounds(205, 8, 70, 24)

            lvwMIX.SetBounds(10, 40, 880, 370)
            lvwMIX.View = View.Details
            lvwMIX.FullRowSelect = True
            lvwMIX.MultiSelect = False
            lvwMIX.HideSelection = False

            btnOK.SetBounds(720, 420, 80, 30)
            btn終了.Text = "終了"
            btn終了.SetBounds(810, 420, 80, 30)

            Me.Controls.AddRange(New Control() {lbl, txtinPnl1_F, lbl2, txtinPnl1_T, btn表示, lvwMIX, btnOK, btn終了})

            AddHandler btn表示.Click, AddressOf subMIX_Disp
            AddHandler btn終了.Click, AddressOf subEnd
            AddHandler btnOK.Click, AddressOf subOK
            AddHandler lvwMIX.DoubleClick, AddressOf subOK
        End Sub

        ''' <summary>
        ''' Fills the range and lists it.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)

            mblnOutFlag = False
            If mlngInCond1_From = 0 And mlngInCond1_To = 0 Then
                mlngInCond1_To = 99999
            End If
            txtinPnl1_F.Text = mlngInCond1_From
            txtinPnl1_T.Text = mlngInCond1_To

            If mintInMode = 1 Then
                btnOK.Text = "出力"
            Else
                btnOK.Text = "選択"
                btnOK.Visible = mbln選択
            End If

            subMIX_Disp(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Enter in the range boxes lists again; Enter in the list is a pick (or the output);
        ''' Esc closes.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            ElseIf e.KeyCode = Keys.Enter Then
                If Me.ActiveControl Is lvwMIX Then
                    subOK(Nothing, Nothing)
                Else
                    subMIX_Disp(Nothing, Nothing)
                End If
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

#Region "一覧表示"
        ''' <summary>
        ''' Reads the company's mixes in the store range and shows the enabled fields.
        ''' </summary>
        Private Sub subMIX_Disp(ByVal sender As Object, ByVal e As EventArgs)
            Dim intI As Integer
            Dim itm As ListViewItem

            mtblMIX = clsCommDB.fncSQL_Table("SELECT * FROM m_mixmt WHERE kaisya = @kaisya AND tenpo BETWEEN @from AND @to ORDER BY tenpo, cd",
                "kaisya", mintInKaisya, "from", CLng(Val(txtinPnl1_F.Text)), "to", CLng(Val(txtinPnl1_T.Text)))

            lvwMIX.BeginUpdate()
            lvwMIX.Clear()
            For intI = 2 To mintMax_項目
                If mblnIn有効(intI) Then
                    lvwMIX.Columns.Add(mstrHead(intI), If(intI = 4, 140, If(intI >= 5 And intI <= 8, 80, 60)))
                End If
            Next
            For Each row As DataRow In mtblMIX.Rows
                itm = Nothing
                For intI = 2 To mintMax_項目
                    If mblnIn有効(intI) Then
                        If itm Is Nothing Then
                            itm = lvwMIX.Items.Add(fnc項目編集(row, intI))
                        Else
                            itm.SubItems.Add(fnc項目編集(row, intI))
                        End If
                    End If
                Next
            Next
            lvwMIX.EndUpdate()

            If lvwMIX.Items.Count > 0 Then
                lvwMIX.Items(0).Selected = True
                lvwMIX.Items(0).Focused = True
                Me.ActiveControl = lvwMIX
            End If
        End Sub

        ''' <summary>
        ''' A field as the screen shows it: dates 0000/00/00, times hh:mm.
        ''' </summary>
        Private Function fnc項目編集(ByVal row As DataRow, ByVal intI As Integer) As String
            Select Case intI
                Case 5, 7
                    Return Format(CInt(row(mstrColumn(intI))), "0000/00/00")
                Case 6, 8
                    Return Format(Int(CInt(row(mstrColumn(intI))) / 100), "00:00")
                Case Else
                    Return CStr(row(mstrColumn(intI)))
            End Select
        End Function
#End Region

#Region "選択・出力"
        ''' <summary>
        ''' Mode 1 writes the CSV. Mode 0 with mbln選択 returns the selected mix.
        ''' </summary>
        Private Sub subOK(ByVal sender As Object, ByVal e As EventArgs)
            If mintInMode = 1 Then
                subCSV出力()
            ElseIf mbln選択 And lvwMIX.SelectedIndices.Count > 0 Then
                With mtblMIX.Rows(lvwMIX.SelectedIndices(0))
                    mlngOutTENPO = CLng(.Item("tenpo"))
                    mlngOutCD = CLng(.Item("cd"))
                End With
                mblnOutFlag = True
                Me.Close()
            End If
        End Sub

        ''' <summary>
        ''' Writes the listed mixes, with a header line, as Shift_JIS to OUT\ in the program's
        ''' folder, and tells the user the path.
        ''' </summary>
        Private Sub subCSV出力()
            Dim strDir As String = IO.Path.Combine(gstrAPL_PATH, "OUT")
            Dim strFile As String = IO.Path.Combine(strDir, gstrPGMID & "_" & Format(Now, "yyyyMMddHHmmss") & ".csv")
            Dim lst As New List(Of String)
            Dim intI As Integer

            For intI = 2 To mintMax_項目
                If mblnIn有効(intI) Then
                    lst.Add(mstrHead(intI))
                End If
            Next
            IO.Directory.CreateDirectory(strDir)
            Using w As New IO.StreamWriter(strFile, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                w.WriteLine(Join(lst.ToArray, ","))
                For Each row As DataRow In mtblMIX.Rows
                    lst.Clear()
                    For intI = 2 To mintMax_項目
                        If mblnIn有効(intI) Then
                            If intI = 4 Then
                                lst.Add("""" & Replace(CStr(row("nm")), """", """""") & """")
                            Else
                                lst.Add(fnc項目編集(row, intI))
                            End If
                        End If
                    Next
                    w.WriteLine(Join(lst.ToArray, ","))
                Next
            End Using

            MsgBox(strFile & " に出力しました。")
            Me.Close()
        End Sub

        Private Sub subEnd(ByVal sender As Object, ByVal e As EventArgs)
            Me.Close()
        End Sub
#End Region

    End Class
End Namespace
