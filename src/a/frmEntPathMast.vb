Namespace a
Partial Public Class frmEntPathMast

    ' 呼び元で設定してください。
    Public mstrInitBunruiCd As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the rows of the category mstrInitBunruiCd only; rows added here take its code.
    ''' </summary>
    Private Sub frmEntPathMast_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the binding, so a row the grid adds already meets the view's filter and does
        ' not vanish from the grid once it is committed.
        gmyDB.パス項目マスタ.Columns("パス分類コード").DefaultValue = mstrInitBunruiCd
        ' Single quotes are doubled so any code keeps the filter valid; for example, A'1 gives
        ' [パス分類コード] = 'A''1'.
        DataGrid1.SetDataBinding(New DataView(gmyDB.パス項目マスタ, "[パス分類コード] = '" & Replace(mstrInitBunruiCd, "'", "''") & "'", "", DataViewRowState.CurrentRows), "")
    End Sub

    Private Sub frmEntPathMast_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reset before saving, so rows of this table made elsewhere later do not pick up this
        ' category code.
        gmyDB.パス項目マスタ.Columns("パス分類コード").DefaultValue = DBNull.Value
        '閉じるときにXMLファイルを作る
        Try
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
