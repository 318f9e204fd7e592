<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' WinForms under Mono wants one thread: every test body runs on this one, one at a time, and
' the modal dialogs that it opens are answered from a timer on the same thread.
Friend Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()
    ' The texts of the message boxes answered by the last Modal.
    Friend ReadOnly Said As New List(Of String)

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                ' A failure in a form's event or a step ends the test, not in a dialog.
                                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                For Each body In Work.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Calls open, which shows a modal form, and runs each step in turn on the next form that comes
    ' on top, once it is visible; a message box past the last step is cancelled, and kept in Said.
    ' A step that throws closes its form and fails the test, as BeginInvoke would swallow it.
    Sub Modal(ByVal open As Action, ByVal ParamArray steps() As Action(Of Form))
        Dim shown As Form = Top(), i As Integer = 0, failure As Exception = Nothing
        Said.Clear()
        Using t As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim top As Form = UI.Top()
                                   If top IsNot Nothing AndAlso top IsNot shown AndAlso (i < steps.Length OrElse top.GetType().Name = "MessageBoxForm") Then
                                       shown = top
                                       i += 1
                                       Dim [step] As Action(Of Form) = If(i <= steps.Length, steps(i - 1), Answer(DialogResult.Cancel))
                                       top.BeginInvoke(CType(Sub(f As Form)
                                                                 Try
                                                                     [step](f)
                                                                 Catch ex As Exception
                                                                     failure = ex
                                                                     f.Close()
                                                                 End Try
                                                             End Sub, Action(Of Form)), top)
                                   End If
                               End Sub
            t.Start()
            open()
        End Using
        If failure IsNot Nothing Then System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Function Top() As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
    End Function

    ' A step that closes a message box with the given answer and keeps its text in Said.
    Function Answer(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(box)
                   Said.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                   box.DialogResult = result
               End Sub
    End Function

    ' The default instances are the UI thread's own, so these are read on it.
    ReadOnly Property Main As frmMain
        Get
            Return VFDConfig.My.MyProject.Forms.frmMain
        End Get
    End Property

    ReadOnly Property Editor As sfrmFont
        Get
            Return VFDConfig.My.MyProject.Forms.sfrmFont
        End Get
    End Property

    Function Cell(ByVal row As Integer, ByVal column As Integer) As Object
        Return Editor.DataGridView1.Rows(row).Cells(column).Value
    End Function

    Function CallEditor(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(sfrmFont).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Editor, args)
    End Function

    ' Opens the editor from the main window's button, runs work in it, and leaves by Exit; the
    ' steps answer what work opens.
    Sub InEditor(ByVal button As Button, ByVal work As Action, ByVal ParamArray steps() As Action(Of Form))
        Main.Show()
        UI.Modal(AddressOf button.PerformClick, {CType(Sub(f)
                                                           work()
                                                           Editor.Cancel_Button.PerformClick()
                                                       End Sub, Action(Of Form))}.Concat(steps).ToArray())
    End Sub
End Module
