''' <summary>
''' Starts the screen on the sample data and checks it in one pass on the UI thread. Label text,
''' positions and visibility are expected from the definition file. Header entries 1, 8 and 9 and
''' the first key name are checked, and the mode label must be the free mode. Messages must stay
''' empty, so no message box opened during start.
''' </summary>
Public Class StartTests
    Inherits TestBase

    <Fact>
    Public Sub TheScreenStartsWithTheDefinitionTheHeaderTheKeysAndTheOperator()
        StartForm()
        UI(Sub()
               Dim hp As cntHaedPanel.cntHeadPanel = CType(Ctl("CntHP"), cntHaedPanel.cntHeadPanel)
               Dim fp As cntFkeyPanel.cntFkeyPanel = CType(Ctl("CntFP"), cntFkeyPanel.cntFkeyPanel)
               ' Labels and positions come from the definition file.
               Assert.Equal("ﾐｯｸｽﾏｯﾁ番号*:", CType(Ctl("lblﾐｯｸｽﾏｯﾁ番号"), Label).Text)
               Assert.Equal(285, CType(Ctl("lbl適用戻日"), Label).Left)
               Assert.Equal(187, CType(Ctl("txt適用戻時間"), TextBox).Top)
               Assert.True(CType(Ctl("txt金額３"), TextBox).Visible)
               ' The header and the keys.
               Assert.Equal(gstrName, hp.mcntHP_NAME(1))
               Assert.Equal("1", hp.mcntHP_NAME(8))
               Assert.Equal("山田 太郎", hp.mcntHP_NAME(9))
               Assert.Equal("終了", fp.mcntFPstrB_NAME(1))
               Assert.Equal(gstrフリー処理, CType(Ctl("lbl処理区分"), Label).Text)
           End Sub)
        Assert.Empty(Messages)
    End Sub

End Class
