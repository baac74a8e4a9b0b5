Imports System.Reflection
Imports System.Threading
Imports System.Runtime.ExceptionServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one UI thread with a message loop, so the program's default form instance,
''' its BackgroundWorkers and Invoke calls behave as in the running program.
''' </summary>
Friend Module Ui
    Private objThread As Thread
    Private objControl As Control
    Private ReadOnly objReady As New ManualResetEventSlim()
    Private bolStuck As Boolean

    Public Sub Run(ByVal body As Action)
        If objThread Is Nothing Then
            ' The tests' browser host (tests/browser) keeps what each WebBrowser is given to show.
            Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() KeepBrowsersFromFinalizers(Application.OpenForms.Cast(Of Control)())
            objThread = New Thread(Sub()
                                       Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                       ProgramIdentity()
                                       objControl = New Control()
                                       objControl.CreateControl()
                                       Dim h As IntPtr = objControl.Handle
                                       objReady.Set()
                                       Application.Run()
                                   End Sub)
            objThread.SetApartmentState(ApartmentState.STA)
            objThread.IsBackground = True
            objThread.Start()
            objReady.Wait()
        End If
        If bolStuck Then Throw New TimeoutException("The UI thread is still busy with an earlier test.")
        Dim err As Exception = Nothing
        Dim ar As IAsyncResult = objControl.BeginInvoke(New MethodInvoker(Sub()
                                                                               Try
                                                                                   body()
                                                                               Catch ex As Exception
                                                                                   err = ex
                                                                               End Try
                                                                           End Sub))
        ' A test that never returns fails, rather than holding up the whole run.
        If Not ar.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(3)) Then
            bolStuck = True
            Throw New TimeoutException("The test did not finish within 3 minutes.")
        End If
        objControl.EndInvoke(ar)
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>
    ''' The test host is the entry assembly here: the program's My.Application is pointed back at the
    ''' program's own assembly (its folder holds ClusterProps.xml and the tools) and gets no arguments.
    ''' </summary>
    Private Sub ProgramIdentity()
        Dim app As Object = WindowsApplication1.My.MyProject.Application
        Dim bf As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(Microsoft.VisualBasic.ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", bf).SetValue(app,
            New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(WindowsApplication1.frmMain).Assembly))
        GetType(Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", bf).SetValue(app,
            New List(Of String)().AsReadOnly())
    End Sub

    ' A browser still open at exit is not finalized: the host's shutdown call fails then.
    Private Sub KeepBrowsersFromFinalizers(ByVal controls As IEnumerable(Of Control))
        For Each c As Control In controls.ToList()
            If TypeOf c Is WebBrowser Then GC.SuppressFinalize(c)
            KeepBrowsersFromFinalizers(c.Controls.Cast(Of Control)())
        Next
    End Sub

    ''' <summary>Pumps messages until cond holds; False when it still fails after the timeout.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.Elapsed.TotalSeconds > seconds Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>The program's own My.Settings.</summary>
    Public ReadOnly Property Settings As WindowsApplication1.My.MySettings
        Get
            Return WindowsApplication1.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The program's main form, shown once, as My.Forms hands it out.</summary>
    Public Function MainForm() As WindowsApplication1.frmMain
        Dim f As WindowsApplication1.frmMain = WindowsApplication1.My.MyProject.Forms.frmMain
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Runs body while message boxes (or the dialogs whose form type is named dialog) are answered
    ''' with answer as a user would; returns their texts.
    ''' </summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal body As Action, Optional ByVal dialog As String = "MessageBox") As List(Of String)
        Dim texts As New List(Of String)
        Using t As New System.Windows.Forms.Timer() With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(fo) fo.GetType().Name.Contains(dialog)).ToList()
                                       texts.Add(box.Text & " " & String.Join(" ", box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                                           Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) fi.GetValue(box))))
                                       box.DialogResult = answer
                                   Next
                               End Sub
            t.Start()
            body()
        End Using
        Return texts
    End Function

    ''' <summary>Calls one of the form's own (private) methods, as its handlers do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>Resets the settings and both sides, so each test starts from the program's defaults.</summary>
    Public Function FreshForm() As WindowsApplication1.frmMain
        Settings.Reset()
        Dim f As WindowsApplication1.frmMain = MainForm()
        f.ClearSource()
        f.ClearTarget()
        Return f
    End Function

    ''' <summary>A fresh copy of tests/data/DTInfo in a new temporary folder.</summary>
    Public Function SampleCopy(Optional ByVal name As String = "DTInfo") As String
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "dtinfo-tests", Guid.NewGuid().ToString("N"))
        Dim strDir As String = Path.Combine(strRoot, name)
        Directory.CreateDirectory(strDir)
        For Each f As String In Directory.GetFiles(DataDir())
            File.Copy(f, Path.Combine(strDir, Path.GetFileName(f)))
        Next
        File.SetLastWriteTime(Path.Combine(strDir, "SRV1_dtlog1.dtl"), New DateTime(2026, 12, 14, 9, 20, 0))
        File.SetLastWriteTime(Path.Combine(strDir, "SRV1_dtlog2.dtl"), New DateTime(2026, 12, 14, 10, 40, 0))
        Return strDir
    End Function

    Public Function DataDir() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "data", "DTInfo"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "data", "DTInfo")
    End Function
End Module
