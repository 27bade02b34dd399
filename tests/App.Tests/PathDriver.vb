''' <summary>
''' Masters for the path editor's tests, and the editor's own dialogs answered as a user would.
''' </summary>
Friend Module PathDriver

    ''' <summary>
    ''' A fresh data file with two diseases of 内科 (10 days, and 0 days), one of 外科 (12 days), two categories and items
    ''' of the four types; returns frmEntPath started as the program starts it, shown.
    ''' </summary>
    Friend Function StartEditor() As frmEntPath
        NewData()
        With gmyDB
            .疾病マスタ.Rows.Add("01", "D01", "肺炎", 10)
            .疾病マスタ.Rows.Add("01", "D02", "胃潰瘍", 0)
            .疾病マスタ.Rows.Add("02", "D03", "骨折", 12)
            .パス分類名マスタ.Rows.Add("B1", "観察")
            .パス分類名マスタ.Rows.Add("B2", "処置")
            .パス項目マスタ.Rows.Add("B1", "I1", "意識", "ｱ", 1, False, "", 0)
            .パス項目マスタ.Rows.Add("B1", "I2", "体温", "ﾀ", 2, True, "℃", 0)
            .パス項目マスタ.Rows.Add("B1", "I3", "発赤", "ﾊ", 3, False, "", 1)
            .パス項目マスタ.Rows.Add("B1", "I4", "備考", "ﾊ", 4, False, "", 0)
            .パス項目マスタ.Rows.Add("B2", "J1", "点滴", "ﾀ", 1, False, "", 0)
        End With
        Dim frm As frmEntPath = CType(mfrmFirst(New String() {"App.exe"}), frmEntPath)
        frm.Show()
        Return frm
    End Function

    ''' <summary>Chooses department pintKamoku and disease pintShippei in frmSelectShippei.</summary>
    Friend Function ChooseShippei(ByVal pintKamoku As Integer, ByVal pintShippei As Integer) As Action(Of Form)
        Return Sub(f As Form)
                   Dim sel As frmSelectShippei = CType(f, frmSelectShippei)
                   sel.cboKamoku.SelectedIndex = pintKamoku
                   ClickItem(sel.lvwTable, pintShippei)
                   sel.cmdOK.PerformClick()
               End Sub
    End Function

    ''' <summary>Opens a new path (Ctrl+N) for disease pintShippei of 内科.</summary>
    Friend Sub NewPath(ByVal frm As frmEntPath, Optional ByVal pintShippei As Integer = 0)
        WithDialogs(Sub() frm.mnuNew.PerformClick(), ChooseShippei(0, pintShippei))
    End Sub

    ''' <summary>Double-clicks the category cell of pintRow and chooses category pstrCode.</summary>
    Friend Sub ChooseBunrui(ByVal frm As frmEntPath, ByVal pintRow As Integer, ByVal pstrCode As String)
        WithDialogs(Sub() ClickCell(frm.vsfGld, pintRow, 1, True),
                    Sub(f As Form)
                        Dim sel As frmSelectBunrui = CType(f, frmSelectBunrui)
                        ClickItem(sel.lvwTable, sel.lvwTable.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = pstrCode).Index)
                        sel.cmdOK.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>
    ''' Double-clicks the text cell of day pintDay in pintRow and chooses item pstrCode from the
    ''' whole list ("" for the blank box of 特記事項).
    ''' </summary>
    Friend Sub ChooseItem(ByVal frm As frmEntPath, ByVal pintRow As Integer, ByVal pintDay As Integer, ByVal pstrCode As String)
        WithDialogs(Sub() ClickCell(frm.vsfGld, pintRow, 2 * pintDay + 1, True),
                    Sub(f As Form)
                        Dim sel As frmSelectItem = CType(f, frmSelectItem)
                        ClickItem(sel.lvwTable, sel.lvwTable.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = pstrCode).Index)
                        sel.cmdOK.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>The text cells of one day, rows 1 to the last.</summary>
    Friend Function DayTexts(ByVal frm As frmEntPath, ByVal pintDay As Integer) As String()
        Return Enumerable.Range(1, frm.vsfGld.Rows - 1).Select(Function(r) frm.vsfGld.get_TextMatrix(r, 2 * pintDay + 1)).ToArray()
    End Function

    ''' <summary>The category code column, rows 1 to the last.</summary>
    Friend Function Codes(ByVal frm As frmEntPath) As String()
        Return Enumerable.Range(1, frm.vsfGld.Rows - 1).Select(Function(r) frm.vsfGld.get_TextMatrix(r, 0)).ToArray()
    End Function

End Module
