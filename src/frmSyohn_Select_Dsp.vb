''' <summary>
''' Product selection: the products of a store with a tick column.
''' </summary>
Public Class frmSyohn_Select_Dsp
    Inherits frmModal

    ''' <summary>
    ''' One ticked product as returned to the caller, read back from the text of the list's five
    ''' columns in btnOK_Click.
    ''' </summary>
    Public Structure Syohn_Data
        Dim lngCD As Long
        Dim strSYOHNNM As String
        Dim intBUMON As Integer
        Dim decDKIN As Decimal
        Dim decUKIN As Decimal
    End Structure

    Public mintSyohnTenpoLock As Integer
    Public mintInTENPO As Integer
    Public mintInKaisya As Integer
    Public mblnOutFlag As Boolean
    ''' <summary>
    ''' The number of entries to read from mudtOutSYOHN; it goes to 0 on each opening while the
    ''' array still holds the previous OK's products.
    ''' </summary>
    Public mintOutSYOHN_Max As Integer
    Public mudtOutSYOHN() As Syohn_Data

    Private WithEvents cmbTENPO As New ComboBox
    Private lstSYOHN As New ListView
    Private WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New()
        Dim lbl As New Label

        Text = "商品選択"
        Font = New Font("ＭＳ ゴシック", 11.25!)
        ClientSize = New Size(640, 460)

        lbl.Text = "店舗"
        lbl.SetBounds(10, 14, 50, 20)
        ' DropDownList lets only listed stores be chosen, so each item starts with the code that
        ' cmbTENPO_SelectedIndexChanged parses.
        cmbTENPO.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTENPO.SetBounds(60, 10, 250, 24)
        lstSYOHN.View = View.Details
        lstSYOHN.CheckBoxes = True
        lstSYOHN.FullRowSelect = True
        lstSYOHN.SetBounds(10, 45, 620, 365)
        lstSYOHN.Columns.Add("JAN", 170)
        lstSYOHN.Columns.Add("商品名", 220)
        lstSYOHN.Columns.Add("部門", 60, HorizontalAlignment.Right)
        lstSYOHN.Columns.Add("原価", 70, HorizontalAlignment.Right)
        lstSYOHN.Columns.Add("売価", 70, HorizontalAlignment.Right)
        btnOK.Text = "OK"
        btnOK.SetBounds(420, 420, 100, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(530, 420, 100, 30)
        btnCancel.DialogResult = DialogResult.Cancel

        Controls.AddRange(New Control() {lbl, cmbTENPO, lstSYOHN, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Every opening lists the stores afresh with mintInTENPO chosen (locked when
    ''' mintSyohnTenpoLock is 1) and starts without a pick.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            mblnOutFlag = False
            mintOutSYOHN_Max = 0
            lstSYOHN.Items.Clear()
            ' Clearing the stores drops any selection, which raises SelectedIndexChanged with
            ' index -1 and empties the product list again.
            cmbTENPO.Items.Clear()
            For Each row As DataRow In clsCommDB.fncSQL_Table("SELECT cd, nm FROM m_tenpo WHERE kaisya = @kaisya ORDER BY cd", "kaisya", mintInKaisya).Rows
                ' Store 12 shows as "00012" followed by a space and its name; the five-digit code
                ' before the first space is what the selection handler reads back.
                cmbTENPO.Items.Add(Format(row("cd"), "00000") & " " & CStr(row("nm")))
                If CInt(row("cd")) = mintInTENPO Then
                    ' Choosing the item raises SelectedIndexChanged, which lists its products;
                    ' when mintInTENPO matches no store, nothing is chosen and the product list
                    ' stays empty.
                    cmbTENPO.SelectedIndex = cmbTENPO.Items.Count - 1
                End If
            Next
            ' Disabled only after the selection, so a locked dialog still shows mintInTENPO's
            ' store and its products.
            cmbTENPO.Enabled = (mintSyohnTenpoLock <> 1)
            ActiveControl = lstSYOHN
        End If
    End Sub

    ''' <summary>
    ''' Lists the products of the chosen store, none ticked.
    ''' </summary>
    Private Sub cmbTENPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTENPO.SelectedIndexChanged
        lstSYOHN.Items.Clear()
        If cmbTENPO.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Split at spaces and only the first part taken: "00012" followed by the name gives 12 for
        ' the query, whatever spaces the name holds.
        Dim intTenpo As Integer = CInt(Split(CStr(cmbTENPO.SelectedItem), " ")(0))
        For Each row As DataRow In clsCommDB.fncSQL_Table("SELECT cd, nm, bumon, dkins, ukins FROM m_syohn WHERE kaisya = @kaisya AND tenpo = @tenpo ORDER BY cd", "kaisya", mintInKaisya, "tenpo", intTenpo).Rows
            ' Values are kept as text; btnOK_Click converts them back, so the column order here
            ' must match the SubItems indexes read there.
            lstSYOHN.Items.Add(New ListViewItem(New String() {CStr(row("cd")), CStr(row("nm")), CStr(row("bumon")), CStr(row("dkins")), CStr(row("ukins"))}))
        Next
    End Sub

    ''' <summary>
    ''' Returns the ticked products in mudtOutSYOHN(0 to count - 1). With none ticked,
    ''' mblnOutFlag stays False, as after a cancel.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim intI As Integer = 0

        mintOutSYOHN_Max = lstSYOHN.CheckedItems.Count
        ' With no ticks the count is 0 and ReDim to -1 leaves an empty array, not Nothing.
        ReDim mudtOutSYOHN(mintOutSYOHN_Max - 1)
        ' CheckedItems runs in list order, so products come back sorted by code as queried.
        For Each itm As ListViewItem In lstSYOHN.CheckedItems
            mudtOutSYOHN(intI).lngCD = CLng(itm.SubItems(0).Text)
            mudtOutSYOHN(intI).strSYOHNNM = itm.SubItems(1).Text
            mudtOutSYOHN(intI).intBUMON = CInt(itm.SubItems(2).Text)
            mudtOutSYOHN(intI).decDKIN = CDec(itm.SubItems(3).Text)
            mudtOutSYOHN(intI).decUKIN = CDec(itm.SubItems(4).Text)
            intI = intI + 1
        Next
        mblnOutFlag = (mintOutSYOHN_Max > 0)
        DialogResult = DialogResult.OK
    End Sub

End Class
