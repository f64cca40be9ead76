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

    <Fact>
    Sub PrintAfterPreviewLandsOnThePrinterAsTheSameSheet()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        Dim Started As Date = Now
        ' 印刷プレビュー, then 印刷 there, OK in the print dialog, and back out of the preview.
        Answer(Sub(f)
                   Dim dlg As dlgPreview = DirectCast(f, dlgPreview)
                   dlg.Refresh()
                   Answer(DialogResult.OK)
                   dlg.btnPrint.PerformClick()
                   dlg.Close()
               End Sub)
        form.tsmiPrintPreview.PerformClick()

        Dim Pdf As String = Nothing
        Pump(Function()
                 Pdf = If(IO.Directory.Exists(PdfFolder()), IO.Directory.GetFiles(PdfFolder(), "*.pdf").FirstOrDefault(Function(p) IO.File.GetLastWriteTime(p) >= Started.AddSeconds(-1)), Nothing)
                 Return Pdf IsNot Nothing
             End Function, 60)
        Assert.NotNull(Pdf)
        Threading.Thread.Sleep(1000)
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

End Class
