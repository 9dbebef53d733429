''' <summary>
''' Runs the program's forms on one UI thread. Each MsgBox shown meanwhile is read from Mono's
''' message box and closed; another modal dialog is handed once to onDialog, then closed.
''' </summary>
Module Ui
    ''' <summary>
    ''' Each Run queues one item here, so all forms are created and driven on the same thread, as
    ''' WinForms controls need.
    ''' </summary>
    Private ReadOnly Work As New BlockingCollection(Of Action)

    Sub New()
        Dim loopThread As New Thread(Sub()
                                         For Each item In Work.GetConsumingEnumerable()
                                             item()
                                         Next
                                     End Sub) With {.IsBackground = True}
        ' WinForms needs a single-threaded apartment, and it must be set before the thread starts.
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.Start()
    End Sub

    Function Run(ByVal action As Action, Optional ByVal onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(Sub()
                     ' This timer ticks through the UI thread's message loop, so it still fires
                     ' while the action is blocked in a modal dialog or MsgBox.
                     Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                     AddHandler timer.Tick, Sub()
                                                Dim open = System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToArray()
                                                Dim boxes = open.Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                                For Each box In boxes
                                                    ' Mono's message box keeps its text in this private
                                                    ' field; reading it by reflection is how Run returns
                                                    ' what each MsgBox said.
                                                    texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                                    box.Close()
                                                Next
                                                ' When boxes were closed on this tick, dialogs wait
                                                ' for the next one, 50 ms later.
                                                If boxes.Length > 0 Then Return
                                                For Each dialog In open.Where(Function(f) f.Modal AndAlso f.Visible)
                                                    ' onDialog sees each dialog once; a dialog still
                                                    ' open on a later tick, or any dialog when there is
                                                    ' no handler, is closed.
                                                    If onDialog Is Nothing OrElse handled.Contains(dialog) Then
                                                        dialog.Close()
                                                    Else
                                                        handled.Add(dialog)
                                                        onDialog(dialog)
                                                    End If
                                                Next
                                            End Sub
                     timer.Start()
                     Try
                         action()
                     Catch ex As Exception
                         ' Kept rather than thrown, so the timer is still disposed and done still
                         ' set; the caller rethrows it on its own thread.
                         failure = ex
                     End Try
                     ' Stops this Run's timer ticking into the next Run's forms.
                     timer.Dispose()
                     done.Set()
                 End Sub)
        ' A form left open or a loop that never ends fails the test after 60 seconds instead of
        ' hanging it.
        If Not done.Wait(60000) Then Throw New TimeoutException("The forms did not finish.")
        If failure IsNot Nothing Then Throw New Exception("A form failed.", failure)
        Return texts
    End Function
End Module
