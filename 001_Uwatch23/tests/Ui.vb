Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one thread with a message loop, as the program runs: My.Forms keeps its
''' default instances (Form1, Form2 …) per thread, so every test touches the forms through Run.
''' </summary>
Public Module Ui
    Private host As Control
    Private pending As Exception
    Private ReadOnly gate As New Object

    Private Sub StartThread()
        ' Each run starts from the default settings, as on a new machine.
        IO.File.Delete(Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath)
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                ' An exception in an event handler fails the test instead of opening a dialog.
                                AddHandler Application.ThreadException, Sub(s, e) pending = e.Exception
                                host = New Control()
                                host.CreateControl()
                                Dim h = host.Handle
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    Public Sub Run(body As Action)
        Dim err As Exception = Nothing
        SyncLock gate
            If host Is Nothing Then StartThread()
        End SyncLock
        host.Invoke(New Action(Sub()
                                   Try
                                       pending = Nothing
                                       body()
                                       If pending IsNot Nothing Then Throw pending
                                   Catch ex As Exception
                                       err = ex
                                   End Try
                               End Sub))
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Lets queued messages, paints and timers run for about ms milliseconds.</summary>
    Public Sub Pump(Optional ms As Integer = 50)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>The program's main window, started as My.Application starts it (splash set first).</summary>
    Public Function Main() As Form1
        Dim f = Uwatch2._3.My.MyProject.Forms.Form1
        If Not f.Visible Then
            If Uwatch2._3.My.MyProject.Application.SplashScreen Is Nothing Then
                Uwatch2._3.My.MyProject.Application.SplashScreen = New SplashScreen1()
            End If
            f.Show()
            Pump()
        End If
        Return f
    End Function

    ''' <summary>
    ''' Answers the next message box with the given result and returns its text through the
    ''' returned holder once answered.
    ''' </summary>
    Public Function Answer(result As DialogResult) As Func(Of String)
        Dim seen As String = Nothing
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType().Name = "MessageBoxForm" Then
                                        tm.Stop()
                                        Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                        seen = If(fld Is Nothing, f.Text, CStr(fld.GetValue(f)))
                                        f.DialogResult = result
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return Function() seen
    End Function

    ''' <summary>Calls a form's private event handler by name.</summary>
    Public Sub Raise(target As Object, handler As String, e As EventArgs)
        target.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, New Object() {target, e})
    End Sub
End Module
