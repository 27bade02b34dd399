' Shows the gmyDB table 項目タイプマスタ in an editable grid, then saves gmyDB to the XML file when the
' form closes.
Namespace CpathMaker
Partial Public Class frmEntType

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub frmEntType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGrid1.SetDataBinding(gmyDB, "項目タイプマスタ")
    End Sub

    Private Sub frmEntType_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '閉じるときにXMLファイルを作る
        Try
            ' The grid edits gmyDB directly, so writing it here saves those changes.
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch ex As Exception
            ' e.Cancel stays unset, so the form still closes after this error appears.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
