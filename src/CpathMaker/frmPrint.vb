' Prints and previews a grid of days by rows for the record picked by mstrKamokuCd and
' mstrShippeiCD. mfblnMaketblBunrui parses the stored tab- and CR-separated content into category
' rows and day labels. msubGetGrid turns those into column and row coordinates, and
' PrintDocument1_PrintPage draws one sheet per event from them. Sheets walk all rows for one block
' of mintXn days before moving to the next block, with mintPage, mintStartRow and mintCurrentPage
' carrying the position between events. Page, font, spacing and days-per-sheet settings are
' restored from and written back to the 印字条件 table under the same two codes, so the caller must
' fill the public fields before the form's first activation.
Imports System.Drawing.Printing

Namespace CpathMaker
Public Class frmPrint
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent の呼び出しの後で初期化処理を追加します。

    End Sub

#Region "クラス　プロシージャ間共通パラメータの定義"
    ''' <summary>
    ''' Together these two codes select the content row in mfblnMaketblBunrui and the saved print
    ''' conditions in msubUpdateCondition and msubSetRestoredData.
    ''' </summary>
    Public mstrKamokuCd As String
    Public mstrShippeiCD As String
    ''' <summary>
    ''' Shown in lblShippei on first activation and drawn at the top of every drawn sheet by
    ''' msubInitPage.
    ''' </summary>
    Public mstrByoumei As String
    ''' <summary>
    ''' Total number of days. It bounds the day labels, the day loop in msubGetGrid, the last
    ''' printed day and numUpNissu.Maximum. The content's header line must hold at least 2 *
    ''' mintNissu + 2 fields, because day mintNissu's label is read from field 2 * mintNissu + 1.
    ''' </summary>
    Public mintNissu As Integer

    'PageSettingダイアログでは、色々操作した結果であるPageSettingの状態を
    'メンバ変数に一旦保留する必要があるため。
    Private storedPageSettings As PageSettings = New PageSettings
    ''' <summary>
    ''' Only PrinterName is restored from the saved conditions. The settings object is handed to a
    ''' dialog only while a printer of that name is installed.
    ''' </summary>
    Private storedPrinterSettings As PrinterSettings = New PrinterSettings

    ''' <summary>
    ''' Days per sheet, which is the number of day columns in the grid. It is set from numUpNissu,
    ''' from the saved conditions, or to at most 7 by cmdStandard_Click.
    ''' </summary>
    Private mintXn As Integer = 7 '日数
    ''' <summary>
    ''' Base font. Each drawing routine builds its own Font from this family name and size, with the
    ''' heading at 1.5x and the day labels at 1.2x.
    ''' </summary>
    Private mFont As System.Drawing.Font = New Font("ＭＳ Ｐ明朝", 8, FontStyle.Regular) '文字の大きさ
    ''' <summary>
    ''' Index into cmbLineInterval (0, 1 or 2). This index is what gets saved; msngGyokan is derived
    ''' from it in cmbLineInterval_SelectedIndexChanged.
    ''' </summary>
    Private mintGyokan As Integer = 1 '行間
    ''' <summary>
    ''' Row-spacing multiplier: msubGetGrid adds (msngGyokan - 1) font heights to every row, for
    ''' example 0.8 of a line at 1.8.
    ''' </summary>
    Private msngGyokan As Single = 1.8 '行間

    ''' <summary>
    ''' One grid row of the parsed content. Path keeps the line's fields from the third field on,
    ''' tab-joined, so the item code for day d sits at index (d - 1) * 2 of Split(Path, vbTab).
    ''' </summary>
    Private Structure Bunrui
        Dim CD As String '分類コード
        Dim Name As String '分類名称
        Dim Path As String '分類ごとのパス項目情報
    End Structure
    ''' <summary>
    ''' Grid rows in content order, with rows of one category next to each other. Entry i is drawn
    ''' between msngKeisenY(i + 1) and msngKeisenY(i + 2).
    ''' </summary>
    Dim tblBunrui() As Bunrui
    ''' <summary>
    ''' Header labels, one per day; tblNichime(d - 1) labels day d.
    ''' </summary>
    Dim tblNichime() As String

    ''' <summary>
    ''' The print and preview buttons set this True. PrintPage then resets the counters and rebuilds
    ''' the grid, and it is set True again after the last sheet.
    ''' </summary>
    Private mblnFirst As Boolean '最初の印字であるか
    ''' <summary>
    ''' Day block being printed, counted from 1; block n starts at day (n - 1) * mintXn + 1.
    ''' </summary>
    Private mintPage As Integer '現在印刷中のページ
    ''' <summary>
    ''' Index into tblBunrui of the first row on the next sheet. It goes back to 0 whenever a new
    ''' day block starts.
    ''' </summary>
    Private mintStartRow As Integer '印刷中のページにおける開始行番号（tblBunrui)
    Private mintCurrentPage As Integer '印刷中の全体でみたページ（PrintDocumentで増えるページ）
    ''' <summary>
    ''' True for a printer job, False for preview. Only printer jobs honour the dialog's page range
    ''' and, under Mono, the point scaling.
    ''' </summary>
    Private mblnPrinter As Boolean
    ''' <summary>
    ''' Vertical line X positions. Entry 0 is the left edge, entry 1 ends the category-name column,
    ''' and entries 2 to mintXn + 1 end each day column.
    ''' </summary>
    Private msngKeisenX() As Single
    ''' <summary>
    ''' Horizontal line Y positions. Entry 0 tops the day-label band, entry 1 ends it, and entry i +
    ''' 2 ends grid row i. The values describe one endless sheet; PrintPage shifts them for each
    ''' real sheet.
    ''' </summary>
    Private msngKeisenY() As Single
    ''' <summary>
    ''' True under Mono, whose page setup dialog, printer graphics and preview differ from Windows'.
    ''' </summary>
    Private ReadOnly mblnMono As Boolean = Not Type.GetType("Mono.Runtime") Is Nothing
#End Region

#Region "クラス　プロシージャ"
    '******************************************************************
    '機能　：　プリント ダイアログの初期値の設定
    '   
    '引数　：　なし 
    '   
    '戻り値：　なし
    '******************************************************************
    Private Sub frmPrint_Load(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles MyBase.Load
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        ' Page ranges are the only selection allowed; the From and To values are read back in
        ' PrintPage to skip or stop sheets.
        PrintDialog1.AllowSomePages = True
        ' The dialog edits this document's printer; cmdPrint_Click copies the dialog's
        ' PrinterSettings back onto PrintDocument1 after OK.
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.ShowHelp = False
        PrintDialog1.ShowNetwork = True

        'フォント ダイアログの初期値を設定
        With FontDialog1
            .AllowSimulations = True
            .AllowVectorFonts = True
            .AllowVerticalFonts = False
            .AllowScriptChange = False
            .FixedPitchOnly = False  '等間隔のフォントだけを表示する場合は「True」とします。
            .FontMustExist = True
            ' The chosen size is limited to 6-12 points, and every row height and column label
            ' width in msubGetGrid scales from it.
            .MaxSize = 12    'ポイントサイズを指定可能にする上限。この値はゼロより大きくなければなりません。
            .MinSize = 6       'ポイントサイズを指定可能にする下限。この値は MaxSize プロパティ以下でかつゼロより大きくなければなりません。
            .ScriptsOnly = True
            .ShowApply = False  '[適用(A)] ボタンを表示する場合は「True」とします。
            .ShowColor = False  '色を選択する項目を表示する場合は「True」とします。
            .ShowEffects = False
            .ShowHelp = False  '[ヘルプ(H)] ボタンを表示する場合は「True」とします。
        End With
        'PrintPreviewDialogの初期値を設定する
        PrintPreviewDialog1.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' The preview renders through the same PrintPage handler, with mblnPrinter False.
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.Icon = Me.Icon
    End Sub
    '******************************************************************
    '機能　：　ページ設定ボタンを押された時の処理
    '   
    '引数　：　なし 
    '   
    '戻り値：　なし
    '******************************************************************
    Private Sub cmdPageSetUp_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdPageSetUp.Click
        PageSetupDialog1.ShowHelp = False
        PageSetupDialog1.ShowNetwork = True
        ' A fresh document, so the dialog's edits land on doc's own settings and reach
        ' storedPageSettings only on OK. PrintDocument1 is not touched here.
        Dim doc As New PrintDocument

        Try
            If storedPageSettings Is Nothing Then
                storedPageSettings = New PageSettings
                'DBに保存されていた、以前の印字条件に置き換える
                msubSetRestoredData()

            End If
            With PageSetupDialog1
                '用紙の向きや用紙サイズなどのグループを編集する場合は「True」とします
                .AllowMargins = True
                .AllowOrientation = True
                .AllowPaper = True
                '([プリンター(R)] ボタンを表示する場合は「True」
                '[プリンター(R)] を押すと [プリンターのセットアップ] ダイアログボックス
                '                       が表示されます）
                .AllowPrinter = True
                ' Each stored margin is scaled by 2.54 before the dialog shows it. Example: 100 is
                ' handed over as 254. Mono's dialog converts the units itself, so there they go as
                ' stored.
                .Document = doc
                Dim sngScale As Single = CSng(IIf(mblnMono, 1, 2.54))

                'mm->1/100インチ
                .PageSettings.Margins.Bottom = CInt(storedPageSettings.Margins.Bottom * sngScale)
                .PageSettings.Margins.Top = CInt(storedPageSettings.Margins.Top * sngScale)
                .PageSettings.Margins.Right = CInt(storedPageSettings.Margins.Right * sngScale)
                .PageSettings.Margins.Left = CInt(storedPageSettings.Margins.Left * sngScale)
                ' Orientation, paper source and paper size are copied as they are; only the
                ' margins go through the scale.
                .PageSettings.Landscape = storedPageSettings.Landscape
                .PageSettings.PaperSource = storedPageSettings.PaperSource
                .PageSettings.PaperSize = storedPageSettings.PaperSize
                Dim printername As String
                ' The saved printer is handed over only while it is still installed; otherwise the
                ' dialog keeps doc's default printer.
                For Each printername In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                    If printername = storedPrinterSettings.PrinterName Then
                        .PrinterSettings = storedPrinterSettings
                        Exit For
                    End If
                Next

                ' Cancel leaves both stored settings objects untouched.
                If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                    '印刷実行時に利用するため、設定されたものを メンバ変数に格納しておく
                    storedPageSettings = .PageSettings
                    ' The accepted objects are kept for cmdPrint_Click, cmdPreview_Click and
                    ' msubUpdateCondition, which copy them into PrintDocument1 or the saved
                    ' conditions.
                    storedPrinterSettings = .PrinterSettings
                End If
            End With
        Catch ex As Exception
            ' Each handler here reports a failure the same way: a message box naming the form, the
            ' procedure and the exception text, after which the method carries on past the Try.
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ cmdPageSetUp_Click " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '******************************************************************
    '機能　：　印刷ボタンを　押されたときの処理　
    '   
    '引数　：　なし 
    '   
    '戻り値：　なし
    '******************************************************************
    Private Sub cmdPrint_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdPrint.Click
        ' Only while the saved printer is still installed does storedPrinterSettings go to the
        ' dialog.
        Dim blnPrinterExistBefore As Boolean = False
        Dim buf As String
        For Each buf In Drawing.Printing.PrinterSettings.InstalledPrinters
            If buf = storedPrinterSettings.PrinterName Then
                blnPrinterExistBefore = True
                Exit For
            End If
        Next

        ' The grid rows are rebuilt from the stored content on every print. A missing content row
        ' ends the click before any dialog opens.
        If Not mfblnMaketblBunrui() Then Exit Sub

        If storedPageSettings Is Nothing Then
            storedPageSettings = New PageSettings
            storedPageSettings.Landscape = True '初期値
            'DBに保存されていた、以前の印字条件に置き換える
            msubSetRestoredData()

            'PageSettingを設定しておく。
            PrintDocument1.DefaultPageSettings = storedPageSettings
        End If
        'PrinterSettings の Nothing チェック
        If storedPrinterSettings Is Nothing Then
            storedPrinterSettings = New PrinterSettings
            '
            If blnPrinterExistBefore Then
                PrintDocument1.PrinterSettings = storedPrinterSettings
            End If

        End If
        If blnPrinterExistBefore Then
            PrintDialog1.PrinterSettings = storedPrinterSettings
        End If
        With PrintDialog1.PrinterSettings
            ' Wide limits let any From and To typed into the dialog be accepted. PrintPage
            ' compares them with its running sheet count, not with a computed page total.
            .MaximumPage = 9999
            .MinimumPage = 1
            .FromPage = 1
            .ToPage = 9999
        End With

        ' Conditions are saved and settings applied only after confirmation; Cancel prints nothing
        ' and saves nothing.
        If PrintDialog1.ShowDialog() = DialogResult.OK Then

            'パス情報のDB反映
            msubUpdateCondition()

            'PageSettingを設定しておく。
            PrintDocument1.DefaultPageSettings = storedPageSettings
            'プリンタを設定する
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Makes PrintPage apply the dialog's page range and, under Mono, the point scaling.
            mblnPrinter = True

            '初期化する
            mblnFirst = True

            ' A preview leaves its own controller on PrintDocument1 (Mono), so the printer's is set
            ' here.
            PrintDocument1.PrintController = New StandardPrintController
            '印刷開始！
            PrintDocument1.Print()
        End If

    End Sub
    '******************************************************************
    '機能　：　プレビューボタンを押されたときのの呼び出し処理 
    '   
    '引数　：　なし
    '   
    '戻り値：　なし
    '******************************************************************
    Private Sub cmdPreview_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdPreview.Click
        ' Uses the same rebuild as printing, so the preview reflects the current content and
        ' options.
        If Not mfblnMaketblBunrui() Then Exit Sub
        If storedPageSettings Is Nothing Then
            storedPageSettings = New PageSettings
            storedPageSettings.Landscape = True '初期値

            'DBに保存されていた、以前の印字条件に置き換える
            msubSetRestoredData()

            'PageSettingを設定しておく。
            PrintDocument1.DefaultPageSettings = storedPageSettings
        End If
        'パス情報のDB反映
        msubUpdateCondition()
        'PageSettingを設定しておく。
        PrintDocument1.DefaultPageSettings = storedPageSettings
        '初期化する
        mblnFirst = True
        ' The preview ignores the dialog's page range and lays out every sheet.
        mblnPrinter = False

        Try
            'プレビューの場合先頭に戻す
            PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
            ' ShowDialog drives PrintDocument1 through BeginPrint and PrintPage to render the
            ' sheets.
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ cmdPreview_Click " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '******************************************************************
    '機能　：　印刷に必要な罫線の情報を格納する　
    '   
    '引数　：　e,（PrintPageEventArgs),pintXn（印刷する日数）
    '           ,pintMaxRows(印刷する罫線の数)
    '戻り値：　なし
    '******************************************************************
    Private Sub msubGetGrid(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, ByVal  pintXn As Integer, ByVal  pintMaxRows As Integer)

        'フォントサイズ
        'すべてのフォントについて2段階デフォルトより大きくしたい場合のコード(文字に統一感がある)
        Dim fontPasu As New Font(mFont.FontFamily.Name, CSng(mFont.Size * 1.5), FontStyle.Underline)

        '罫線開始座標(印刷開始座標）
        Dim fromMargin As New PointF(PrintDocument1.DefaultPageSettings.Margins.Left, PrintDocument1.DefaultPageSettings.Margins.Top)
        ' The grid starts two heights of the 1.5x underlined font below the top margin. This
        ' leaves room for the heading msubInitPage draws in that same font.
        Dim pointPaskomoku As New PointF(fromMargin.X, fromMargin.Y + fontPasu.Height * 2)

        'パス情報項目のフォントの高さ、幅は1パス項目あたり描画スタートボックス（罫線の幅を含む）の高さ幅と等しくする
        Dim fontPaskomoku As New Font(mFont.FontFamily.Name, mFont.Size, FontStyle.Regular)
        ' Paper size in hundredths of an inch, not rotated; the landscape branch below therefore
        ' reads Height as the length across the page.
        Dim papersize As System.Drawing.Printing.PaperSize = PrintDocument1.DefaultPageSettings.PaperSize


        Dim format As New StringFormat
        format.LineAlignment = StringAlignment.Center
        format.Alignment = StringAlignment.Near
        '日数表示欄に印字することが出来る最大幅の計算
        Dim tmpSize As RectangleF '印字可能サイズ計算常用
        tmpSize.Width = 500
        tmpSize.Height = 500
        ' The category-name column is as wide as this fixed sample string measured in the base
        ' font. Its width follows the font, not the actual category names.
        Dim sizeNichime As RectangleF = mfGetRectText(e, "分類名分類名分", fontPaskomoku, tmpSize, format)
        Dim sngWidthNichime As Single = sizeNichime.Width '左上隅の表示幅

        Dim sngWidth As Single
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            ' Example: portrait A4 at 827 wide, margins of 100 on both sides and a 60-wide name
            ' column give (827 - 100 - 100 - 60) / 7 = 81 per day with 7 days.
            sngWidth = ((papersize.Width - pointPaskomoku.X - PrintDocument1.DefaultPageSettings.Margins.Right) - sngWidthNichime) / pintXn
        Else
            ' In landscape the paper's Height runs across the page. Example: A4 at 1169 long with
            ' the same margins and column gives (1169 - 260) / 7 ≈ 129.9 per day.
            sngWidth = ((papersize.Height - pointPaskomoku.X - PrintDocument1.DefaultPageSettings.Margins.Right) - sngWidthNichime) / pintXn
        End If

        ' The arrays hold mintXn + 2 X positions, and one Y position per row plus two for the
        ' label band.
        ReDim msngKeisenX(pintXn + 1)
        ReDim msngKeisenY(pintMaxRows + 1)

        msngKeisenX(0) = pointPaskomoku.X
        '分類ごとの左上隅の表示幅
        msngKeisenX(1) = sngWidthNichime + msngKeisenX(0)
        '罫線のX座標
        Dim intI As Integer
        ' Every day column gets the same width, so mfGetSizeItem can measure any cell with
        ' msngKeisenX(2) - msngKeisenX(1).
        For intI = 2 To pintXn + 1
            msngKeisenX(intI) = msngKeisenX(intI - 1) + sngWidth
        Next
        '罫線のY座標
        msngKeisenY(0) = pointPaskomoku.Y
        ' The day-label band is 1.8 base-font heights tall whatever spacing is chosen.
        msngKeisenY(1) = msngKeisenY(0) + fontPaskomoku.Height * 1.8
        Dim sngHeight As Single
        Dim intK As Integer
        Dim strWk() As String
        Dim row As Cpath.パス項目マスタRow
        Dim sizeItem As RectangleF
        ' A row's height is the tallest item over every day of the whole record, not only the days
        ' of one sheet, so a row keeps the same height in every day block. The X positions must
        ' already be set, because mfGetSizeItem reads them.
        For intI = 1 To pintMaxRows
            sngHeight = fontPaskomoku.Height 'パス項目のフォントの高さ'分類の行の高さ
            strWk = Split(tblBunrui(intI - 1).Path, vbTab)
            ' Codes are read at the even indexes 0, 2, 4 and so on. An empty code adds nothing,
            ' leaving the one-font-height minimum.
            For intK = 1 To mintNissu
                If strWk(intK * 2 - 2) = "" Then
                Else
                    row = mfrowGetItem(tblBunrui(intI - 1).CD, strWk(intK * 2 - 2))
                    If Not row Is Nothing Then
                        sizeItem = mfGetSizeItem(e, row)
                        If sizeItem.Height > sngHeight Then sngHeight = sizeItem.Height
                    End If
                End If
            Next
            ' Example: a font height of 12, a tallest item of 30 and spacing 1.8 give a row of 30
            ' + 12 * 0.8 = 39.6.
            msngKeisenY(intI + 1) = msngKeisenY(intI) + sngHeight + fontPaskomoku.Height * (msngGyokan - 1)
        Next
    End Sub
    '******************************************************************
    '機能　：　各パス項目毎の高さ幅を計算（印字可能サイズ計算常用） 
    '          (主にaddress_project01版tablename.PrintMaxRows　の再現）
    '         
    '   
    '引数　：　parggPage(Graphics）
    '           pRow(所見形式マスタRow)
    'pagsize(印刷対象となる用紙のサイズのオブジェクト（縦・横が入ってる)) 
    '戻り値：　なし
    '******************************************************************************************************************
    Private Function mfGetSizeItem(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal pRow As Cpath.パス項目マスタRow) As RectangleF
        Dim sizeDest As RectangleF ''//計算結果の格納先
        Dim sizeStr As RectangleF 'Sizef型(幅高さを扱っている）
        Dim sizeSecondStr As RectangleF 'Sizef型(幅高さを扱っている）
        Dim strtmp1 As String
        Dim format As New StringFormat
        Dim fontNormal As New Font(mFont.FontFamily.Name, mFont.Size, FontStyle.Regular)
        Try

            ' The starting layout width is one day column; the height of 500 only gives the text
            ' room to wrap.
            sizeSecondStr.Width = msngKeisenX(2) - msngKeisenX(1)
            sizeSecondStr.Height = 500

            '項目タイプによる表示判定
            Select Case pRow.項目タイプ
                ' Checkbox: the box is measured right-aligned, and the name then wraps in the
                ' width left beside it. Only the name's height counts.
                Case 1 'チェックボックス
                    '実印字文字列（必要な印字幅を計算するための文字列）
                    strtmp1 = "[　]"
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Far
                    End With
                    sizeSecondStr = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)
                    '印字幅を計算する
                    sizeSecondStr.Width = msngKeisenX(2) - msngKeisenX(1) - sizeSecondStr.Width
                    sizeSecondStr.Height = 500
                    strtmp1 = pRow.パス項目名
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Near
                    End With
                    sizeStr = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)
                    sizeDest.Width = msngKeisenX(2) - msngKeisenX(1)
                    sizeDest.Height = sizeStr.Height
                ' Measured value: the unit text spans the column, on three lines when pRow.複数回観察
                ' is True, while the name wraps within the left third. This matches what
                ' msubEditItem draws, and the taller of the two sets the height.
                Case 2  ' 測定値
                    Dim sizeUnit As RectangleF 'パス項目名・所見の表示に必要なサイズ
                    Dim sizeShoken As RectangleF
                    Dim strWk As String
                    ' The measure string includes the leading '[' that msubEditItem draws
                    ' separately, so the estimate covers the whole box.
                    strWk = "[　　　]" & pRow.測定単位
                    If pRow.複数回観察 Then
                        strtmp1 = strWk & System.Environment.NewLine & strWk & System.Environment.NewLine & strWk
                    Else
                        strtmp1 = strWk
                    End If
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Far
                    End With
                    sizeUnit = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)

                    '項目名の表示幅を計算する
                    sizeSecondStr.Width = (msngKeisenX(2) - msngKeisenX(1)) / 3
                    sizeSecondStr.Height = 500

                    '実印字文字列（必要な印字幅を計算するための文字列）
                    strtmp1 = pRow.パス項目名
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Near
                    End With
                    sizeShoken = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)
                    sizeDest.Width = msngKeisenX(2) - msngKeisenX(1)
                    If sizeShoken.Height > sizeUnit.Height Then
                        sizeDest.Height = sizeShoken.Height
                    Else
                        sizeDest.Height = sizeUnit.Height
                    End If
                ' Finding: the text from mfstrGetShoken is right-aligned and the name wraps in the
                ' width left over; the taller of the two sets the height.
                Case 3  '所見 
                    Dim sizeUnitShoken As RectangleF

                    '左に表示する所見の表示幅を計算する
                    strtmp1 = mfstrGetShoken(pRow.所見形式, pRow.複数回観察)
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Far
                    End With
                    sizeUnitShoken = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)

                    '項目名の表示幅を計算する
                    sizeSecondStr.Width = msngKeisenX(2) - msngKeisenX(1) - sizeUnitShoken.Width
                    sizeSecondStr.Height = 500

                    '実印字文字列（必要な印字幅を計算するための文字列）
                    strtmp1 = pRow.パス項目名
                    With format
                        .LineAlignment = StringAlignment.Center
                        .Alignment = StringAlignment.Near
                    End With
                    sizeStr = mfGetRectText(e, strtmp1, fontNormal, sizeSecondStr, format)

                    '２つぶんの表示幅
                    sizeDest.Width = sizeSecondStr.Width

                    '１つの項目に係る全体の表示幅
                    If sizeStr.Height > sizeUnitShoken.Height Then
                        sizeDest.Height = sizeStr.Height
                    Else
                        sizeDest.Height = sizeUnitShoken.Height
                    End If
                ' Types other than 1 to 3, including 4, which msubEditItem draws on one line,
                ' leave Width and Height at 0. The row then keeps its one-font-height minimum in
                ' msubGetGrid.
                Case Else
                    'その他

            End Select



        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ mfGetSizeItem " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Disposed after the Try, so the font is released even when a measurement fails and the
        ' message box is shown.
        fontNormal.Dispose()
        Return sizeDest
    End Function
    '******************************************************************
    '機能　：　印刷対象となる用紙の大きさに合わせて日数を計算する　 
    '   
    '引数　：　PrintPageEventArgs 
    '   
    '戻り値：　なし
    '******************************************************************
    Private Sub PrintDocument1_PrintPage(ByVal  sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim intI As Integer
        ' The first event of a job resets the position and builds the grid for all rows from the
        ' current page settings, font and spacing.
        If mblnFirst Then
            '初期化
            mintPage = 1
            mintStartRow = 0
            mintCurrentPage = 0
            ' UBound + 1 is the row count, so msngKeisenY gets that count plus two entries.
            msubGetGrid(e, mintXn, UBound(tblBunrui) + 1)
            mblnFirst = False
        End If

        ' This counts every sheet laid out, including sheets skipped below, so the numbers match
        ' those typed into From and To.
        mintCurrentPage += 1
        ' Mono's printer graphics place text in points but lines in the page unit; drawing in
        ' points scaled to hundredths of an inch puts both where they belong.
        If mblnPrinter And mblnMono Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.ResetTransform()
            ' At 0.72 points per hundredth of an inch, 100 units become 72 points, which is one
            ' inch.
            e.Graphics.ScaleTransform(0.72F, 0.72F)
        End If

        Dim blnPrint As Boolean

        If mblnPrinter = False Then
            blnPrint = True
        Else
            If mblnPrinter = True Then
                ' Outside AllPages, a sheet is drawn only if its running number lies between
                ' FromPage and ToPage inclusive.
                If PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages Then
                    blnPrint = True
                Else
                    If mintCurrentPage >= CInt(PrintDialog1.PrinterSettings.FromPage) And _
                        mintCurrentPage <= CInt(PrintDialog1.PrinterSettings.ToPage) Then
                        blnPrint = True
                    Else
                        blnPrint = False
                    End If
                End If
            End If
        End If
        Dim intPrintStartDay As Integer
        ' Example: mintXn 7 and mintPage 2 give a start day of 8.
        intPrintStartDay = (mintPage - 1) * mintXn + 1

        '開始日と印字枚数(日数）より
        '終了日を取り出し
        Dim intPrintFinishDay As Integer
        ' The last block stops at mintNissu. Example: with mintNissu 10 and a start day of 8 the
        ' finish day is 10, not 14.
        If intPrintStartDay - 1 + mintXn < mintNissu Then
            intPrintFinishDay = intPrintStartDay - 1 + mintXn
        Else
            intPrintFinishDay = mintNissu
        End If

        '開始日と終了日が分かっている状況において
        'この関数の基本実現項目が罫線情報を格納している
        'メンバ変数(msngKeisenX(),msngKeisenY))の情報
        'を使って罫線その他を表示する
        If blnPrint = True Then
            '常に頭の情報（日にち情報、分類・名称、パス項目名はいずれも出力）
            '->初期化ルーチンにコールを移動
            msubInitPage(e)
            '日付情報の表示
            msubEditTitle(e, intPrintStartDay, intPrintFinishDay)
        End If
        Dim intJ As Integer
        ' Each sheet's rows are moved up by sngBlockTopY - msngKeisenY(1), so the first row on the
        ' sheet starts right under the day-label band. Example: mintStartRow 10, msngKeisenY(11) =
        ' 600 and msngKeisenY(1) = 150 draw row 10 from 150.
        Dim sngBlockTopY As Single = msngKeisenY(mintStartRow + 1) 'ページ先頭ブロックのY座標
        Dim intEndRow As Integer '現ページに表示する最後の行

        Dim sngPageHeight As Single

        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            ' This is the bottom limit for rows; in landscape, PaperSize.Width is the page's
            ' length.
            sngPageHeight = PrintDocument1.DefaultPageSettings.PaperSize.Height - PrintDocument1.DefaultPageSettings.Margins.Bottom
        Else
            sngPageHeight = PrintDocument1.DefaultPageSettings.PaperSize.Width - PrintDocument1.DefaultPageSettings.Margins.Bottom
        End If

        ' Rows are walked even when the sheet is not drawn, so intEndRow and the next mintStartRow
        ' come out the same as for a drawn sheet.
        For intI = mintStartRow To UBound(tblBunrui)
            ' A row whose shifted bottom (msngKeisenY(intI + 2)) passes sngPageHeight goes to the
            ' next sheet; the first row of a sheet always stays.
            If intI > mintStartRow And (msngKeisenY(intI + 2) - sngBlockTopY + msngKeisenY(1)) > sngPageHeight Then
                Exit For
            End If
            ' The cell column is intJ - intPrintStartDay + 1. Example: day 9 in the block that
            ' starts at day 8 goes to column 2, between msngKeisenX(2) and msngKeisenX(3).
            Dim strWk() As String = Split(tblBunrui(intI).Path, vbTab)
            For intJ = intPrintStartDay To intPrintFinishDay
                If strWk((intJ - 1) * 2) = "" Then
                Else
                    ' Code "999" draws an empty bracket pair across the cell instead of an item.
                    If strWk((intJ - 1) * 2) = "999" Then
                        'ダミーの四角を書く
                        If blnPrint = True Then
                            msubEditItemDummy(e, intI + 1, intJ - intPrintStartDay + 1, sngBlockTopY)
                        End If
                    Else
                        '必ず該当するものはあるはず
                        Dim row As Cpath.パス項目マスタRow = mfrowGetItem(tblBunrui(intI).CD, strWk((intJ - 1) * 2))
                        ' A code with no matching item leaves that cell blank.
                        If Not row Is Nothing Then
                            If blnPrint = True Then
                                msubEditItem(e, intI + 1, intJ - intPrintStartDay + 1, row, sngBlockTopY)
                            End If
                        End If
                    End If
                End If
            Next
            'ページ内に出力すべき最後の行をセット
            intEndRow = intI
        Next

        If blnPrint = True Then
            '罫線の表示
            Dim pen As Pen
            pen = New Pen(Color.Black)
            '縦罫線の表示
            For intI = 0 To mintXn + 1
                If intI = 0 Or intI = mintXn + 1 Then
                    pen.Width = 2
                    e.Graphics.DrawLine(pen, msngKeisenX(intI), msngKeisenY(0), msngKeisenX(intI), msngKeisenY(intEndRow + 2) - sngBlockTopY + msngKeisenY(1))
                Else
                    pen.Width = 1
                    e.Graphics.DrawLine(pen, msngKeisenX(intI), msngKeisenY(0), msngKeisenX(intI), msngKeisenY(intEndRow + 2) - sngBlockTopY + msngKeisenY(1))
                End If
            Next
            '横罫線の表示
            For intI = 0 To 1 Step 1
                If intI = 0 Then
                    pen.Width = 2
                Else
                    pen.Width = 1
                End If
                e.Graphics.DrawLine(pen, msngKeisenX(0), msngKeisenY(intI), _
                   msngKeisenX(mintXn + 1), msngKeisenY(intI))

            Next
            '横罫線の表示（分類ごとに罫線を引くため）'その座標を保持するための変数　　　
            Dim intBunruiEnd As Integer
            Dim strBunrui As String '分類コード
            Dim strBunruiName As String '分類名称
            Dim intBunruiStart As Integer '分類名称を表示する縦罫線の座標
            ' A name label is drawn for each run of equal CD codes once the run ends, limited to
            ' this sheet's rows.
            strBunrui = tblBunrui(mintStartRow).CD
            strBunruiName = tblBunrui(mintStartRow).Name
            intBunruiStart = mintStartRow
            ' intI runs one past intEndRow. The line drawn in each pass lies at the top of row
            ' intI, which is the bottom of row intI - 1.
            For intI = mintStartRow To intEndRow + 1
                Select Case intI
                    ' This case is checked first, so tblBunrui(intEndRow + 1) is never read, even
                    ' when intEndRow is the last row. It closes the sheet with a 2-wide line and
                    ' labels the open category.
                    Case intEndRow + 1
                        pen.Width = 2
                        intBunruiEnd = intI
                        msubEditBunrui(e, strBunruiName, intBunruiStart, intBunruiEnd, sngBlockTopY)
                    Case Else
                        ' A new code closes the previous category: its label fills rows
                        ' intBunruiStart to intI - 1, and a 1-wide line also crosses the name
                        ' column.
                        If tblBunrui(intI).CD <> strBunrui Then
                            pen.Width = 1
                            intBunruiEnd = intI
                            msubEditBunrui(e, strBunruiName, intBunruiStart, intBunruiEnd, sngBlockTopY)
                            strBunrui = tblBunrui(intI).CD
                            strBunruiName = tblBunrui(intI).Name
                            intBunruiStart = intI
                        Else
                            '同分類の罫線は印字幅の1/2の幅
                            pen.Width = 0.5
                        End If
                End Select
                ' Thin lines between rows of one category start at msngKeisenX(1), leaving the
                ' name column undivided.
                If pen.Width = 0.5 Then
                    e.Graphics.DrawLine(pen, msngKeisenX(1), msngKeisenY(intI + 1) - sngBlockTopY + msngKeisenY(1), _
                    msngKeisenX(mintXn + 1), msngKeisenY(intI + 1) - sngBlockTopY + msngKeisenY(1))
                Else
                    e.Graphics.DrawLine(pen, msngKeisenX(0), msngKeisenY(intI + 1) - sngBlockTopY + msngKeisenY(1), _
                    msngKeisenX(mintXn + 1), msngKeisenY(intI + 1) - sngBlockTopY + msngKeisenY(1))
                End If
            Next
            pen.Dispose()
        End If

        ' When the rows run out, the next sheet restarts at row 0 of the next day block, and the
        ' job ends only if this block reached mintNissu. Otherwise the next sheet continues the
        ' rows of the same block.
        If intEndRow >= UBound(tblBunrui) Then
            mintPage = mintPage + 1
            mintStartRow = 0
            If intPrintFinishDay = mintNissu Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If
        Else
            mintStartRow = intEndRow + 1
            e.HasMorePages = True
        End If
        If mblnPrinter Then
            ' With a page range, a printer job stops once the sheet numbered ToPage has been laid
            ' out.
            If PrintDialog1.PrinterSettings.PrintRange <> PrintRange.AllPages Then
                If mintCurrentPage = CInt(PrintDialog1.PrinterSettings.ToPage) Then
                    e.HasMorePages = False
                End If
            End If
        End If

        ' A sheet before FromPage is laid out without drawing, and the next sheet is laid out on
        ' the same page, so that no blank sheet goes to the printer.
        If blnPrint = False And e.HasMorePages = True Then
            PrintDocument1_PrintPage(sender, e)
            Exit Sub
        End If

        ' Re-arms the start-up step, so the next preview or print begins again at day 1 and row 0.
        If e.HasMorePages = False Then
            Me.mblnFirst = True
        End If


    End Sub
    '******************************************************************
    '機能　：　印字された分類のタイトルを記入する　 
    '   
    '引数　：　e
    '           pstrBunruiName
    '           pintBunruiStart,pintBunruiEnd
    '           psngYorg
    '戻り値：　なし
    '******************************************************************
    Private Sub msubEditBunrui(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, ByVal  pstrBunruiName As String, ByVal  pintBunruiStart As Integer, _
         ByVal  pintBunruiEnd As Integer, ByVal  psngYorg As Single)
        Dim pbrushDraw As New SolidBrush(Color.Black)
        Dim fontNormal As New Font(mFont.FontFamily.Name, mFont.Size, FontStyle.Regular)
        Dim format As New StringFormat
        Try
            '入力域の位置を決定する
            Dim pointItem As PointF
            Dim recItem As RectangleF
            Dim strWork1 As String

            '分類名称表示
            pointItem.X = msngKeisenX(0)
            ' The label gets the same sheet shift as the grid lines: the block's top row moves up
            ' by psngYorg - msngKeisenY(1).
            pointItem.Y = msngKeisenY(pintBunruiStart + 1) - psngYorg + msngKeisenY(1)
            recItem.Location = pointItem
            recItem.Width = msngKeisenX(1) - msngKeisenX(0)
            ' pintBunruiEnd is exclusive: the height runs from the top of row pintBunruiStart to
            ' the top of row pintBunruiEnd.
            recItem.Height = msngKeisenY(pintBunruiEnd + 1) - msngKeisenY(pintBunruiStart + 1)

            format.LineAlignment = StringAlignment.Center
            format.Alignment = StringAlignment.Center


            '分類名の幅に合わせて表示する文字数を調整する

            Dim recWork1 As RectangleF
            Dim recWork2 As RectangleF

            strWork1 = pstrBunruiName
            recWork2 = recItem
            recWork2.Height = 500

            ' Each pass measures the name with a height of 500 so it can wrap freely. One trailing
            ' character is dropped per pass until the wrapped text is no taller than the block.
            ' Example: in a block 40 high, three wrapped lines of 12 (36) fit, but four (48) make
            ' the name shorter.
            Do
                recWork1 = mfGetRectText(e, strWork1, fontNormal, recWork2, format)
                If recWork1.Height > recItem.Height Then
                    strWork1 = Strings.Left(strWork1, Len(strWork1) - 1)
                Else
                    Exit Do
                End If
            Loop
            e.Graphics.DrawString(strWork1, fontNormal, pbrushDraw, recItem, format)
        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ msubEditBunrui " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fontNormal.Dispose()
        pbrushDraw.Dispose()
    End Sub
    '******************************************************************
    '機能　：　項目毎の表示　（主にaddress_project01版tableproject.edititem　の再現）
    '   
    '引数　：　parggPage(Graphics）
    '           pintRow AS Integer (パス項目情報のテーブルにおける項目の行）
    '           pintCol(当該罫線の位置（日付枠番号))
    'pintTownColl　項目情報のテーブル.Rowテーブル 
    '戻り値：　なし
    '******************************************************************
    Private Sub msubEditItem(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, ByVal  pintRow As Integer, ByVal  pintCol As Integer, _
     ByVal  pRow As Cpath.パス項目マスタRow, ByVal  psngYofset As Single)
        Dim pointItem As PointF
        Dim recItem As RectangleF
        Dim pbrushDraw As New SolidBrush(Color.Black)
        Dim fontNormal As New Font(mFont.FontFamily.Name, mFont.Size, FontStyle.Regular)
        Dim format As New StringFormat
        Try
            Dim sizeStr As RectangleF
            Dim strtmp1 As String
            ' Cell box: the column runs from msngKeisenX(pintCol) to msngKeisenX(pintCol + 1).
            ' pintRow is one more than the tblBunrui index, so the row spans msngKeisenY(pintRow)
            ' to msngKeisenY(pintRow + 1), shifted by psngYofset like the grid lines.
            pointItem.X = msngKeisenX(pintCol)
            pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
            recItem.Location = pointItem
            recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)
            recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
            '項目タイプによる表示判定
            Select Case pRow.項目タイプ
                Case 1 'チェックボックス(s)
                    strtmp1 = "[　]"
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    pointItem.X = msngKeisenX(pintCol)
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                    ' The box's measured width decides where the name begins, so the name sits
                    ' right after the box and wraps in what is left.
                    sizeStr = mfGetRectText(e, strtmp1, fontNormal, recItem, format)
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    pointItem.X = msngKeisenX(pintCol) + sizeStr.Width
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol) - sizeStr.Width
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)

                    strtmp1 = pRow.パス項目名
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)
                Case 2  ' 測定値

                    Dim strWk As String
                    ' The unit part is right-aligned over the whole cell and the '[' is
                    ' left-aligned from one third of the width, so the two frame the space for the
                    ' value. The name takes the first third.
                    strWk = "　　　]" & pRow.測定単位
                    If pRow.複数回観察 Then
                        strtmp1 = strWk & System.Environment.NewLine & strWk & System.Environment.NewLine & strWk
                    Else
                        strtmp1 = strWk
                    End If
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Far
                    pointItem.X = msngKeisenX(pintCol)
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                    strWk = "["
                    If pRow.複数回観察 Then
                        strtmp1 = strWk & System.Environment.NewLine & strWk & System.Environment.NewLine & strWk
                    Else
                        strtmp1 = strWk
                    End If
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    pointItem.X = msngKeisenX(pintCol) + (msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)) / 3
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = (msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)) * 2 / 3
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                    strtmp1 = pRow.パス項目名
                    pointItem.X = msngKeisenX(pintCol)
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = (msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)) / 3
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                Case 3  '所見
                    Dim sizeUnitShoken As RectangleF

                    '左に表示する所見の表示幅を計算する
                    strtmp1 = mfstrGetShoken(pRow.所見形式, pRow.複数回観察)
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Far
                    ' This is measured in the cell box set above, so the name's width can then be
                    ' reduced by the width of the finding text.
                    sizeUnitShoken = mfGetRectText(e, strtmp1, fontNormal, recItem, format)

                    ' 所見を印字
                    pointItem.X = msngKeisenX(pintCol)
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)

                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                    strtmp1 = pRow.パス項目名
                    pointItem.X = msngKeisenX(pintCol)
                    pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
                    recItem.Location = pointItem
                    recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol) - sizeUnitShoken.Width
                    recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)

                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)

                Case 4  '備考入力
                    ' Free-text entry: the name and '[' sit at the left edge and ']' at the right,
                    ' leaving the gap between them as the writing space.
                    strtmp1 = pRow.パス項目名 & "["
                    format.LineAlignment = StringAlignment.Center
                    format.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(strtmp1, fontNormal, pbrushDraw, recItem, format)
                    format.Alignment = StringAlignment.Far
                    e.Graphics.DrawString("]", fontNormal, pbrushDraw, recItem, format)
                Case Else
                    'その他通常あり得ない
            End Select

        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ msubEditItem " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fontNormal.Dispose()
        pbrushDraw.Dispose()
    End Sub
    '******************************************************************
    '機能　：　クリニカルパス項目のないダミーの四角の表示
    '   
    '引数　：　parggPage(Graphics）
    '           pintRow AS Integer (パス項目情報のテーブルにおける項目の行）
    '           pintCol(当該罫線の位置（日付枠番号))
    '        
    '戻り値：　なし
    '******************************************************************
    Private Sub msubEditItemDummy(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, ByVal  pintRow As Integer, ByVal  pintCol As Integer, ByVal  psngYofset As Single)
        Dim pbrushDraw As New SolidBrush(Color.Black)
        Dim fontNormal As New Font(mFont.FontFamily.Name, mFont.Size, FontStyle.Regular)
        Dim format As New StringFormat
        Dim pointItem As PointF
        Dim recItem As RectangleF
        Try

            pointItem.X = msngKeisenX(pintCol)
            pointItem.Y = msngKeisenY(pintRow) - psngYofset + msngKeisenY(1)
            recItem.Location = pointItem
            recItem.Width = msngKeisenX(pintCol + 1) - msngKeisenX(pintCol)
            recItem.Height = msngKeisenY(pintRow + 1) - msngKeisenY(pintRow)
            format.LineAlignment = StringAlignment.Center
            format.Alignment = StringAlignment.Near
            ' Draws brackets at both cell edges with nothing between them, for the "999" code.
            e.Graphics.DrawString("[", fontNormal, pbrushDraw, recItem, format)

            format.Alignment = StringAlignment.Far
            e.Graphics.DrawString("]", fontNormal, pbrushDraw, recItem, format)

        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ msubEditItemDummy " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fontNormal.Dispose()
        pbrushDraw.Dispose()
        format.Dispose()
    End Sub
    '******************************************************************
    '機能　：　所見の表示幅を取得する　 
    '   
    '引数　：　psngSuu（float)
    '          pblnFukusuu(複数回観察).
    '戻り値：　instring所見マスタより取得した所見形式
    '******************************************************************
    Private Function mfstrGetShoken(ByVal  plngShokenKeishikiCD As Long, ByVal  pblnFukusuu As Boolean) As String
        Dim tmpdataview As DataView
        ' The filter goes onto the table's shared DefaultView and stays there until the next call
        ' replaces it.
        tmpdataview = gmyDB.所見形式マスタ.DefaultView
        Try
            tmpdataview.RowFilter = "[所見形式コード] = " & plngShokenKeishikiCD.ToString
        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= "プロセジャ名＝ mfstrGetShoken " & System.Environment.NewLine & System.Environment.NewLine
            strMsg &= ex.Message
            MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Dim strShoken As String
        If tmpdataview.Count > 0 Then
            strShoken = CType(tmpdataview(0).Row, Cpath.所見形式マスタRow).所見形式
        Else
            ' Without a match, the plain box is used.
            strShoken = "[　]"
        End If

        Dim tmp As String
        If pblnFukusuu = True Then
            ' With pblnFukusuu True the text is stacked three times, one per line, matching the
            ' three-line unit text in mfGetSizeItem and msubEditItem.
            tmp = strShoken & System.Environment.NewLine & strShoken & System.Environment.NewLine & strShoken
        Else
            tmp = strShoken
        End If
        Return tmp

    End Function
    '******************************************************************
    '機能　：　検索し該当するパス項目マスタRowを返す　 
    '   
    '引数　：　pstrBunrui(パス分類コード),pstrCode(パス項目コード)
    '戻り値：　パス項目マスタRow
    '******************************************************************
    Private Function mfrowGetItem(ByVal pstrBunrui As String, ByVal pstrCode As String) As Cpath.パス項目マスタRow
        Dim tblview As DataView
        tblview = gmyDB.パス項目マスタ.DefaultView
        ' Single quotes are doubled, so a code that contains one stays inside the filter's string
        ' literal. Example: O'K becomes 'O''K'.
        Dim strFilter As String = "[パス分類コード] = '" & Replace(pstrBunrui, "'", "''") & "'"
        strFilter = strFilter & " And [パス項目コード] = '" & Replace(pstrCode, "'", "''") & "'"

        tblview.RowFilter = strFilter
        ' The first match wins when several rows share both codes; Nothing means the cell is left
        ' blank by the callers.
        If tblview.Count <> 0 Then
            Return CType(tblview(0).Row, Cpath.パス項目マスタRow)
        Else
            Return Nothing
        End If
    End Function
    '******************************************************************
    '機能　：　タイトル部分の表示　
    '   
    '引数　：　e,(PrintPageEventArgs),pintFromNichi(Interger),
    '           pintToNichi(Interger)
    '戻り値：　なし
    '******************************************************************
    Private Sub msubEditTitle(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, ByVal  pintFromNichi As Integer, ByVal  pintToNichi As Integer)
        Dim pbrushDraw As New SolidBrush(Color.Black)
        Dim fontNormal As New Font(mFont.FontFamily.Name, CSng(mFont.Size * 1.2), FontStyle.Regular)
        Dim format As New StringFormat

        'センタリングして描画する

        format.LineAlignment = StringAlignment.Center
        format.Alignment = StringAlignment.Center

        Dim pointItem As PointF
        Dim recItem As RectangleF

        Dim intI As Integer
        ' Day intI goes to column intI - pintFromNichi + 1, so days 8 to 10 fill columns 1 to 3.
        ' Each label is converted to full-width characters before it is drawn.
        For intI = pintFromNichi To pintToNichi
            pointItem.X = msngKeisenX(intI - pintFromNichi + 1)
            pointItem.Y = msngKeisenY(0)
            recItem.Width = msngKeisenX(intI - pintFromNichi + 2) - msngKeisenX(intI - pintFromNichi + 1)
            recItem.Height = msngKeisenY(1) - msngKeisenY(0)
            recItem.Location = pointItem
            '日付情報の表示
            e.Graphics.DrawString(StrConv(tblNichime(intI - 1), VbStrConv.Wide, 0), fontNormal, pbrushDraw, recItem, format)
        Next
        fontNormal.Dispose()
        pbrushDraw.Dispose()
    End Sub
    '******************************************************************
    '機能　：　ページ最初の印刷時、初期化を行う　 
    '   
    '引数　：　parggPage(Graphics）
    '         
    '
    '戻り値：　なし
    '******************************************************************
    Private Sub msubInitPage(ByVal  e As System.Drawing.Printing.PrintPageEventArgs)

        '病名・フォントなど
        Dim pbrushDraw As New SolidBrush(Color.Black)
        ' This matches the font msubGetGrid uses to reserve two line heights above the grid, so
        ' the one-line heading fits in that space.
        Dim fontTitle As New Font(mFont.FontFamily.Name, CSng(mFont.Size * 1.5), FontStyle.Underline)

        '罫書き開始座標
        Dim fromMargin As New PointF(PrintDocument1.DefaultPageSettings.Margins.Left, PrintDocument1.DefaultPageSettings.Margins.Top)

        '病名などは枠外に上詰めで書き込む
        e.Graphics.DrawString(mstrByoumei & "　　　　　　　　 (" & _
                            mintNissu.ToString & "日)", fontTitle, pbrushDraw, fromMargin)

        fontTitle.Dispose()
        pbrushDraw.Dispose()
    End Sub
    '******************************************************************
    '機能　：　印字する領域の大きさに合わせて文字列の表示サイズを計算する　 
    '   
    '引数　：　parggPage(Graphics）
    '           pstrString（印字する文字列)
    '           pfnt(Font)
    '           pRect(印字可能サイズ(２値)）
    '           pfmt(文字列書式設定)
    '戻り値：　表示に必要な幅と高さ（RectangleF）
    '******************************************************************
    Public Function mfGetRectText(ByVal  e As System.Drawing.Printing.PrintPageEventArgs, _
            ByVal  pstrString As String, ByVal  pfnt As Font, ByVal  pRect As RectangleF, ByVal  pfmt As StringFormat) As RectangleF

        Dim CharacterRange(0) As CharacterRange
        CharacterRange(0) = New CharacterRange(0, pstrString.Length)

        ' One range over the whole string makes MeasureCharacterRanges return the bounds of all of
        ' it as wrapped within pRect. The format object passed in keeps this range afterwards.
        pfmt.SetMeasurableCharacterRanges(CharacterRange)

        Dim region() As Region = e.Graphics.MeasureCharacterRanges(pstrString, pfnt, pRect, pfmt)
        Dim rectau As RectangleF = region(0).GetBounds(e.Graphics)
        region(0).Dispose()



        ' Only the size is returned; X and Y stay 0, so callers use Width and Height alone.
        Dim sizeWk As RectangleF
        sizeWk.Width = rectau.Width
        sizeWk.Height = rectau.Height

        Return sizeWk

    End Function
    Private Sub frmPrint_Activated(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles MyBase.Activated
        'あとは呼び出し元から渡された病名、名称などの情報を用いて画面を動的に生成する
        Static blnFirstCall As Boolean = True '最初に呼ばれた場合の識別に用いられる

        ' A Static local, so this block runs once per form instance, on its first activation.
        ' Defaults come first, then the saved conditions override them, then the controls are
        ' refreshed from the result.
        If blnFirstCall Then
            '病名
            lblShippei.Text = mstrByoumei
            '日数
            lblNissuu.Text = mintNissu.ToString
            '日数設定を１日から開始するように設定（マジックナンバー注意）
            numUpNissu.Minimum = 1
            ' The days-per-sheet control cannot go above the record's total days.
            numUpNissu.Maximum = mintNissu
            'オープン時には常に既定値をセットする
            Call cmdStandard_Click(Nothing, Nothing)
            '最後に保存された設定を取得する
            msubSetRestoredData()
            'ページ内にN日
            numUpNissu.Value = mintXn
            ' Puts the restored page settings on the document before any button is pressed.
            PrintDocument1.DefaultPageSettings = storedPageSettings
            '行間指定
            cmbLineInterval.SelectedIndex = mintGyokan
            'フォント選択
            lblFont.Text = mFont.Name & " " & mFont.Size.ToString & "P"
            numUpNissu.Value = mintXn

            blnFirstCall = False
        End If

    End Sub
    '分類内容のテーブルを作る
    '******************************************************************
    '機能　：　診療科目と疾病に対応したデータ情報を分類ごとのテーブルにする
    '   
    '引数　：　なし（メソッド内部でtableviewにフィルターかけてる)
    '           
    '戻り値：　True(成功)／False(データ取得失敗) 
    '******************************************************************
    Private Function mfblnMaketblBunrui() As Boolean
        Dim intI As Integer, intJ As Integer, intK As Integer
        '分類内容のテーブルを作る

        Dim tblview As DataView
        tblview = gmyDB.疾病別クリニカルパス.DefaultView
        Dim strContents As String
        With tblview
            '診療科目と疾病コードに該当するデータを呼び出す
            .RowFilter = "[疾病コード] = '" & Replace(mstrShippeiCD, "'", "''") & "' And [診療科目コード] = '" & Replace(mstrKamokuCd, "'", "''") & "'"

            tblview.Sort = ""

            ' Only the first matching row's content is used; no row stops printing and preview
            ' with a warning.
            If tblview.Count <> 0 Then
                '加工やメッセージを含むことはせず一旦要求データをそのまま取得する
                Dim dv() As System.Data.DataRowView = New System.Data.DataRowView(tblview.Count - 1) {}
                tblview.CopyTo(dv, 0)
                Dim pRow As Cpath.疾病別クリニカルパスRow = CType(dv(0).Row, Cpath.疾病別クリニカルパスRow)
                strContents = pRow.内容
            Else
                MessageBox.Show("パス情報は未登録です" & System.Environment.NewLine & _
                "処理を中断します", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End With

        Dim strWk() As String = Split(strContents, vbCr)
        ' Sized for every line except the header, then trimmed below to the rows actually kept.
        ReDim tblBunrui(UBound(strWk) - 1)
        ReDim tblNichime(mintNissu - 1)
        Dim strBunruiCd As String = ""
        Dim intBunrui As Integer = -1
        For intI = 0 To UBound(strWk)
            Dim strWk2() As String = Split(strWk(intI), vbTab)
            If intI = 0 Then
                For intJ = 1 To mintNissu
                    ' Header day labels sit at the odd fields 3, 5, 7 and so on: day 1 at field 3,
                    ' day 2 at field 5.
                    tblNichime(intJ - 1) = strWk2(intJ * 2 + 1)
                Next
            End If
            If intI > 0 Then
                ' Lines whose first field starts with '<' and ends with '>' are skipped, and they
                ' leave the per-category counter as it was.
                If Not strWk2(0) Like "<*>" Then
                    Dim blnFilled As Boolean = False
                    ' intK2 has no initializer, so VB keeps its value between loop passes. It
                    ' counts lines within a run of equal codes and is reset to 0 when the code
                    ' changes.
                    Dim intK2 As Integer
                    Dim strWk3(UBound(strWk2) - 2) As String
                    If strWk2(0) <> strBunruiCd Then
                        intK2 = 0
                        strBunruiCd = strWk2(0)
                    End If
                    intK2 = intK2 + 1
                    For intK = 2 To UBound(strWk2)
                        strWk3(intK - 2) = strWk2(intK)
                        If strWk2(intK) <> "" Then blnFilled = True
                    Next
                    ' A row is kept when any of its day fields is non-empty or it is one of the
                    ' first two rows of its category. Example: a category has four rows and rows 3
                    ' and 4 are empty; rows 1 and 2 are kept and rows 3 and 4 are dropped.
                    If blnFilled Or intK2 <= 2 Then
                        intBunrui += 1
                        ' Path drops the code and name fields, which moves day d's code to index
                        ' (d - 1) * 2.
                        tblBunrui(intBunrui).Path = Join(strWk3, vbTab)
                        tblBunrui(intBunrui).CD = strWk2(0)
                        tblBunrui(intBunrui).Name = strWk2(1)
                    End If
                End If
            End If
        Next
        ' Keeps only the filled entries, so UBound(tblBunrui) + 1 is the number of kept rows.
        ReDim Preserve tblBunrui(intBunrui)

        Return True
    End Function

#End Region


    ''' <summary>
    ''' Mono's preview sheet is PaperSize as it stands, not turned for landscape, and Mono sends a
    ''' landscape job to CUPS turned twice over; so under Mono a landscape page goes out as the
    ''' turned paper, upright. The layout reads the same width and length either way.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        Dim pageSettings As PageSettings = PrintDocument1.DefaultPageSettings
        If pageSettings.Landscape And mblnMono Then
            Dim turned As PageSettings = CType(pageSettings.Clone(), PageSettings)
            ' Example: A4 landscape at 827 x 1169 becomes a portrait sheet of 1169 x 827.
            ' msubGetGrid's portrait branch then reads 1169 across, just as the landscape branch
            ' would have.
            turned.PaperSize = New PaperSize(pageSettings.PaperSize.PaperName, pageSettings.PaperSize.Height, pageSettings.PaperSize.Width)
            turned.Landscape = False
            ' A clone is set, so storedPageSettings keeps Landscape True and the next job starts
            ' from it again.
            PrintDocument1.DefaultPageSettings = turned
        End If
    End Sub

    Private Sub cmdEnd_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub


    Private Sub cmdStandard_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdStandard.Click
        ' Resets page settings, days per sheet, font and spacing index to defaults. The saved
        ' conditions change only at the next print or preview.
        storedPageSettings = New PageSettings
        storedPageSettings.Landscape = True '初期値
        '初期値
        'ページ内にN日
        If mintNissu >= 7 Then
            ' At most 7 days per sheet, or fewer when the record is shorter.
            mintXn = 7
        Else
            mintXn = mintNissu
        End If
        numUpNissu.Value = mintXn
        '文字の大きさ
        mFont = New Font("ＭＳ Ｐ明朝", 8, FontStyle.Regular)
        '行間
        mintGyokan = 1
        'PageSettingを設定しておく。
        PrintDocument1.DefaultPageSettings = storedPageSettings
        ' Setting the index raises cmbLineInterval_SelectedIndexChanged when the index changes,
        ' which keeps msngGyokan in step with it.
        cmbLineInterval.SelectedIndex = mintGyokan
        lblFont.Text = mFont.Name & " " & mFont.Size.ToString & "P"
        numUpNissu.Value = mintXn
    End Sub

    Private Sub cmdFont_Click(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmdFont.Click
        ' Seeds the dialog with a copy of the current font.
        Dim tmpfnt As New System.Drawing.Font(mFont.FontFamily, mFont.Size, mFont.Style)
        FontDialog1.Font = tmpfnt
        If FontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Underline and strikeout are masked out and the size is taken in points. Bold and
            ' italic remain and are saved by msubUpdateCondition.
            mFont = New Font(FontDialog1.Font.Name, FontDialog1.Font.SizeInPoints, FontDialog1.Font.Style And Not FontStyle.Underline And Not FontStyle.Strikeout)

            ' The label rounds to whole points, so 10.5 shows as 11P.
            lblFont.Text = mFont.Name & " " & (Int(mFont.SizeInPoints + 0.5)).ToString & "P"
            If mFont.Bold = True Then lblFont.Text = lblFont.Text & " 太字"
            If mFont.Italic = True Then lblFont.Text = lblFont.Text & " 斜体"

        End If

    End Sub

    Private Sub cmbLineInterval_SelectedIndexChanged(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles cmbLineInterval.SelectedIndexChanged
        mintGyokan = cmbLineInterval.SelectedIndex
        ' The multipliers 1.4, 1.8 and 2.2 add 0.4, 0.8 or 1.2 font heights to each row in
        ' msubGetGrid. Any other index leaves the previous value.
        Select Case mintGyokan
            Case 0
                '小さい
                msngGyokan = 1.4

            Case 1
                '標準
                msngGyokan = 1.8

            Case 2
                '大きく
                msngGyokan = 2.2
        End Select

    End Sub

    ''' <summary>
    ''' Text is read here so that typed digits update mintXn before the control commits Value. Text
    ''' that is no number yet, such as an emptied box, leaves mintXn as it was.
    ''' </summary>
    Private Sub numUpNissu_TextChanged(ByVal  sender As System.Object, ByVal  e As System.EventArgs) Handles numUpNissu.TextChanged
        If IsNumeric(numUpNissu.Text) Then mintXn = CType(numUpNissu.Text, Integer)
    End Sub
#Region "印刷関連情報のDB更新"
    ''' <summary>
    ''' Writes the current settings into the 印字条件 row for both codes, adding the row when none
    ''' exists. It runs before each print and preview, so the settings are written before any output
    ''' starts.
    ''' </summary>
    Private Sub msubUpdateCondition()
        Dim tblview As DataView
        tblview = gmyDB.印字条件.DefaultView

        With tblview
            .RowFilter = "[疾病コード] = '" & Replace(mstrShippeiCD, "'", "''") & "' And [診療科目コード] = '" & Replace(mstrKamokuCd, "'", "''") & "'"
            tblview.Sort = ""

            If tblview.Count = 0 Then
                Try
                    Dim pRow As Cpath.印字条件Row = gmyDB.印字条件.New印字条件Row
                    '新規印字条件
                    pRow.診療科目コード = mstrKamokuCd
                    pRow.疾病コード = mstrShippeiCD
                    ' Margins and paper width and height are stored as held in storedPageSettings,
                    ' and msubSetRestoredData reads them back without conversion.
                    pRow.ページサイズ = storedPageSettings.PaperSize.PaperName
                    pRow.給紙方法 = storedPageSettings.PaperSource.SourceName
                    pRow.用紙の向き = storedPageSettings.Landscape
                    pRow.余白上 = storedPageSettings.Margins.Top
                    pRow.余白下 = storedPageSettings.Margins.Bottom
                    pRow.余白右 = storedPageSettings.Margins.Right
                    pRow.余白左 = storedPageSettings.Margins.Left
                    pRow.ページ内日数 = mintXn
                    pRow.フォント名称 = mFont.Name
                    pRow.フォントサイズ = mFont.Size
                    pRow.フォント太字 = mFont.Bold
                    pRow.フォント斜体 = mFont.Italic
                    pRow.行間 = mintGyokan
                    pRow.印字プリンタ = storedPrinterSettings.PrinterName
                    pRow.用紙W = storedPageSettings.PaperSize.Width
                    pRow.用紙H = storedPageSettings.PaperSize.Height

                    gmyDB.印字条件.Add印字条件Row(pRow)
                Catch ex As Exception
                    Dim strMsg As String = ""
                    strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= "プロセジャ名＝ msubUpdateCondition(Insert) " & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= ex.Message
                    MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Else

                '更新

                Dim dv() As System.Data.DataRowView = New System.Data.DataRowView(tblview.Count - 1) {}
                tblview.CopyTo(dv, 0)
                ' Only the first matching row is updated.
                Dim pRow As Cpath.印字条件Row = CType(dv(0).Row, Cpath.印字条件Row)
                Try
                    ' BeginEdit and EndEdit apply all the fields together; CancelEdit in the
                    ' handler undoes them on any failure.
                    pRow.BeginEdit()
                    pRow.ページサイズ = storedPageSettings.PaperSize.PaperName
                    pRow.給紙方法 = storedPageSettings.PaperSource.SourceName
                    pRow.用紙の向き = storedPageSettings.Landscape
                    pRow.余白上 = storedPageSettings.Margins.Top
                    pRow.余白下 = storedPageSettings.Margins.Bottom
                    pRow.余白右 = storedPageSettings.Margins.Right
                    pRow.余白左 = storedPageSettings.Margins.Left
                    pRow.ページ内日数 = mintXn
                    pRow.フォント名称 = mFont.Name
                    pRow.フォントサイズ = mFont.Size
                    pRow.フォント太字 = mFont.Bold
                    pRow.フォント斜体 = mFont.Italic
                    pRow.行間 = mintGyokan
                    pRow.印字プリンタ = storedPrinterSettings.PrinterName
                    pRow.用紙W = storedPageSettings.PaperSize.Width
                    pRow.用紙H = storedPageSettings.PaperSize.Height
                    pRow.EndEdit()
                Catch ex As Exception
                    pRow.CancelEdit()
                    Dim strMsg As String = ""
                    strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= "プロセジャ名＝ msubUpdateCondition(Update) " & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= ex.Message
                    MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If

        End With
    End Sub
    '前回印刷設定内容を復元する
    Private Sub msubSetRestoredData()
        ' Reverse of msubUpdateCondition: when a saved row exists, it fills storedPageSettings,
        ' mintXn, mFont, mintGyokan and the printer name from it. With no row, everything is left
        ' as it was.
        Dim tblview As DataView
        tblview = gmyDB.印字条件.DefaultView

        With tblview
            .RowFilter = "[疾病コード] = '" & Replace(mstrShippeiCD, "'", "''") & "' And [診療科目コード] = '" & Replace(mstrKamokuCd, "'", "''") & "'"
            tblview.Sort = ""

            If tblview.Count <> 0 Then

                Dim dv() As System.Data.DataRowView = New System.Data.DataRowView(tblview.Count - 1) {}
                tblview.CopyTo(dv, 0)
                Dim pRow As Cpath.印字条件Row = CType(dv(0).Row, Cpath.印字条件Row)
                Try
                    ' The paper size is rebuilt from its saved name, width and height.
                    storedPageSettings.PaperSize = New PaperSize(pRow.ページサイズ, pRow.用紙W, pRow.用紙H)
                    storedPageSettings.Landscape = pRow.用紙の向き
                    storedPageSettings.Margins.Top = pRow.余白上
                    storedPageSettings.Margins.Bottom = pRow.余白下
                    storedPageSettings.Margins.Right = pRow.余白右
                    storedPageSettings.Margins.Left = pRow.余白左
                    mintXn = pRow.ページ内日数
                    Dim computedfontstyle As FontStyle = FontStyle.Regular
                    If pRow.フォント太字 Then
                        computedfontstyle = computedfontstyle Or FontStyle.Bold
                    End If
                    If pRow.フォント斜体 Then
                        computedfontstyle = computedfontstyle Or FontStyle.Italic
                    End If
                    ' The style is rebuilt from the bold and italic flags only.
                    mFont = New System.Drawing.Font(pRow.フォント名称, pRow.フォントサイズ, computedfontstyle)
                    ' Only the index is set here; msngGyokan follows once the combo box's index is
                    ' set afterwards.
                    mintGyokan = pRow.行間
                    ' Only the name is restored; the dialogs use it only when a printer of that
                    ' name is installed.
                    storedPrinterSettings.PrinterName = pRow.印字プリンタ
                Catch ex As Exception
                    ' A failure part-way through leaves every value set before it in place.
                    pRow.CancelEdit()
                    Dim strMsg As String = ""
                    strMsg = "プログラム名＝" & Me.Name & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= "プロセジャ名＝ msubSetRestoredData " & System.Environment.NewLine & System.Environment.NewLine
                    strMsg &= ex.Message
                    MessageBox.Show(strMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        End With

    End Sub
#End Region

End Class
End Namespace
