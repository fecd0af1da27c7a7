Imports System.Linq
Imports System.Reflection

''' <summary>
''' The function-key panel and the NnsTextBox checks, through the screen. Boxes are checked on the free number
''' (store 1, number 2), which the screen opens in 新規.
''' </summary>
Public Class ControlTests
    Inherits TestBase

    ''' <summary>Names of the dialogs opened, each cancelled.</summary>
    Private ReadOnly mDialogs As New List(Of String)

    Private Sub WatchDialogs()
        For intI As Integer = 1 To 3
            Answers.Enqueue(Sub(dlg)
                                mDialogs.Add(dlg.GetType().Name)
                                dlg.DialogResult = DialogResult.Cancel
                            End Sub)
        Next
    End Sub

    Private Function Box(ByVal strName As String) As NnsTextBox.NnsTextBox
        Return CType(Ctl(strName), NnsTextBox.NnsTextBox)
    End Function

    ''' <summary>The panel's button that shows strCaption.</summary>
    Private Function KeyButton(ByVal strCaption As String) As Button
        Return CType(Ctl("CntFP"), Control).Controls.OfType(Of Button)().Single(Function(btn) btn.Text = strCaption)
    End Function

    Private Function Mode() As String
        Return CType(Ctl("lbl処理区分"), Label).Text
    End Function

    ''' <summary>A mouse message to a key button, as the X server gives it.</summary>
    Private Shared Sub Mouse(ByVal btn As Button, ByVal intMsg As Integer)
        Dim msg As Message = Message.Create(btn.Handle, intMsg, New IntPtr(If(intMsg = &H201, 1, 0)), New IntPtr(&H50005))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(btn, New Object() {msg})
        Pump()
    End Sub

    Private Sub OpenNew2()
        StartForm()
        UI(Sub()
               Type("txtTENPO", "1")
               Type("txtCD", "2")
               Assert.Equal(gstr新規処理, Mode())
           End Sub)
    End Sub

    <Fact>
    Public Sub ShiftShowsTheSecondPageWhereF1AndF5AreTheOperatorAndTheSettings()
        StartForm()
        WatchDialogs()
        UI(Sub()
               ' Key 18 (Shift+F6) has nothing on it.
               Key(Keys.Shift Or Keys.F6)
               Assert.Equal(gstrフリー処理, Mode())
               Key(Keys.Shift Or Keys.F1)
               Assert.Equal(14, gFrmMs_Get.mintInMaster)
               Key(Keys.Shift Or Keys.F5)
               ' While Shift is held the buttons show page 2, and a click is the key shown.
               Run("FrmMT1218_KeyDown", Form, New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
               KeyButton("担当者").PerformClick()
               Pump()
               Run("FrmMT1218_KeyUp", Form, New KeyEventArgs(Keys.ShiftKey))
               KeyButton("新規").PerformClick()
               Assert.Equal(gstr新規処理, Mode())
               Key(Keys.F1)
               Assert.True(Form.IsDisposed)
           End Sub)
        Assert.Equal({"frmMs_Get", "FrmMT1218_設定", "frmMs_Get"}, mDialogs)
    End Sub

    <Fact>
    Public Sub KeysTheLoadedMixTurnsOffShowDisabledAndDoNothing()
        OpenMix1()
        WatchDialogs()
        UI(Sub()
               Assert.False(KeyButton("終了").Enabled)
               Assert.False(KeyButton("新規").Enabled)
               Key(Keys.F6)
               Assert.Equal(gstr変更処理, Mode())
               Key(Keys.F1)
               Assert.False(Form.IsDisposed)
               Key(Keys.Shift Or Keys.F1)
               Key(Keys.F8)
               Assert.Equal(gstr削除処理, Mode())
           End Sub)
        Assert.Empty(mDialogs)
    End Sub

    <Fact>
    Public Sub GoodValuesShowInTheBoxFormatPassAgainAsShownAndSave()
        OpenNew2()
        UI(Sub()
               ' The dates first: a box left with the new number's "0000/00/00" is refused.
               For Each strCase() As String In {({"txt適用日付", "20261216", "2026/12/16"}), ({"txt適用戻日", "2026/12/31", "2026/12/31"}),
                                                ({"txt適用日付", "2026/12/16", "2026/12/16"}), ({"txt適用時間", "930", "09:30"}), ({"txt適用時間", "09:30", "09:30"}),
                                                ({"txtﾐｯｸｽﾏｯﾁ名", "お茶よりどり１０", "お茶よりどり１０"}),
                                                ({"txt数量１", "007", "7"}), ({"txt金額１", "1500", "1,500"}), ({"txt金額１", "1,500", "1,500"})}
                   Type(strCase(0), strCase(1))
                   Assert.Equal(strCase(2), Box(strCase(0)).Text)
                   Assert.False(Box(strCase(0)).NnsErrValue)
               Next
               Key(Keys.F12)
           End Sub)
        ' Only the question before saving.
        Assert.Single(Messages)
        Assert.Equal("20261216,93000,7,1500", DBValue("SELECT strdate || ',' || strtime || ',' || kosu1 || ',' || kin1 FROM m_mixmt WHERE cd = 2"))
    End Sub

    <Theory>
    <InlineData("txt適用日付", "20261340", "入力は 日付 です。")>
    <InlineData("txt適用時間", "2460", "入力は 時分 です。")>
    <InlineData("txt適用時間", "9:3a", "入力は 時分 です。")>
    <InlineData("txt適用戻日", "2026-12-31", "入力は 日付 です。")>
    <InlineData("txt数量１", "1a", "入力は 0-999 です。")>
    <InlineData("txt数量１", "1000", "入力は 0-999 です。")>
    <InlineData("txt金額１", "-5", "入力は 0-9999999 です。")>
    <InlineData("txtﾐｯｸｽﾏｯﾁ名", "あいうえおかきくけこさ", "")>
    Public Sub ABadValueIsToldKeepsTheFocusAndF12DoesNotSave(ByVal strBox As String, ByVal strText As String, ByVal strMsg As String)
        OpenNew2()
        UI(Sub()
               Type(strBox, strText)
               Assert.True(Box(strBox).NnsErrValue)
               Assert.True(NnsTextBox.NnsTextBox.NnsErrValueSh)
               Assert.Same(Box(strBox), Form.ActiveControl)
               Assert.Equal(strText, Box(strBox).Text)
               Key(Keys.F12)
           End Sub)
        ' Told on leaving, and again when F12 moved the focus on instead of asking to save.
        Assert.Equal(strMsg, Messages.Distinct().Single())
        Assert.Equal(0L, CLng(DBValue("SELECT count(*) FROM m_mixmt WHERE cd = 2")))
    End Sub

    <Fact>
    Public Sub PressingCancelOnABadValueClearsTheScreenWithoutATell()
        OpenNew2()
        UI(Sub()
               Type("txt適用日付", "20261340")
               ' The button tells the form of the press before it takes the focus from the box.
               Mouse(KeyButton("中止"), &H201)
               Mouse(KeyButton("中止"), &H202)
               Assert.Equal("", Box("txtTENPO").Text)
               Assert.True(Box("txt適用日付").NnsExitCheck)
           End Sub)
        Assert.Equal({"入力は 日付 です。"}, Messages)
    End Sub

End Class
