Public Class dlgPreview

    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const SC_MOVE As Integer = &HF010

    ''' <summary>
    ''' Blocks the system Move command so the window stays where Load placed it. Windows uses the
    ''' low four bits of wParam internally, so they are masked off before comparing.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_SYSCOMMAND AndAlso _
            (m.WParam.ToInt32() And &HFFF0) = SC_MOVE Then
            m.Result = IntPtr.Zero
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub dlgPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dispLeft As Integer = 0
        Dim dispWidth As Integer = 0
        Dim dispHeight As Integer = 0

        ' The screen whose bounds hold the cursor's x gives the place and size, in whatever order
        ' the screens are listed. With two 1920-wide screens and the cursor at X = 2500, the
        ' second matches, giving Left = 1920.
        For Each s As Screen In Screen.AllScreens
            dispWidth = s.Bounds.Width
            dispHeight = s.Bounds.Height
            dispLeft = s.Bounds.Left
            If Cursor.Position.X >= s.Bounds.Left AndAlso Cursor.Position.X < s.Bounds.Right Then
                Exit For
            End If
        Next


        ' フォームの高さと幅を、デスクトップの高さと幅と一致させる
        Me.Height = dispHeight
        Me.Width = dispWidth
        Me.Top = 0
        Me.Left = dispLeft
        ' Mono centres a CenterParent form after Load; .NET keeps the place set here.
        Me.StartPosition = FormStartPosition.Manual

        ' Mono's preview puts in its own controller only in place of a plain one, so a controller
        ' left by an earlier preview or print would draw this preview, or print it.
        pdDocument.PrintController = New Drawing.Printing.StandardPrintController()
        ppcPreview.Document = pdDocument
        ppcPreview.AutoZoom = True
        ' Tag True means the next click doubles the zoom.
        ppcPreview.Tag = True

        CurrentPage = 1
        udPage.Value = CurrentPage
        udPage.Minimum = 1
        udPage.Maximum = 1

        ppcPreview.InvalidatePreview()
    End Sub

    Private Sub dlgPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ppcPreview.Width = ClientSize.Width
        ppcPreview.Height = ClientSize.Height - Panel1.Height
    End Sub
    Private Sub dlgPreview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub
    Private Sub udPage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udPage.Enter
        ' Selecting the whole number lets typing replace it.
        udPage.Select(0, udPage.Value.ToString.Length)
    End Sub
    Private Sub udPage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udPage.ValueChanged
        CurrentPage = CInt(udPage.Value)
        ppcPreview.InvalidatePreview()
    End Sub
    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click
        If Not PrintSetupDialogShow() Then
            Exit Sub 'ボタンを押下したときのZoomを保つため
        End If

        ppcPreview.AutoZoom = True
        ppcPreview.Tag = True

        ppcPreview.InvalidatePreview()
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Print()
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    '''PrintPreviewクリック時の処理
    Private Sub ppcPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ppcPreview.Click

        ' Mono keeps no zoom value while AutoZoom is on, so there its fitted page counts as 100%.
        If ppcPreview.Zoom = 0 Then ppcPreview.Zoom = 1

        If CType(ppcPreview.Tag, Boolean) Then '100%<=>200%の交互

            ' Doubles whatever zoom is current, including the auto-fit value: 0.4 becomes 0.8,
            ' then back to 0.4.
            ppcPreview.Zoom *= 2

        Else

            ppcPreview.Zoom /= 2
        End If

        ppcPreview.Tag = Not ppcPreview.Tag

    End Sub
End Class
