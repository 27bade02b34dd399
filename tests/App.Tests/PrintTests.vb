Imports System.Drawing.Printing

Public Class PrintTests

    ''' <summary>A saved 10-day path for disease P1 of department 01: categories B1, B2 and a long B3.</summary>
    Private Shared Sub SeedPath(Optional ByVal intLongRows As Integer = 3)
        NewData()
        gmyDB.疾病マスタ.Rows.Add("01", "P1", "胃潰瘍", 10)
        gmyDB.疾病マスタ.Rows.Add("01", "P2", "未登録病", 5)
        gmyDB.パス分類名マスタ.Rows.Add("B1", "観察項目")
        gmyDB.パス分類名マスタ.Rows.Add("B2", "処置項目")
        gmyDB.パス分類名マスタ.Rows.Add("B3", "指導内容")
        Dim items As DataTable = gmyDB.パス項目マスタ
        items.Rows.Add("B1", "I1", "清拭", "", 1, False, "", 0)
        items.Rows.Add("B1", "I2", "体温", "", 2, False, "℃", 0)
        items.Rows.Add("B2", "I3", "腹痛", "", 3, False, "", 1)
        items.Rows.Add("B2", "I4", "連絡", "", 4, False, "", 0)
        items.Rows.Add("B3", "I5", "食事指導", "", 1, False, "", 0)
        Dim lines As New List(Of String)
        Dim row As Func(Of String, String, Dictionary(Of Integer, String), String) =
            Function(cd, name, cells)
                Dim c As New List(Of String) From {cd, name}
                For d As Integer = 1 To 10
                    c.Add(If(cells IsNot Nothing AndAlso cells.ContainsKey(d), cells(d), ""))
                    c.Add(If(cells IsNot Nothing AndAlso cells.ContainsKey(d), "x", ""))
                Next
                Return String.Join(Chr(9), c)
            End Function
        Dim head As New List(Of String) From {"", ""}
        For d As Integer = 1 To 10
            head.Add("") : head.Add(d & "日目")
        Next
        lines.Add(String.Join(Chr(9), head))
        lines.Add(row("B1", "観察項目", New Dictionary(Of Integer, String) From {{1, "I1"}, {8, "I2"}}))
        lines.Add(row("B1", "観察項目", New Dictionary(Of Integer, String) From {{2, "999"}}))
        lines.Add(row("B1", "観察項目", Nothing))
        lines.Add(row("<2>", "<2>", Nothing))
        lines.Add(row("<2>", "<2>", Nothing))
        lines.Add(row("B2", "処置項目", New Dictionary(Of Integer, String) From {{3, "I3"}, {10, "I4"}}))
        lines.Add(row("B2", "処置項目", Nothing))
        lines.Add(row("B2", "処置項目", Nothing))
        For i As Integer = 1 To intLongRows
            lines.Add(row("B3", "指導内容", New Dictionary(Of Integer, String) From {{1, "I5"}}))
        Next
        gmyDB.疾病別クリニカルパス.Rows.Add("01", "P1", String.Join(Chr(13), lines))
    End Sub

    ''' <summary>Opens the saved path of P1 in a new path editor.</summary>
    Private Shared Function OpenPath() As frmEntPath
        Dim frm As New frmEntPath
        frm.Show()
        WithDialogs(Sub() frm.mnuOpen.PerformClick(),
                    Sub(f As Form)
                        Dim sel As frmSelectShippei = CType(f, frmSelectShippei)
                        sel.cboKamoku.SelectedIndex = 0
                        sel.lvwTable.Items(0).Selected = True
                        Invoke(sel, "lvwTable_Click", Nothing, EventArgs.Empty)
                        sel.cmdOK.PerformClick()
                    End Sub)
        Return frm
    End Function

    Private Shared Sub Dump(ByVal c As Control, ByVal ind As String)
        Console.WriteLine(ind & c.GetType().Name & " name=" & c.Name & " text=" & c.Text & " vis=" & c.Visible)
        For Each ch As Control In c.Controls
            Dump(ch, ind & "  ")
        Next
    End Sub

    <Fact>
    Public Sub Explore()
        SeedPath(40)
        Dim frm As frmEntPath = OpenPath()
        WithDialogs(Sub() frm.mnuPrint.PerformClick(),
                    Sub(f As Form)
                        Dim p As frmPrint = CType(f, frmPrint)
                        Invoke(p, "OnActivated", EventArgs.Empty)
                        Console.WriteLine(p.lblShippei.Text & "|" & p.lblNissuu.Text & "|" & p.numUpNissu.Value & "|" & p.lblFont.Text)
                        For k As Integer = 1 To 2
                            WithDialogs(Sub() p.cmdPageSetUp.PerformClick(),
                                    Sub(d As Form)
                                        Console.WriteLine("=== " & Find(Of Control)(d, "textbox_left").Text)
                                        Find(Of Button)(d, "button_ok").PerformClick()
                                    End Sub)
                            Console.WriteLine(CType(GetField(p, "storedPageSettings"), PageSettings).ToString())
                        Next
                        p.cmdEnd.PerformClick()
                    End Sub)
        frm.Dispose()
    End Sub

End Class
