<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs window code as the program does: on one thread with a Windows Forms message pump. Message boxes
''' are answered from a timer, which keeps their texts in Messages.
''' </summary>
Module Ui

    Public ReadOnly Messages As New List(Of String)

    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)

    ''' <summary>
    ''' Runs body on the one thread that all these tests share for windows: Mono's Windows Forms
    ''' synchronization context posts to the thread that first made one.
    ''' </summary>
    Sub RunOnUiThread(body As Action)
        SyncLock work
            If Not uiThread.IsAlive Then uiThread.Start()
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim()
            work.Add(Sub()
                         Messages.Clear()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private ReadOnly uiThread As New Threading.Thread(
        Sub()
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, AddressOf CloseMessageBoxes
            timer.Start()
            For Each item In work.GetConsumingEnumerable()
                item()
            Next
        End Sub) With {.IsBackground = True}

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing AndAlso form.Visible Then
                Messages.Add(CStr(text.GetValue(form)))
                form.Close()
            End If
        Next
    End Sub

    ''' <summary>Once a window of type T is the last shown window, hands it to answer.</summary>
    Sub WhenShown(Of T As Form)(answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim shown = TryCast(Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible), T)
                If shown IsNot Nothing Then
                    timer.Dispose()
                    answer(shown)
                End If
            End Sub
        timer.Start()
    End Sub

    Function PumpUntil(done As Func(Of Boolean)) As Boolean
        Dim deadline = Date.Now.AddSeconds(60)
        While Not done() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function
End Module
