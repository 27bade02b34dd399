Namespace a
Public Class frmSelectBunrui
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください

    End Sub

    Private Sub cmdNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNG.Click
        Me.Close()
        ' The caller reads DialogResult after ShowDialog returns, and No marks a cancel.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub frmSelectBunrui_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call msubSetListBox()

    End Sub

    ''' <summary>
    ''' Refills the list from the default view sorted by パス分類コード with the filter cleared. Each item
    ''' shows the code, with the name as its only subitem. The row itself is kept in Tag, so a
    ''' selected item carries the whole row.
    ''' </summary>
    Private Sub msubSetListBox()
        Dim i As Integer
        Dim item As System.Windows.Forms.ListViewItem
        With modPublic.gmyDB.パス分類名マスタ.DefaultView
            .Sort = "[パス分類コード]"
            .RowFilter = ""

            ' BeginUpdate and EndUpdate suspend redrawing while every item is cleared and
            ' re-added.
            Me.lvwTable.BeginUpdate()
            Me.lvwTable.Items.Clear()
            ' On an empty table Count is 0, the loop body never runs, and the list is left empty.
            For i = 0 To .Count - 1
                item = New System.Windows.Forms.ListViewItem
                item.Text = CType(.Item(i).Row, Cpath.パス分類名マスタRow).パス分類コード
                item.Tag = CType(.Item(i).Row, Cpath.パス分類名マスタRow)
                item.SubItems.Add(CType(.Item(i).Row, Cpath.パス分類名マスタRow).パス分類名)
                Me.lvwTable.Items.Add(item)
            Next i
            Me.lvwTable.EndUpdate()
        End With

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Any click on the list enables OK.
    ''' </summary>
    Private Sub lvwTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwTable.Click
        Me.cmdOK.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the entry form modally, then disposes it and reloads the list so added or changed rows
    ''' appear.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim objfrm As frmEntBunrui
        objfrm = New frmEntBunrui
        objfrm.ShowInTaskbar = False
        objfrm.ShowDialog()
        objfrm.Dispose()
        Call msubSetListBox()
        ' The refilled list has no selection, so OK waits for a row click.
        Me.cmdOK.Enabled = False

    End Sub

    ''' <summary>
    ''' Double-click reuses OK's handler, so it closes with DialogResult.OK.
    ''' </summary>
    Private Sub lvwTable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwTable.DoubleClick
        Call cmdOK_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' These hold the form size and the width of column 1 captured on first activation, which serve
    ''' as the baseline for Resize.
    ''' </summary>
    Dim mSizeOrg As System.Drawing.Size
    Dim mintColWith As Integer
    Dim mblnActivated As Boolean = False

    ''' <summary>
    ''' Activated fires every time the form regains focus, so the flag limits the capture to the
    ''' first time.
    ''' </summary>
    Private Sub frmSelectBunrui_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If mblnActivated = False Then
            mSizeOrg = Me.Size
            mblnActivated = True                           '１回目のみ実行
            mintColWith = Me.lvwTable.Columns(1).Width
        End If
    End Sub

    ''' <summary>
    ''' Column 1 changes width by the same amount as the form. For example, with a 400-wide baseline
    ''' and a 200-wide column, widening the form to 500 gives a 300-wide column. Resizes before
    ''' first activation are ignored because no baseline exists yet.
    ''' </summary>
    Private Sub frmSelectBunrui_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If mblnActivated = True Then
            '右下にマウスを持っていった時


            Me.lvwTable.Columns(1).Width = mintColWith + (Me.Width - mSizeOrg.Width)

        End If

    End Sub


End Class
End Namespace
