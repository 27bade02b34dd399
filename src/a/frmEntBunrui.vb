Namespace a
Partial Public Class frmEntBunrui

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub frmEntBunrui_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binds by table name to the shared gmyDB, so grid edits go straight into the data set.
        DataGrid1.SetDataBinding(gmyDB, "パス分類名マスタ")
    End Sub

    Private Sub frmEntBunrui_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '閉じるときにXMLファイルを作る
        Try
            ' Writes every table on close. A failure is only shown, and the close still goes
            ' ahead.
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
