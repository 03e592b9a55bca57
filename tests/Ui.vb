Imports System.Globalization
Imports System.Linq
Imports System.Threading

''' <summary>
''' Runs every test body on one UI thread that pumps messages for the whole run, as the program
''' does, with the it-IT culture that FormRUN_Load sets.
''' </summary>
Public Module Ui
    Private host As Form
    Private tickFailure As Exception

    Public Sub Run(ByVal body As Action)
        If host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    ' An exception in an event handler, a timer tick say, fails the test
                                    ' that is running instead of opening the error dialog.
                                    AddHandler Application.ThreadException, Sub(s, e) tickFailure = e.Exception
                                    host = New Form With {.ShowInTaskbar = False, .Opacity = 0}
                                    AddHandler host.Load, Sub() ready.Set()
                                    Application.Run(host)
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        host.Invoke(Sub()
                        ' Set here: Invoke runs the body under the calling thread's culture.
                        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
                        Thread.CurrentThread.CurrentUICulture = New CultureInfo("it-IT")
                        Try
                            body()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
        If tickFailure IsNot Nothing Then failure = tickFailure
        tickFailure = Nothing
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>Pumps messages until the condition holds or the seconds run out.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Waits for a window of type T, opened by start or by the program itself (modally, as the
    ''' launcher does), runs check on it from inside its own message loop, then closes it and, unless
    ''' told to keep it for the program to show again, disposes it.
    ''' </summary>
    Public Sub WithModal(Of T As Form)(ByVal check As Action(Of T), Optional ByVal start As Action = Nothing, Optional ByVal keep As Boolean = False)
        Dim failure As Exception = Nothing
        Dim shown As T = Nothing
        Dim poll As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  shown = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                  If shown Is Nothing Then Return
                                  poll.Stop()
                                  Try
                                      check(shown)
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                                  shown.Close()
                              End Sub
        poll.Start()
        If start IsNot Nothing Then start()
        Dim closed = WaitFor(Function() shown IsNot Nothing AndAlso Not shown.Visible)
        poll.Dispose()
        If shown IsNot Nothing And Not keep Then shown.Dispose()
        If failure IsNot Nothing Then Throw failure
        Assert.True(closed, GetType(T).Name & " was not shown")
    End Sub

    ''' <summary>Opens a new window of type T, runs body on it, then closes it and takes the tag out.</summary>
    Public Sub WithWindow(Of T As {Form, New})(ByVal body As Action(Of T))
        Run(Sub()
                Dim w As New T()
                w.Show()
                Try
                    body(w)
                Finally
                    w.Close()
                    Tags.TakeOut()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Runs action, closing every message box that it opens as a user would, or with accept pressing
    ''' the OK of each dialog that has one; returns their captions.
    ''' </summary>
    Public Function AnswerMessageBoxes(ByVal action As Action, Optional ByVal accept As Boolean = False) As List(Of String)
        Dim captions As New List(Of String)
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        Dim poll As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible And Not before.Contains(x)).ToList()
                                      If accept And box.AcceptButton Is Nothing Then Continue For
                                      captions.Add(box.Text)
                                      before.Add(box)
                                      If accept Then box.AcceptButton.PerformClick() Else box.Close()
                                  Next
                              End Sub
        poll.Start()
        Try
            action()
        Finally
            poll.Dispose()
        End Try
        Return captions
    End Function

    ''' <summary>
    ''' Starts the window's trend download with the tag out of the field, which must drop the
    ''' download at once (a window that waits for the tag gets it back after five seconds), then
    ''' puts the tag back and waits for the window to offer the download again.
    ''' </summary>
    Public Sub DownloadWithTagOut(ByVal w As Form)
        Dim kept = IO.File.ReadAllBytes(Tags.FieldPath)
        Dim bar = w.Controls.Find("ProgressBarData", True).Single()
        Dim button As Button = w.Controls.Find("ButtonReadData", True).Single()
        Assert.True(WaitFor(Function() button.Visible))
        Tags.TakeOut()
        Using back As New System.Threading.Timer(Sub(s) IO.File.WriteAllBytes(Tags.FieldPath, kept), Nothing, 5000, Timeout.Infinite)
            button.PerformClick()
            Assert.True(WaitFor(Function() Not bar.Visible, 3), "the download was not dropped")
        End Using
        IO.File.WriteAllBytes(Tags.FieldPath, kept)
        Assert.True(WaitFor(Function() button.Visible))
    End Sub

    ''' <summary>A new launcher, shown, set to °C as the other tests expect.</summary>
    Public Function Launcher() As FormRUN
        Dim f As New FormRUN()
        f.Show()
        f.RadioButton1.PerformClick()
        Return f
    End Function

    ''' <summary>Runs body on a new launcher, then closes it and takes the tag out.</summary>
    Public Sub WithLauncher(ByVal body As Action(Of FormRUN))
        Run(Sub()
                Dim f = Launcher()
                Try
                    body(f)
                Finally
                    f.Close()
                    Tags.TakeOut()
                End Try
            End Sub)
    End Sub
End Module
