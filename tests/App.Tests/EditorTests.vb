''' <summary>
''' The master editors, each opened by its selector's 追加・変更 button (frmEntType by /type); a
''' row is added or changed in the editor's grid as a user's entry would be.
''' </summary>
Public Class EditorTests

    ''' <summary>Adds a row through the editor's grid, column name and value in turn.</summary>
    Private Sub AddGridRow(ByVal grid As DataGrid, ByVal ParamArray pValues() As Object)
        ' The manager is taken from the grid's own BindingContext with the same DataSource and
        ' DataMember the grid binds, so the new row lands in the list the grid shows.
        Dim cm As CurrencyManager = CType(grid.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager)
        cm.AddNew()
        ' pValues alternates column name and value, so the loop steps by two and reads each value
        ' at i + 1.
        For i As Integer = 0 To pValues.Length - 1 Step 2
            CType(cm.Current, DataRowView)(CStr(pValues(i))) = pValues(i + 1)
        Next
        ' EndCurrentEdit commits the pending row into the bound table; until then it stays an open
        ' edit.
        cm.EndCurrentEdit()
    End Sub

    Private Function Texts(ByVal lvw As ListView) As String()
        ' SubItems starts with the item's own text, so a row with code B1 and name 観察 reads
        ' "B1|観察".
        Return lvw.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    <Fact>
    Public Sub Bunrui_AddedCategoryIsListedSavedAndChosenForABlock()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ' Cell (1, 1) is the category cell of row 1; the selector's update button opens
        ' frmEntBunrui, which the second handler answers while the first is still running.
        WithDialogs(Sub() ClickCell(frm.vsfGld, 1, 1, True),
                    Sub(f As Form)
                        Dim sel As frmSelectBunrui = CType(f, frmSelectBunrui)
                        ClickItem(sel.lvwTable, 0)
                        sel.cmdUpdate.PerformClick()
                        ' The two seeded categories plus B3, added by the second handler, are
                        ' listed.
                        Assert.Equal({"B1|観察", "B2|処置", "B3|検査"}, Texts(sel.lvwTable))
                        ' The list is filled anew, so OK waits for a row again.
                        Assert.False(sel.cmdOK.Enabled)
                        ClickItem(sel.lvwTable, 2)
                        sel.cmdOK.PerformClick()
                    End Sub,
                    Sub(f As Form)
                        AddGridRow(CType(f, frmEntBunrui).DataGrid1, "パス分類コード", "B3", "パス分類名", "検査")
                        f.Close()
                    End Sub)
        Assert.Equal({"B3", "検査"}, {frm.vsfGld.get_TextMatrix(2, 0), frm.vsfGld.get_TextMatrix(2, 1)})
        ' Reading the file anew proves the save: two seeded categories plus B3 make 3.
        Assert.Equal(3, DataFile().パス分類名マスタ.Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PathMast_AddedItemIsListedByKanaAndTypeSavedAndPlaced()
        Dim frm As frmEntPath = StartEditor()
        NewPath(frm)
        ' The item selector lists only the row's category, so B2 is chosen first; B1's items I1 to
        ' I4 never appear.
        ChooseBunrui(frm, 1, "B2")
        ' Column 3 is day 1's text cell, 2 * 1 + 1 as in ChooseItem.
        WithDialogs(Sub() ClickCell(frm.vsfGld, 1, 3, True),
                    Sub(f As Form)
                        Dim sel As frmSelectItem = CType(f, frmSelectItem)
                        sel.cmdUpdate.PerformClick()
                        ' J2 comes from the editor; the blank 特記事項 entry stays last through each
                        ' filter.
                        Assert.Equal({"J1|点滴|確認", "J2|血圧|測定", "|(特記事項）"}, Texts(sel.lvwTable))
                        ' Index 5 keeps J1, whose kana is ﾀ; index 2 keeps J2, whose kana is ｱ.
                        sel.lstKana.SelectedIndex = 5
                        Assert.Equal({"J1|点滴|確認", "|(特記事項）"}, Texts(sel.lvwTable))
                        sel.lstKana.SelectedIndex = 2
                        Assert.Equal({"J2|血圧|測定", "|(特記事項）"}, Texts(sel.lvwTable))
                        ClickItem(sel.lvwTable, 0)
                        sel.cmdOK.PerformClick()
                    End Sub,
                    Sub(f As Form)
                        Dim ed As frmEntPathMast = CType(f, frmEntPathMast)
                        ' The editor opens filtered to category B2, which holds only J1 at this
                        ' point.
                        Assert.Equal(1, CType(ed.DataGrid1.DataSource, DataView).Count)
                        AddGridRow(ed.DataGrid1, "パス項目コード", "J2", "パス項目名", "血圧", "項目名カナ", "ｱ", "項目タイプ", 2, "測定単位", "mmHg")
                        f.Close()
                    End Sub)
        ' Type 2 with unit mmHg shows as the name, an empty box and the unit.
        Assert.Equal("血圧[   ]mmHg", frm.vsfGld.get_TextMatrix(1, 3))
        ' The saved item carries category B2 although the grid row never entered it.
        Assert.Equal("B2", DataFile().パス項目マスタ.Select("[パス項目コード] = 'J2'")(0)("パス分類コード"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Shippei_AddedDiseaseIsListedSavedAndGivesAGridOfItsDays()
        Dim frm As frmEntPath = StartEditor()
        WithDialogs(Sub() frm.mnuNew.PerformClick(),
                    Sub(f As Form)
                        Dim sel As frmSelectShippei = CType(f, frmSelectShippei)
                        Assert.False(sel.cmdUpdate.Enabled)
                        ' Index 1 is department 02, which holds D03, so D04 joins it.
                        sel.cboKamoku.SelectedIndex = 1
                        sel.cmdUpdate.PerformClick()
                        Assert.Equal({"D03|骨折|12", "D04|虫垂炎|5"}, Texts(sel.lvwTable))
                        Assert.Equal(3, sel.cboKamoku.Items.Count)
                        Assert.False(sel.cmdOK.Enabled)
                        ClickItem(sel.lvwTable, 1)
                        sel.cmdOK.PerformClick()
                    End Sub,
                    Sub(f As Form)
                        Dim ed As frmEntShippei = CType(f, frmEntShippei)
                        Assert.Equal(1, CType(ed.DataGrid1.DataSource, DataView).Count)
                        AddGridRow(ed.DataGrid1, "疾病コード", "D04", "疾病名称", "虫垂炎", "入院日数", 5)
                        f.Close()
                    End Sub)
        ' Five days give 2 * 5 + 2 = 12 columns, and day 5's header sits at 2 * 5 + 1 = 11.
        Assert.Equal(12, frm.vsfGld.Cols)
        Assert.Equal("5日目", frm.vsfGld.get_TextMatrix(0, 11))
        ' The department code comes from the selector, not from the editor's row.
        Assert.Equal("02", DataFile().疾病マスタ.Select("[疾病コード] = 'D04'")(0)("診療科目コード"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub EntType_OpenedByTypeSwitch_WritesChangedNameOnClosing()
        NewData()
        ' With /type, mfrmFirst returns frmEntType instead of frmEntPath.
        Dim frm As frmEntType = Assert.IsType(Of frmEntType)(mfrmFirst(New String() {"App.exe", "/type"}))
        frm.Show()
        Dim cm As CurrencyManager = CType(frm.DataGrid1.BindingContext(frm.DataGrid1.DataSource, frm.DataGrid1.DataMember), CurrencyManager)
        CType(cm.Current, DataRowView)("項目タイプ名称") = "チェック"
        cm.EndCurrentEdit()
        ' The change reaches the file only once the form is closed.
        frm.Close()
        Assert.Equal("チェック", DataFile().項目タイプマスタ.Select("[項目タイプ] = 1")(0)("項目タイプ名称"))
    End Sub

End Class
