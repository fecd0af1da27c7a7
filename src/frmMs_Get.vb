''' <summary>
''' The master list: code and name of master mintInMaster (3 stores, 10 products, 14 operators, 18 mixes).
''' </summary>
Public Class frmMs_Get
    Inherits frmModal

    Public mintInMaster As Integer
    Public mintInKaisya As Integer
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    Public mblnOutFlag As Boolean
    Public mlngOutCD As Long
    Public mstrOutNM As String

    Private WithEvents lstMS As New ListView
    Private btnClose As New Button

    Public Sub New()
        Font = New Font("ＭＳ ゴシック", 11.25!)
        ClientSize = New Size(460, 400)

        lstMS.View = View.Details
        lstMS.FullRowSelect = True
        lstMS.MultiSelect = False
        lstMS.HideSelection = False
        lstMS.SetBounds(10, 10, 440, 340)
        lstMS.Columns.Add("コード", 150)
        lstMS.Columns.Add("名称", 265)
        btnClose.Text = "閉じる"
        btnClose.SetBounds(350, 360, 100, 30)
        btnClose.DialogResult = DialogResult.Cancel

        Controls.AddRange(New Control() {lstMS, btnClose})
        CancelButton = btnClose
    End Sub

    ''' <summary>
    ''' Every opening lists master mintInMaster afresh and starts without a pick.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            mblnOutFlag = False
            subList()
        End If
    End Sub

    ''' <summary>
    ''' Fills the list: stores and operators of the company, products and mixes of the stores
    ''' mlngInCond1_From to mlngInCond1_To.
    ''' </summary>
    Private Sub subList()
        Dim strSQL As String

        Select Case mintInMaster
            Case 3
                Text = "店舗一覧"
                strSQL = "SELECT cd, nm FROM m_tenpo WHERE kaisya = @kaisya ORDER BY cd"
            Case 10
                Text = "商品一覧"
                ' A product kept by several stores of the range is listed once.
                strSQL = "SELECT DISTINCT ON (cd) cd, nm FROM m_syohn WHERE kaisya = @kaisya AND tenpo BETWEEN @from AND @to ORDER BY cd, tenpo"
            Case 14
                Text = "担当者一覧"
                strSQL = "SELECT cd, nm FROM m_tanto WHERE kaisya = @kaisya ORDER BY cd"
            Case 18
                Text = "ミックスマッチ一覧"
                strSQL = "SELECT cd, nm FROM m_mixmt WHERE kaisya = @kaisya AND tenpo BETWEEN @from AND @to ORDER BY tenpo, cd"
            Case Else
                Throw New NotImplementedException("master " & mintInMaster)
        End Select

        lstMS.Items.Clear()
        For Each row As DataRow In clsCommDB.fncSQL_Table(strSQL, "kaisya", mintInKaisya, "from", mlngInCond1_From, "to", mlngInCond1_To).Rows
            lstMS.Items.Add(CStr(row("cd"))).SubItems.Add(CStr(row("nm")))
        Next
        If lstMS.Items.Count > 0 Then
            lstMS.Items(0).Selected = True
            lstMS.Items(0).Focused = True
        End If
        ActiveControl = lstMS
    End Sub

    ''' <summary>
    ''' A double click or Enter on a row picks it and closes the list.
    ''' </summary>
    Private Sub lstMS_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles lstMS.ItemActivate
        mlngOutCD = CLng(lstMS.SelectedItems(0).Text)
        mstrOutNM = lstMS.SelectedItems(0).SubItems(1).Text
        mblnOutFlag = True
        DialogResult = DialogResult.OK
    End Sub

End Class
