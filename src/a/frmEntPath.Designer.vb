Namespace a
Partial Class frmEntPath
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents vsfGld As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents mnuCellInsert As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDummy3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDummy2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDummy1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteBlock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyBlock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPasteDay As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuSelectBunrui As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyDay As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectItem As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents lblNissuu As System.Windows.Forms.Label
    Friend WithEvents fileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblShippei As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCellDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEntPath))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.fileMenu = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuEnd = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuSelectBunrui = New System.Windows.Forms.MenuItem
        Me.mnuSelectItem = New System.Windows.Forms.MenuItem
        Me.mnuDummy1 = New System.Windows.Forms.MenuItem
        Me.mnuCut = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.mnuClear = New System.Windows.Forms.MenuItem
        Me.mnuDummy2 = New System.Windows.Forms.MenuItem
        Me.mnuCopyDay = New System.Windows.Forms.MenuItem
        Me.mnuPasteDay = New System.Windows.Forms.MenuItem
        Me.mnuCopyBlock = New System.Windows.Forms.MenuItem
        Me.mnuPasteBlock = New System.Windows.Forms.MenuItem
        Me.mnuDummy3 = New System.Windows.Forms.MenuItem
        Me.mnuCellDelete = New System.Windows.Forms.MenuItem
        Me.mnuCellInsert = New System.Windows.Forms.MenuItem
        Me.mnuInsert = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblShippei = New System.Windows.Forms.Label
        Me.lblNissuu = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.vsfGld = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        CType(Me.vsfGld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.fileMenu, Me.mnuEdit})
        Me.MainMenu1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'fileMenu
        '
        Me.fileMenu.Index = 0
        Me.fileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.MenuItem3, Me.mnuPrint, Me.MenuItem1, Me.mnuEnd})
        Me.fileMenu.Text = "ファイル(&F)"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuNew.Text = "新しくパスを作成する(&N)"
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 1
        Me.mnuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuOpen.Text = "登録済のパスを開く(&O)"
        '
        'mnuSave
        '
        Me.mnuSave.Enabled = False
        Me.mnuSave.Index = 2
        Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSave.Text = "上書き保存(&S)"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Enabled = False
        Me.mnuSaveAs.Index = 3
        Me.mnuSaveAs.Text = "他の疾病のパスとして保存(&A)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'mnuPrint
        '
        Me.mnuPrint.Enabled = False
        Me.mnuPrint.Index = 5
        Me.mnuPrint.Text = "印刷(&P)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.Text = "-"
        '
        'mnuEnd
        '
        Me.mnuEnd.Index = 7
        Me.mnuEnd.Text = "終了(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSelectBunrui, Me.mnuSelectItem, Me.mnuDummy1, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuClear, Me.mnuDummy2, Me.mnuCopyDay, Me.mnuPasteDay, Me.mnuCopyBlock, Me.mnuPasteBlock, Me.mnuDummy3, Me.mnuCellDelete, Me.mnuCellInsert, Me.mnuInsert, Me.mnuDelete})
        Me.mnuEdit.Text = "編集(&E)"
        '
        'mnuSelectBunrui
        '
        Me.mnuSelectBunrui.Index = 0
        Me.mnuSelectBunrui.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.mnuSelectBunrui.Text = "分類検索(&S))"
        '
        'mnuSelectItem
        '
        Me.mnuSelectItem.Index = 1
        Me.mnuSelectItem.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.mnuSelectItem.Text = "項目検索(&R)"
        '
        'mnuDummy1
        '
        Me.mnuDummy1.Index = 2
        Me.mnuDummy1.Text = "-"
        '
        'mnuCut
        '
        Me.mnuCut.Index = 3
        Me.mnuCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuCut.Text = "切り取り(&T)"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 4
        Me.mnuCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuCopy.Text = "コピー(&C)"
        '
        'mnuPaste
        '
        Me.mnuPaste.Index = 5
        Me.mnuPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuPaste.Text = "貼り付け(&P)"
        '
        'mnuClear
        '
        Me.mnuClear.Index = 6
        Me.mnuClear.Text = "クリア(&L)"
        '
        'mnuDummy2
        '
        Me.mnuDummy2.Index = 7
        Me.mnuDummy2.Text = "-"
        '
        'mnuCopyDay
        '
        Me.mnuCopyDay.Index = 8
        Me.mnuCopyDay.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuCopyDay.Text = "一日分をコピー(&A)"
        '
        'mnuPasteDay
        '
        Me.mnuPasteDay.Index = 9
        Me.mnuPasteDay.Text = "一日分を貼り付け(&B)"
        '
        'mnuCopyBlock
        '
        Me.mnuCopyBlock.Index = 10
        Me.mnuCopyBlock.Text = "分類ブロックをコピー(&G)"
        '
        'mnuPasteBlock
        '
        Me.mnuPasteBlock.Index = 11
        Me.mnuPasteBlock.Text = "分類ブロックを貼り付け(&H)"
        '
        'mnuDummy3
        '
        Me.mnuDummy3.Index = 12
        Me.mnuDummy3.Text = "-"
        '
        'mnuCellDelete
        '
        Me.mnuCellDelete.Index = 13
        Me.mnuCellDelete.Text = "セルを削除<上につめる>"
        '
        'mnuCellInsert
        '
        Me.mnuCellInsert.Index = 14
        Me.mnuCellInsert.Text = "セルを挿入<下に下げる>"
        '
        'mnuInsert
        '
        Me.mnuInsert.Index = 15
        Me.mnuInsert.Text = "行を挿入(&I)"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 16
        Me.mnuDelete.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnuDelete.Text = "行を削除(&D)"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "疾病名称"
        '
        'lblShippei
        '
        Me.lblShippei.BackColor = System.Drawing.Color.Cornsilk
        Me.lblShippei.Location = New System.Drawing.Point(68, 4)
        Me.lblShippei.Name = "lblShippei"
        Me.lblShippei.Size = New System.Drawing.Size(208, 20)
        Me.lblShippei.TabIndex = 17
        Me.lblShippei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNissuu
        '
        Me.lblNissuu.BackColor = System.Drawing.Color.Cornsilk
        Me.lblNissuu.Location = New System.Drawing.Point(316, 4)
        Me.lblNissuu.Name = "lblNissuu"
        Me.lblNissuu.Size = New System.Drawing.Size(28, 20)
        Me.lblNissuu.TabIndex = 19
        Me.lblNissuu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(284, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 12)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "日数"
        '
        'vsfGld
        '
        Me.vsfGld.AllowBigSelection = False
        Me.vsfGld.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeColumns
        Me.vsfGld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.vsfGld.BackColor = System.Drawing.SystemColors.Window
        Me.vsfGld.BackColorAlternate = System.Drawing.SystemColors.Window
        Me.vsfGld.BackColorBkg = System.Drawing.SystemColors.AppWorkspace
        Me.vsfGld.BackColorFixed = System.Drawing.SystemColors.Control
        Me.vsfGld.BackColorSel = System.Drawing.Color.Aqua
        Me.vsfGld.Cols = 14
        Me.vsfGld.ColumnCollection = New C1.Win.C1FlexGrid.ColumnCollection(14, 2, 0, 0, 0, 75, "0{Width:52;Caption:""パス分類"";Visible:False;TextAlign:CenterCenter;T" & _
                "extAlignFixed:CenterCenter;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:119;AllowSorting:False;Caption:""パス分類"";AllowResizing:False;" & _
                "AllowMerging:True;AllowEditing:False;TextAlign:CenterCenter;}" & Global.Microsoft.VisualBasic.ChrW(9))
        Me.vsfGld.ContextMenu = Me.ContextMenu1
        Me.vsfGld.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortShowAndMove
        Me.vsfGld.FixedCols = 2
        Me.vsfGld.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.vsfGld.ForeColorFixed = System.Drawing.SystemColors.ControlText
        Me.vsfGld.ForeColorSel = System.Drawing.SystemColors.ControlText
        Me.vsfGld.GridColor = System.Drawing.SystemColors.Control
        Me.vsfGld.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.vsfGld.Location = New System.Drawing.Point(4, 28)
        Me.vsfGld.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeRestrictRows
        Me.vsfGld.Name = "vsfGld"
        Me.vsfGld.NodeClosedPicture = Nothing
        Me.vsfGld.NodeOpenPicture = Nothing
        Me.vsfGld.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
        Me.vsfGld.OutlineCol = 0
        Me.vsfGld.SheetBorder = System.Drawing.SystemColors.WindowText
        Me.vsfGld.Size = New System.Drawing.Size(724, 480)
        Me.vsfGld.TabIndex = 20
        Me.vsfGld.Tree.Column = 0
        Me.vsfGld.TreeColor = System.Drawing.Color.DarkGray
        Me.vsfGld.WallPaper = Nothing
        Me.vsfGld.WordWrap = True
        '
        'frmEntPath
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(732, 513)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.vsfGld, Me.lblNissuu, Me.Label3, Me.lblShippei, Me.Label1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(262, 256)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmEntPath"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "クリニカルパス登録"
        CType(Me.vsfGld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
