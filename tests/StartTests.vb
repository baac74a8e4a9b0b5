Imports WindowsApplication1

Public Class StartTests

    <Fact>
    Public Sub StartRestoresTheWindowAndLaysOutThePanes()
        Ui.Run(Sub()
                   ' Clearing the default instance makes the next main form a new one that reads
                   ' the settings below.
                   WindowsApplication1.My.MyProject.Forms.frmMain = Nothing
                   Ui.Settings.Reset()
                   ' These values must come back exactly as the window's Bounds.
                   Ui.Settings.Top = 40
                   Ui.Settings.Left = 30
                   Ui.Settings.Width = 900
                   Ui.Settings.Height = 640
                   Dim f As frmMain = Ui.MainForm()
                   Assert.Equal(New Rectangle(30, 40, 900, 640), f.Bounds)
                   Assert.Same(f.SplitContainer1.Panel1, f.ToolStrip1.Parent)
                   Assert.Same(f.SplitContainer1.Panel2, f.StatusStrip.Parent)
                   ' Pane heights follow their containers: 45 pixels less than SplitContainer2 for
                   ' source info, 90 less than Panel2 for target info.
                   Assert.Equal(f.SplitContainer2.Height - 45, f.wbSourceInfo.Height)
                   Assert.Equal(f.SplitContainer1.Panel2.Height - 90, f.wbTargetSys.Height)
                   Assert.Equal(4, f.tabEvents.TabPages.Count)
                   Assert.Equal("Select source DTInfo folder", f.txtSourcePath.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ASavedSettingIsReloadedAndAnUntouchedOneKeepsItsDefault()
        Ui.Run(Sub()
                   ' From no saved file, as on a first start: every value is then a default.
                   File.Delete(Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath)
                   ' With the per-user config file deleted, Reload starts from defaults.
                   Ui.Settings.Reload()
                   Ui.Settings.ExtractDir = "/tmp/cases"
                   Ui.Settings.Save()
                   Ui.Settings.Reload()
                   Assert.Equal("/tmp/cases", Ui.Settings.ExtractDir)
                   ' An unsaved setting keeps its default, the string "3".
                   Assert.Equal("3", Ui.Settings.MonthsOfEventsToCollect)
               End Sub)
    End Sub

    <Fact>
    Public Sub SourceSwitchOnTheCommandLineLoadsTheFolder()
        ' Runs the built program under mono as a separate process, passing /source and the folder.
        Dim strDir As String = Ui.SampleCopy()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication1.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ /source """ & strDir & """")
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            Dim strReport As String = Path.Combine(strDir, "AnalystReport.xml")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            ' Polls every 200 ms until the report appears, the process exits or 60 seconds pass;
            ' on timeout ReadXml below fails the test.
            Do Until File.Exists(strReport) OrElse sw.Elapsed.TotalSeconds > 60 OrElse p.HasExited
                Threading.Thread.Sleep(200)
            Loop
            ' Half a second more lets the XML be completed before reading; a process still running
            ' is then stopped.
            Threading.Thread.Sleep(500)
            If Not p.HasExited Then p.Kill()
            Dim ds As New DataSet()
            ds.ReadXml(strReport)
            Assert.Equal("SRV1", ds.Tables(0).Rows(0)("Name"))
        End Using
    End Sub

End Class
