Imports System.Drawing
Imports System.Drawing.Printing

Public Class PrintTests

    ''' <summary> Renders the sheet of the selected practice through pdDocument, as the preview does. </summary>
    Private Shared Function RenderSheet(ByVal form As frmMain) As Bitmap
        dgvPrint = Practice(form)
        Dim controller As New PreviewPrintController()
        pdDocument.PrintController = controller
        pdDocument.Print()
        Return DirectCast(controller.GetPreviewPageInfo()(0).Image, Bitmap)
    End Function

    ''' <summary> How many dark pixels lie in the part of the page given in fractions of its size. </summary>
    Private Shared Function Ink(ByVal page As Bitmap, ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double) As Integer
        Dim Count As Integer = 0
        For x As Integer = CInt(page.Width * Left) To CInt(page.Width * Right) - 1
            For y As Integer = CInt(page.Height * Top) To CInt(page.Height * Bottom) - 1
                If page.GetPixel(x, y).GetBrightness() < 0.5 Then Count += 1
            Next
        Next
        Return Count
    End Function

    ''' <summary> How many pixel columns in the part of the page are dark from its top to its bottom. </summary>
    Private Shared Function VerticalRules(ByVal page As Bitmap, ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double) As Integer
        Dim Count As Integer = 0
        For x As Integer = CInt(page.Width * Left) To CInt(page.Width * Right) - 1
            If Ink(page, x / page.Width, Top, (x + 1) / page.Width, Bottom) = CInt(page.Height * Bottom) - CInt(page.Height * Top) Then Count += 1
        Next
        Return Count
    End Function

    <Fact>
    Sub SheetHasGridInformationTotalsAndMembers()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeIn(dgv, 0, "STKColumn", "FR")
        dgvMember.Rows.Add(Nothing, "山田", "10")
        dgvMember.Rows.Add(Nothing, "佐藤", "5")
        form.tsmiViewMember.PerformClick()
        Assert.True(dgv.ViewMember)

        Dim page As Bitmap = RenderSheet(form)
        ' Landscape A4 by default, in hundredths of an inch.
        Assert.Equal(1169, page.Width)
        Assert.InRange(page.Height, 826, 827)
        Assert.True(Ink(page, 0.05, 0.08, 0.7, 0.6) > 1000, "grid")
        Assert.True(Ink(page, 0.8, 0.1, 0.95, 0.25) > 500, "information")
        Assert.True(VerticalRules(page, 0.78, 0.51, 1.0, 0.6) >= 3, "STK totals")
        Assert.True(VerticalRules(page, 0.0, 0.73, 0.8, 0.95) >= 3, "members")

        ' With the print menu only setting, only the grid is printed: no tables beside or under it.
        Settings.Instance.PrintOnlyMenu = True
        page = RenderSheet(form)
        Settings.Instance.PrintOnlyMenu = False
        Assert.Equal(0, VerticalRules(page, 0.0, 0.1, 1.0, 0.95))
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    ''' <summary> Where the cups-pdf queue puts this user's prints: ~/PDF of the user's own home. </summary>
    Private Shared Function PdfFolder() As String
        Dim Line As String = IO.File.ReadAllLines("/etc/passwd").First(Function(l) l.StartsWith(Environment.UserName & ":"))
        Return IO.Path.Combine(Line.Split(":"c)(5), "PDF")
    End Function

    ''' <summary> Whether the preview shows a page: white paper over a tenth of its middle column. </summary>
    Private Shared Function ShowsPage(ByVal dlg As dlgPreview) As Boolean
        dlg.Refresh()
        Dim Shot As New Bitmap(dlg.ppcPreview.Width, dlg.ppcPreview.Height)
        dlg.ppcPreview.DrawToBitmap(Shot, New Rectangle(Point.Empty, Shot.Size))
        Return Enumerable.Range(0, Shot.Height \ 4).Count(Function(y) Shot.GetPixel(Shot.Width \ 2, y * 4).GetBrightness() > 0.95) > Shot.Height \ 40
    End Function

    <Fact>
    Sub PrintAfterPreviewLandsOnThePrinterAsTheSameSheet()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        Dim Started As Date = Now
        Dim Pages As New List(Of Boolean)
        ' 印刷プレビュー, then 印刷 there, OK in the print dialog, 設定 > OK, and back out of the
        ' preview; then the preview twice more. Each shows the sheet, and only 印刷 prints.
        Answer(Sub(f)
                   Dim dlg As dlgPreview = DirectCast(f, dlgPreview)
                   Pages.Add(ShowsPage(dlg))
                   Answer(DialogResult.OK)
                   dlg.btnPrint.PerformClick()
                   Answer(DialogResult.OK)
                   dlg.btnSetup.PerformClick()
                   Pages.Add(ShowsPage(dlg))
                   dlg.Close()
               End Sub)
        form.tsmiPrintPreview.PerformClick()
        For i As Integer = 1 To 2
            Answer(Sub(f)
                       Pages.Add(ShowsPage(DirectCast(f, dlgPreview)))
                       f.Close()
                   End Sub)
            form.tsmiPrintPreview.PerformClick()
        Next
        Assert.Equal({True, True, True, True}, Pages)

        Dim Pdf As String = Nothing
        Dim Printed = Function() If(IO.Directory.Exists(PdfFolder()), IO.Directory.GetFiles(PdfFolder(), "*.pdf").Where(Function(p) IO.File.GetLastWriteTime(p) >= Started.AddSeconds(-1)).ToArray(), New String() {})
        Pump(Function()
                 Pdf = Printed().FirstOrDefault()
                 Return Pdf IsNot Nothing
             End Function, 60)
        Assert.NotNull(Pdf)
        Threading.Thread.Sleep(5000)
        Assert.Equal(1, Printed().Length)
        Dim Bbox As String = Process.Start(New ProcessStartInfo("pdftotext", "-bbox """ & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Dim Page As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Bbox, "<page width=""([\d.]+)"" height=""([\d.]+)""")
        Dim Width As Double = Double.Parse(Page.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
        Assert.True(Width > Double.Parse(Page.Groups(2).Value, Globalization.CultureInfo.InvariantCulture), "landscape")
        ' The information title sits in the right-hand panel, inside the page, as in the preview.
        Dim Title As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Bbox, "<word xMin=""([\d.]+)""[^>]*>インフォメーション<")
        Assert.True(Title.Success, "information title printed")
        Assert.InRange(Double.Parse(Title.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), Width * 0.78, Width * 0.9)
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub PageSetupIsKeptForTheNextStart()
        Dim form As frmMain = StartMainForm()
        ' Mono's page setup dialog: paper A3, portrait, OK.
        Answer(Sub(f)
                   Dim Size As ComboBox = DirectCast(f.Controls.Find("combobox_size", True)(0), ComboBox)
                   Size.SelectedIndex = Size.FindStringExact("A3")
                   DirectCast(f.Controls.Find("radio_portrait", True)(0), RadioButton).Checked = True
                   DirectCast(f.Controls.Find("button_ok", True)(0), Button).PerformClick()
               End Sub)
        form.tsmiPrintSetup.PerformClick()
        form.Close()

        ' The next start reads them from the settings file into its print document.
        Settings.Instance = New Settings()
        Settings.LoadFromBinaryFile()
        pdDocument = New PrintDocument()
        SetpdDocument()
        Assert.Equal({"A3", "False"}, {pdDocument.DefaultPageSettings.PaperSize.PaperName, CStr(pdDocument.DefaultPageSettings.Landscape)})
    End Sub

End Class
