' Lays out and prints one page from the grid in dgvPrint: a numbered table on the left, an
' optional right panel with session information and up to three total grids, and an optional
' bottom strip with a member list or a memo. SetpdDocument loads the saved paper, orientation and
' margins into the shared pdDocument and attaches the page handlers, so it must run before
' printing or previewing. Each page event runs pdDocument_PrintPage, which reads the hardware
' margins through GetPrtMargin and then calls DrawData. DrawData sizes everything from the page
' and uses GetFont to shrink text into each cell. PreviewFlag is False only while Print runs.
Imports System.Drawing.Printing

Module PrintModule


#Region "宣言"

    'フォント名
    Public Const FontType As String = "Arial"

    'フォントのサイズのデフォルト
    Public Const FontBaseSize As Single = 10

    'メモ以外の情報欄に必要な行数
    Public Const InfoRowCount As Integer = 0

    'タイトル欄に行数を乗積するとき用
    Public Const TitlePower As Single = 1.2

    'No.列の幅
    Public Const NoCellWidth As Integer = 40


    ''' <summary>
    ''' Set to 1 by Print before each print dialog opens.
    ''' </summary>
    Public CurrentPage As Integer

    Public FontTextFontSize As Single

    Public FontNameFontSize As Single

    ''' <summary>
    ''' Source grid for DrawData. Its visible columns, rows, view flags and session fields are all
    ''' read from here, so it must be assigned before any page is drawn.
    ''' </summary>
    Public dgvPrint As DataGridViewMain

    ''' <summary>
    ''' Single document shared by printing, preview and page setup. SetpdDocument attaches its page
    ''' handlers, and PrintSetupDialogShow replaces its page and printer settings.
    ''' </summary>
    Public pdDocument As PrintDocument = New PrintDocument()

    ''' <summary>
    ''' pdDocument_PrintPage uses this to choose between the printer-only margin warning and Mono
    ''' scaling, and the preview-only white edges.
    ''' </summary>
    Public PreviewFlag As Boolean = True

    ''' <summary>
    ''' Width of the right panel, height of the bottom strip and their gaps. DrawData recomputes
    ''' them from the page width on every page, and 0 means that area is hidden.
    ''' </summary>
    Private View1Width, View2Height, View1Margin, View2Margin As Single


#End Region


    ''' <summary>
    ''' Each shown total grid gets at least this many rows, even with fewer entries, both when its
    ''' space is counted and when it is drawn.
    ''' </summary>
    Private Const MIN_ROW_COUNT_DGVTOTAL = 5      'トータル系の最小行表示数
    ''' <summary>
    ''' Member lists up to this size print as one full-width block. Larger lists are split into two
    ''' halves of 10, 15 or 20 rows.
    ''' </summary>
    Private Const MIN_ROW_COUNT_DGVMEMBER = 10    '参加選手一覧の最小行表示数

#Region "印刷可能範囲取得"

    '印刷可能範囲の取得
    Public Declare Auto Function GetDeviceCaps Lib "gdi32.dll" (ByVal Phdc As IntPtr, ByVal cIndex As Integer) As Integer

    ''' <summary>
    ''' Holds the printer's unprintable edges and paper size as whole numbers filled by
    ''' GetPrtMargin, so each converted fraction is rounded on assignment.
    ''' </summary>
    Public Structure PrintMargin
        Public Top As Integer '上余白
        Public Left As Integer '左余白
        Public Right As Integer '右余白
        Public Bottom As Integer '下余白
        Public PaperWidth As Integer '用紙幅
        Public PaperHeight As Integer '用紙高さ
    End Structure

    ''' <summary>
    ''' Index values passed to GetDeviceCaps. The PHYSICAL ones return device pixels, and HORZSIZE
    ''' and VERTSIZE return millimetres.
    ''' </summary>
    Public Const PHYSICALOFFSETX As Integer = &H70
    Public Const PHYSICALOFFSETY As Integer = &H71
    Public Const PHYSICALWIDTH As Integer = &H6E
    Public Const PHYSICALHEIGHT As Integer = &H6F
    Public Const HORZRES As Integer = 8
    Public Const VERTRES As Integer = 10
    Public Const HORZSIZE As Integer = 4
    Public Const VERTSIZE As Integer = 6

    ''' <summary>
    ''' Reads the physical offsets and paper size through the Graphics device context and converts
    ''' each with the ratio for its axis. Right and Bottom are whatever remains once the offset and
    ''' the printable size are taken off the paper.
    ''' </summary>
    Public Function GetPrtMargin(ByVal pe As PrintPageEventArgs) As PrintMargin

        ' GetHdc ties up the Graphics until ReleaseHdc below, so nothing may be drawn on
        ' pe.Graphics in between.
        Dim PrintHandle As IntPtr = pe.Graphics.GetHdc() '現在のグラフィックス・オブジェクトに関連付けられているデバイス コンテキストのハンドルを取得
        Dim Ret As PrintMargin
        Dim PaperWidth As Integer '用紙幅
        Dim PaperHeight As Integer '用紙高さ

        '用紙の物理サイズと解像度の取得
        Dim PrintableWidthMm As Integer = GetDeviceCaps(PrintHandle, HORZSIZE)
        Dim PrintableWidthDots As Integer = GetDeviceCaps(PrintHandle, HORZRES) '水平方向の解像度
        Dim PrintableHeightMm As Integer = GetDeviceCaps(PrintHandle, VERTSIZE)
        Dim PrintableHeightDots As Integer = GetDeviceCaps(PrintHandle, VERTRES) '垂直方向の解像度

        ' HORZSIZE returns millimeters and HORZRES returns device pixels of the printable area, so
        ' mx and my are pixels per millimeter. Every PrintMargin field
        ' below ends up in millimeters. Example: 4800 px over 203 mm gives about 23.6 px/mm.
        Dim mx As Single = PrintableWidthDots / PrintableWidthMm 'デバイス単位への変換に必要な倍数
        Dim my As Single = PrintableHeightDots / PrintableHeightMm

        '印刷可能範囲(単位:デバイス単位)取得後論理座標へ変換
        'Left/Top
        Ret.Left = GetDeviceCaps(PrintHandle, PHYSICALOFFSETX) '制限左余白取得
        Ret.Top = GetDeviceCaps(PrintHandle, PHYSICALOFFSETY) '制限上余白取得
        ' Assigning the Single quotient to an Integer field rounds it. Example: an offset of 94 px
        ' at 23.6 px/mm becomes 4.
        Ret.Left = Ret.Left / mx '制限左余白→余白変換
        Ret.Top = Ret.Top / my '制限上余白→余白変換

        'PaperWidth/PaperHeight
        PaperWidth = GetDeviceCaps(PrintHandle, PHYSICALWIDTH) '用紙幅取得
        PaperHeight = GetDeviceCaps(PrintHandle, PHYSICALHEIGHT) '用紙高さ取得
        Ret.PaperWidth = PaperWidth / mx '用紙幅の変換
        Ret.PaperHeight = PaperHeight / my '用紙高さの変換

        ' Example: 210 mm paper with a 4 mm left offset and a 203 mm printable width leaves a 3 mm
        ' right edge.
        Ret.Right = Ret.PaperWidth - Ret.Left - PrintableWidthMm '余白+制限印刷幅=用紙幅
        Ret.Bottom = Ret.PaperHeight - Ret.Top - PrintableHeightMm '余白+制限印刷高さ=用紙高さ

        ' The handle is released before returning, so the caller can draw on the Graphics again.
        pe.Graphics.ReleaseHdc(PrintHandle) 'グラフィックス・オブジェクトで現在使用中のデバイスコンテキストの解放

        Return Ret

    End Function

#End Region

#Region "指定された範囲に収まる中で最大のフォントを返す"

    ''' <summary>
    ''' Returns strFont itself when the text already fits Rect. Otherwise it lowers the size by 0.1
    ''' until the measured width fits, then keeps lowering it until the height fits, so a width fit
    ''' is never undone. A shrunk result is a new Font that carries only the name and size of the
    ''' original.
    ''' </summary>
    Public Function GetFont(e As System.Drawing.Printing.PrintPageEventArgs, pString As String, strFont As Font, Rect As RectangleF) As Font

        Dim tmpFont As Font = strFont

        '幅を溢れないフォントサイズを返す
        While Rect.Width < e.Graphics.MeasureString(pString, tmpFont).Width

            '0以下の場合、処理中断
            If (tmpFont.Size - 0.1 < 0) Then
                ' Stops before the size could drop below zero. The text is then drawn at the
                ' smallest size reached, even if it still overflows.
                Exit While
            End If

            'フォント再設定
            Dim oldFont As Font = tmpFont
            tmpFont = New Font(tmpFont.Name, (tmpFont.Size - 0.1))
            ' Only fonts created by this loop are disposed; strFont stays with the caller.
            If oldFont IsNot strFont Then oldFont.Dispose()

        End While

        '高さを溢れないフォントサイズを返す
        While Rect.Height < e.Graphics.MeasureString(pString, tmpFont).Height

            '0以下の場合、処理中断
            If (tmpFont.Size - 0.1 < 0) Then
                Exit While
            End If

            'フォント再設定
            Dim oldFont As Font = tmpFont
            tmpFont = New Font(tmpFont.Name, (tmpFont.Size - 0.1))
            If oldFont IsNot strFont Then oldFont.Dispose()

        End While

        Return tmpFont

    End Function

#End Region

#Region "プリンタがインストールされているかチェック"

    ''' <summary>
    ''' プリンタがインストールされているかチェック
    ''' </summary>
    Public Function CheckPrinter() As Boolean

        ' Any printer name other than this fixed message text counts as an installed printer. On a
        ' match the user is warned and the callers abort.
        If pdDocument.PrinterSettings.PrinterName = "既定のプリンタが設定されていません。" Then
            MessageBox.Show("プリンタがインストールされていません。",
                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Settingの設定を読み込み"

    ''' <summary>
    ''' Settingの設定を読み込み
    ''' </summary>
    Public Sub SetpdDocument()

        ' The first paper the current printer lists whose kind, read through GetPaperKind, equals
        ' the saved kind becomes the default paper.
        Dim PrintKind As Integer = Settings.Instance.PrintKind
        Dim Ret As PaperSize = Nothing
        For Each Kind As PaperSize In pdDocument.PrinterSettings.PaperSizes
            If GetPaperKind(Kind) = PrintKind Then
                Ret = Kind
                Exit For
            End If
        Next

        'pdDocumentに設定を読み込み
        pdDocument.DefaultPageSettings.PaperSize = Ret

        pdDocument.DefaultPageSettings.Landscape = Settings.Instance.PrintLandscape

        ' Printing.Margins takes hundredths of an inch in the order left, right, top, bottom,
        ' which is the same unit PrintSetupDialogShow saves.
        pdDocument.DefaultPageSettings.Margins = New Printing.Margins(Settings.Instance.PrintLeftMargin,
                                                                      Settings.Instance.PrintRightMargin,
                                                                      Settings.Instance.PrintTopMargin,
                                                                      Settings.Instance.PrintBottomMargin)

        ' Without these handlers pdDocument produces no page content, so this must run before
        ' Print or any preview drawing.
        AddHandler pdDocument.PrintPage, AddressOf pdDocument_PrintPage
        AddHandler pdDocument.QueryPageSettings, AddressOf pdDocument_QueryPageSettings

    End Sub

    ''' <summary>
    ''' Mono lists a printer's papers as Custom, so there the kind is read from the paper's name (A4).
    ''' </summary>
    Private Function GetPaperKind(ByVal Paper As PaperSize) As PaperKind
        Dim Kind As PaperKind = Paper.Kind
        ' Non-custom kinds pass through unchanged. For Custom, a paper name that parses as a
        ' PaperKind member replaces it, and a failed parse leaves Custom.
        If Kind = PaperKind.Custom Then [Enum].TryParse(Paper.PaperName, Kind)
        Return Kind
    End Function

    ''' <summary>
    ''' Mono sizes the page from PaperSize alone and leaves Landscape out, so there a landscape page
    ''' is handed on as its paper turned sideways.
    ''' </summary>
    Private Sub pdDocument_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs)
        If Type.GetType("Mono.Runtime") Is Nothing OrElse Not e.PageSettings.Landscape Then Exit Sub
        ' Width and height are swapped and Landscape is cleared, so the page keeps its sideways
        ' shape without being turned a second time.
        e.PageSettings.PaperSize = New PaperSize(e.PageSettings.PaperSize.PaperName, e.PageSettings.PaperSize.Height, e.PageSettings.PaperSize.Width)
        e.PageSettings.Landscape = False
    End Sub

#End Region

#Region "pdDocument_Printイベント"

    ''' <summary>
    ''' pdDocument_Printイベント
    ''' </summary>
    Public Sub pdDocument_PrintPage(ByVal sender As Object, e As PrintPageEventArgs)

        '余白取得
        Dim Margin As PrintMargin = GetPrtMargin(e)

        '--------------------------------------------------------------------------------
        ' 印刷可能範囲を超えていないか検証する
        '--------------------------------------------------------------------------------

        If Not PreviewFlag And _
            (CInt(Margin.Left / 0.254) > e.MarginBounds.Left Or
            CInt(Margin.Right / 0.254) > e.PageBounds.Width - e.MarginBounds.Right Or
            CInt(Margin.Top / 0.254) > e.MarginBounds.Top Or
            CInt(Margin.Bottom / 0.254) > e.PageBounds.Height - e.MarginBounds.Bottom) Then
            ' Each hardware margin in millimetres is divided by 0.254 to get hundredths of an
            ' inch, then compared with the gap between the page and margin bounds. Example: a 4 mm
            ' hard left edge becomes 16, so a left margin of 10 raises this question. Answering No
            ' cancels the whole job.
            If MsgBox("余白が印刷可能なページ範囲外に設定されています。印刷を継続しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "印刷確認") = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Mono's printer draws text 100/72 too large and too far from the origin while lines keep
        ' the page unit, so there the page is drawn in points scaled back to hundredths of an inch.
        If Not PreviewFlag AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then e.Graphics.PageUnit = GraphicsUnit.Point : e.Graphics.ScaleTransform(0.72F, 0.72F)

        ' DrawData draws the whole page and sets HasMorePages to False, so every job is one page.
        DrawData(e)


        ' In preview the page is drawn first, then a white strip as wide as the hardware edge is
        ' painted over each side whose margin is narrower than that edge.
        If PreviewFlag Then

            '余白ない場合白で描画
            If CInt(Margin.Left / 0.254) > e.MarginBounds.Left Then
                e.Graphics.FillRectangle(Brushes.White, _
                    New RectangleF(0, 0, Margin.Left / 0.254, e.PageBounds.Height))
            End If

            ' The right and bottom strips are measured back from PageBounds so they cover the far
            ' edges.
            If CInt(Margin.Right / 0.254) > e.PageBounds.Width - e.MarginBounds.Right Then
                e.Graphics.FillRectangle(Brushes.White, _
                    New RectangleF(e.PageBounds.Width - Margin.Right / 0.254, 0, Margin.Right / 0.254, e.PageBounds.Height))
            End If

            If CInt(Margin.Top / 0.254) > e.MarginBounds.Top Then
                e.Graphics.FillRectangle(Brushes.White, _
                    New RectangleF(0, 0, e.PageBounds.Width, Margin.Top / 0.254))
            End If

            If CInt(Margin.Bottom / 0.254) > e.PageBounds.Height - e.MarginBounds.Bottom Then
                e.Graphics.FillRectangle(Brushes.White, _
                    New RectangleF(0, e.PageBounds.Height - Margin.Bottom / 0.254, e.PageBounds.Width, Margin.Bottom / 0.254))
            End If


        End If
    End Sub

#End Region

#Region "データ描画処理"

    ''' <summary>
    ''' Computes one scale factor from the margin width and the grid's column widths, then draws the
    ''' main table and, when enabled, the right panel and the bottom strip. All sizes follow
    ''' MarginBounds and PageBounds, so changing paper or orientation resizes the layout.
    ''' </summary>
    Public Sub DrawData(ByVal e As PrintPageEventArgs)

        '1行の高さ
        Dim RowHeight As Single

        '文字倍率
        Dim StrPer As Single

        'No.列を除く列幅
        Dim NoCellWidth As Integer

        Dim DrawTopPosition, DrawLeftPosition, DrawRightPosition, DrawBottomPosition As Single

        DrawLeftPosition = e.MarginBounds.Left
        DrawRightPosition = e.MarginBounds.Right
        DrawTopPosition = e.MarginBounds.Top
        DrawBottomPosition = e.MarginBounds.Bottom

        ' Panel sizes scale with the page width relative to 1169. Example: a page 1169 wide gives
        ' a 200 panel and a 20 gap, and one 827 wide gives about 141.5 and 14.1.
        View1Width = 200 * (e.PageBounds.Width / 1169.0F)
        ' PrintOnlyMenu hides the right panel here and the bottom strip on the next check.
        If Settings.Instance.PrintOnlyMenu Then View1Width = 0

        View2Height = 200 * (e.PageBounds.Width / 1169.0F)
        ' The bottom strip also needs the member or memo view switched on. Its height is derived
        ' from the page width, like the panel.
        If Settings.Instance.PrintOnlyMenu Or Not (dgvPrint.ViewMember Or dgvPrint.ViewMemo) Then View2Height = 0

        View1Margin = 20 * (e.PageBounds.Width / 1169.0F)
        ' Each gap disappears with its area, so the table can use the full width or height.
        If View1Width = 0 Then View1Margin = 0

        View2Margin = 20 * (e.PageBounds.Width / 1169.0F)
        If View2Height = 0 Then View2Margin = 0


        'No.列を除く列幅
        NoCellWidth = PrintModule.NoCellWidth
        For Each col As DataGridViewColumn In dgvPrint.Columns
            If Not col.Visible Then Continue For
            NoCellWidth += col.Width
        Next

        '文字倍率の初期値
        StrPer = (e.MarginBounds.Width - View1Margin - View1Width) / NoCellWidth
        ' StrPer converts grid pixels to page units. Example: margins 1069 wide, a 200 panel, a 20
        ' gap and 640 column pixels give (1069-20-200)/640 ≈ 1.33. The base font then becomes
        ' about 13.3 and a 100 px column 133 units wide.
        If View1Width = 0 Then
            StrPer = e.MarginBounds.Width / NoCellWidth
        End If

        '基本の高さ
        RowHeight = (e.MarginBounds.Height - View1Margin - View2Height) / (dgvPrint.Rows.Count + 1 + InfoRowCount)
        ' The header row and each data row get an equal share of the height left after the strip
        ' and the View1Margin gap. Example: 727 high with a 200 strip and 20 rows gives
        ' (727-20-200)/21 ≈ 24.1.
        If View2Height = 0 Then
            RowHeight = e.MarginBounds.Height / (dgvPrint.Rows.Count + 1 + InfoRowCount)
        End If

        '--------------------------------------------------------------------------------
        ' リスト罫線
        '--------------------------------------------------------------------------------
        For Index As Integer = 0 To dgvPrint.Rows.Count + 1 + InfoRowCount
            ' Index runs from 0 to Rows.Count + 1, which is one more rule than there are bands, so
            ' every band is closed top and bottom. The rules stop short of the right panel.
            e.Graphics.DrawLine(Pens.Black, DrawLeftPosition, DrawTopPosition + Index * RowHeight, DrawLeftPosition + e.MarginBounds.Width - View1Margin - View1Width, DrawTopPosition + Index * RowHeight)
        Next

        ' One base font scaled by StrPer serves the whole page. GetFont shrinks it per cell, and
        ' the base font is disposed at End Using.
        Using NewFont As New Font(FontType, (FontBaseSize * StrPer))

            ' A single StringFormat is shared, and its alignment is reset before each use.
            Dim format As New StringFormat

            '--------------------------------------------------------------------------------
            ' No.～
            '--------------------------------------------------------------------------------

            '列タイトルを描画
            Dim strText As String

            strText = "No."
            format.Alignment = StringAlignment.Far
            format.LineAlignment = StringAlignment.Center

            '描画範囲
            Dim DrawRect As RectangleF = New RectangleF(DrawLeftPosition, DrawTopPosition + 0 * RowHeight, StrPer * PrintModule.NoCellWidth, RowHeight)
            e.Graphics.DrawString(strText, GetFont(e, strText, NewFont, DrawRect), Brushes.Black, DrawRect, format)

            '行タイトルを描画
            For Each Row As DataGridViewRow In dgvPrint.Rows

                '列タイトル
                strText = (Row.Index + 1).ToString()

                '描画範囲
                DrawRect = New RectangleF(DrawLeftPosition, DrawTopPosition + (0 + Row.Index + 1) * RowHeight, StrPer * PrintModule.NoCellWidth, RowHeight)
                e.Graphics.DrawString(strText, GetFont(e, strText, NewFont, DrawRect), Brushes.Black, DrawRect, format)

            Next

            '--------------------------------------------------------------------------------
            ' 名前、状態
            '--------------------------------------------------------------------------------

            '列幅の初期設定
            NoCellWidth = PrintModule.NoCellWidth * StrPer

            '列タイトルを描画
            For lIndex As Integer = 0 To dgvPrint.Columns.Count - 1

                ' Columns are walked in display order so the page matches the on-screen
                ' arrangement, not the collection order.
                Dim col As DataGridViewColumn = dgvPrint.GetColumnFromDisplayIndex(lIndex)

                ' Hidden columns are skipped before the x offset moves, so they take no space.
                If Not col.Visible Then Continue For

                'デフォルトのセルスタイル設定
                If col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                    format.Alignment = StringAlignment.Near
                ElseIf col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    format.Alignment = StringAlignment.Center
                Else
                    format.Alignment = StringAlignment.Far
                End If

                ' The header is drawn with the alignment just chosen from the header style. Any
                ' style other than MiddleLeft or MiddleCenter falls back to right alignment.
                strText = col.HeaderText

                '描画範囲
                DrawRect = New RectangleF(DrawLeftPosition + NoCellWidth, DrawTopPosition + 0 * RowHeight, StrPer * col.Width, RowHeight)

                ' In the TimeColumn, MenuColumn and SetTimeColumn groups, only the three named
                ' columns draw a header, over the rectangle dgvPrint.GetDrawRect returns for them.
                ' The group's other headers stay blank while their cells still print.
                If col.Name.Contains("TimeColumn") Or col.Name.Contains("MenuColumn") Or col.Name.Contains("SetTimeColumn") Then
                    If col.Name = "TimeColumn2" Or col.Name = "MenuColumn4" Or col.Name = "SetTimeColumn2" Then
                        DrawRect = dgvPrint.GetDrawRect(col.Index, New Rectangle(DrawRect.X, DrawRect.Y, DrawRect.Width, DrawRect.Height))
                        e.Graphics.DrawString(strText, GetFont(e, strText, NewFont, DrawRect), Brushes.Black, DrawRect, format)
                    End If
                Else
                    e.Graphics.DrawString(strText, GetFont(e, strText, NewFont, DrawRect), Brushes.Black, DrawRect, format)
                End If

                ' Cell text uses the column's default cell style, with the same right-aligned
                ' fallback.
                If col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                    format.Alignment = StringAlignment.Near
                ElseIf col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    format.Alignment = StringAlignment.Center
                Else
                    format.Alignment = StringAlignment.Far
                End If


                '行の値を描画
                For Each Row As DataGridViewRow In dgvPrint.Rows

                    'セルの値
                    strText = Convert.ToString(Row.Cells(col.Name).FormattedValue)

                    'チェックボックスの時、文字を変更
                    If col.Name = "CheckColumn" And strText = "True" Then
                        ' Check column values arrive as the text True or False and print as a
                        ' filled or an empty square.
                        strText = "■"
                    ElseIf col.Name = "CheckColumn" And strText = "False" Then
                        strText = "□"
                    End If

                    '空白の場合描画スキップ
                    If strText = "" Then

                    Else
                        '描画範囲
                        DrawRect = New RectangleF(DrawLeftPosition + NoCellWidth, DrawTopPosition + (0 + Row.Index + 1) * RowHeight, StrPer * col.Width, RowHeight)
                        ' Empty values were skipped above. Each value sits in its row's band at
                        ' the running column x.
                        e.Graphics.DrawString(strText, GetFont(e, strText, NewFont, DrawRect), Brushes.Black, DrawRect, format)

                    End If

                Next

                ' The offset advances by the scaled width only after both the header and the cells
                ' are drawn, and only for visible columns.
                NoCellWidth += col.Width * StrPer

            Next
            ' Titles take 1.8 text lines and information lines take 1.3. The 1.3 may shrink below
            ' so the totals fit.
            Dim OffsetPer As Single = 1.8 '見出しの高さの倍率
            Dim StringOffsetPer As Single = 1.3 '文字列の高さの倍率

            If View1Width <> 0 Then
                'ページ右上・インフォメーション
                Dim FontRect As SizeF = e.Graphics.MeasureString("インフォメーション", NewFont)
                ' From here on RowHeight is one text line of the base font, which is the unit for
                ' the whole right panel.
                RowHeight = FontRect.Height

                DrawRect = New RectangleF(e.MarginBounds.Right - View1Width, e.MarginBounds.Top, View1Width, RowHeight * OffsetPer)
                ' With OffsetFlag True, DrawTitle moves DrawRect below the title, so the first
                ' information line starts under it.
                DrawTitle(e, NewFont, "インフォメーション", DrawRect, True)

                DrawRect = New RectangleF(e.MarginBounds.Right - View1Width, DrawRect.Top, View1Width, RowHeight * StringOffsetPer)
                ' Each DrawInfo call draws a label on the left and a value on the right in the
                ' same rect, then moves the rect down one line.
                DrawInfo(e, NewFont, "日付", dgvPrint.Date1 & "/" & dgvPrint.Date2 & "/" & dgvPrint.Date3, DrawRect)
                DrawInfo(e, NewFont, "No.", dgvPrint.Number.ToString(), DrawRect)
                DrawInfo(e, NewFont, "開始時間", dgvPrint.StartTime1 & ":" & dgvPrint.StartTime2, DrawRect)
                DrawInfo(e, NewFont, "終了時間", dgvPrint.EndTime1 & ":" & dgvPrint.EndTime2, DrawRect)
                DrawInfo(e, NewFont, "セットインターバル", dgvPrint.SetRest1 & ":" & dgvPrint.SetRest2, DrawRect)
                DrawInfo(e, NewFont, "マルチセットインターバル", dgvPrint.MultiSetRest1 & ":" & dgvPrint.MultiSetRest2, DrawRect)
                DrawInfo(e, NewFont, "トータル", dgvPrint.Total & "m", DrawRect)

                'インフォメーション以降を描画できる行数
                Dim EnableRowCount As Integer = ((e.MarginBounds.Bottom - DrawRect.Y) \ (RowHeight) + (Convert.ToInt32(dgvPrint.ViewSTK) * -1) * (OffsetPer + 1) + (Convert.ToInt32(dgvPrint.ViewSKP) * -1) * (OffsetPer + 1) + (Convert.ToInt32(dgvPrint.ViewEGY) * -1) * (OffsetPer + 1)) / StringOffsetPer

                'トータル欄の表示行数を取得
                Dim DrawRow As Integer = IIf(dgvPrint.ViewSTK, IIf(dgvSTK.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvSTK.Rows.Count), 0)
                ' EnableRowCount is the number of whole lines left below the information, minus
                ' 2.8 lines (title plus gap) for each shown total, divided by the 1.3 spacing.
                ' Convert.ToInt32(True) is 1, so the -1 factor subtracts only for enabled totals.
                ' DrawRow sums the rows of the shown totals, at least 5 each. Example: 30 lines
                ' with all three shown gives (30-8.4)/1.3 ≈ 16.6, stored as 17.
                DrawRow += IIf(dgvPrint.ViewSKP, IIf(dgvSKP.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvSKP.Rows.Count), 0)
                DrawRow += IIf(dgvPrint.ViewEGY, IIf(dgvEGY.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvEGY.Rows.Count), 0)

                '描画可能行数より表示する行数が多い場合に文字列の倍率を調整
                If DrawRow > EnableRowCount Then
                    ' When more rows are wanted than fit, the spacing is recomputed to fill
                    ' exactly. Example: 21.6 lines over 20 rows gives 1.08 instead of 1.3.
                    StringOffsetPer = ((e.MarginBounds.Bottom - DrawRect.Y) \ (RowHeight) + (Convert.ToInt32(dgvPrint.ViewSTK) * -1) * (OffsetPer + 1) + (Convert.ToInt32(dgvPrint.ViewSKP) * -1) * (OffsetPer + 1) + (Convert.ToInt32(dgvPrint.ViewEGY) * -1) * (OffsetPer + 1)) / DrawRow
                End If

                'ページ右下
                DrawRect = New RectangleF(e.MarginBounds.Right - View1Width, e.MarginBounds.Bottom, View1Width, 0)

                ' Totals stack bottom-up in the order EGY, SKP, STK, so STK ends up highest, just
                ' under the information lines.
                If dgvPrint.ViewEGY Then

                    'グリッドの行数をコントロールの行数に設定
                    DrawRow = IIf(dgvEGY.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvEGY.Rows.Count)
                    ' The grid height is the row count times one line times the shared spacing,
                    ' which matches the row pitch DrawGrid uses.
                    Dim DrawHeight As Single = RowHeight * StringOffsetPer * DrawRow

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - DrawHeight, DrawRect.Width, DrawHeight)
                    DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvEGY, DrawRow, 0)

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - RowHeight * OffsetPer, DrawRect.Width, RowHeight * OffsetPer)
                    ' OffsetFlag False leaves DrawRect on the title, so the next step moves up
                    ' from the title's top.
                    DrawTitle(e, NewFont, dgvPrint.Columns("EGYColumn").HeaderText & " トータル", DrawRect, False)
                    ' Leaves one line of space above this title before the next block.
                    DrawRect.Offset(0, RowHeight * -1)

                End If

                If dgvPrint.ViewSKP Then

                    'グリッドの行数をコントロールの行数に設定
                    DrawRow = IIf(dgvSKP.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvSKP.Rows.Count)
                    Dim DrawHeight As Single = RowHeight * StringOffsetPer * DrawRow

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - DrawHeight, DrawRect.Width, DrawHeight)
                    DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvSKP, DrawRow, 0)

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - RowHeight * OffsetPer, DrawRect.Width, RowHeight * OffsetPer)
                    DrawTitle(e, NewFont, dgvPrint.Columns("SKPColumn").HeaderText & " トータル", DrawRect, False)
                    DrawRect.Offset(0, RowHeight * -1)
                End If

                If dgvPrint.ViewSTK Then

                    'グリッドの行数をコントロールの行数に設定
                    DrawRow = IIf(dgvSTK.Rows.Count < MIN_ROW_COUNT_DGVTOTAL, MIN_ROW_COUNT_DGVTOTAL, dgvSTK.Rows.Count)
                    Dim DrawHeight As Single = RowHeight * StringOffsetPer * DrawRow

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - DrawHeight, DrawRect.Width, DrawHeight)
                    DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvSTK, DrawRow, 0)

                    DrawRect = New RectangleF(DrawRect.X, DrawRect.Y - RowHeight * OffsetPer, DrawRect.Width, RowHeight * OffsetPer)
                    DrawTitle(e, NewFont, dgvPrint.Columns("STKColumn").HeaderText & " トータル", DrawRect, False)

                End If

            End If

            If View2Height <> 0 Then

                '参加選手一覧表示＆参加選手一覧にチェックあり
                If dgvPrint.ViewMember And dgvMember.Visible Then
                    DrawLeftPosition = e.MarginBounds.Left
                    DrawRightPosition = e.MarginBounds.Right
                    ' The strip is the bottom View2Height of the margin area. At this point
                    ' DrawBottomPosition still equals MarginBounds.Bottom.
                    DrawTopPosition = DrawBottomPosition - View2Height
                    DrawBottomPosition = e.MarginBounds.Bottom

                    ' Member rows use BaseHeight directly, with no extra spacing.
                    StringOffsetPer = 1

                    ' Rows.Count - 1 is the member count, because DrawGrid never draws the last
                    ' row of dgvMember.
                    If dgvMember.Rows.Count - 1 <= MIN_ROW_COUNT_DGVMEMBER Then

                        Dim MemberCount As Integer = MIN_ROW_COUNT_DGVMEMBER '列内の行数

                        ' Ten rows share the strip height, and with fewer members the remaining
                        ' rows stay as numbered empty lines.
                        RowHeight = View2Height / MemberCount

                        DrawRect = New RectangleF(DrawLeftPosition, DrawTopPosition, e.MarginBounds.Width - View1Width - View1Margin, View2Height)
                        DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvMember, MemberCount, 0)

                    Else

                        ' Picks the smallest n of 2, 3 or 4 whose capacity of 10 × n holds all
                        ' members, then splits the list into two side-by-side halves of 5 × n
                        ' rows. Example: 25 members do not fit in 20 but fit in 30, giving halves
                        ' numbered 1–15 and 16–30.
                        For MemberCount As Integer = 2 To 4

                            If MemberCount = 4 And (dgvMember.Rows.Count - 1 > MIN_ROW_COUNT_DGVMEMBER * MemberCount) Then
                                ' Shown during page drawing when there are more than 40 members;
                                ' drawing continues with the first 40.
                                MessageBox.Show("表示される選手は40名までとなります。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                            If dgvMember.Rows.Count - 1 <= MIN_ROW_COUNT_DGVMEMBER * MemberCount Or MemberCount = 4 Then

                                ' 10 / 2 is the Double 5, so ColCount becomes 5 × n after
                                ' conversion.
                                Dim ColCount As Integer = MIN_ROW_COUNT_DGVMEMBER / 2 * MemberCount '列内の行数

                                RowHeight = View2Height / ColCount

                                DrawRect = New RectangleF(DrawLeftPosition, DrawTopPosition, (e.MarginBounds.Width - View1Width - View1Margin) / 2, View2Height)
                                '罫線および表内描画
                                DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvMember, ColCount, 0)

                                ' The right half starts at member index ColCount, continuing the
                                ' numbering from the left half.
                                DrawRect = New RectangleF(DrawLeftPosition + DrawRect.Width, DrawTopPosition, DrawRect.Width, View2Height)
                                '罫線および表内描画
                                DrawGrid(e, NewFont, DrawRect, RowHeight, StringOffsetPer, dgvMember, ColCount, ColCount)

                                Exit For
                            End If
                        Next

                    End If

                '参加選手一覧非表示＆メモ表示
                ElseIf dgvPrint.ViewMemo And Not dgvMember.Visible Then

                    ' The memo fills the same bottom strip, but only when dgvMember is hidden.
                    DrawRect = New RectangleF(e.MarginBounds.X, e.MarginBounds.Bottom - View2Height, e.MarginBounds.Width - View1Width - View1Margin, View2Height)

                    e.Graphics.DrawRectangle(Pens.Black, DrawRect.X, DrawRect.Y, DrawRect.Width, DrawRect.Height)
                    format.Alignment = StringAlignment.Near
                    format.LineAlignment = StringAlignment.Near

                    ' Text is inset 5 units from the box. DrawString wraps it inside the rect and
                    ' clips whatever falls outside.
                    DrawRect.Inflate(-5, -5)

                    e.Graphics.DrawString(dgvPrint.Memo, NewFont, Brushes.Black, DrawRect, format)

                End If

            End If

        End Using

        ' Drawing never continues on a second page.
        e.HasMorePages = False

    End Sub

#Region "タイトルの描画"

    ''' <summary>
    ''' 枠付きのタイトルを描画する
    ''' </summary>
    ''' <param name="e">イベントデータ</param>
    ''' <param name="TextFont">描画する文字のフォント</param>
    ''' <param name="strText">描画する文字</param>
    ''' <param name="DrawRectF">描画範囲</param>
    ''' <param name="OffsetFlag">描画範囲をオフセットするかのフラグ</param>
    Private Sub DrawTitle(ByVal e As PrintPageEventArgs, ByVal TextFont As Font, ByVal strText As String, ByRef DrawRectF As RectangleF, ByVal OffsetFlag As Boolean)

        ' The framed box uses the top three quarters of the given rect, leaving the lower quarter
        ' as space under it. The text is centred and shrunk to fit the box.
        Dim DrawRect As New RectangleF(DrawRectF.X, DrawRectF.Y, DrawRectF.Width, DrawRectF.Height * 3 / 4)

        e.Graphics.DrawRectangle(Pens.Black, DrawRect.X, DrawRect.Y, DrawRect.Width, DrawRect.Height)
        Dim format As StringFormat = New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(strText, GetFont(e, strText, TextFont, DrawRect), Brushes.Black, DrawRect, format)

        ' Moves the caller's rect down by its full height, including the spare quarter. ByRef
        ' makes the change visible to the caller.
        If OffsetFlag Then DrawRectF.Offset(0, DrawRectF.Height)

    End Sub

#End Region

#Region "インフォメーション欄の値を描画する"

    ''' <summary>
    ''' インフォメーション欄の値を描画する
    ''' </summary>
    ''' <param name="e">イベントデータ</param>
    ''' <param name="TextFont">描画する文字のフォント</param>
    ''' <param name="strText1">描画する文字（ヘッダー部）</param>
    ''' <param name="strText2">描画する文字（値の部分）</param>
    ''' <param name="DrawRectF">描画範囲</param>
    Private Sub DrawInfo(ByVal e As PrintPageEventArgs, ByVal TextFont As Font, ByVal strText1 As String, ByVal strText2 As String, ByRef DrawRectF As RectangleF)
        Dim format As StringFormat = New StringFormat

        format.Alignment = StringAlignment.Near
        format.LineAlignment = StringAlignment.Center
        ' The label and the value share the full rect, one aligned left and one right, and each is
        ' shrunk separately.
        e.Graphics.DrawString(strText1, GetFont(e, strText1, TextFont, DrawRectF), Brushes.Black, DrawRectF, format)

        format.Alignment = StringAlignment.Far
        e.Graphics.DrawString(strText2, GetFont(e, strText2, TextFont, DrawRectF), Brushes.Black, DrawRectF, format)

        ' The ByRef offset lets successive calls stack lines downward without the caller tracking
        ' positions.
        DrawRectF.Offset(0, DrawRectF.Height)

    End Sub

#End Region

#Region "選手一覧グリッドの描画と罫線の描画"

    ''' <summary>
    ''' 選手一覧グリッドの描画と罫線の描画
    ''' </summary>
    ''' <param name="e">イベントデータ</param>
    ''' <param name="TextFont">描画する文字のフォント</param>
    ''' <param name="DrawRectF">描画範囲</param>
    ''' <param name="BaseHeight">行の高さ</param>
    ''' <param name="StringPer">行の高さの倍率</param>
    ''' <param name="dgv">描画するグリッド</param>
    ''' <param name="RowCount">列内の行数</param>
    ''' <param name="StartIndex">描画を開始する行の位置</param>
    Private Sub DrawGrid(ByVal e As PrintPageEventArgs, ByVal TextFont As Font, ByVal DrawRectF As RectangleF, ByVal BaseHeight As Single, ByVal StringPer As Single, ByVal dgv As DataGridView, ByVal RowCount As Integer, ByVal StartIndex As Integer)

        '外枠と横罫線をグリッドの行数に合わせて描画
        e.Graphics.DrawRectangle(Pens.Black, DrawRectF.X, DrawRectF.Y, DrawRectF.Width, DrawRectF.Height)

        ' Draws RowCount - 1 inner rules at a pitch of BaseHeight × StringPer. The outer frame
        ' supplies the top and bottom edges from the rect's own height.
        For RowIndex As Integer = 1 To RowCount - 1
            e.Graphics.DrawLine(Pens.Black, DrawRectF.X, DrawRectF.Y + BaseHeight * StringPer * RowIndex, DrawRectF.X + DrawRectF.Width, DrawRectF.Y + BaseHeight * StringPer * RowIndex)
        Next

        ' The width total is the row header plus every column, visible or not, and each part gets
        ' its share of the rect. Example: a 40 header and columns of 100 and 60 in a 400-wide rect
        ' give 80, 200 and 120.
        Dim ColWidth As Integer = dgv.RowHeadersWidth
        For Each col As DataGridViewColumn In dgv.Columns
            ColWidth += col.Width
        Next

        ' RowAddValue starts as the width of the number column and then serves as the running x of
        ' each vertical rule.
        Dim RowAddValue As Single = DrawRectF.Width * dgv.RowHeadersWidth / ColWidth
        Dim format As StringFormat = New StringFormat
        format.LineAlignment = StringAlignment.Center
        format.Alignment = StringAlignment.Center

        '行番号を描画
        For RowIndex As Integer = 0 To RowCount - 1

            ' Numbers are drawn for all RowCount rows, even past the last data row, so short grids
            ' show empty numbered lines.
            Dim DrawRect As New RectangleF(DrawRectF.X, DrawRectF.Y + BaseHeight * StringPer * RowIndex, RowAddValue, BaseHeight * StringPer)
            ' StartIndex continues the numbering for a second half, for example from 16 onward.
            Dim Number As Integer = RowIndex + StartIndex + 1

            '選手行数の描画
            Dim strText As String = Number.ToString()


            e.Graphics.DrawString(strText, GetFont(e, strText, TextFont, DrawRect), Brushes.Black, DrawRect, format)

        Next

        '行番号列の縦罫線を描画
        e.Graphics.DrawLine(Pens.Black, DrawRectF.X + RowAddValue, DrawRectF.Y, DrawRectF.X + RowAddValue, DrawRectF.Y + DrawRectF.Height)

        '各列の値と縦罫線を描画
        For Each col As DataGridViewColumn In dgv.Columns

            Dim AddValue As Single = DrawRectF.Width * col.Width / ColWidth

            For Row As Integer = 0 To RowCount - 1

                ' Value rows stop at the end of the grid's data.
                If Row + StartIndex > dgv.Rows.Count - 1 Then Exit For

                ' For the member grid, the last row is left out as well.
                If dgv Is dgvMember AndAlso Row + StartIndex = dgv.Rows.Count - 1 Then Exit For

                ' The cell x stays at RowAddValue, which advances only after this column's rows,
                ' so all of a column's cells share one x.
                Dim DrawRect As New RectangleF(DrawRectF.X + RowAddValue, DrawRectF.Y + BaseHeight * StringPer * Row, AddValue, BaseHeight * StringPer)

                Dim strText = ""

                If TypeOf col Is DataGridViewCheckBoxColumn Then
                    ' Checkbox cells print their Value as a filled or an empty square. Other cells
                    ' print their formatted text.
                    strText = IIf(dgv.Rows(Row + StartIndex).Cells(col.Index).Value, "■", "□")
                Else
                    strText = dgv.Rows(Row + StartIndex).Cells(col.Index).FormattedValue.ToString()
                End If

                ' Anything other than MiddleLeft or MiddleCenter is right-aligned.
                If col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                    format.Alignment = StringAlignment.Near
                ElseIf col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    format.Alignment = StringAlignment.Center
                Else
                    format.Alignment = StringAlignment.Far
                End If

                e.Graphics.DrawString(strText, GetFont(e, strText, TextFont, DrawRect), Brushes.Black, DrawRect, format)

            Next

            '最後の列でない場合縦罫線を描画
            If col.Index <> dgv.Columns.Count - 1 Then
                ' The last column gets no rule because the outer frame already closes it on the
                ' right.
                RowAddValue += AddValue
                e.Graphics.DrawLine(Pens.Black, DrawRectF.X + RowAddValue, DrawRectF.Y, DrawRectF.X + RowAddValue, DrawRectF.Y + DrawRectF.Height)
            End If

        Next


    End Sub

#End Region

#Region "印刷ボタン"

    ''' <summary>
    ''' Settingファイルの設定をもとに印刷を実行
    ''' </summary>
    Public Sub Print()

        ' Aborts before any dialog when no printer is found.
        If Not CheckPrinter() Then Exit Sub

        Dim pdUserSetting As New PrintDialog
        pdUserSetting.Document = pdDocument
        ' The dialog shares pdDocument's settings, so the printer and copies chosen apply directly
        ' to the job.
        pdUserSetting.PrinterSettings = pdDocument.PrinterSettings
        pdUserSetting.AllowSomePages = True
        pdUserSetting.PrintToFile = False

        CurrentPage = 1

        '印刷ダイアログ
        If pdUserSetting.ShowDialog() = DialogResult.OK Then

            ' While printing, pdDocument_PrintPage uses the margin warning and Mono scaling
            ' instead of the white preview edges.
            PreviewFlag = False

            FontTextFontSize = 0

            ' Mono's preview leaves its own controller on pdDocument, so the printer's is set here,
            ' and the preview's is put back for the preview's next drawing.
            Dim Controller As PrintController = pdDocument.PrintController
            ' The status dialog wrapper shows progress around a standard printer controller.
            pdDocument.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController())

            Try
                '印刷
                pdDocument.Print()
            Catch ex As Exception
                ' Any failure during printing is shown as a message and not rethrown.
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Finally restores the previous controller and the preview flag even after an
                ' error or a cancelled job.
                pdDocument.PrintController = Controller

                PreviewFlag = True
            End Try

        End If

        ' The dialog is disposed whether or not the user printed.
        pdUserSetting.Dispose()

    End Sub

#End Region

#Region "ページ設定から設定ファイルを書き換える"

    ''' <summary>
    ''' ページ設定から設定ファイルを書き換える
    ''' </summary>
    Public Function PrintSetupDialogShow() As Boolean

        If Not CheckPrinter() Then Return False

        Dim pdsp As New PageSetupDialog

        pdsp.PrinterSettings = pdDocument.PrinterSettings
        pdsp.PageSettings = pdDocument.DefaultPageSettings

        pdsp.AllowMargins = True
        pdsp.AllowOrientation = True
        pdsp.AllowPaper = True
        pdsp.AllowPrinter = True
        pdsp.EnableMetric = System.Globalization.RegionInfo.CurrentRegion.IsMetric
        ' Zero minimum margins let the user choose margins inside the hardware edges;
        ' pdDocument_PrintPage then warns before printing.
        pdsp.MinMargins = New Printing.Margins(0, 0, 0, 0)
        pdsp.ShowNetwork = True

        'キャンセル
        If pdsp.ShowDialog() = DialogResult.Cancel Then
            ' Cancel leaves both the saved settings and pdDocument unchanged.
            Return False
        End If

        ' The paper kind goes through GetPaperKind, so Mono's Custom papers are saved under their
        ' named kind.
        Settings.Instance.PrintKind = GetPaperKind(pdsp.PageSettings.PaperSize)
        Settings.Instance.PrintLandscape = pdsp.PageSettings.Landscape
        Settings.Instance.PrintLeftMargin = pdsp.PageSettings.Margins.Left
        Settings.Instance.PrintRightMargin = pdsp.PageSettings.Margins.Right
        Settings.Instance.PrintTopMargin = pdsp.PageSettings.Margins.Top
        Settings.Instance.PrintBottomMargin = pdsp.PageSettings.Margins.Bottom

        ' Saved before pdDocument is updated. These are the values SetpdDocument reads back later.
        Settings.SaveToBinaryFile()

        ' The dialog's page and printer settings become pdDocument's, so later prints and previews
        ' use them at once.
        pdDocument.DefaultPageSettings = pdsp.PageSettings
        pdDocument.PrinterSettings = pdsp.PrinterSettings

        ' True only after the settings have been saved and applied.
        Return True

    End Function

#End Region

#End Region

End Module
