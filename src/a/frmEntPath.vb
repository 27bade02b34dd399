' Edits a day-by-day grid stored for one 疾病マスタ row, which is picked in frmSelectShippei, and saves
' the grid back into gmyDB. Column 0 holds a category code and column 1 its name. Each day d then
' uses a hidden code column 2d and a visible text column 2d+1, and each category owns a run of
' consecutive rows sharing one code, with "<n>" marking a category not yet chosen.
' vsfGld_MouseDown records the selection in mintRow/mintCol and the highlight in mColor; the Edit
' handlers act on that selection, then reset it, and mClip is the form's own cut/copy buffer.
' Saving flattens the whole grid into one tab- and CR-delimited string per disease and writes the
' dataset to XML_FILE_NAME.
Option Strict On
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing

Namespace a
Friend Class frmEntPath

    ''' <summary>
    ''' Number of days used for a new grid when the selected row's 入院日数 is 0.
    ''' </summary>
    Private Const CM_InitNissu As Integer = 14
    ''' <summary>
    ''' Categories created for a new path. Each gets CM_InitItemSu rows, so a new grid has 8 × 2 + 1
    ''' = 17 rows counting header row 0.
    ''' </summary>
    Private Const CM_InitBunruiSu As Integer = 8
    Private Const CM_InitItemSu As Integer = 2

    ''' <summary>
    ''' Day d (from 1) keeps its hidden code in column 2d and its text in column 2d + 1, which is
    ''' why the handlers below use mintCol - 1 as the code column of a text cell.
    ''' </summary>
    Private Const CM_col分類コード As Integer = 0
    Private Const CM_col分類名称 As Integer = 1
    ''' <summary>
    ''' Highest "&lt;n&gt;" number handed out so far. msubEditBunruiGrid, mnuPaste and mnuInsert
    ''' raise it before using it, so the next new placeholder is one above this value.
    ''' </summary>
    Private mintMaxBunruiSu As Integer

    ''' <summary>
    ''' Selected cell: -1 means nothing is selected, and mintRow 0 means a whole day column was
    ''' picked from its header. For column 1, vsfGld_MouseDown stores the first row of the clicked
    ''' block.
    ''' </summary>
    Private mintCol As Integer = -1
    Private mintRow As Integer = -1
    ''' <summary>
    ''' Internal clipboard. New, Open, Save As, Delete, Clear, the File menu and the double-click
    ''' pickers all empty it, so nothing copied before those actions can be pasted afterwards.
    ''' </summary>
    Private mClip As StructClip
    ''' <summary>
    ''' Cells currently painted aqua. msubRecoverColor repaints exactly this range and then resets
    ''' it to -1.
    ''' </summary>
    Private mColor As ColoredPos
    Public mrowShippei As Cpath.疾病マスタRow
    ''' <summary>
    ''' Set by the editing handlers and cleared by New, Open and Save; Closing and Print offer to
    ''' save while it is True.
    ''' </summary>
    Private mblnUpdate As Boolean
    Private mblnMouseDown As Boolean = False '右クリック用
    ''' <summary>
    ''' True only after a day header was clicked. mnuEdit_Select enables Copy Day and Paste Day only
    ''' in that state.
    ''' </summary>
    Private mblnColSelect As Boolean = False

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The clip is cleared even if the dialog is cancelled; the changed flag is reset only for a new
    ''' path.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Dim j As Integer

        Dim objSelectShippeiForm As New frmSelectShippei
        Dim objShippeiRow As Cpath.疾病マスタRow

        ' Passed True here and in Save As, but False in Open.
        objSelectShippeiForm.mflgAll = True
        objSelectShippeiForm.ShowDialog()
        If objSelectShippeiForm.DialogResult = System.Windows.Forms.DialogResult.OK Then

            ' Item(0) of the selection is read directly, so an OK result is treated as having one
            ' selected item whose Tag is the disease row.
            objShippeiRow = CType(objSelectShippeiForm.lvwTable.SelectedItems.Item(0).Tag, Cpath.疾病マスタRow)

            lblShippei.Text = objShippeiRow.疾病名称
            lblNissuu.Text = objShippeiRow.入院日数.ToString
            ' The old highlight is repainted before the grid is rebuilt, because mColor holds
            ' positions in the old layout.
            Call msubRecoverColor()
            ' Builds an empty grid from the disease's day count (0 falls back to 14 days) with
            ' eight two-row placeholder categories.
            Call msubClearGrid(objShippeiRow.入院日数)
            vsfGld.Enabled = True
            mrowShippei = objShippeiRow
            mintCol = -1
            mintRow = -1
            mnuEdit.Enabled = True
            mnuSave.Enabled = True
            mnuSaveAs.Enabled = True
            mnuPrint.Enabled = True
            Me.ContextMenu = ContextMenu1
            ' The fresh grid counts as unchanged, so closing right away does not prompt to save.
            mblnUpdate = False
        End If
        objSelectShippeiForm.Dispose()

        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""

        ' Columns from 2 on cannot be sorted, so a header click cannot reorder rows and break the
        ' category blocks.
        For j = CM_col分類名称 + 1 To vsfGld.Cols - 1
            vsfGld.ColumnCollection(j).AllowSorting = False
        Next j

        ' Column 3 is day 1's text column.
        vsfGld.LeftCol = 3
        vsfGld.TopRow = 1
    End Sub

    Private Sub msubClearGrid(ByVal pintMaxNissuu As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' Merging is switched off while cells are written and set back to fixed-only once the grid
        ' is filled.
        vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeNever
        If pintMaxNissuu = 0 Then
            pintMaxNissuu = CM_InitNissu
        End If
        ' Two columns per day plus the code and name columns. For example, 14 days gives 2 × 14 +
        ' 2 = 30 columns, indexes 0–29.
        vsfGld.Cols = (2 * pintMaxNissuu) + (CM_col分類名称 + 1)
        vsfGld.Row = 0
        For i = 1 To pintMaxNissuu
            vsfGld.set_ColWidth(2 * i, 0)
            ' Day headers go on row 0 into the odd text columns, so "1日目" sits in column 3 and
            ' "14日目" in column 29.
            vsfGld.Col = (2 * i) + 1
            vsfGld.Text = i.ToString & "日目"
            vsfGld.CellAlignment = Classic.AlignmentSettings.flexAlignCenterCenter
        Next i

        ' 1つの分類名につき2行
        vsfGld.Rows = (CM_InitItemSu * CM_InitBunruiSu) + 1
        For i = 1 To CM_InitBunruiSu
            For j = 1 To CM_InitItemSu
                With vsfGld
                    ' Row of item j of category i. With two rows per category, category 3 fills
                    ' rows 5 and 6.
                    .Row = ((i - 1) * CM_InitItemSu) + j
                    .Col = CM_col分類名称
                    .CellAlignment = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                    ' Code and name both get "<i>". Blocks are told apart by the number in column
                    ' 0, and the "<*>" pattern marks a category that has not been chosen.
                    .Text = "<" & i.ToString & ">"
                    .Col = CM_col分類コード
                    .Text = "<" & i.ToString & ">"
                    ' Empties every day cell of the row, so no text from a previously shown path
                    ' remains in these rows.
                    For k = 2 To .Cols - 1
                        .Col = k
                        .Text = ""
                    Next k
                End With
            Next j
        Next i

        vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
        ' Sizes columns 2 onward to their contents; the even columns are zeroed again right after.
        vsfGld.AutoSizeCols(2, vsfGld.Cols - 1, 0)
        ' 2009/9/5 セル幅0のコードはAutoSizeColsメソッドの後
        For i = 0 To vsfGld.Cols - 1 Step 2
            vsfGld.set_ColWidth(i, 0)
        Next i
        vsfGld.TopRow = 1
        vsfGld.LeftCol = 2

        ' The next placeholder added is "<9>".
        mintMaxBunruiSu = CM_InitBunruiSu
        ' The clip refers to rows of the old grid, so it is discarded.
        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""

    End Sub

    Private Sub mnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Assigns the chosen category to the selected placeholder block. Starting at mintRow (the
    ''' block's top row), it rewrites code and name on each following row that still has the old
    ''' code. For example, a "&lt;3&gt;" block on rows 5–6 gets the new code on both rows and stops
    ''' at row 7. If the block ran through the last grid row, a new placeholder category is
    ''' appended, so an empty category remains at the bottom.
    ''' </summary>
    Private Sub msubEditBunruiGrid(ByVal pstrCode As String, ByVal pstrText As String)

        Const FLG_LAST_ROW As Boolean = True
        Dim j As Integer

        Dim strBunruiCode As String
        Dim blnLast As Boolean

        strBunruiCode = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
        blnLast = False
        vsfGld.Col = mintCol
        vsfGld.Row = mintRow
        ' Returns the selected name cell to the fixed-cell color used by the category column.
        vsfGld.CellBackColor = (vsfGld.BackColorFixed)
        For j = mintRow To vsfGld.Rows - 1
            If vsfGld.get_TextMatrix(j, CM_col分類コード) = strBunruiCode Then
                vsfGld.set_TextMatrix(j, CM_col分類コード, pstrCode)
                vsfGld.set_TextMatrix(j, CM_col分類名称, pstrText)
                ' blnLast ends True only when the rewritten block reached the final grid row.
                blnLast = (j = (vsfGld.Rows - 1))
            Else
                Exit For
            End If
        Next j

        If blnLast = FLG_LAST_ROW Then
            mintMaxBunruiSu = mintMaxBunruiSu + 1
            Call msubAddBunrui()
        End If

        mintCol = -1
        mintRow = -1
        mblnUpdate = True
    End Sub

    ''' <summary>
    ''' Appends CM_InitItemSu rows labelled with the current mintMaxBunruiSu. Callers raise the
    ''' counter first, so after the eight initial categories the first call adds "&lt;9&gt;".
    ''' </summary>
    Private Sub msubAddBunrui()
        Dim i As Integer

        ' 最終行に行を追加する
        ' 1つの分類名につき2行
        With vsfGld
            For i = 1 To CM_InitItemSu
                .Rows = .Rows + 1
                ' Each increase of Rows adds one row at the bottom. That row gets the placeholder
                ' in both column 0 and column 1, and its day cells stay empty.
                .Row = .Rows - 1
                .Col = CM_col分類名称
                .CellAlignment = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                .Text = "<" & mintMaxBunruiSu.ToString & ">"
                .Col = CM_col分類コード
                .Text = "<" & mintMaxBunruiSu.ToString & ">"

            Next i
        End With

    End Sub

    ''' <summary>
    ''' Writes the chosen item into the selected day cell. The display text is built from the item
    ''' type, the item code goes into hidden column mintCol - 1, and Nothing produces an empty
    ''' bracket with code "999". Afterwards the block gets a row appended below if the selected row
    ''' was its last one.
    ''' </summary>
    Private Sub msubEditItemGrid(ByVal pRow As Cpath.パス項目マスタRow)

        Dim dv As DataView
        Dim f形式 As String
        Dim strText As String

        mblnUpdate = True
        With vsfGld
            If pRow Is Nothing Then
                strText = "[　　　　　　　　　　]"
                .set_TextMatrix(mintRow, mintCol - 1, "999")
            Else
                With pRow
                    Select Case .項目タイプ
                        Case 1  '[チェックボックスタイプ]
                            strText = "(　)" & .パス項目名
                        Case 2  '[所見タイプ]
                            strText = .パス項目名
                            If pRow.複数回観察 Then
                                strText = strText & "[   ][   ][   ]"
                            Else
                                strText = strText & "[   ]"
                            End If

                            If (Not .測定単位 = "") Then
                                strText = strText & .測定単位
                            End If

                        Case 3  '[所見タイプコード]
                            strText = .パス項目名
                            ' DefaultView is the table's shared view, so this RowFilter stays on
                            ' it after the method returns.
                            dv = gmyDB.所見形式マスタ.DefaultView
                            Try
                                ' The format code is compared as a number, so the filter value has
                                ' no quotes.
                                dv.RowFilter = "[所見形式コード] = " & .所見形式.ToString
                            Catch ex As Exception
                                Dim strMesg As String
                                strMesg = ""
                                strMesg = strMesg & "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
                                strMesg = strMesg & "プロセジャ名＝ msubEditItemGrid " & System.Environment.NewLine & System.Environment.NewLine
                                strMesg = strMesg & ex.Message
                                MessageBox.Show(strMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            ' When no format row matches, four spaces are appended in place of a
                            ' format.
                            If dv.Count > 0 Then
                                f形式 = CType(dv.Item(0).Row, Cpath.所見形式マスタRow).所見形式
                            Else
                                f形式 = "    "
                            End If

                            ' 複数回観察データ対応
                            If (pRow.複数回観察) Then
                                strText = strText & f形式 & f形式 & f形式
                            Else
                                strText = strText & f形式
                            End If

                        Case 4  '[手入力タイプ]
                            strText = pRow.パス項目名 & "(    )"

                    End Select
                End With
                .set_TextMatrix(mintRow, mintCol - 1, pRow.パス項目コード)
            End If

            ' .Text writes to the grid's current Row/Col, which vsfGld_MouseDown left on the
            ' selected cell. msubRecoverColor therefore has to come after this line, because it
            ' moves Row and Col.
            .Text = strText
            Call msubRecoverColor()
            .AutoSizeCol(mintCol, 0)

            '2005/10 手落ち修正
            If mintRow = (.Rows - 1) Then
                ' The selected row was the block's last one, either at the grid end or followed by
                ' another category. A row of the same category is inserted below it, so the block
                ' keeps an empty row at its bottom for the next item.
                Call msubInsertRow(mintRow)
            ElseIf .get_TextMatrix(mintRow, CM_col分類コード) <> .get_TextMatrix(mintRow + 1, CM_col分類コード) Then
                Call msubInsertRow(mintRow)
            End If

            ' The selection is dropped, so the next command needs a fresh click.
            mintCol = -1
            mintRow = -1

        End With

    End Sub

    ''' <summary>
    ''' Inserts a row directly below pintRow carrying pintRow's category code and name as two
    ''' tab-separated fields for columns 0 and 1. With pintRow 0, the header's first two cells are
    ''' copied instead, which mnuInsert then overwrites.
    ''' </summary>
    Private Sub msubInsertRow(ByVal pintRow As Integer)

        Dim strText As String

        strText = vsfGld.get_TextMatrix(pintRow, CM_col分類コード) & Chr(9) & vsfGld.get_TextMatrix(pintRow, CM_col分類名称)
        vsfGld.AddItem(strText, pintRow + 1)

    End Sub

    ''' <summary>
    ''' Rebuilds the right-click menu from a clone of the Edit menu after mnuEdit_Select has set
    ''' visibility and enabled state, so both menus offer the same commands for the current
    ''' selection.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

        Dim myMenuItem As MenuItem


        Call mnuEdit_Select(Nothing, Nothing)
        ContextMenu1.MenuItems.Clear()
        ' MergeMenu adds cloned items, so the earlier Clear keeps them from piling up across
        ' popups.
        ContextMenu1.MergeMenu(mnuEdit.CloneMenu)

        '(2009/9/11I) ショートカットキーを見せない
        For Each myMenuItem In ContextMenu1.MenuItems
            myMenuItem.ShowShortcut = False
        Next myMenuItem

    End Sub

    ''' <summary>
    ''' Sets which Edit commands are shown and enabled. There are three cases: the category name
    ''' column, a data cell (mintRow &gt; 0), and otherwise the day header (mintRow 0) or no
    ''' selection. vsfGld_DoubleClick and the context popup call this first and then act only on
    ''' enabled items.
    ''' </summary>
    Private Sub mnuEdit_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Select

        Const FLG_RET_AVAILABLE As Boolean = True             '挿入・削除可能な状態

        Dim blnItemExist As Boolean       '項目データが存在するならTrue, しないならFalse
        Dim blnSelected As Boolean        'セルがクリックされていればTrue
        Dim blnItemExists As Boolean
        Dim intStartRow As Integer
        Dim intEndRow As Integer
        Dim i As Integer

        ' A row whose code matches "<*>" belongs to a category not yet chosen, so it does not
        ' count as selected. On such a row, Cut, Clear, Insert, Delete and item selection stay
        ' disabled.
        If mintRow <= 0 Then
            blnSelected = False
        Else
            blnSelected = Not ((vsfGld.get_TextMatrix(mintRow, CM_col分類コード) Like "<*>"))
        End If

        If mintCol = CM_col分類名称 Then
            '分類名のとき

            mnuSelectBunrui.Visible = True
            mnuSelectItem.Visible = False
            mnuDummy1.Visible = True
            mnuCut.Visible = True
            mnuCopy.Visible = False
            mnuPaste.Visible = True
            mnuClear.Visible = True
            mnuDummy2.Visible = False
            mnuCopyDay.Visible = False
            mnuPasteDay.Visible = False
            mnuCopyBlock.Visible = False
            mnuPasteBlock.Visible = False
            mnuDummy3.Visible = True
            mnuCellDelete.Visible = False
            mnuCellInsert.Visible = False
            mnuInsert.Visible = True
            mnuDelete.Visible = True

            ' A category can be chosen only while no cell from column 2 on in its block has text.
            blnItemExist = mfblnItemSonzaiCheck()

            mnuSelectBunrui.Enabled = Not blnItemExist
            mnuCut.Enabled = blnSelected
            ' Only a cut category block ("B") can be pasted onto a name cell; mnuCopy stores
            ' nothing for the name column.
            mnuPaste.Enabled = ((mClip.ClipType = "B"))
            mnuClear.Enabled = blnSelected
            mnuInsert.Visible = blnSelected
            mnuDelete.Visible = blnSelected
            mnuInsert.Enabled = blnSelected
            mnuDelete.Enabled = blnSelected

            mnuInsert.Text = "分類を挿入(&D)"
            mnuDelete.Text = "分類を削除(&D)"

        ElseIf mintRow > 0 Then
            'データ領域なら

            mnuSelectBunrui.Visible = False
            mnuSelectItem.Visible = True
            mnuDummy1.Visible = True
            mnuCut.Visible = True
            mnuCopy.Visible = True
            mnuPaste.Visible = True
            mnuClear.Visible = True
            mnuDummy2.Visible = True
            mnuCopyDay.Visible = False
            mnuPasteDay.Visible = False
            mnuCopyBlock.Visible = True
            mnuPasteBlock.Visible = True
            mnuDummy3.Visible = True
            mnuCellDelete.Visible = True
            mnuCellInsert.Visible = True
            mnuInsert.Visible = True
            mnuDelete.Visible = True

            mnuInsert.Text = "行を挿入(&I)"
            mnuDelete.Text = "行を削除(&D)"

            If blnSelected Then
                '(1)クリックされていたら[貼り付けが可能かどうか]
                '1)貼り付けるものが項目でアクティブセルの項目が存在していないなら
                '2)同一分類内の行なら


                blnItemExists = Not (vsfGld.get_TextMatrix(mintRow, mintCol) = "")

                mnuSelectItem.Enabled = True
                mnuCut.Enabled = blnItemExists
                mnuCopy.Enabled = blnItemExists
                mnuPaste.Enabled = ((mClip.ClipType = "I") And (mClip.ClipBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)))
                mnuClear.Enabled = blnItemExists
                mnuCopyBlock.Enabled = True
                mnuPasteBlock.Enabled = ((mClip.ClipType = "L") And (mClip.ClipBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)))
                ' Inserting a row is offered only on a cell that has text.
                mnuInsert.Enabled = blnItemExists
                '2005/01/19 削除不可問題修正(1)
                Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)
                ' Deleting a row needs a block of at least three rows, an empty selected row, and
                ' a row that is not the block's last. For example, block 5–8 gives 8 − 5 = 3 > 1,
                ' so empty row 6 can be deleted but row 8 cannot.
                If (intEndRow - intStartRow) > 1 Then
                    If mfblnDataAri(mintRow) = False Then
                        mnuDelete.Enabled = (Not (intEndRow = mintRow))
                    Else
                        mnuDelete.Enabled = False
                    End If
                Else
                    mnuDelete.Enabled = False
                End If


                blnItemExists = False


                ' Cell insert and cell delete shift this column from mintRow to the block end, so
                ' they are enabled only when some cell in that range has text.
                For i = mintRow To intEndRow
                    If vsfGld.get_TextMatrix(i, mintCol) <> "" Then
                        blnItemExists = True
                        Exit For
                    End If
                Next i
                mnuCellDelete.Enabled = blnItemExists
                mnuCellInsert.Enabled = blnItemExists

            Else
                mnuSelectItem.Enabled = False
                mnuCut.Enabled = False
                mnuCopy.Enabled = False
                mnuPaste.Enabled = False
                mnuClear.Enabled = False
                mnuCopyBlock.Enabled = False
                mnuPasteBlock.Enabled = False
                mnuCellDelete.Enabled = False
                mnuCellInsert.Enabled = False
                mnuInsert.Enabled = False
                mnuDelete.Enabled = False
            End If

        Else
            'ヘッダー行なら

            mnuSelectBunrui.Visible = False
            mnuSelectItem.Visible = False
            mnuDummy1.Visible = False
            mnuCut.Visible = False
            mnuCopy.Visible = False
            mnuPaste.Visible = False
            mnuClear.Visible = False
            mnuDummy2.Visible = False
            mnuCopyDay.Visible = True
            mnuPasteDay.Visible = True
            mnuCopyBlock.Visible = False
            mnuPasteBlock.Visible = False
            mnuDummy3.Visible = False
            mnuCellDelete.Visible = False
            mnuCellInsert.Visible = False
            mnuInsert.Visible = False
            mnuDelete.Visible = False

            ' Copy Day needs a clicked day header; Paste Day also needs a copied day ("D") in the
            ' clip.
            If mblnColSelect = FLG_RET_AVAILABLE Then
                mnuCopyDay.Enabled = True
                mnuPasteDay.Enabled = ((mClip.ClipType = "D"))
            Else
                mnuCopyDay.Enabled = False
                mnuPasteDay.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' True if any cell from column 2 onward in the block containing mintRow has text. It scans row
    ''' by row and leaves at the first hit.
    ''' </summary>
    Private Function mfblnItemSonzaiCheck() As Boolean

        Dim i As Integer
        Dim j As Integer

        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)
        mfblnItemSonzaiCheck = False
        For i = intStartRow To intEndRow
            For j = CM_col分類名称 + 1 To vsfGld.Cols - 1
                If Not ((vsfGld.get_TextMatrix(i, j) = "")) Then
                    mfblnItemSonzaiCheck = True
                    GoTo FUNC_END
                End If
            Next j
        Next i

FUNC_END:

    End Function

    ''' <summary>
    ''' True if pintRow has text in any column from 3 on. Column 2, day 1's hidden code, is not
    ''' examined, so day 1 is judged by its text in column 3.
    ''' </summary>
    Private Function mfblnDataAri(ByVal pintRow As Integer) As Boolean

        mfblnDataAri = False
        Dim i As Integer
        '項目データの存在チェック

        For i = CM_col分類名称 + 2 To vsfGld.Cols - 1
            If Not ((vsfGld.get_TextMatrix(pintRow, i) = "")) Then
                mfblnDataAri = True
                GoTo FUNC_END
            End If
        Next i

FUNC_END:

    End Function

    ''' <summary>
    ''' Both picker commands reuse the double-click handler, which chooses the category or item
    ''' dialog from mintCol.
    ''' </summary>
    Private Sub mnuSelectBunrui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectBunrui.Click
        Call vsfGld_DoubleClick(Nothing, Nothing)
    End Sub

    Private Sub mnuSelectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectItem.Click
        Call vsfGld_DoubleClick(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Cutting a category copies the whole block into the clip and resets the block to a
    ''' placeholder; cutting a cell copies its code and text and empties it. For a block, each row
    ''' becomes one CR-separated line. ClipCode takes the even columns 0, 2, 4… and ClipText the odd
    ''' columns 1, 3, 5…, joined by tabs. For example, a two-day row A, Name, c1, t1, c2, t2 gives
    ''' codes A, c1, c2 and texts Name, t1, t2.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        Dim i As Integer
        Dim j As Integer
        Dim strClipCode As String
        Dim strClipText As String
        Dim intStartRow As Integer
        Dim intEndRow As Integer


        mblnUpdate = True
        If mintCol = CM_col分類名称 Then
            mClip.ClipType = "B"
            mClip.ClipBunrui = ""
            Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)
            strClipCode = ""
            strClipText = ""
            For i = intStartRow To intEndRow
                If i <> intStartRow Then
                    strClipCode = strClipCode & Chr(13)
                    strClipText = strClipText & Chr(13)
                End If
                For j = 0 To vsfGld.Cols - 1 Step 2
                    If j <> 0 Then
                        strClipCode = strClipCode & Chr(9)
                        strClipText = strClipText & Chr(9)
                    End If
                    strClipCode = strClipCode & vsfGld.get_TextMatrix(i, j)
                    strClipText = strClipText & vsfGld.get_TextMatrix(i, j + 1)
                Next j
            Next i
            mClip.ClipCode = strClipCode
            mClip.ClipText = strClipText
            mClip.ClipCol = mintCol
            mClip.ClipRow = mintRow
            ' ClipRows tells mnuPaste how many rows to rebuild the target block with.
            mClip.ClipRows = intEndRow - intStartRow + 1
            ' The source block shrinks back to two "<n>" rows.
            Call msubClearBunrui()
        Else
            ' ClipBunrui records the source category, which mnuEdit_Select compares before
            ' enabling Paste.
            mClip.ClipType = "I"
            mClip.ClipBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
            mClip.ClipCode = vsfGld.get_TextMatrix(mintRow, mintCol - 1)
            mClip.ClipText = vsfGld.get_TextMatrix(mintRow, mintCol)
            mClip.ClipCol = mintCol
            mClip.ClipRow = mintRow
            vsfGld.set_TextMatrix(mintRow, mintCol - 1, "")
            vsfGld.set_TextMatrix(mintRow, mintCol, "")
        End If


    End Sub

    ''' <summary>
    ''' Copying is defined only for a day cell. On the name column only the origin position is
    ''' recorded, and ClipType keeps its previous value.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        If mintCol = CM_col分類名称 Then     '挿入・削除不可
        Else
            mClip.ClipType = "I"
            mClip.ClipBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
            mClip.ClipCode = vsfGld.get_TextMatrix(mintRow, mintCol - 1)
            mClip.ClipText = vsfGld.get_TextMatrix(mintRow, mintCol)
            ' 2005/04/14 コピー時にアクティブなセルを退避
        End If
        mClip.ClipCol = mintCol
        mClip.ClipRow = mintRow
    End Sub

    ''' <summary>
    ''' Pasting onto a category name replaces the target block with the clipped rows; pasting onto a
    ''' cell writes the clipped code and text into it.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click

        Const FLG_LAST_ROW As Boolean = True
        Dim i As Integer
        Dim j As Integer
        Dim intRow As Integer
        Dim strCode() As String
        Dim strText() As String
        Dim strCodeKoumoku() As String
        Dim strTextKoumoku() As String
        Dim blnLast As Boolean

        mblnUpdate = True
        If mintCol = CM_col分類名称 Then
            ' The target is first reset to two placeholder rows and then grown. For example, a
            ' 4-row clip inserts rows for i = 2 and 3, giving four rows that all carry mintRow's
            ' code.
            Call msubClearBunrui()
            For i = 0 To mClip.ClipRows - 1
                If i >= 2 Then
                    Call msubInsertRow(mintRow + 1)
                End If
            Next
            strCode = Split(mClip.ClipCode, Chr(13))
            strText = Split(mClip.ClipText, Chr(13))
            blnLast = False
            For i = 0 To mClip.ClipRows - 1
                ' Clip line i goes to row mintRow + i, and field j of a line lands in code column
                ' 2j and text column 2j + 1. Field 0 therefore restores the category code and
                ' name.
                strCodeKoumoku = Split(strCode(i), Chr(9))
                strTextKoumoku = Split(strText(i), Chr(9))
                intRow = i + mintRow
                For j = 0 To UBound(strCodeKoumoku)
                    ' blnLast ends up describing the last written row. If that row is the grid's
                    ' final row, a new placeholder category is appended, as in msubEditBunruiGrid.
                    blnLast = intRow = (vsfGld.Rows - 1)
                    vsfGld.set_TextMatrix(intRow, 2 * j, strCodeKoumoku(j))
                    vsfGld.set_TextMatrix(intRow, (2 * j) + 1, strTextKoumoku(j))
                Next j
            Next i
            If blnLast = FLG_LAST_ROW Then
                mintMaxBunruiSu = mintMaxBunruiSu + 1
                Call msubAddBunrui()
            End If
        Else
            vsfGld.set_TextMatrix(mintRow, mintCol - 1, mClip.ClipCode)
            vsfGld.set_TextMatrix(mintRow, mintCol, mClip.ClipText)

            '2005/10 手落ち修正
            If mintRow = (vsfGld.Rows - 1) Then
                ' Same rule as in msubEditItemGrid: when the pasted row was the block's last one,
                ' a row of the same category is inserted below it.
                Call msubInsertRow(mintRow)
            ElseIf vsfGld.get_TextMatrix(mintRow, CM_col分類コード) <> vsfGld.get_TextMatrix(mintRow + 1, CM_col分類コード) Then
                Call msubInsertRow(mintRow)
            End If

            vsfGld.AutoSizeCol(mintCol, 0)

        End If

    End Sub

    ''' <summary>
    ''' On a cell, the selected row is removed. On the name column, every row from mintRow down that
    ''' shares its code is removed, which relies on mintRow being the block's first row.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Dim strBunrui As String

        ' The highlight is repainted before rows are removed, since removal shifts the row numbers
        ' held in mColor.
        msubRecoverColor()
        If mintCol <> CM_col分類名称 Then
            vsfGld.RemoveItem(mintRow)
            mintCol = -1
            mintRow = 1
        Else
            strBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
            Do While vsfGld.get_TextMatrix(mintRow, CM_col分類コード) = strBunrui
                vsfGld.RemoveItem(mintRow)
            Loop
        End If

        ' Rows have moved, so the clip is discarded, including a copied day.
        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""
        mintRow = -1
        mintCol = -1
        mblnUpdate = True

    End Sub

    ''' <summary>
    ''' Copies one day (code and text columns) for rows 1..Rows-1 as tab-joined strings. This gives
    ''' Rows-1 entries. Inserting or deleting rows drops the copy.
    ''' </summary>
    Private Sub mnuCopyDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyDay.Click

        Dim i As Integer
        Dim strClipsCode() As String
        Dim strClipsText() As String

        ReDim strClipsCode(vsfGld.Rows - 2)
        ReDim strClipsText(vsfGld.Rows - 2)
        For i = 1 To vsfGld.Rows - 1
            ' mintCol is the day's text column chosen from the header, so mintCol - 1 is that
            ' day's code column.
            strClipsCode(i - 1) = vsfGld.get_TextMatrix(i, mintCol - 1)
            strClipsText(i - 1) = vsfGld.get_TextMatrix(i, mintCol)
        Next
        mClip.ClipType = "D"
        mClip.ClipBunrui = ""
        mClip.ClipCode = Join(strClipsCode, Chr(9))
        mClip.ClipText = Join(strClipsText, Chr(9))
        mClip.ClipCol = mintCol
        mClip.ClipRow = mintRow

    End Sub

    Private Sub mnuPasteDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPasteDay.Click
        Dim i As Integer
        Dim strCodeDay() As String
        Dim strTextDay() As String

        strCodeDay = Split(mClip.ClipCode, Chr(9))
        strTextDay = Split(mClip.ClipText, Chr(9))
        mblnUpdate = True
        ' This expects Rows-1 clip entries. Row inserts and deletes drop the clip, so the row count
        ' is the one the day was copied from.
        For i = 1 To vsfGld.Rows - 1
            vsfGld.set_TextMatrix(i, mintCol - 1, strCodeDay(i - 1))
            vsfGld.set_TextMatrix(i, mintCol, strTextDay(i - 1))
        Next
        vsfGld.AutoSizeCol(mintCol, 0)

    End Sub

    ''' <summary>
    ''' Saves by replacement: every stored row for this disease is deleted, and the whole grid,
    ''' including header row 0 and the hidden code columns, is joined with tabs between columns and
    ''' CR between rows. The result is added as one new row and the dataset is written to
    ''' XML_FILE_NAME. For example, a 17-row, 30-column grid gives 17 lines of 30 fields each.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Dim strView As String
        Dim i As Integer
        Dim j As Integer

        ' The flag is cleared before writing, so a failed XML write still leaves it False.
        mblnUpdate = False
        Call msubDeleteShippei()
        strView = ""
        ' msubDispPath reads back exactly this layout, so row 0 and column 0 are part of the
        ' stored text.
        For i = 0 To vsfGld.Rows - 1
            If strView <> "" Then
                strView = strView & Chr(13)
            End If
            For j = 0 To vsfGld.Cols - 1
                If j <> 0 Then
                    strView = strView & Chr(9)
                End If
                strView = strView & vsfGld.get_TextMatrix(i, j)
            Next
        Next
        Call msubAddPath(strView)

        Try
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch excpt As Exception
            Dim strMesg As String
            strMesg = ""
            strMesg = strMesg & "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & "プロセジャ名＝ mnuSave_Click " & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & excpt.Message
            MessageBox.Show(strMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row keyed by the current disease's 診療科目コード and 疾病コード that holds the flattened grid.
    ''' msubDeleteShippei runs first in mnuSave; without it a second row for the same disease would
    ''' be added.
    ''' </summary>
    Private Sub msubAddPath(ByVal pstrText As String)

        Dim rowNew As Cpath.疾病別クリニカルパスRow

        Try
            rowNew = gmyDB.疾病別クリニカルパス.New疾病別クリニカルパスRow
            rowNew.診療科目コード = mrowShippei.診療科目コード
            rowNew.疾病コード = mrowShippei.疾病コード
            rowNew.内容 = pstrText
            gmyDB.疾病別クリニカルパス.Add疾病別クリニカルパスRow(rowNew)
        Catch excpt As Exception
            Dim strMesg As String
            strMesg = ""
            strMesg = strMesg & "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & "プロセジャ名＝ msubAddPath " & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & excpt.Message
            MessageBox.Show(strMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every path row whose department and disease codes match mrowShippei. Single quotes
    ''' in the codes are doubled so they stay inside the filter's string literals.
    ''' </summary>
    Private Sub msubDeleteShippei()
        Dim dv As DataView
        Dim r() As System.Data.DataRowView
        Dim i As Integer


        dv = gmyDB.疾病別クリニカルパス.DefaultView
        With dv
            .RowFilter = "[診療科目コード] = '" & Replace(mrowShippei.診療科目コード, "'", "''") & "' And " & "[疾病コード]     = '" & Replace(mrowShippei.疾病コード, "'", "''") & "'"
            If dv.Count <> 0 Then
                ' The rows are copied to an array first because deleted rows leave the view and
                ' shift its indexes. The For bounds are evaluated once, so the loop still visits
                ' each copied row.
                ReDim r(dv.Count - 1)
                dv.CopyTo(r, 0)
                For i = 0 To dv.Count - 1
                    CType(r(i).Row, Cpath.疾病別クリニカルパスRow).Delete()
                Next i
            End If
        End With

    End Sub

    ''' <summary>
    ''' On unsaved changes it asks Yes/No/Cancel: Yes saves, No closes without saving, and Cancel
    ''' stops the close and skips everything after. It then stores the last normal-state bounds,
    ''' writes the dataset to XML, saves the bounds in the registry, and clears the global
    ''' references to this form.
    ''' </summary>
    Private Sub frmEntPath_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Const FLG_UPDATE As Boolean = True
        Dim intBtn As Integer
        Dim regkey As Microsoft.Win32.RegistryKey

        If mblnUpdate = FLG_UPDATE Then
            intBtn = MessageBox.Show("パスが変更されています。" & System.Environment.NewLine & System.Environment.NewLine & "閉じる前に保存しますか" & System.Environment.NewLine & System.Environment.NewLine & "閉じる前に保存する場合『はい』" & System.Environment.NewLine & "保存しないで閉じる場合『いいえ』" & System.Environment.NewLine & "閉じることを取り消す場合『キャンセル』をクリックしてください", "確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Select Case intBtn
                Case System.Windows.Forms.DialogResult.Yes
                    mnuSave_Click(Nothing, Nothing)
                Case System.Windows.Forms.DialogResult.No
                Case System.Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    GoTo FUNC_END
            End Select
        End If


        ' Move and Resize update myPos and mySize only in the Normal state, so a maximized or
        ' minimized form saves its last normal bounds.
        If WindowState = FormWindowState.Normal Then
            myPos = Me.Location
            mySize = ClientSize
        End If

        Try
            ' The XML is written even after "No", but grid edits reach the dataset only through
            ' mnuSave, so unsaved grid changes are not written.
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch excpt As Exception
            Dim strMesg As String
            strMesg = ""
            strMesg = strMesg & "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & "プロセジャ名＝ frmEntPath_Closing " & System.Environment.NewLine & System.Environment.NewLine
            strMesg = strMesg & excpt.Message
            MessageBox.Show(strMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The bounds go under a fixed key in the current user's hive each time the form closes.
        regkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\ObnoVik1\OtasukeNrs\CP_Maker")
        regkey.SetValue("LEFT", myPos.X)
        regkey.SetValue("TOP", myPos.Y)
        regkey.SetValue("WIDTH", mySize.Width)
        regkey.SetValue("HEIGHT", mySize.Height)
        regkey.Close()

        ' Clears the flags set in frmEntPath_Load.
        gblnEntPathLoad = False
        gfrmEntPath = Nothing

FUNC_END:

    End Sub

    ''' <summary>
    ''' Loads the stored path of a chosen disease. The column count comes from its day count, and
    ''' msubDispPath fills rows and cells from the saved text. Unlike mnuNew, the row count comes
    ''' from the stored text rather than from CM_InitBunruiSu.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click

        Const FLG_ALL_SELECT As Boolean = False         '選択画面内容フラグ

        Dim objSelectShippeiForm As New frmSelectShippei
        Dim objShippeiRow As Cpath.疾病マスタRow

        objSelectShippeiForm.mflgAll = FLG_ALL_SELECT
        objSelectShippeiForm.ShowDialog()
        If objSelectShippeiForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            objShippeiRow = CType(objSelectShippeiForm.lvwTable.SelectedItems.Item(0).Tag, Cpath.疾病マスタRow)
            mrowShippei = objShippeiRow
            lblShippei.Text = objShippeiRow.疾病名称
            lblNissuu.Text = objShippeiRow.入院日数.ToString
            Call msubRecoverColor()
            ' Cols must be set before msubDispPath, which skips stored fields beyond the current
            ' column count.
            vsfGld.Cols = (2 * objShippeiRow.入院日数) + (CM_col分類名称 + 1)
            Call msubDispPath(objShippeiRow.診療科目コード, objShippeiRow.疾病コード)
            vsfGld.Enabled = True
            mintCol = -1
            mintRow = -1
            mnuEdit.Enabled = True
            mnuSave.Enabled = True
            mnuSaveAs.Enabled = True
            mnuPrint.Enabled = True
            Me.ContextMenu = ContextMenu1
            mblnUpdate = False
        End If
        objSelectShippeiForm.Dispose()

        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""

        Dim i As Integer
        For i = CM_col分類名称 + 1 To vsfGld.Cols - 1
            vsfGld.ColumnCollection(i).AllowSorting = False
        Next

        vsfGld.TopRow = 1
        vsfGld.LeftCol = 2

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the stored text of the matching path rows: each CR-separated line
    ''' becomes a row and each tab-separated field a cell, including row 0 and the hidden columns.
    ''' It then derives mintMaxBunruiSu from the placeholders present and hides the code columns
    ''' again.
    ''' </summary>
    Private Sub msubDispPath(ByVal pstrKamokuCd As String, ByVal pstrShippeiCd As String)

        Dim r() As System.Data.DataRowView
        Dim row As Cpath.疾病別クリニカルパスRow
        Dim i As Integer
        Dim strClip() As String
        Dim j As Integer
        Dim strClipData() As String
        Dim dv As DataView


        '-------------------
        ' パス情報の取得
        '-------------------
        dv = gmyDB.疾病別クリニカルパス.DefaultView
        dv.RowFilter = "[診療科目コード] = '" & Replace(pstrKamokuCd, "'", "''") & "' And " & "[疾病コード] = '" & Replace(pstrShippeiCd, "'", "''") & "'"
        ' When nothing matches, ReDim r(-1) gives an empty array, so CopyTo and the loop need no
        ' special case.
        ReDim r(dv.Count - 1)
        dv.CopyTo(r, 0)


        vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeNever

        For i = 0 To dv.Count - 1

            row = CType(r(i).Row, Cpath.疾病別クリニカルパスRow)

            strClip = Split(row.内容, Chr(13))
            ' Rows follows the line count of the stored text, so a 17-line text gives rows 0–16.
            vsfGld.Rows = UBound(strClip) + 1

            'パス情報の表示
            For j = 0 To UBound(strClip)

                strClipData = Split(strClip(j), Chr(9))

                Dim k As Integer

                For k = 0 To UBound(strClipData)
                    ' Fields past the last column are skipped, so a path stored with more days
                    ' than the current 入院日数 is cut to the current day count.
                    If k < vsfGld.Cols Then
                        vsfGld.set_TextMatrix(j, k, strClipData(k))
                    End If
                Next

            Next j
        Next i

        vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
        vsfGld.AutoSizeCols(2, vsfGld.Cols - 1, 0)

        ' The next placeholder added follows the highest "<n>" of the stored path.
        mintMaxBunruiSu = 0
        ' Placeholder numbers are read with Val on the text after "<". For example, "<12>" gives
        ' Mid "12>" and Val 12, so the next added category is "<13>". With no placeholder the
        ' counter stays 0 and the next one is "<1>".
        For i = 1 To vsfGld.Rows - 1
            If vsfGld.get_TextMatrix(i, CM_col分類コード) Like "<*>" Then
                mintMaxBunruiSu = Math.Max(mintMaxBunruiSu, CInt(Val(Mid(vsfGld.get_TextMatrix(i, CM_col分類コード), 2))))
            End If
        Next i

        ' セル幅0のコードはオートサイズメソッドの後
        For i = 0 To vsfGld.Cols - 1 Step 2
            vsfGld.set_ColWidth(i, 0)
        Next i

        vsfGld.TopRow = 1
        vsfGld.LeftCol = 2

    End Sub

    ''' <summary>
    ''' Saves the current grid under another chosen disease. mrowShippei is switched first because
    ''' mnuSave keys its delete and insert on it. The column count is reset to the new day count,
    ''' which drops days beyond it, and the headers are rewritten and the code columns re-hidden
    ''' before saving.
    ''' </summary>
    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Dim i As Integer

        Dim objSelectShippeiForm As New frmSelectShippei
        Dim objShippeiRow As Cpath.疾病マスタRow

        objSelectShippeiForm.mflgAll = True
        objSelectShippeiForm.ShowDialog()
        If objSelectShippeiForm.DialogResult = System.Windows.Forms.DialogResult.OK Then

            objShippeiRow = CType(objSelectShippeiForm.lvwTable.SelectedItems.Item(0).Tag, Cpath.疾病マスタRow)
            mrowShippei = objShippeiRow

            lblShippei.Text = objShippeiRow.疾病名称
            lblNissuu.Text = objShippeiRow.入院日数.ToString
            vsfGld.Cols = (2 * objShippeiRow.入院日数) + (CM_col分類名称 + 1)

            vsfGld.Row = 0
            For i = 1 To objShippeiRow.入院日数
                vsfGld.Col = (2 * i) + 1
                vsfGld.Text = i.ToString & "日目"
                vsfGld.CellAlignment = Classic.AlignmentSettings.flexAlignCenterCenter
            Next i

            vsfGld.AutoSizeCols(0, vsfGld.Cols - 1, 0)
            ' The loop from 0 to 入院日数 hides columns 0, 2, …, 2 × 入院日数, which are the category code
            ' column and every day's code column.
            For i = 0 To objShippeiRow.入院日数
                vsfGld.set_ColWidth(2 * i, 0)
            Next i

            ' Saving here also clears mblnUpdate.
            Me.mnuSave_Click(Nothing, Nothing)

            vsfGld.Enabled = True
            mrowShippei = objShippeiRow
            mintCol = -1
            mintRow = -1
            mnuEdit.Enabled = True
            Me.ContextMenu = ContextMenu1

        End If
        objSelectShippeiForm.Dispose()

        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""

    End Sub

    ''' <summary>
    ''' Opening the File menu discards the selection, highlight, column selection and clip, so none
    ''' of them survives a New, Open or Save As.
    ''' </summary>
    Private Sub fileMenu_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles fileMenu.Select
        msubRecoverColor()
        mintCol = -1
        mintRow = -1
        mblnColSelect = False
        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""
    End Sub

    ''' <summary>
    ''' Offers to save unsaved changes, then opens frmPrint. frmPrint receives only the disease
    ''' codes, the name and the day count, not the grid itself.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click

        Const FLG_UPDATE As Boolean = True
        Dim intBtn As Integer

        '未保存ならば保存する
        If mblnUpdate = FLG_UPDATE Then
            intBtn = MessageBox.Show("パスが変更されています。" & System.Environment.NewLine & System.Environment.NewLine & "印刷前に保存しますか" & System.Environment.NewLine & System.Environment.NewLine & "印刷前に保存する場合『はい』" & System.Environment.NewLine & "保存しないで印刷する場合『いいえ』" & System.Environment.NewLine & "印刷を取り消す場合『キャンセル』をクリックしてください", "確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Select Case intBtn
                Case System.Windows.Forms.DialogResult.Yes
                    mnuSave_Click(Nothing, Nothing)
                Case System.Windows.Forms.DialogResult.No
                Case System.Windows.Forms.DialogResult.Cancel
                    GoTo FUNC_END
            End Select
        End If

        Dim objPrintForm As frmPrint = New frmPrint
        objPrintForm.mstrKamokuCd = mrowShippei.診療科目コード
        objPrintForm.mstrShippeiCD = mrowShippei.疾病コード
        objPrintForm.mstrByoumei = lblShippei.Text
        ' The day count is parsed back from the label set by New, Open or Save As.
        objPrintForm.mintNissu = CInt(lblNissuu.Text)

        ' プリンタが未設定ならば印刷を中止する。
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            ' With no installed printer the print dialog is never opened.
            MessageBox.Show("プリンタが組み込まれていません。" & System.Environment.NewLine & System.Environment.NewLine & _
                "スタートメニューから｢設定｣－｢プリンタ｣を選択し、｢プリンタの追加｣をダブルクリックして、プリンタを組み込んでください。" & System.Environment.NewLine & System.Environment.NewLine & _
                "後は、ウィザードの手順に従ってください。", "プリンタ設定無し", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo FUNC_END
        End If
        objPrintForm.ShowDialog()
        objPrintForm.Dispose()

FUNC_END:

    End Sub

    Private Sub frmEntPath_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        If WindowState = FormWindowState.Normal Then
            myPos = Me.Location
        End If
    End Sub

    Private Sub frmEntPath_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If WindowState = FormWindowState.Normal Then
            mySize = ClientSize
        End If
    End Sub

    ''' <summary>
    ''' On the name column the block is reset to a two-row placeholder; on a cell only that cell's
    ''' code and text are emptied. The clip and the selection are discarded afterwards.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        mblnUpdate = True
        msubRecoverColor()

        If mintCol = CM_col分類名称 Then     '挿入・削除不可
            Call msubClearBunrui()
        Else
            vsfGld.set_TextMatrix(mintRow, mintCol - 1, "")
            vsfGld.set_TextMatrix(mintRow, mintCol, "")
        End If

        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""
        mintRow = -1
        mintCol = -1

    End Sub

    ''' <summary>
    ''' Turns the block containing mintRow back into a two-row placeholder whose number is the
    ''' block's position. It counts the code runs above mintRow and adds 1. For example, with "A" on
    ''' rows 1–2 and "B" on rows 3–6, a block starting at row 7 becomes "&lt;3&gt;". Rows after the
    ''' first two are removed.
    ''' </summary>
    Private Sub msubClearBunrui()

        Dim strBunrui As String
        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Dim intBunruiSu As Integer

        Dim i As Integer
        Dim j As Integer


        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)
        intBunruiSu = 0
        ' A run is counted each time a row's code differs from the previous row's, starting with
        ' row 1.
        For i = 1 To mintRow - 1
            If vsfGld.get_TextMatrix(i, CM_col分類コード) <> strBunrui Then
                intBunruiSu = intBunruiSu + 1
                strBunrui = vsfGld.get_TextMatrix(i, CM_col分類コード)
            End If
        Next i
        intBunruiSu = intBunruiSu + 1

        ' Removal always happens at intStartRow + 2, because each removal moves the next row up;
        ' the For end is fixed at entry. For example, a 5-row block resets two rows and removes
        ' three.
        For i = intStartRow To intEndRow
            If i <= (intStartRow + 1) Then
                vsfGld.set_TextMatrix(i, CM_col分類コード, "<" & intBunruiSu.ToString & ">")
                vsfGld.set_TextMatrix(i, CM_col分類名称, "<" & intBunruiSu.ToString & ">")
                For j = 2 To vsfGld.Cols - 1
                    vsfGld.set_TextMatrix(i, j, "")
                Next j
            Else
                vsfGld.RemoveItem(intStartRow + 2)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Records the clicked position and paints it aqua. A data or name cell sets mintRow and
    ''' mintCol, and a name click first moves up to the block's first row. A day header paints the
    ''' whole column and sets mintRow 0 with mblnColSelect. A click on the name column's header
    ''' clears the selection.
    ''' </summary>
    Private Sub vsfGld_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vsfGld.MouseDown
        Dim MouseCol As Integer
        Dim MouseRow As Integer

        ContextMenu1.Dispose()

        Const CAN_COL_SELECT As Boolean = True
        Dim i As Integer
        Dim intTopRow As Integer
        Dim strText As String
        Dim intMaxRow As Integer
        With vsfGld
            MouseCol = .MouseCol
            MouseRow = .MouseRow

            ' Column 0 is hidden, so valid clicks start at the name column; clicks right of the
            ' last visible column are ignored.
            If MouseCol > 0 And MouseCol <= .RightCol Then
                If MouseRow > 0 Then
                    ' セルが選択されている
                    If MouseRow <= .BottomRow Then

                        mblnColSelect = (Not CAN_COL_SELECT)
                        '青アミ削除      '前回選択したカラーがあれば
                        If mintCol > 0 And mintRow >= 0 Then
                            '選択されたセルをもう一度クリックする時を除く
                            If mintCol <> MouseCol Or mintRow <> MouseRow Then
                                Call msubRecoverColor()
                            End If
                        End If
                        '青アミ設定
                        .Col = MouseCol
                        If MouseCol = CM_col分類名称 Then
                            intMaxRow = MouseRow

                            strText = vsfGld.get_TextMatrix(MouseRow, CM_col分類名称)

                            ' Walks up while the name matches. For example, a name shown on rows
                            ' 3–6 and clicked at row 5 checks rows 5, 4 and 3, stops at row 2, and
                            ' gives mintRow 3. The walk stops at row 0, so a block starting at row
                            ' 1 gives row 1.
                            Do While vsfGld.get_TextMatrix(intMaxRow, CM_col分類名称) = strText
                                intMaxRow = (intMaxRow - 1)
                                If intMaxRow = 0 Then
                                    Exit Do
                                End If
                            Loop
                            MouseRow = (intMaxRow + 1)
                        End If
                        .Row = MouseRow
                        .CellBackColor = (System.Drawing.Color.Aqua)
                        mColor.Col = MouseCol
                        mColor.Row1 = MouseRow
                        mColor.Row2 = MouseRow

                        ' ******************************
                        ' クリック時の処理
                        ' ******************************
                        mintCol = MouseCol
                        mintRow = MouseRow

                        mblnMouseDown = True
                    End If
                ElseIf MouseCol > CM_col分類名称 Then
                    ' *****************************
                    ' 列が選択されている
                    '以前の青アミ削除
                    msubRecoverColor()

                    mblnColSelect = CAN_COL_SELECT

                    ' Setting Row for each cell can scroll the grid, so TopRow is saved and
                    ' restored.
                    intTopRow = .TopRow

                    For i = 1 To .Rows - 1
                        .Col = MouseCol
                        .Row = i
                        .CellBackColor = (System.Drawing.Color.Aqua)
                    Next i
                    mColor.Col = MouseCol
                    mColor.Row1 = 1
                    mColor.Row2 = (.Rows - 1)

                    .TopRow = intTopRow
                    mintCol = MouseCol
                    ' mintRow 0 marks a column selection. mnuEdit_Select then shows the day
                    ' commands, and mnuCopyDay and mnuPasteDay work on mintCol.
                    mintRow = 0
                Else
                    mintCol = -1
                    mintRow = -1
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens the category or item picker for the selected cell once mnuEdit_Select has decided
    ''' whether that is allowed, and applies the choice through msubEditBunruiGrid or
    ''' msubEditItemGrid. The item picker receives the row's category code. The clip is discarded
    ''' afterwards in either branch, since both edits can add rows.
    ''' </summary>
    Private Sub vsfGld_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsfGld.DoubleClick

        Const FLG_OK As Boolean = True
        Dim objBunruiForm As frmSelectBunrui
        Dim objBunruiRow As Cpath.パス分類名マスタRow
        Dim objKoumokuForm As frmSelectItem
        Dim objKoumokuRow As Cpath.パス項目マスタRow

        If mintRow > 0 Then
            Call mnuEdit_Select(Nothing, Nothing)
            Select Case mintCol
                Case CM_col分類名称
                    '分類の選択
                    If mnuSelectBunrui.Enabled = FLG_OK Then
                        objBunruiForm = New frmSelectBunrui
                        objBunruiForm.ShowDialog()
                        If objBunruiForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                            objBunruiRow = CType(objBunruiForm.lvwTable.SelectedItems.Item(0).Tag, Cpath.パス分類名マスタRow)
                            Call msubEditBunruiGrid(objBunruiRow.パス分類コード, objBunruiRow.パス分類名)
                        End If
                        objBunruiForm.Dispose()
                    End If
                Case Else
                    '項目の選択
                    If mnuSelectItem.Enabled = FLG_OK Then
                        objKoumokuForm = New frmSelectItem
                        objKoumokuForm.mstrBunruiCD = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
                        objKoumokuForm.ShowDialog()
                        If objKoumokuForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                            objKoumokuRow = CType(objKoumokuForm.lvwTable.SelectedItems.Item(0).Tag, Cpath.パス項目マスタRow)
                            Call msubEditItemGrid(objKoumokuRow)
                        End If
                        objKoumokuForm.Dispose()
                    End If
            End Select
            mClip.ClipType = ""
            mClip.ClipBunrui = ""
            mClip.ClipCode = ""
            mClip.ClipText = ""
        End If

    End Sub

    Private Sub vsfGld_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vsfGld.MouseUp

        mblnMouseDown = False

    End Sub

    ''' <summary>
    ''' Copies the selected day column of the whole category block, not only from mintRow, as
    ''' tab-joined code and text lists. It paints that range aqua, and mColor covers the range so
    ''' the next repaint clears it.
    ''' </summary>
    Private Sub mnuCopyBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyBlock.Click
        Dim i As Integer
        Dim strClipsCode() As String
        Dim strClipsText() As String
        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)
        ReDim strClipsCode(intEndRow - intStartRow)
        ReDim strClipsText(intEndRow - intStartRow)
        For i = intStartRow To intEndRow
            strClipsCode(i - intStartRow) = vsfGld.get_TextMatrix(i, mintCol - 1)
            strClipsText(i - intStartRow) = vsfGld.get_TextMatrix(i, mintCol)
            vsfGld.Col = mintCol
            vsfGld.Row = i
            vsfGld.CellBackColor = (System.Drawing.Color.Aqua)
        Next i

        mColor.Col = mintCol
        mColor.Row1 = intStartRow
        mColor.Row2 = intEndRow
        ' Row and Col of -1 leave the grid without a current cell.
        vsfGld.Col = -1
        vsfGld.Row = -1
        mClip.ClipType = "L"
        mClip.ClipBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
        mClip.ClipCode = Join(strClipsCode, Chr(9))
        mClip.ClipText = Join(strClipsText, Chr(9))
        mClip.ClipCol = mintCol
        mClip.ClipRow = mintRow

    End Sub

    ''' <summary>
    ''' Finds the run of consecutive rows that share pintTargetRow's column-0 code by scanning up
    ''' and down until the code changes. For example, with "A" on rows 3–6, target 5 stops upward at
    ''' row 2 and downward at row 7, giving 3 and 6. If a scan runs off either end, i ends at -1 or
    ''' Rows, so the bounds become 0 or Rows - 1.
    ''' </summary>
    Private Sub msubGetBunruiBlock(ByVal pintTargetRow As Integer, ByRef pintStartRow As Integer, ByRef pintEndRow As Integer)

        Dim i As Integer
        Dim strBunrui As String

        strBunrui = vsfGld.get_TextMatrix(pintTargetRow, CM_col分類コード)

        For i = pintTargetRow To 0 Step -1
            If vsfGld.get_TextMatrix(i, CM_col分類コード) <> strBunrui Then
                Exit For
            End If
        Next i

        pintStartRow = i + 1
        For i = pintTargetRow To vsfGld.Rows - 1
            If vsfGld.get_TextMatrix(i, CM_col分類コード) <> strBunrui Then
                Exit For
            End If
        Next i
        pintEndRow = i - 1

    End Sub

    Private Sub frmEntPath_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Column 1 is allowed to merge equal adjacent names, so a category block shows one name
        ' cell.
        vsfGld.set_MergeCol(1, True)
        vsfGld.AllowBigSelection = False
        vsfGld.AllowSelection = False
        ' The grid stays disabled, and the Edit and context menus stay off, until New or Open
        ' loads a path.
        vsfGld.Enabled = False
        vsfGld.Row = -1
        vsfGld.Col = -1
        mClip.ClipType = ""
        mClip.ClipBunrui = ""
        mClip.ClipCode = ""
        mClip.ClipText = ""
        mnuEdit.Enabled = False
        Me.ContextMenu = Nothing
        mblnUpdate = False
        gblnEntPathLoad = True
        gfrmEntPath = Me
        mColor.Col = -1
        mColor.Row1 = -1
        mColor.Row2 = -1

    End Sub

    ''' <summary>
    ''' Repaints the cells recorded in mColor: the name column goes back to BackColorFixed and any
    ''' other column to white. TopRow is restored because setting Row can scroll. Afterwards mColor
    ''' is -1, so a second call does nothing.
    ''' </summary>
    Private Sub msubRecoverColor()

        Dim i As Integer
        Dim intTopRow As Integer

        If mColor.Col > 0 Then

            intTopRow = vsfGld.TopRow
            For i = mColor.Row1 To mColor.Row2
                vsfGld.Col = mColor.Col
                vsfGld.Row = i
                vsfGld.CellBackColor = CType(IIf(mColor.Col = CM_col分類名称, vsfGld.BackColorFixed, System.Drawing.Color.White), Color)
            Next i
            vsfGld.TopRow = intTopRow
        End If
        mColor.Col = -1
        mColor.Row1 = -1
        mColor.Row2 = -1

    End Sub

    ''' <summary>
    ''' Writes the clip into the same column of the target block, entry i-intStartRow per row. Extra
    ''' clip entries are ignored, and target rows past the clip are left as they are.
    ''' </summary>
    Private Sub mnuPasteBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPasteBlock.Click

        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)

        Dim i As Integer
        Dim strCodeBlock() As String
        Dim strTextBlock() As String

        strCodeBlock = Split(mClip.ClipCode, Chr(9))
        strTextBlock = Split(mClip.ClipText, Chr(9))
        mblnUpdate = True
        ' For example, with block rows 4–7 and a 3-entry clip (UBound 2), Min(7, 6) = 6, so rows
        ' 4–6 are written.
        For i = intStartRow To Math.Min(intEndRow, intStartRow + UBound(strCodeBlock))
            vsfGld.set_TextMatrix(i, mintCol - 1, strCodeBlock(i - intStartRow))
            vsfGld.set_TextMatrix(i, mintCol, strTextBlock(i - intStartRow))
        Next i
        vsfGld.AutoSizeCol(mintCol, 0)

    End Sub

    ''' <summary>
    ''' On a day cell it inserts an empty row above mintRow in the same category; on the name column
    ''' it inserts a new two-row placeholder category above the block.
    ''' </summary>
    Private Sub mnuInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsert.Click
        Dim strBunrui As String
        Dim strBunruiName As String
        Dim strText As String

        Call msubRecoverColor()
        ' 項目挿入時
        If mintCol > CM_col分類名称 Then
            strBunrui = vsfGld.get_TextMatrix(mintRow, CM_col分類コード)
            strBunruiName = vsfGld.get_TextMatrix(mintRow, CM_col分類名称)
            ' msubInsertRow(mintRow - 1) puts the new row at mintRow with the category of the row
            ' above. That copy is correct only when the row above is in the same block, so in the
            ' first-row and boundary cases the selected block's code and name are written over it.
            If mintRow = 1 Then
                ' 先頭の項目の挿入
                Call msubInsertRow(mintRow - 1)

                ' 分類要素の設定
                vsfGld.set_TextMatrix(mintRow, CM_col分類コード, strBunrui)
                vsfGld.set_TextMatrix(mintRow, CM_col分類名称, strBunruiName)
            ElseIf vsfGld.get_TextMatrix(mintRow - 1, CM_col分類コード) <> strBunrui Then
                ' 互いに異なる２つの場合は、境界直上の項目挿入と判断し Mergeを無効にする
                vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeNever
                Call msubInsertRow(mintRow - 1)

                ' 分類要素の設定
                vsfGld.set_TextMatrix(mintRow, CM_col分類コード, strBunrui)
                vsfGld.set_TextMatrix(mintRow, CM_col分類名称, strBunruiName)
                vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
            Else
                Call msubInsertRow(mintRow - 1)
            End If

        Else

            ' 分類挿入時
            mintMaxBunruiSu = mintMaxBunruiSu + 1

            strText = "<" & mintMaxBunruiSu.ToString & ">"
            ' Two AddItem calls at mintRow give two placeholder rows directly above the selected
            ' block, for example "<10>" when mintMaxBunruiSu was 9.
            vsfGld.AddItem(strText & Chr(9) & strText, mintRow)
            vsfGld.AddItem(strText & Chr(9) & strText, mintRow)
        End If
        ' A copied day no longer matches the moved rows, so it is dropped.
        If mClip.ClipType = "D" Then mClip.ClipType = ""

        mintCol = -1
        mintRow = -1
        mblnUpdate = True

    End Sub

    ''' <summary>
    ''' Removes the selected cell within its block: each later cell of that column in the block
    ''' moves up one row, and the block's last cell is emptied. For example, in block 3–6 with row 4
    ''' selected, row 5 moves to 4, row 6 moves to 5, and row 6 is cleared. Other columns and blocks
    ''' are unchanged.
    ''' </summary>
    Private Sub mnuCellDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCellDelete.Click

        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)

        Dim i As Integer

        For i = mintRow To intEndRow - 1
            vsfGld.set_TextMatrix(i, mintCol, vsfGld.get_TextMatrix(i + 1, mintCol))
            vsfGld.set_TextMatrix(i, mintCol - 1, vsfGld.get_TextMatrix(i + 1, mintCol - 1))
        Next i

        vsfGld.set_TextMatrix(intEndRow, mintCol, "")
        vsfGld.set_TextMatrix(intEndRow, mintCol - 1, "")
        Call msubRecoverColor()
        mintCol = -1
        mintRow = -1
        mblnUpdate = True

    End Sub

    ''' <summary>
    ''' Opens an empty cell at mintRow by moving the column's cells from mintRow to intEndRow - 1
    ''' down one row. This overwrites row intEndRow in that column, which serves as the block's
    ''' spare row. If the second-to-last row has text, a row is first added after the block end so
    ''' that a free last row remains. That insert shifts later rows, so a copied day is dropped.
    ''' </summary>
    Private Sub mnuCellInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCellInsert.Click

        Dim intStartRow As Integer
        Dim intEndRow As Integer

        Call msubGetBunruiBlock(mintRow, intStartRow, intEndRow)

        Dim i As Integer


        If vsfGld.get_TextMatrix(intEndRow - 1, mintCol) <> "" Then
            Call msubInsertRow(intEndRow)
            If mClip.ClipType = "D" Then mClip.ClipType = ""
        End If
        For i = intEndRow - 1 To mintRow Step -1
            vsfGld.set_TextMatrix(i + 1, mintCol, vsfGld.get_TextMatrix(i, mintCol))
            vsfGld.set_TextMatrix(i + 1, mintCol - 1, vsfGld.get_TextMatrix(i, mintCol - 1))
        Next i
        vsfGld.set_TextMatrix(mintRow, mintCol, "")
        vsfGld.set_TextMatrix(mintRow, mintCol - 1, "")
        Call msubRecoverColor()
        mintCol = -1
        mintRow = -1
        mblnUpdate = True

    End Sub
    ''' <summary>
    ''' Cut/copy buffer. "I" holds one code and text; "L" holds the tab-joined cells of one column
    ''' of a block; "D" holds the tab-joined cells of a whole column; "B" holds CR-separated lines
    ''' of tab-joined fields, with ClipRows lines. ClipBunrui limits item and block pastes to the
    ''' source category.
    ''' </summary>
    Private Structure StructClip
        Dim ClipType As String              'D'isp/'I'tem/'L'block/'B'unrui
        Dim ClipBunrui As String            '分類コード
        Dim ClipCode As String
        Dim ClipText As String
        Dim ClipCol As Integer              '起点列
        Dim ClipRow As Integer              '起点行
        Dim ClipRows As Integer             '有効行数
    End Structure

    ''' <summary>
    ''' Column and inclusive row range painted aqua; Col -1 means there is nothing to repaint.
    ''' </summary>
    Private Structure ColoredPos        'Color Posision
        Dim Col As Integer              '起点列
        Dim Row1 As Integer              '起点行
        Dim Row2 As Integer
    End Structure

End Class
End Namespace
