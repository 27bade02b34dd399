''' <summary>The pathway editor frmEntPath, each job through its own menus and the grid.</summary>
Public Class PathTests

    <Fact>
    Public Sub NewPath_GivesEmptyGridOfTheDiseaseDays()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        With frm.vsfGld
            Assert.Equal(22, .Cols)
            Assert.Equal(17, .Rows)
            Assert.Equal("1日目", .get_TextMatrix(0, 3))
            Assert.Equal("10日目", .get_TextMatrix(0, 21))
            Assert.Equal({"<1>", "<1>", "<2>", "<2>"}, Codes(frm).Take(4).ToArray())
            Assert.Equal("<8>", .get_TextMatrix(16, 1))
            Assert.Equal(0, .get_ColWidth(0))
            Assert.Equal(0, .get_ColWidth(20))
            Assert.True(.get_ColWidth(21) > 0)
        End With
        Assert.Equal("肺炎", frm.lblShippei.Text)
        ' A disease of 0 days gets 14.
        NewPath(frm, 1)
        Assert.Equal(30, frm.vsfGld.Cols)
        Assert.Equal("14日目", frm.vsfGld.get_TextMatrix(0, 29))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ChooseCategory_FillsBlockAndAddsPlaceholderAfterTheLast()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 2, "B1")
        Assert.Equal({"B1", "B1", "<2>"}, Codes(frm).Take(3).ToArray())
        Assert.Equal("観察", frm.vsfGld.get_TextMatrix(1, 1))
        ChooseBunrui(frm, 15, "B2")
        Assert.Equal(19, frm.vsfGld.Rows)
        Assert.Equal({"B2", "B2", "<9>", "<9>"}, Codes(frm).Skip(14).ToArray())
        ' A block holding items takes no other category.
        ChooseItem(frm, 1, 1, "I1")
        WithDialogs(Sub() ClickCell(frm.vsfGld, 1, 1, True))
        Assert.Equal("B1", frm.vsfGld.get_TextMatrix(1, 0))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ChooseItem_ShowsItemByTypeAndKeepsEmptyLastRow()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 1, "B1")
        ChooseItem(frm, 1, 1, "I1")
        ChooseItem(frm, 2, 1, "I2")
        ChooseItem(frm, 3, 1, "I3")
        ChooseItem(frm, 4, 1, "I4")
        ChooseItem(frm, 5, 1, "")
        Assert.Equal({"(　)意識", "体温[   ][   ][   ]℃", "発赤(有・無)", "備考(    )", "[　　　　　　　　　　]", ""}, DayTexts(frm, 1).Take(6).ToArray())
        Assert.Equal({"I1", "I2", "I3", "I4", "999", ""}, Enumerable.Range(1, 6).Select(Function(r) frm.vsfGld.get_TextMatrix(r, 2)).ToArray())
        Assert.Equal({"B1", "B1", "B1", "B1", "B1", "B1", "<2>"}, Codes(frm).Take(7).ToArray())
        frm.Dispose()
    End Sub

End Class
