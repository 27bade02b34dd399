''' <summary>The pathway editor frmEntPath, each command through its own menus and the grid.</summary>
Public Class PathTests

    <Fact>
    Public Sub NewPath_GivesEmptyGridOfTheDiseaseDays()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        With frm.vsfGld
            ' Columns 0 and 1 hold the category code and name. Each day d then takes a pair of
            ' columns: its item code in column 2d and its text in column 2d+1. So 10 days give 2 +
            ' 2 × 10 = 22 columns, with day 1's header in column 3 and day 10's in column 21.
            Assert.Equal(22, .Cols)
            ' Row 0 is the day header. Rows 1 to 16 are eight two-row placeholder blocks, <1> to
            ' <8>, which gives 17 rows in all.
            Assert.Equal(17, .Rows)
            Assert.Equal("1日目", .get_TextMatrix(0, 3))
            Assert.Equal("10日目", .get_TextMatrix(0, 21))
            Assert.Equal({"<1>", "<1>", "<2>", "<2>"}, Codes(frm).Take(4).ToArray())
            Assert.Equal("<8>", .get_TextMatrix(16, 1))
            ' Code columns are expected to have zero width: column 0 (category code) and column 20
            ' (day 10's code). Column 21, the text of day 10, keeps a width.
            Assert.Equal(0, .get_ColWidth(0))
            Assert.Equal(0, .get_ColWidth(20))
            Assert.True(.get_ColWidth(21) > 0)
        End With
        ' The label shows the disease the new path was made for.
        Assert.Equal("肺炎", frm.lblShippei.Text)
        ' A disease of 0 days gets 14; the highlight on a row the new grid lacks is given back first.
        ChooseBunrui(frm, 15, "B2")
        ClickCell(frm.vsfGld, 18, 3)
        NewPath(frm, 1)
        ' A 14-day path gives 2 + 2 × 14 = 30 columns, and day 14's header goes in column 2 × 14 +
        ' 1 = 29.
        Assert.Equal(30, frm.vsfGld.Cols)
        Assert.Equal("14日目", frm.vsfGld.get_TextMatrix(0, 29))
        ' After the File menu and a click on the placeholder in row 1, the Edit menu must still
        ' offer a category choice on the new grid.
        frm.fileMenu.PerformSelect()
        ClickCell(frm.vsfGld, 1, 1)
        frm.mnuEdit.PerformSelect()
        Assert.True(frm.mnuSelectBunrui.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ChooseCategory_FillsBlockAndAddsPlaceholderAfterTheLast()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ' Row 2 is the second row of block <1>. The choice fills both rows of the block, not only
        ' the clicked one, and leaves <2> in row 3.
        ChooseBunrui(frm, 2, "B1")
        Assert.Equal({"B1", "B1", "<2>"}, Codes(frm).Take(3).ToArray())
        ' Column 1 gets the category's name while column 0 keeps its code.
        Assert.Equal("観察", frm.vsfGld.get_TextMatrix(1, 1))
        ChooseBunrui(frm, 15, "B2")
        ' Filling the last placeholder block appends a new one, so the grid grows from 17 to 19
        ' rows.
        Assert.Equal(19, frm.vsfGld.Rows)
        ' Skip(14) starts at row 15: rows 15 and 16 now hold B2, and rows 17 and 18 hold <9>, one
        ' past the highest placeholder number.
        Assert.Equal({"B2", "B2", "<9>", "<9>"}, Codes(frm).Skip(14).ToArray())
        ' A block holding items takes no other category.
        ChooseItem(frm, 1, 1, "I1")
        ' The click on row 1's category cell runs inside WithDialogs so that any dialog it raises
        ' is handled. Afterwards the block must still carry B1.
        WithDialogs(Sub() ClickCell(frm.vsfGld, 1, 1, True))
        Assert.Equal("B1", frm.vsfGld.get_TextMatrix(1, 0))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ChooseItem_ShowsItemByTypeAndKeepsEmptyLastRow()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 1, "B1")
        ' Each item goes into the block's empty last row, and the block then grows by one row.
        ' Five choices take B1 from two rows to six.
        ChooseItem(frm, 1, 1, "I1")
        ChooseItem(frm, 2, 1, "I2")
        ChooseItem(frm, 3, 1, "I3")
        ChooseItem(frm, 4, 1, "I4")
        ChooseItem(frm, 5, 1, "")
        ' The shown text depends on the item chosen: I1 to I4 each give their own form. An empty
        ' choice shows a box of full-width blanks, and row 6 stays as the empty last row.
        Assert.Equal({"(　)意識", "体温[   ][   ][   ]℃", "発赤(有・無)", "備考(    )", "[　　　　　　　　　　]", ""}, DayTexts(frm, 1).Take(6).ToArray())
        ' Column 2 holds day 1's codes. The empty choice is stored as 999, and the trailing empty
        ' row has no code.
        Assert.Equal({"I1", "I2", "I3", "I4", "999", ""}, Enumerable.Range(1, 6).Select(Function(r) frm.vsfGld.get_TextMatrix(r, 2)).ToArray())
        ' Rows 1 to 6 all carry B1, and placeholder <2> moves down to row 7.
        Assert.Equal({"B1", "B1", "B1", "B1", "B1", "B1", "<2>"}, Codes(frm).Take(7).ToArray())
        frm.Dispose()
    End Sub

End Class

Public Class PathFileTests

    ''' <summary>A path of category B1 with 意識 on day 1 and 体温 on day 2, saved.</summary>
    Private Function SavedPath() As frmEntPath
        ' Both items sit in row 1, on day 1 and day 2. Row 2 remains the block's empty last row.
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 1, "B1")
        ChooseItem(frm, 1, 1, "I1")
        ChooseItem(frm, 1, 2, "I2")
        frm.mnuSave.PerformClick()
        Return frm
    End Function

    Friend Shared Function Paths(ByVal db As Cpath) As Cpath.疾病別クリニカルパスRow()
        ' Returns the typed rows in table order, so index 0 is the first disease saved.
        Return db.疾病別クリニカルパス.Rows.Cast(Of Cpath.疾病別クリニカルパスRow)().ToArray()
    End Function

    Private Function Grid(ByVal frm As frmEntPath) As String()
        Dim g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = frm.vsfGld
        Return Enumerable.Range(0, g.Rows).Select(Function(r) String.Join(vbTab, Enumerable.Range(0, g.Cols).Select(Function(c) g.get_TextMatrix(r, c)))).ToArray()
    End Function

    <Fact>
    Public Sub Save_KeepsOneRowPerDiseaseInTheDataFile_AndSaveAsResizesToTheOtherDisease()
        Dim frm As frmEntPath = SavedPath()
        ' Saving again under the same disease must replace its row, not add one.
        frm.mnuSave.PerformClick()
        Dim db As Cpath = DataFile()
        Assert.Equal(1, db.疾病別クリニカルパス.Rows.Count)
        Assert.Equal(String.Join(vbCr, Grid(frm)), Paths(db)(0).内容)
        ' ChooseShippei(1, 0) picks another disease, of 12 days. The grid is resized to 2 + 2 × 12
        ' = 26 columns, with day 12 in column 25.
        WithDialogs(Sub() frm.mnuSaveAs.PerformClick(), ChooseShippei(1, 0))
        Assert.Equal(26, frm.vsfGld.Cols)
        Assert.Equal("12日目", frm.vsfGld.get_TextMatrix(0, 25))
        db = DataFile()
        ' The first save stays under D01, and the save-as adds D03 after it.
        Assert.Equal({"D01", "D03"}, Paths(db).Select(Function(r) r.疾病コード).ToArray())
        ' The stored header row starts with three empty cells (category code, name, day 1's code)
        ' and then 1日目.
        Assert.StartsWith(vbTab & vbTab & vbTab & "1日目", Paths(db)(1).内容)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Open_OffersOnlySavedPaths_AndRestoresTheGrid()
        Dim frm As frmEntPath = SavedPath()
        Dim saved() As String = Grid(frm)
        frm.Dispose()
        ' A fresh start reads the data file.
        gmyDB = DataFile()
        ' The start form built from a program-name-only argument list is expected to be the path
        ' editor.
        frm = CType(mfrmFirst(New String() {"App.exe"}), frmEntPath)
        frm.Show()
        WithDialogs(Sub() frm.mnuOpen.PerformClick(),
                    Sub(f As Form)
                        Dim sel As frmSelectShippei = CType(f, frmSelectShippei)
                        ' Only the one saved path's subject and disease are listed.
                        Assert.Equal(New Object() {"内科"}, sel.cboKamoku.Items.Cast(Of Object)().ToArray())
                        sel.cboKamoku.SelectedIndex = 0
                        Assert.Equal({"D01"}, sel.lvwTable.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                        ClickItem(sel.lvwTable, 0)
                        sel.cmdOK.PerformClick()
                    End Sub)
        ' The reopened grid must match the saved one cell for cell.
        Assert.Equal(saved, Grid(frm))
        Assert.Equal("肺炎", frm.lblShippei.Text)
        Assert.True(frm.mnuPrint.Enabled)
        ' A category inserted next takes a number after the stored placeholders "<2>" to "<8>".
        ChooseBunrui(frm, 3, "B2")
        ClickCell(frm.vsfGld, 3, 1)
        frm.mnuInsert.PerformClick()
        Assert.Equal({"B1", "B1", "<9>", "<9>", "B2"}, Codes(frm).Take(5).ToArray())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Close_AsksToSaveWhenChanged_AndStoresTheBoundsForTheNextStart()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 1, "B1")
        ' A new path given up keeps the changes of this one.
        WithDialogs(Sub() frm.mnuNew.PerformClick(), Sub(f As Form) CType(f, frmSelectShippei).cmdNG.PerformClick())
        ' Cancel on the confirmation keeps the editor open with its changes.
        WithDialogs(Sub() frm.Close(), Answer("確認", DialogResult.Cancel))
        Assert.True(frm.Visible)
        frm.Location = New Point(30, 40)
        frm.ClientSize = New Size(640, 400)
        ' Yes saves the path and then closes the editor.
        WithDialogs(Sub() frm.Close(), Answer("確認", DialogResult.Yes))
        Assert.False(frm.Visible)
        Dim db As Cpath = DataFile()
        ' Row 1 of the stored content starts with the category code and name, separated by a tab.
        Assert.Contains(vbCr & "B1" & vbTab & "観察", Paths(db)(0).内容)
        ' The next start is expected to restore the location and client size stored when the
        ' editor closed.
        Dim frmNext As Form = mfrmFirst(New String() {"App.exe"})
        frmNext.Show()
        Assert.Equal(New Point(30, 40), frmNext.Location)
        Assert.Equal(New Size(640, 400), frmNext.ClientSize)
        frmNext.Dispose()
        ' Without changes the editor closes without asking.
        frm = StartEditor()
        NewPath(frm)
        ' No dialog handler is given, because an unchanged path closes without a confirmation.
        WithDialogs(Sub() frm.Close())
        Assert.False(frm.Visible)
    End Sub

End Class

Public Class PathEditTests

    ''' <summary>A new path with category B1 in rows 1-3: 意識 and 体温 on day 1, row 3 empty.</summary>
    Private Function PathWithItems() As frmEntPath
        ' The block starts as rows 1-2. Each item adds a row, so B1 ends as rows 1-3 and <2> is in
        ' row 4.
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ChooseBunrui(frm, 1, "B1")
        ChooseItem(frm, 1, 1, "I1")
        ChooseItem(frm, 2, 1, "I2")
        Return frm
    End Function

    <Fact>
    Public Sub Items_CutCopyPasteAndClear()
        Dim frm As frmEntPath = PathWithItems()
        ClickCell(frm.vsfGld, 1, 3)
        frm.mnuCopy.PerformClick()
        ClickCell(frm.vsfGld, 1, 5)
        ' Pasting on day 2's text column (5) brings the code too, so column 4 gets I1.
        frm.mnuPaste.PerformClick()
        Assert.Equal("(　)意識", frm.vsfGld.get_TextMatrix(1, 5))
        Assert.Equal("I1", frm.vsfGld.get_TextMatrix(1, 4))
        ClickCell(frm.vsfGld, 2, 3)
        ' Cut empties the text and code of row 2 but leaves the row in place. Rows below do not
        ' move up.
        frm.mnuCut.PerformClick()
        Assert.Equal({"(　)意識", "", ""}, DayTexts(frm, 1).Take(3).ToArray())
        Assert.Equal("", frm.vsfGld.get_TextMatrix(2, 2))
        ' Pasting into the block's last row adds an empty row below it.
        ClickCell(frm.vsfGld, 3, 5)
        ' The clip now holds the cut 体温. Row 3 is the block's last row, so the block grows to rows
        ' 1-4 and <2> moves to row 5.
        frm.mnuPaste.PerformClick()
        Assert.Equal({"(　)意識", "", "体温[   ][   ][   ]℃", ""}, DayTexts(frm, 2).Take(4).ToArray())
        Assert.Equal({"B1", "B1", "B1", "B1", "<2>"}, Codes(frm).Take(5).ToArray())
        ClickCell(frm.vsfGld, 1, 5)
        frm.mnuClear.PerformClick()
        ' Clearing an item cell empties both its code column (4) and its text column (5).
        Assert.Equal({"", ""}, {frm.vsfGld.get_TextMatrix(1, 4), frm.vsfGld.get_TextMatrix(1, 5)})
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Blocks_CutPasteAndClear()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ' A cleared block takes the number of its place and stays apart from the next one.
        ChooseBunrui(frm, 3, "B2")
        ClickCell(frm.vsfGld, 3, 1)
        frm.mnuClear.PerformClick()
        Assert.Equal({"<1>", "<1>", "<2>", "<2>", "<3>", "<3>"}, Codes(frm).Take(6).ToArray())
        ChooseBunrui(frm, 1, "B1")
        ChooseItem(frm, 1, 1, "I1")
        ChooseItem(frm, 2, 1, "I2")
        ClickCell(frm.vsfGld, 2, 1)
        ' Cutting the three-row B1 block leaves a two-row placeholder <1>, so the grid goes from
        ' 18 back to 17 rows.
        frm.mnuCut.PerformClick()
        Assert.Equal({"<1>", "<1>", "<2>"}, Codes(frm).Take(3).ToArray())
        Assert.Equal(17, frm.vsfGld.Rows)
        ClickCell(frm.vsfGld, 5, 1)
        ' Row 5 is block <3> (rows 5-6). The three cut B1 rows replace it, and the following
        ' placeholder, now in row 8, is numbered <4>.
        frm.mnuPaste.PerformClick()
        Assert.Equal({"<1>", "<1>", "<2>", "<2>", "B1", "B1", "B1", "<4>"}, Codes(frm).Take(8).ToArray())
        ' Skip(4) starts at row 5, so these are the pasted rows 5 to 7 of day 1.
        Assert.Equal({"(　)意識", "体温[   ][   ][   ]℃", ""}, DayTexts(frm, 1).Skip(4).Take(3).ToArray())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Days_CopyAndPasteOneDay_AndOneDayOfABlock()
        Dim frm As frmEntPath = PathWithItems()
        ClickCell(frm.vsfGld, 0, 3)
        ' Copying from day 1's header (column 3) takes the whole day column.
        frm.mnuCopyDay.PerformClick()
        ClickCell(frm.vsfGld, 0, 7)
        ' Column 7 is day 3's header, so day 1 is pasted into day 3.
        frm.mnuPasteDay.PerformClick()
        Assert.Equal(DayTexts(frm, 1), DayTexts(frm, 3))
        ' Codes travel with the texts: column 6 is day 3's code column.
        Assert.Equal("I2", frm.vsfGld.get_TextMatrix(2, 6))
        ChooseBunrui(frm, 4, "B2")
        ' Row 4 was placeholder <2>. With J1 on day 1, block B2 grows to rows 4-6.
        ChooseItem(frm, 4, 1, "J1")
        ClickCell(frm.vsfGld, 4, 3)
        ' Copies day 1 of the B2 block, that is rows 4 to 6.
        frm.mnuCopyBlock.PerformClick()
        ClickCell(frm.vsfGld, 5, 9)
        ' The paste is at row 5 on day 4 (column 9), but it fills from the block's first row, 4.
        ' Rows 1-3 of day 4 stay empty.
        frm.mnuPasteBlock.PerformClick()
        Assert.Equal({"", "", "", "(　)点滴", ""}, DayTexts(frm, 4).Take(5).ToArray())
        ' After a row is inserted in the copied block, the clip fills the block's first rows and leaves the last.
        ClickCell(frm.vsfGld, 4, 3)
        frm.mnuInsert.PerformClick()
        ClickCell(frm.vsfGld, 4, 9)
        frm.mnuPasteBlock.PerformClick()
        ' The block now spans rows 4-7, and the three-row clip fills rows 4-6, which leaves row 7
        ' empty.
        Assert.Equal({"(　)点滴", "", ""}, DayTexts(frm, 4).Skip(3).Take(3).ToArray())
        ' A row inserted after a day is copied moves the rows under it, so the day is no longer offered.
        ClickCell(frm.vsfGld, 0, 3)
        frm.mnuCopyDay.PerformClick()
        ClickCell(frm.vsfGld, 2, 3)
        frm.mnuInsert.PerformClick()
        ClickCell(frm.vsfGld, 0, 9)
        frm.mnuEdit.PerformSelect()
        ' Column 9 is day 4's header.
        Assert.False(frm.mnuPasteDay.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Cells_Rows_AndCategories_InsertAndDelete()
        Dim frm As frmEntPath = PathWithItems()
        ClickCell(frm.vsfGld, 1, 3)
        ' Cell insert shifts only day 1's column down by one. The block grows to four rows so that
        ' an empty last row remains.
        frm.mnuCellInsert.PerformClick()
        Assert.Equal({"", "(　)意識", "体温[   ][   ][   ]℃", ""}, DayTexts(frm, 1).Take(4).ToArray())
        Assert.Equal({"B1", "B1", "B1", "B1", "<2>"}, Codes(frm).Take(5).ToArray())
        ClickCell(frm.vsfGld, 1, 3)
        ' Cell delete shifts day 1 up again, but the block keeps its four rows.
        frm.mnuCellDelete.PerformClick()
        Assert.Equal({"(　)意識", "体温[   ][   ][   ]℃", "", ""}, DayTexts(frm, 1).Take(4).ToArray())
        ClickCell(frm.vsfGld, 2, 3)
        ' Row insert moves every column of row 2 and below down. The block becomes five rows, and
        ' <2> moves to row 6.
        frm.mnuInsert.PerformClick()
        Assert.Equal({"(　)意識", "", "体温[   ][   ][   ]℃", "", "", "<2>"}, DayTexts(frm, 1).Take(5).Concat(Codes(frm).Skip(5).Take(1)).ToArray())
        ClickCell(frm.vsfGld, 2, 3)
        frm.mnuDelete.PerformClick()
        Assert.Equal({"(　)意識", "体温[   ][   ][   ]℃", "", ""}, DayTexts(frm, 1).Take(4).ToArray())
        ClickCell(frm.vsfGld, 1, 1)
        ' Inserting on a category cell adds a placeholder block <9> above B1, which now lies in
        ' rows 3-5.
        frm.mnuInsert.PerformClick()
        Assert.Equal({"<9>", "<9>", "B1"}, Codes(frm).Take(3).ToArray())
        ClickCell(frm.vsfGld, 3, 1)
        ' Deleting on the category cell removes the whole B1 block, and <2> follows the new
        ' placeholder.
        frm.mnuDelete.PerformClick()
        Assert.Equal({"<9>", "<9>", "<2>"}, Codes(frm).Take(3).ToArray())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub EditMenu_FollowsTheClickedCellAndTheClip()
        Dim frm As frmEntPath = PathWithItems()
        ' Maps a menu to "hidden" when it is not visible, otherwise to "on" or "off" by Enabled.
        Dim state As Func(Of MenuItem, String) = Function(m) If(m.Visible, If(m.Enabled, "on", "off"), "hidden")
        Dim menus As Func(Of String) =
            Function()
                frm.mnuEdit.PerformSelect()
                ' The order of this array fixes the order of the states in the expected strings
                ' below.
                Return String.Join(",", New MenuItem() {frm.mnuSelectBunrui, frm.mnuSelectItem, frm.mnuCut, frm.mnuCopy, frm.mnuPaste,
                                                        frm.mnuCopyDay, frm.mnuPasteDay, frm.mnuCopyBlock, frm.mnuPasteBlock,
                                                        frm.mnuCellDelete, frm.mnuInsert, frm.mnuDelete}.Select(state))
            End Function
        ' A category holding items: no other category, but cut, insert and delete of the block.
        ClickCell(frm.vsfGld, 1, 1)
        Assert.Equal("off,hidden,on,hidden,off,hidden,hidden,hidden,hidden,hidden,on,on", menus())
        ' On a category cell the insert item carries the category-insert caption.
        Assert.Equal("分類を挿入(&D)", frm.mnuInsert.Text)
        ' A placeholder category: choose only.
        ClickCell(frm.vsfGld, 4, 1)
        ' An empty placeholder category allows only choosing a category; insert and delete are
        ' hidden.
        Assert.Equal("on,hidden,off,hidden,off,hidden,hidden,hidden,hidden,hidden,hidden,hidden", menus())
        ' An item: copy, but no delete of a row holding items.
        ClickCell(frm.vsfGld, 1, 3)
        Assert.Equal("hidden,on,on,on,off,hidden,hidden,on,off,on,on,off", menus())
        frm.mnuCopy.PerformClick()
        ' Its empty last row: paste in the same category, and no delete.
        ClickCell(frm.vsfGld, 3, 5)
        Assert.Equal("hidden,on,off,off,on,hidden,hidden,on,off,off,off,off", menus())
        ' A placeholder block's cells take no items.
        ClickCell(frm.vsfGld, 4, 3)
        Assert.Equal("hidden,off,off,off,off,hidden,hidden,off,off,off,off,off", menus())
        ' A day header: copy the day, and paste once copied.
        ClickCell(frm.vsfGld, 0, 3)
        Assert.Equal("hidden,hidden,hidden,hidden,hidden,on,off,hidden,hidden,hidden,hidden,hidden", menus())
        frm.mnuCopyDay.PerformClick()
        ' Called only so that mnuEdit's select runs and the item states are refreshed.
        menus()
        Assert.True(frm.mnuPasteDay.Enabled)
        ' The right-click menu shows the same items.
        Invoke(frm, "ContextMenu1_Popup", frm.ContextMenu1, EventArgs.Empty)
        ' Each item is compared by text, visibility and enabled state, in menu order.
        Assert.Equal(frm.mnuEdit.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text & m.Visible & m.Enabled),
                     frm.ContextMenu1.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text & m.Visible & m.Enabled))
        ' The File menu drops the day chosen, and with it day copy.
        frm.fileMenu.PerformSelect()
        menus()
        Assert.False(frm.mnuCopyDay.Enabled)
        frm.Dispose()
    End Sub

End Class
