Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs every test's steps on one thread, as the program runs on its one UI thread, and answers
''' the modal dialogs that those steps open.
''' </summary>
Module UI
    Private ReadOnly Steps As New BlockingCollection(Of Action)

    Sub New()
        Dim worker As New Thread(Sub()
                                     For Each work In Steps.GetConsumingEnumerable()
                                         work()
                                     Next
                                 End Sub)
        worker.IsBackground = True
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
    End Sub

    Public Sub Run(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        Steps.Add(Sub()
                      Try
                          body()
                      Catch ex As Exception
                          failure = ExceptionDispatchInfo.Capture(ex)
                      End Try
                      done.Set()
                  End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Lets the message loop run, so that timers tick, for the given time.
    ''' </summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim watch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>
    ''' Runs body while each modal dialog that opens is handed once to answer, posted to the message
    ''' loop so that a dialog it opens is seen too, and is closed if still open at a look after answer
    ''' has returned.
    ''' Returns the titles of the dialogs in the order they opened; what answer throws is thrown.
    ''' </summary>
    Public Function Dialogs(ByVal body As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of Form)
        Dim answered As New List(Of Form)
        Dim titles As New List(Of String)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim reply = Sub(dialog As Form)
                        Try
                            answer(dialog)
                        Catch ex As Exception
                            failure = ExceptionDispatchInfo.Capture(ex)
                        End Try
                        answered.Add(dialog)
                    End Sub
        Using look As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler look.Tick, Sub()
                                      For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                                          If answered.Contains(dialog) Then
                                              dialog.Close()
                                          ElseIf Not seen.Contains(dialog) Then
                                              seen.Add(dialog)
                                              titles.Add(dialog.Text)
                                              If answer IsNot Nothing Then dialog.BeginInvoke(reply, dialog) Else answered.Add(dialog)
                                          End If
                                      Next
                                  End Sub
            look.Start()
            body()
        End Using
        If failure IsNot Nothing Then failure.Throw()
        Return titles
    End Function
End Module
