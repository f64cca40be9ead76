<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main form as My.Application does, and answers the dialogs it opens as a
''' user would: each modal form that comes up is handed to the next queued answer.
''' </summary>
Friend Module Program

    Private ReadOnly Answers As New Queue(Of Action(Of Form))

    ''' <summary> Queues the answer to the next dialog (a message box or one of the program's). </summary>
    Sub Answer(ByVal Action As Action(Of Form))
        Answers.Enqueue(Action)
    End Sub

    ''' <summary> Queues a click on Result in the next dialog, whose caption goes into Captions. </summary>
    Sub Answer(ByVal Result As DialogResult, Optional ByVal Captions As List(Of String) = Nothing)
        Answer(Sub(f)
                   If Captions IsNot Nothing Then Captions.Add(f.Text)
                   f.DialogResult = Result
               End Sub)
    End Sub

    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Tag IsNot "answered" Then
                f.Tag = "answered"
                ' A dialog that no test expects is cancelled, so that the test fails instead of waiting.
                If Answers.Count = 0 Then Console.Error.WriteLine("Unexpected dialog: " & f.Text) : f.DialogResult = DialogResult.Cancel Else Answers.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary> Runs the message loop until Done is true, or for at most Seconds. </summary>
    Sub Pump(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 20)
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary> Opens the main window inside the trial: the licence dialog gets OK and no key. </summary>
    Function StartMainForm(Optional ByRef LicenceText As String = Nothing) As frmMain
        RemoveHandler Application.Idle, AddressOf Application_Idle
        AddHandler Application.Idle, AddressOf Application_Idle
        Answers.Clear()
        Dim Text As String = Nothing
        Answer(Sub(f)
                   Dim dlg As dlgLicenceKey = DirectCast(f, dlgLicenceKey)
                   Text = dlg.lblSentence4.Text & dlg.txtID.Text
                   dlg.btnOk.PerformClick()
               End Sub)
        ' A first start, as on a new machine: no settings and no practice files, and a new document
        ' that frmMain_Load hands its print handlers to once.
        Settings.Instance = New Settings()
        For Each Folder As String In {IO.Path.GetDirectoryName(Settings.GetSettingPath()), Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\MENU MASTER for SWIM Data"}
            If IO.Directory.Exists(Folder) Then IO.Directory.Delete(Folder, True)
        Next
        pdDocument = New Drawing.Printing.PrintDocument()
        Dim form As New frmMain
        form.Show()
        Pump(Function() Text IsNot Nothing AndAlso Not Application.OpenForms.OfType(Of dlgLicenceKey).Any())
        LicenceText = Text
        Return form
    End Function

    ''' <summary>
    ''' Types Text into a cell of the grid and presses Enter, through the grid's own key handling.
    ''' </summary>
    Sub TypeIn(ByVal dgv As DataGridViewMain, ByVal Row As Integer, ByVal Column As String, ByVal Text As String)
        dgv.CurrentCell = dgv.Rows(Row).Cells(Column)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = Text
        GetType(DataGridViewMain).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, New Object() {Keys.Enter})
        Application.DoEvents()
    End Sub

    ''' <summary> Clicks a row's check box, through the grid's own click handling. </summary>
    Sub ClickBox(ByVal dgv As DataGridViewMain, ByVal Row As Integer)
        dgv.CurrentCell = dgv.Rows(Row).Cells("CheckColumn")
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, New Object() {New DataGridViewCellEventArgs(0, Row)})
        Application.DoEvents()
    End Sub

    ''' <summary> Types one set: distance x reps on min:sec. </summary>
    Sub TypeSet(ByVal dgv As DataGridViewMain, ByVal Row As Integer, ByVal Distance As String, ByVal Reps As String, ByVal Minutes As String, ByVal Seconds As String)
        TypeIn(dgv, Row, "MenuColumn1", Distance)
        TypeIn(dgv, Row, "MenuColumn3", Reps)
        TypeIn(dgv, Row, "MenuColumn5", Minutes)
        TypeIn(dgv, Row, "MenuColumn7", Seconds)
    End Sub

    ''' <summary> A cell's text as the grid shows it. </summary>
    Function Shown(ByVal dgv As DataGridViewMain, ByVal Row As Integer, ByVal Column As String) As String
        Return Convert.ToString(dgv.Rows(Row).Cells(Column).FormattedValue)
    End Function

    ''' <summary> Hours, minutes and seconds of a row's start time as shown, "17:38:00". </summary>
    Function StartOf(ByVal dgv As DataGridViewMain, ByVal Row As Integer) As String
        Return Shown(dgv, Row, "TimeColumn1") & ":" & Shown(dgv, Row, "TimeColumn3") & ":" & Shown(dgv, Row, "TimeColumn5")
    End Function

    ''' <summary> The grid of the selected practice tab. </summary>
    Function Practice(ByVal form As frmMain) As DataGridViewMain
        Return DirectCast(form.tcView.SelectedTab.Controls(0), DataGridViewMain)
    End Function

    ''' <summary> Opens 設定, lets Change set the dialog's controls, and presses OK. </summary>
    Sub Setup(ByVal form As frmMain, ByVal Change As Action(Of dlgSetup))
        Answer(Sub(f)
                   Change(DirectCast(f, dlgSetup))
                   DirectCast(f, dlgSetup).btnOK.PerformClick()
               End Sub)
        form.tsmiSetup.PerformClick()
    End Sub

    ''' <summary> Selects a day of the shown month in the calendar, as a click on it does. </summary>
    Sub SelectDay(ByVal form As frmMain, ByVal Day As Integer)
        form.dgvCalendar.CurrentCell = form.dgvCalendar.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).First(Function(c) Convert.ToString(c.Value) = Day.ToString())
    End Sub

    ''' <summary> Selects rows Top to Bottom from column First to Last, with Top's first cell current. </summary>
    Sub SelectBlock(ByVal dgv As DataGridViewMain, ByVal Top As Integer, ByVal Bottom As Integer, ByVal First As String, ByVal Last As String)
        dgv.CurrentCell = dgv.Rows(Top).Cells(First)
        For Row As Integer = Top To Bottom
            For Column As Integer = dgv.Columns(First).Index To dgv.Columns(Last).Index
                dgv.Rows(Row).Cells(Column).Selected = True
            Next
        Next
    End Sub

    ''' <summary> A row's distance, reps, minutes and seconds as shown, "100 4 1 30". </summary>
    Function SetOf(ByVal dgv As DataGridViewMain, ByVal Row As Integer) As String
        Return String.Join(" ", {"MenuColumn1", "MenuColumn3", "MenuColumn5", "MenuColumn7"}.Select(Function(c) Shown(dgv, Row, c)))
    End Function

End Module
