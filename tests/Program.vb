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

    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Tag IsNot "answered" AndAlso Answers.Count > 0 Then
                f.Tag = "answered"
                Answers.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary> Runs the message loop until Done is true, or for at most 20 seconds. </summary>
    Sub Pump(ByVal Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(20)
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
        Dim form As New frmMain
        form.Show()
        Pump(Function() Text IsNot Nothing AndAlso Not Application.OpenForms.OfType(Of dlgLicenceKey).Any())
        LicenceText = Text
        Return form
    End Function

    ''' <summary> The grid of the selected practice tab. </summary>
    Function Practice(ByVal form As frmMain) As DataGridViewMain
        Return DirectCast(form.tcView.SelectedTab.Controls(0), DataGridViewMain)
    End Function

End Module
