Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

''' <summary>
''' Printing: frmPrint from 印刷 in the path editor, its preview, the printer (CUPS with
''' cups-pdf; each job becomes a PDF under ~/PDF, read back with pdftotext) and the print
''' settings kept in 印字条件.
''' </summary>
Public Class PrintTests

    ''' <summary>
    ''' Bound from libcups by platform invoke. It takes a server name or socket path, and Nothing
    ''' goes back to the default server.
    ''' </summary>
    <DllImport("libcups")>
    Private Shared Sub cupsSetServer(ByVal pstrServer As String)
    End Sub

    ''' <summary>
    ''' A fresh data file where 胃潰瘍 (P1, 10 days, 内科) has a saved path, 肝炎 (P2) none: items of
    ''' the four types, the blank box (999), a placeholder, empty rows, and 30 rows of 指導内容.
    ''' </summary>
    Private Shared Sub SeedPath()
        NewData()
        With gmyDB
            ' Subject 01 holds both diseases. P1 has 10 days, the count the print form and page
            ' headers show.
            .疾病マスタ.Rows.Add("01", "P1", "胃潰瘍", 10)
            .疾病マスタ.Rows.Add("01", "P2", "肝炎", 5)
            .パス分類名マスタ.Rows.Add("B1", "観察項目")
            .パス分類名マスタ.Rows.Add("B2", "処置項目")
            .パス分類名マスタ.Rows.Add("B3", "指導内容")
            ' The fifth value, 1 to 4, sets the item types. I5 shares I1's type and prints in the
            ' same bracket form.
            .パス項目マスタ.Rows.Add("B1", "I1", "清拭", "", 1, False, "", 0)
            .パス項目マスタ.Rows.Add("B1", "I2", "体温", "", 2, False, "℃", 0)
            .パス項目マスタ.Rows.Add("B2", "I3", "腹痛", "", 3, False, "", 1)
            .パス項目マスタ.Rows.Add("B2", "I4", "連絡", "", 4, False, "", 0)
            .パス項目マスタ.Rows.Add("B3", "I5", "食事指導", "", 1, False, "", 0)
        End With
        Dim row As Func(Of String, String, String, String) =
            Function(strBunrui As String, strName As String, strDays As String)
                ' strDays: "day=code" pairs; printing reads the codes only.
                Dim cells As New List(Of String) From {strBunrui, strName}
                For d As Integer = 1 To 10
                    ' Takes the first "d=code" pair for day d. "1=" does not match "10=I4",
                    ' because the second character differs.
                    Dim strCode As String = strDays.Split(" "c).Where(Function(s) s.StartsWith(d & "=")).Select(Function(s) s.Split("="c)(1)).FirstOrDefault()
                    ' Example: row("B1", "観察項目", "1=I1 8=I2") gives B1, 観察項目, I1, *, then empty
                    ' pairs up to day 8's I2, *.
                    cells.Add(If(strCode, "")) : cells.Add(If(strCode Is Nothing, "", "*"))
                Next
                Return String.Join(Chr(9), cells)
            End Function
        ' The header line has two empty cells and then, for each day, an empty code cell and
        ' "d日目". That makes 22 cells, like the editor's row 0.
        Dim lines As New List(Of String) From {String.Join(Chr(9), {"", ""}.Concat(Enumerable.Range(1, 10).SelectMany(Function(d) {"", d & "日目"})))}
        ' These nine rows are B1 three times, placeholder <2> twice and B2 four times, with empty
        ' rows among them.
        lines.AddRange({row("B1", "観察項目", "1=I1 8=I2"), row("B1", "観察項目", "2=999"), row("B1", "観察項目", ""),
                        row("<2>", "<2>", ""), row("<2>", "<2>", ""),
                        row("B2", "処置項目", "3=I3 10=I4"), row("B2", "処置項目", ""), row("B2", "処置項目", ""), row("B2", "処置項目", "5=I3")})
        ' The 30 identical B3 rows make the table longer than one sheet can hold.
        lines.AddRange(Enumerable.Repeat(row("B3", "指導内容", "1=I5"), 30))
        ' The header plus 39 rows are joined with Chr(13), the vbCr layout the editor saves.
        gmyDB.疾病別クリニカルパス.Rows.Add("01", "P1", String.Join(Chr(13), lines))
    End Sub

    ''' <summary>Opens the saved path of 胃潰瘍 (Ctrl+O) in a new path editor.</summary>
    Private Shared Function OpenPath() As frmEntPath
        Dim frm As New frmEntPath
        frm.Show()
        ' Open lists only saved paths, so entry (0, 0) is P1.
        WithDialogs(Sub() frm.mnuOpen.PerformClick(), ChooseShippei(0, 0))
        Return frm
    End Function

    ''' <summary>
    ''' Clicks 印刷 and hands frmPrint to pHandler once activated (Mono raises Activated only
    ''' through a window manager, which Xvfb lacks), then closes it; the dialogs that open go to
    ''' pMore in turn.
    ''' </summary>
    Private Shared Sub OnPrintForm(ByVal frm As frmEntPath, ByVal pHandler As Action(Of frmPrint), ByVal ParamArray pMore() As Action(Of Form))
        WithDialogs(Sub() frm.mnuPrint.PerformClick(),
                    New Action(Of Form)() {Sub(f As Form)
                                               Invoke(f, "OnActivated", EventArgs.Empty)
                                               pHandler(CType(f, frmPrint))
                                               f.Close()
                                           End Sub}.Concat(pMore).ToArray())
    End Sub

    ''' <summary>Keeps the sheets the preview drew (Mono keeps them in page_infos), then closes it.</summary>
    Private Shared Function Preview(ByVal pSheets As List(Of Bitmap)) As Action(Of Form)
        Return Sub(f As Form)
                   Dim ppc As PrintPreviewControl = CType(f, PrintPreviewDialog).PrintPreviewControl
                   ' Polls up to 100 times at 50 ms (5 seconds), with DoEvents letting the preview
                   ' render its pages.
                   For i As Integer = 1 To 100
                       If GetField(ppc, "page_infos") Is Nothing Then Application.DoEvents() : Threading.Thread.Sleep(50)
                   Next
                   pSheets.Clear()
                   ' New Bitmap copies each page image, so the sheets outlive the closed dialog.
                   pSheets.AddRange(CType(GetField(ppc, "page_infos"), PreviewPageInfo()).Select(Function(i) New Bitmap(i.Image)))
                   f.Close()
               End Sub
    End Function

    ''' <summary>Every control inside pParent, at any depth.</summary>
    Private Shared Function Descendants(ByVal pParent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In pParent.Controls
            ' Depth first: each control is listed before its own children.
            all.Add(c) : all.AddRange(Descendants(c))
        Next
        Return all
    End Function

    ''' <summary>Answers Mono's print dialog with OK for all pages, or for pages pintFrom to pintTo.</summary>
    Private Shared Function PrintPages(Optional ByVal pintFrom As Integer = 0, Optional ByVal pintTo As Integer = 0) As Action(Of Form)
        Return Sub(f As Form)
                   Dim all As List(Of Control) = Descendants(f)
                   If pintFrom > 0 Then
                       ' Selects the page-range option by its caption, including the access-key
                       ' ampersand.
                       CType(all.First(Function(c) c.Text = "Pa&ges"), RadioButton).Checked = True
                       Dim box() As TextBox = all.OfType(Of TextBox)().Where(Function(c) c.Parent.Text = "Print range").ToArray()
                       ' The first box in the Print range group takes the first page and the
                       ' second box the last.
                       box(0).Text = CStr(pintFrom) : box(1).Text = CStr(pintTo)
                   End If
                   CType(all.First(Function(c) c.Text = "OK"), Button).PerformClick()
               End Sub
    End Function

    Private Shared Function Run(ByVal pstrFile As String, ByVal pstrArgs As String) As String
        Dim psi As New ProcessStartInfo(pstrFile, pstrArgs)
        ' UTF-8 is used so that the Japanese text from pdftotext reads correctly.
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True : psi.StandardOutputEncoding = Text.Encoding.UTF8
        Using proc As Process = Process.Start(psi)
            ' All output is read before WaitForExit so that a full pipe cannot stall the child
            ' process.
            Dim strOut As String = proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            Return strOut
        End Using
    End Function

    ''' <summary>
    ''' Runs pAction and returns the text of each page of the PDF the printer made of it, once the
    ''' queue is empty, without white space.
    ''' </summary>
    Private Shared Function PrintedPages(ByVal pAction As Action) As String()
        Dim strDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Remembers the PDFs already there so that Except can pick out only the one this action
        ' makes.
        Dim before() As String = If(IO.Directory.Exists(strDir), IO.Directory.GetFiles(strDir, "*.pdf"), New String() {})
        pAction()
        ' Waits up to 150 × 200 ms, that is 30 seconds.
        For i As Integer = 1 To 150
            Threading.Thread.Sleep(200)
            Dim made() As String = If(IO.Directory.Exists(strDir), IO.Directory.GetFiles(strDir, "*.pdf").Except(before).ToArray(), New String() {})
            ' Waits until exactly one new PDF exists and lpstat -o lists no jobs, so the file is
            ' finished.
            If made.Length = 1 AndAlso Run("lpstat", "-o") = "" Then
                ' "-" sends the text to standard output. pdftotext ends every page with a form
                ' feed, Chr(12).
                Dim pages() As String = Run("pdftotext", "-layout """ & made(0) & """ -").Split(Chr(12))
                IO.File.Delete(made(0))
                ' The piece after the last form feed is empty and is dropped. Whitespace is
                ' removed so that checks ignore the layout's spacing.
                Return pages.Take(pages.Length - 1).Select(Function(p) Text.RegularExpressions.Regex.Replace(p, "\s", "")).ToArray()
            End If
        Next
        Throw New TimeoutException("the printer made no PDF")
    End Function

    ''' <summary>Dark pixels of pSheet inside the box (x0, y0)-(x1, y1), two pixels in from its lines.</summary>
    Private Shared Function Ink(ByVal pSheet As Bitmap, ByVal x0 As Single, ByVal y0 As Single, ByVal x1 As Single, ByVal y1 As Single) As Integer
        Dim n As Integer = 0
        ' Coordinates are pixels, which equal hundredths of an inch on 1169 × 827 sheets. The
        ' 2-pixel inset skips the ruled lines.
        For x As Integer = CInt(x0) + 2 To CInt(x1) - 2
            For y As Integer = CInt(y0) + 2 To CInt(y1) - 2
                ' A pixel counts as ink when its brightness is under 0.5.
                If pSheet.GetPixel(x, y).GetBrightness() < 0.5 Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared Function Same(ByVal a As Bitmap, ByVal b As Bitmap, ByVal r As Rectangle) As Boolean
        ' True only when every pixel in r is exactly equal on both sheets.
        Return Enumerable.Range(r.Left, r.Width).All(Function(x) Enumerable.Range(r.Top, r.Height).All(Function(y) a.GetPixel(x, y) = b.GetPixel(x, y)))
    End Function

    <Fact>
    Public Sub NoPrinter_SaysSoAndOpensNoPrintForm()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        ' libcups keeps its server per thread: this thread's now asks a CUPS that is not there.
        cupsSetServer("/nonexistent/cups.sock")
        Try
            WithDialogs(Sub() frm.mnuPrint.PerformClick(),
                        Sub(f As Form)
                            ' The first dialog must be the no-printer message, and no print form
                            ' follows.
                            Assert.StartsWith("プリンタが組み込まれていません。", MessageText(f))
                            Answer("プリンタ設定無し", DialogResult.OK)(f)
                        End Sub)
        Finally
            ' Restores the default server so that later tests on this thread can print.
            cupsSetServer(Nothing)
        End Try
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PrintMenu_OffersToSaveChangesThenShowsTheDiseaseAndItsDays()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        ClickCell(frm.vsfGld, 1, 3)
        frm.mnuClear.PerformClick()
        ' Cancel on the save question gives no print form, which is why only one handler is
        ' passed.
        WithDialogs(Sub() frm.mnuPrint.PerformClick(), Answer("確認", DialogResult.Cancel))
        WithDialogs(Sub() frm.mnuPrint.PerformClick(), Answer("確認", DialogResult.Yes),
                    Sub(f As Form)
                        Invoke(f, "OnActivated", EventArgs.Empty)
                        Dim p As frmPrint = CType(f, frmPrint)
                        ' The form shows the disease, its 10 days, and a default of 7 days per
                        ' page.
                        Assert.Equal({"胃潰瘍", "10", "7"}, {p.lblShippei.Text, p.lblNissuu.Text, p.numUpNissu.Text})
                        p.cmdEnd.PerformClick()
                    End Sub)
        ' Yes saved the cleared day 1 of the first row before printing.
        Dim strSaved As String = CType(gmyDB.疾病別クリニカルパス.Select("疾病コード = 'P1'").Single(), Cpath.疾病別クリニカルパスRow).内容
        Assert.Equal("", strSaved.Split(Chr(13))(1).Split(Chr(9))(2))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Preview_ShowsTitleDayBlocksCategoriesAndItemsOnSheetsTheRowsFit()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim sheets As New List(Of Bitmap)
        Dim x() As Single = Nothing, y() As Single = Nothing
        OnPrintForm(frm, Sub(p)
                             p.cmdPreview.PerformClick()
                             ' The ruled-line positions. x(0)-x(1) is the category column and
                             ' x(c)-x(c+1) is day column c. y(0)-y(1) is the day header, and table
                             ' row r lies between y(r + 1) and y(r + 2).
                             x = CType(GetField(p, "msngKeisenX"), Single())
                             y = CType(GetField(p, "msngKeisenY"), Single())
                         End Sub, Preview(sheets))
        ' Landscape A4 (hundredths of an inch, margins 100): days 1-7 on two sheets, then 8-10.
        Assert.Equal(4, sheets.Count)
        ' 1169 × 827 is landscape A4 in hundredths of an inch.
        Assert.True(sheets.All(Function(s) s.Width = 1169 And s.Height = 827))
        ' k is the first table row whose bottom passes 727 (827 − 100). Sheets 0 and 2 hold rows 0
        ' to k − 1, and sheets 1 and 3 hold rows k to 34.
        Dim k As Integer = Enumerable.Range(0, 35).First(Function(r) y(r + 2) > 727)
        Dim cell As Func(Of Integer, Integer, Integer, RectangleF) =
            Function(s, r, c) RectangleF.FromLTRB(x(c), y(r + 1) - y(s + 1) + y(1), x(c + 1), y(r + 2) - y(s + 1) + y(1))
        For i As Integer = 0 To 3
            Dim s As Bitmap = sheets(i)
            ' The title lies above y(0), inside the 100 margin.
            Assert.True(Ink(s, 100, 100, 600, y(0)) > 0, "title")
            ' Nothing may be drawn in the bottom margin.
            Assert.Equal(0, Ink(s, 0, 727, 1169, 827))
            For c As Integer = 1 To 7
                ' Sheets 2 and 3 hold only days 8-10, so the headers of columns 4 to 7 stay blank
                ' there.
                Assert.Equal(i < 2 Or c <= 3, Ink(s, x(c), y(0), x(c + 1), y(1)) > 0)
            Next
            Assert.True(Ink(s, x(0), y(1), x(1), 727) > 0, "category")
        Next
        Dim head As Rectangle = Rectangle.Round(RectangleF.FromLTRB(x(1), y(0), x(2), y(1)))
        ' Column 1's header reads day 1 on sheets 0 and 1 but day 8 on sheet 2.
        Assert.True(Same(sheets(0), sheets(1), head) And Not Same(sheets(0), sheets(2), head))
        ' On sheet 0, B1 fills rows 0-1, B2 rows 2-4, and B3 rows 5 to k − 1.
        For Each r In {Tuple.Create(0, 2), Tuple.Create(2, 5), Tuple.Create(5, k)}
            Assert.True(Ink(sheets(0), x(0), y(r.Item1 + 1), x(1), y(r.Item2 + 1)) > 0, "category name")
        Next
        ' Items by type: ink where each stands, and at the right end for the far-aligned parts.
        Dim rightEnd As Func(Of Bitmap, RectangleF, Integer) = Function(b, rc) Ink(b, rc.Right - 14, rc.Top, rc.Right, rc.Bottom)
        ' Each tuple is (sheet, row, column, ink expected at the right end). For example, (2, 0,
        ' 1, True) is day 8 on sheet 2, where row 0's I2 ends in ℃.
        For Each t In {Tuple.Create(0, 0, 1, False), Tuple.Create(0, 2, 3, True), Tuple.Create(0, 4, 5, True), Tuple.Create(0, 5, 1, False),
                       Tuple.Create(1, k, 1, False), Tuple.Create(2, 0, 1, True), Tuple.Create(2, 2, 3, True)}
            ' Sheet 1 starts at row k, so its cells are shifted by k.
            Dim rc As RectangleF = cell(If(t.Item1 = 1, k, 0), t.Item2, t.Item3)
            Assert.True(Ink(sheets(t.Item1), rc.Left, rc.Top, rc.Right, rc.Bottom) > 0, "item " & t.ToString())
            Assert.Equal(t.Item4, rightEnd(sheets(t.Item1), rc) > 0)
        Next
        ' An empty cell stays empty; 999 is an empty bracket across the cell.
        Dim box As RectangleF = cell(0, 0, 2)
        Assert.Equal(0, Ink(sheets(0), box.Left, box.Top, box.Right, box.Bottom))
        box = cell(0, 1, 2)
        ' The 999 box on row 1, day 2 shows ink in its left 12 and right 14 pixels and nothing in
        ' between.
        Assert.True(Ink(sheets(0), box.Left, box.Top, box.Left + 12, box.Bottom) > 0 And rightEnd(sheets(0), box) > 0)
        Assert.Equal(0, Ink(sheets(0), box.Left + 12, box.Top, box.Right - 14, box.Bottom))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Print_SendsEveryPageToThePrinter()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim pages() As String = Nothing
        ' A preview first, then every page to the printer.
        OnPrintForm(frm, Sub(p)
                             p.cmdPreview.PerformClick()
                             ' Printing is awaited inside the handler, while frmPrint is still
                             ' open.
                             pages = PrintedPages(Sub() p.cmdPrint.PerformClick())
                         End Sub, Preview(New List(Of Bitmap)), PrintPages())
        Assert.Equal(4, pages.Length)
        ' The pages read back with full-width digits, so StrConv Wide turns "1日目" into "１日目".
        Dim strDays1 As String = String.Concat(Enumerable.Range(1, 7).Select(Function(d) StrConv(d & "日目", VbStrConv.Wide)))
        For Each t In {Tuple.Create(0, {strDays1, "観察項目", "[]清拭", "処置項目", "腹痛(有・無)", "指導内容", "[]食事指導"}),
                       Tuple.Create(1, {strDays1, "指導内容", "[]食事指導"}),
                       Tuple.Create(2, {"８日目９日目１０日目", "観察項目", "体温[]℃", "処置項目", "連絡[]", "指導内容"}),
                       Tuple.Create(3, {"８日目９日目１０日目", "指導内容"})}
            ' Every page starts with the disease and its total days.
            Assert.StartsWith("胃潰瘍(10日)", pages(t.Item1))
            For Each strText As String In t.Item2
                Assert.Contains(strText, pages(t.Item1))
            Next
        Next
        ' Sheet 1 continues days 1-7 with B3 rows only.
        Assert.DoesNotContain("観察項目", pages(1))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Settings_ChangeTheLayoutAndAreReadBackForTheDisease()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim sheets As New List(Of Bitmap)
        Dim margins As Margins = Nothing
        Dim y() As Single = Nothing
        OnPrintForm(frm, Sub(p)
                             p.cmdPageSetUp.PerformClick()
                             p.cmdFont.PerformClick()
                             ' Index 2 is the spacing read back later as 大きく.
                             p.cmbLineInterval.SelectedIndex = 2
                             ' The digits deleted while a new number is typed.
                             p.numUpNissu.Text = ""
                             p.numUpNissu.Value = 5
                             p.cmdPreview.PerformClick()
                             ' Untouched margins stay as they were; the left one is new.
                             margins = CType(GetField(p, "storedPageSettings"), PageSettings).Margins
                             ' The top margin was not touched and stays at about 100.
                             Assert.InRange(margins.Top, 95, 100)
                             Assert.InRange(margins.Left, 70, 90)
                             Assert.EndsWith(" 10P", p.lblFont.Text)
                             Dim x() As Single = CType(GetField(p, "msngKeisenX"), Single())
                             ' Five days per page give x the category column's left edge plus six
                             ' day lines, 7 values in all. x(0) equals the left margin.
                             Assert.Equal({7, margins.Left}, {x.Length, CInt(x(0))})
                             y = CType(GetField(p, "msngKeisenY"), Single())
                         End Sub,
                    Sub(d As Form)
                        ' The page setup dialog comes first: portrait and a new left margin.
                        Find(Of RadioButton)(d, "radio_portrait").Checked = True
                        Find(Of TextBox)(d, "textbox_left").Text = "20"
                        Find(Of Button)(d, "button_ok").PerformClick()
                    End Sub,
                    Sub(d As Form)
                        Dim all As List(Of Control) = Descendants(d)
                        ' The size list is found by its current text "8", and 10 is chosen.
                        Dim sizes As ListBox = all.OfType(Of ListBox)().First(Function(c) c.Text = "8")
                        sizes.SelectedItem = sizes.Items.Cast(Of Object)().First(Function(o) o.ToString() = "10")
                        CType(all.First(Function(c) c.Text = "OK"), Button).PerformClick()
                    End Sub,
                    Preview(sheets))
        ' Portrait sheets are taller than wide.
        Assert.True(sheets.All(Function(s) s.Width < s.Height))
        Dim kept As Func(Of Object()) = Function() gmyDB.印字条件.Select("診療科目コード = '01' And 疾病コード = 'P1'").Cast(Of Cpath.印字条件Row)().
            Select(Function(r) New Object() {r.用紙の向き, r.余白左, r.ページ内日数, r.フォントサイズ, r.行間}).Single()
        ' The preview is expected to have stored orientation, left margin, days, font size and
        ' spacing for subject 01 and P1.
        Assert.Equal(New Object() {False, margins.Left, 5, 10.0F, 2}, kept())
        ' Closing the editor writes the data file; the program then starts again on it.
        frm.Close()
        gmyDB = DataFile()
        frm = OpenPath()
        Dim y0() As Single = Nothing
        OnPrintForm(frm, Sub(p)
                             Dim restored As PageSettings = CType(GetField(p, "storedPageSettings"), PageSettings)
                             ' The reopened form shows the stored values again.
                             Assert.Equal({"5", "大きく", "10P", "False", CStr(margins.Left)},
                                          {p.numUpNissu.Text, p.cmbLineInterval.Text, p.lblFont.Text.Split(" "c).Last(), CStr(restored.Landscape), CStr(restored.Margins.Left)})
                             p.cmdStandard.PerformClick()
                             ' Standard returns 7 days, 標準 spacing and 8P.
                             Assert.Equal({"7", "標準", "8P"}, {p.numUpNissu.Text, p.cmbLineInterval.Text, p.lblFont.Text.Split(" "c).Last()})
                             p.cmdPreview.PerformClick()
                             y0 = CType(GetField(p, "msngKeisenY"), Single())
                         End Sub, Preview(sheets))
        ' The preview after Standard overwrites the stored row with landscape, margin 100, 7 days,
        ' size 8 and spacing 1.
        Assert.Equal(New Object() {True, 100, 7, 8.0F, 1}, kept())
        ' The larger font and spacing made the rows taller than the standard ones.
        Assert.True(y(2) - y(1) > (y0(2) - y0(1)) * 1.3)
        Assert.True(sheets.All(Function(s) s.Width = 1169 And s.Height = 827))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub NoSavedPath_SaysSoAndPrintsNothing()
        SeedPath()
        Dim frm As New frmEntPath
        frm.Show()
        ' ChooseShippei(0, 1) makes a new path for P2, which has no saved path.
        WithDialogs(Sub() frm.mnuNew.PerformClick(), ChooseShippei(0, 1))
        Dim noPath As Action(Of Form) = Sub(f As Form)
                                            Assert.StartsWith("パス情報は未登録です", MessageText(f))
                                            Answer("エラー", DialogResult.OK)(f)
                                        End Sub
        OnPrintForm(frm, Sub(p)
                             p.cmdPreview.PerformClick()
                             p.cmdPrint.PerformClick()
                         End Sub, noPath, noPath)
        ' No print settings are stored for a disease without a path.
        Assert.Equal(0, gmyDB.印字条件.Rows.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PrintPage_FillsASheetWithTheRowsThatFitThenGoesOnToTheNextDayBlock()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim after As New List(Of String)
        Dim y() As Single = Nothing
        OnPrintForm(frm, Sub(p)
                             ' Four days per page gives three day blocks: 1-4, 5-8 and 9-10.
                             p.numUpNissu.Value = 4
                             ' After each page, records mintPage, mintStartRow and HasMorePages as
                             ' this handler sees them.
                             AddHandler p.PrintDocument1.PrintPage, Sub(o As Object, e As PrintPageEventArgs) after.Add(GetField(p, "mintPage") & ":" & GetField(p, "mintStartRow") & ":" & e.HasMorePages)
                             p.cmdPreview.PerformClick()
                             y = CType(GetField(p, "msngKeisenY"), Single())
                         End Sub, Preview(New List(Of Bitmap)))
        ' Rows 0 to k - 1 fit above the bottom margin (827 - 100) and row k does not; rows k to 34
        ' fit under the header of the next sheet. Days 1-4, 5-8, 9-10 take two sheets each.
        Dim k As Integer = CInt(after(0).Split(":"c)(1))
        Assert.True(y(k + 1) <= 727 And y(k + 2) > 727 And y(36) - y(k + 1) + y(1) <= 727)
        ' Six sheets in all. After each block's first sheet the start row is k. After its second,
        ' mintPage moves on to the next block at row 0, and only the last entry has no more pages.
        Assert.Equal({"1:" & k & ":True", "2:0:True", "2:" & k & ":True", "3:0:True", "3:" & k & ":True", "4:0:False"}, after)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub PrintPage_PrintsOnlyTheSheetsFromPageToPage()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim pages() As String = Nothing
        ' Only sheets 2 and 3 are sent to the printer.
        OnPrintForm(frm, Sub(p) pages = PrintedPages(Sub() p.cmdPrint.PerformClick()), PrintPages(2, 3))
        ' Sheet 2 carries days 1-7 on for 指導内容; sheet 3 starts days 8-10. Nothing of the skipped
        ' sheet 1 (its blank box on day 2) is drawn.
        Assert.Equal(2, pages.Length)
        Assert.Contains("７日目", pages(0))
        Assert.DoesNotContain("観察項目", pages(0))
        ' Splitting by each gives equal lengths, so every '[' on the page belongs to one 食事指導
        ' item.
        Assert.Equal(pages(0).Split("["c).Length, pages(0).Split({"食事指導"}, StringSplitOptions.None).Length)
        Assert.Contains("８日目", pages(1))
        Assert.Contains("観察項目", pages(1))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub MaketblBunrui_SkipsPlaceholdersAndKeepsOnlyTheFirstTwoEmptyRowsOfACategory()
        SeedPath()
        Dim frm As frmEntPath = OpenPath()
        Dim rows() As String = Nothing
        OnPrintForm(frm, Sub(p)
                             ' Calls the private builder by reflection, which fills tblBunrui and
                             ' tblNichime.
                             Invoke(p, "mfblnMaketblBunrui")
                             Dim tbl As Array = CType(GetField(p, "tblBunrui"), Array)
                             ' Each entry becomes CD:Path without tabs. For example, the first
                             ' data row gives "B1:I1*I2*".
                             rows = tbl.Cast(Of Object)().Select(Function(b) CStr(GetField(b, "CD")) & ":" & CStr(GetField(b, "Path")).Replace(Chr(9), "")).ToArray()
                             Assert.Equal(Enumerable.Range(1, 10).Select(Function(d) d & "日目"), CType(GetField(p, "tblNichime"), String()))
                         End Sub)
        ' The placeholder rows give nothing, and B1's empty third row does not appear. Of B2's two
        ' empty rows a single "B2:" entry remains, followed by the 30 B3 rows.
        Assert.Equal({"B1:I1*I2*", "B1:999*", "B2:I3*I4*", "B2:", "B2:I3*"}.Concat(Enumerable.Repeat("B3:I5*", 30)), rows)
        frm.Dispose()
    End Sub

End Class
