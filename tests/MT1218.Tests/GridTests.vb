''' <summary>
''' Product entry in the grid of mix (store 1, number 1) opened in 変更: rows 0 and 1 hold its two products,
''' row 2 is the blank new row.
''' </summary>
Public Class GridTests
    Inherits TestBase

    ''' <summary>Types a code into the JAN cell of a row and ends it with a key, through the edit box as the keyboard does.</summary>
    Private Sub TypeJAN(ByVal intRow As Integer, ByVal strCode As String, ByVal keyData As Keys)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               g.Focus()
               g.CurrentCell = g.Rows(intRow).Cells("JAN")
               g.BeginEdit(True)
               g.EditingControl.Text = strCode
               Dim msg As Message = Message.Create(g.EditingControl.Handle, &H100, New IntPtr(CInt(keyData)), IntPtr.Zero)
               g.EditingControl.PreProcessMessage(msg)
               Pump()
           End Sub)
    End Sub

    <Fact>
    Public Sub AFoundCodeFillsItsRowFromTheStoresProductsAndMovesOn()
        OpenMix1()
        ' Row 0 is looked up on Enter by KeyDown itself, with the code typed; a cleared code is not looked up.
        TypeJAN(0, "", Keys.Enter)
        TypeJAN(0, "4901234567849", Keys.Enter)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal("カップ麺", g(0, "SYOHNNM").Text)
               Assert.Equal({"30", "95", "158"}, {g(0, "BUMON").Text, g(0, "DKINS").Text, g(0, "UKINS").Text})
               Assert.Equal("DELCHK", g.ActiveCellKey)
           End Sub)
        ' A later row: Enter goes on to the next row's code; the new row became a row and a new one follows.
        TypeJAN(2, "4901234567818", Keys.Enter)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal({"麦茶 2L", "10", "120", "198"}, {g(2, "SYOHNNM").Text, g(2, "BUMON").Text, g(2, "DKINS").Text, g(2, "UKINS").Text})
               Assert.Equal(3, g.ActiveMRowIndex)
               Assert.Equal("JAN", g.ActiveCellKey)
               Assert.Equal(4, g.MaxMRows)
           End Sub)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AnUnknownCodeIsReportedAndKeepsTheCursorInTheCell()
        OpenMix1()
        TypeJAN(2, "4901234567000", Keys.Tab)
        Assert.Equal({"入力された商品コードは存在しません。" & vbNewLine & vbNewLine}, Messages)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal(2, g.ActiveMRowIndex)
               Assert.Equal("JAN", g.ActiveCellKey)
               Assert.Equal({"", "0"}, {g(2, "SYOHNNM").Text, g(2, "UKINS").Text})
               ' No further row while this one is blank.
               Assert.False(g.AllowUserToAddMRows)
               Assert.Equal(3, g.MaxMRows)
           End Sub)
        ' A good code in the same cell, now the last row, is looked up on Enter and a new row follows.
        TypeJAN(2, "4901234567832", Keys.Enter)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal({"チョコレート", "20", "80", "128"}, {g(2, "SYOHNNM").Text, g(2, "BUMON").Text, g(2, "DKINS").Text, g(2, "UKINS").Text})
               Assert.Equal(4, g.MaxMRows)
           End Sub)
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub ACodeThatAnotherRowHoldsIsRefused()
        OpenMix1()
        TypeJAN(2, "4901234567894", Keys.Tab)
        Assert.Equal({"商品コード4901234567894が重複しています。" & vbNewLine & vbNewLine}, Messages)
        UI(Sub()
               Dim g As MultiRowSheet = Grid()
               Assert.Equal(2, g.ActiveMRowIndex)
               Assert.Equal("JAN", g.ActiveCellKey)
               Assert.Equal("", g(2, "SYOHNNM").Text)
           End Sub)
    End Sub

End Class
