Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs the tests' form work on one thread, as the program has one: My.Application, whose Shutdown
''' saves the settings, is one per thread, and My.Settings hands its save to the first thread's.
''' </summary>
Friend Module UiThread

    Private ReadOnly work As New BlockingCollection(Of Action)()

    Private ReadOnly worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim started As New Thread(Sub()
                                      For Each item As Action In work.GetConsumingEnumerable()
                                          item()
                                      Next
                                  End Sub)
        started.IsBackground = True
        started.SetApartmentState(ApartmentState.STA)
        started.Start()
        Return started
    End Function

    Friend Sub Run(test As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             test()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        failure?.Throw()
    End Sub

    ''' <summary>Runs an action while a timer closes every message box it opens, and returns their captions.</summary>
    Friend Function Answering(action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Using closer As New System.Windows.Forms.Timer() With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is frmMain).ToList()
                                            captions.Add(box.Text)
                                            box.Close()
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return captions
    End Function

End Module
