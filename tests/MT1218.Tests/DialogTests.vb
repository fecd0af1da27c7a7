Imports System.Linq
Imports System.Reflection
''' <summary>
''' The dialogs as the screen opens them: the master list (Home, Shift+F1), the operator's password and
''' the product selection (F10), each answered as a user does.
''' </summary>
Public Class DialogTests
    Inherits TestBase

    Private Shared Function List(ByVal dlg As Form) As ListView
        Return dlg.Controls.OfType(Of ListView)().First()
    End Function

    ''' <summary>Picks the row with this code from the master list, as a double click does.</summary>
    Private Shared Function Pick(ByVal strCode As String, Optional ByVal rows As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(dlg As Form)
                   Dim lst As ListView = List(dlg)
                   If rows IsNot Nothing Then rows.AddRange(lst.Items.Cast(Of ListViewItem)().Select(Function(itm) itm.Text))
                   lst.Items.Cast(Of ListViewItem)().First(Function(itm) itm.Text = strCode).Selected = True
                   GetType(ListView).GetMethod("OnItemActivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lst, {EventArgs.Empty})
               End Sub
    End Function

    ''' <summary>Types the password and presses OK.</summary>
    Private Shared Function PassWord(ByVal strPassWord As String) As Action(Of Form)
        Return Sub(dlg As Form)
                   dlg.Controls.OfType(Of TextBox)().First().Text = strPassWord
                   CType(dlg.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Ticks the products with these codes and presses OK.</summary>
    Private Shared Function Tick(ParamArray strCodes() As String) As Action(Of Form)
        Return Sub(dlg As Form)
                   For Each itm As ListViewItem In List(dlg).Items
                       itm.Checked = strCodes.Contains(itm.Text)
                   Next
                   CType(dlg.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub HomeInTheStoreBoxFillsTheStorePickedFromItsList()
        StartForm()
        Answers.Enqueue(Pick("2"))
        UI(Sub() Key(Keys.Home))
        UI(Sub()
               Assert.Equal(2, CInt(CType(Ctl("txtTENPO"), TextBox).Text))
               Assert.Equal("駅前店", CType(Ctl("lbl店舗名称"), Label).Text)
           End Sub)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub HomeInAJanCellFillsTheRowWithAProductOfTheStore()
        Dim rows As New List(Of String)
        OpenMix1()
        Answers.Enqueue(Pick("4901234567832", rows))
        UI(Sub()
               Grid().Focus()
               Grid().CurrentCell = Grid().Rows(2).Cells("JAN")
               Key(Keys.Home)
           End Sub)
        ' Store 1's six products, none of store 2's.
        Assert.Equal(6, rows.Count)
        UI(Sub() Assert.Equal({"チョコレート", "20", "80", "128"}, {Grid()(2, "SYOHNNM").Text, Grid()(2, "BUMON").Text, Grid()(2, "DKINS").Text, Grid()(2, "UKINS").Text}))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AnOperatorPickedWithShiftF1MustGiveTheRightPassword()
        StartForm()
        ' A wrong password is refused and reopens the list; the right one takes the operator.
        Answers.Enqueue(Pick("2"))
        Answers.Enqueue(PassWord("9"))
        Answers.Enqueue(Sub(dlg As Form) dlg.DialogResult = DialogResult.OK)
        Answers.Enqueue(Pick("2"))
        Answers.Enqueue(PassWord("1234"))
        UI(Sub() Key(Keys.Shift Or Keys.F1))
        Assert.Equal({"パスワードが違います。担当者入力できません"}, Messages)
        UI(Sub()
               Dim hp As cntHaedPanel.cntHeadPanel = CType(Ctl("CntHP"), cntHaedPanel.cntHeadPanel)
               Assert.Equal({"000002", "鈴木 花子"}, {hp.mcntHP_NAME(8), hp.mcntHP_NAME(9)})
               Assert.Equal(2L, glngIni担当者)
           End Sub)
    End Sub

    <Fact>
    Public Sub F10AddsTheTickedProductsNotAlreadyInTheGrid()
        OpenMix1()
        Answers.Enqueue(Tick("4901234567894", "4901234567849"))
        UI(Sub() Key(Keys.F10))
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal({"ほうじ茶 500ml", "緑茶 500ml", "カップ麺", ""}, Enumerable.Range(0, 4).Select(Function(i) g(i, "SYOHNNM").Text))
               Assert.Equal("158", g(2, "UKINS").Text)
           End Sub)
        Assert.Empty(Messages)
        ' Nothing ticked: the grid stays.
        Answers.Enqueue(Tick())
        UI(Sub() Key(Keys.F10))
        Assert.Equal({"表示対象データが設定されていません"}, Messages)
        UI(Sub() Assert.Equal("カップ麺", Grid()(2, "SYOHNNM").Text))
    End Sub

End Class
