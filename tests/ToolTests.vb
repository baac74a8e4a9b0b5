Imports Microsoft.Win32
Imports WindowsApplication1

Public Class ToolTests

    ''' <summary>
    ''' Finds the one miSourceFiles item on the source context menu; Assert.Single fails on none or
    ''' several.
    ''' </summary>
    Private Shared Function FileMenu(ByVal f As frmMain) As ToolStripMenuItem
        Dim items = f.cmsSource.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Name = "miSourceFiles").ToList()
        Assert.Single(items)
        Return CType(items(0), ToolStripMenuItem)
    End Function

    ''' <summary>
    ''' Path of a program lying next to the test assembly.
    ''' </summary>
    Private Shared Function Program(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
    End Function

    <Fact>
    Public Sub TheFileMenuListsTheFolderAndIsRebuiltNotAppended()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   Dim files As String() = Directory.GetFiles(dir)
                   Dim menu As ToolStripMenuItem = FileMenu(f)
                   Assert.True(menu.Enabled)
                   ' Items are named by full path, sorted case-insensitively, one for each file in
                   ' the folder.
                   Assert.Equal(files.OrderBy(Function(x) x, StringComparer.OrdinalIgnoreCase), menu.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Name))
                   ' Item text shows the bare file name.
                   Assert.Contains("SRV1_boot.ini", menu.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))

                   File.WriteAllText(Path.Combine(dir, "notes.bat"), "echo")
                   Dim server As New ServerInfo With {.DTInfoPath = dir, .IsSource = True}
                   server.BuildFileMenu()
                   ' After one more file the count is files + 1, not twice the files plus one, so
                   ' the menu is rebuilt, not appended: with 20 files, 21 rather than 41.
                   Assert.Equal(files.Length + 1, FileMenu(f).DropDownItems.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub StatisticsBecomeCsvFilesThenFoldedCsvAndXlsWorkbooks()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   Assert.True(f.miSourceConvertStatistics.Enabled)
                   Dim src As String = Path.Combine(dir, "SRV1_statistic-source.csv")
                   Dim tgt As String = Path.Combine(dir, "SRV1_statistic-target.csv")
                   Ui.CallPrivate(f, "miSourceConvertStatistics_Click", f, EventArgs.Empty)
                   ' The test waits until both CSV files exist, then 500 ms more before checking
                   ' the menus.
                   Assert.True(Ui.WaitFor(Function() File.Exists(src) AndAlso File.Exists(tgt)))
                   Threading.Thread.Sleep(500)
                   Assert.True(f.miSourceFixcsvFiles.Enabled)
                   Assert.False(f.miSourceConvertStatistics.Enabled)
                   ' The converted files are read as UTF-16; the header ends with a trailing
                   ' comma.
                   Assert.Equal("Time,Connection,Bytes Sent,Last File Touched,", File.ReadAllLines(src, Text.Encoding.Unicode)(0))

                   ' A blank line is kept as an empty row.
                   File.AppendAllText(src, vbCrLf, Text.Encoding.Unicode)
                   ' The blank line appended just before must survive the fix as a row of its own.
                   Ui.CallPrivate(f, "miSourceFixcsvFiles_Click", f, EventArgs.Empty)
                   ' It comes back as an empty quoted field.
                   Assert.Equal("""""", File.ReadAllLines(src).Last())
                   For Each csv As String In {src, tgt}
                       Dim lines As String() = File.ReadAllLines(csv)
                       Assert.Equal("Time,Connection,Bytes Sent,Last File Touched,", lines(0))
                       Assert.Equal("""12/14/2026 10:00:00"",""1"",""1024"",""D:\Data\a.txt""", lines(1))
                       ' Splitting on "," separates the quoted values; piece 36 holds six values
                       ' joined by plain commas, and the last piece, index 44, keeps the row's
                       ' closing quote.
                       Dim folded As String() = lines(3).Split(New String() {""","""}, StringSplitOptions.None)
                       Assert.Equal(45, folded.Length)
                       Assert.Equal("f36,f37,f38,f39,f40,f41", folded(36))
                       Assert.Equal("f49""", folded(44))
                       ' Swaps the last three characters, csv, for xls; XLS rows are tab-separated
                       ' without quotes.
                       Dim xls As String = Left(csv, Len(csv) - 3) & "xls"
                       Assert.Equal("12/14/2026 10:00:00" & vbTab & "1" & vbTab & "1024" & vbTab & "D:\Data\a.txt", File.ReadAllLines(xls)(1))
                   Next
                   ' The new XLS file appears in the rebuilt file menu.
                   Assert.Contains(Path.Combine(dir, "SRV1_statistic-source.xls"), FileMenu(f).DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Name))
               End Sub)
    End Sub

    <Fact>
    Public Sub OpeningDbltakeDbExportsItToCsv()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   Assert.True(f.miSourceOpenDbltakedb.Enabled)
                   Dim log As String = Path.Combine(Path.GetDirectoryName(dir), "calls.log")
                   ' The launched commands are expected as lines of this log file.
                   Environment.SetEnvironmentVariable("STANDIN_LOG", log)
                   ' Putting the test's base directory first on PATH makes programs there win over
                   ' others of the same name.
                   Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
                   Ui.CallPrivate(f, "miSourceOpenDbltakedb_Click", f, EventArgs.Empty)
                   Dim csv As String = Path.Combine(dir, "SRV1_dbltake.db.csv")
                   ' Waits for the CSV and for both commands to be logged.
                   Assert.True(Ui.WaitFor(Function() File.Exists(csv) AndAlso File.Exists(log) AndAlso File.ReadAllLines(log).Length = 2))
                   ' The export must equal the database file line for line.
                   Assert.Equal(File.ReadAllLines(Path.Combine(dir, "SRV1_dbltake.db")), File.ReadAllLines(csv))
                   ' The two commands may be logged in either order; sorting puts the /e export
                   ' line first.
                   Assert.Equal({"rsviewer52 /e " & Path.Combine(dir, "SRV1_dbltake.db") & " " & csv, "excel " & csv},
                                File.ReadAllLines(log).OrderByDescending(Function(l) l.StartsWith("rsviewer")).ToArray())
                   ' Clears the variable so later tests run without it.
                   Environment.SetEnvironmentVariable("STANDIN_LOG", Nothing)
               End Sub)
    End Sub

    <Fact>
    Public Sub AFileOfAFolderThatIsNotThereIsReportedNotFound()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   ' With no folder loaded, opening dtcheck raises exactly one message naming the
                   ' file.
                   Dim messages = Ui.Answering(DialogResult.OK, Sub() Ui.CallPrivate(f, "miSourceOpenDTCheck_Click", f, EventArgs.Empty))
                   Assert.Contains("Couldn't find file ""dtcheck""", Assert.Single(messages))
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndRegisteringWritesTheFolderVerbs()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim cases As String = Path.GetDirectoryName(Ui.SampleCopy())
                   ' The click opens an frmOptions, found among the open forms; Single fails
                   ' unless exactly one is open.
                   Ui.CallPrivate(f, "btnOptions_Click", f, EventArgs.Empty)
                   Dim o As frmOptions = Application.OpenForms.OfType(Of frmOptions)().Single()
                   ' Defaults: extraction to the default place, and 3 months of events.
                   Assert.True(o.rbExtractDefault.Checked)
                   Assert.Equal("3", o.cbMonthsOfEvents.SelectedItem)
                   o.rbExtractionDirectory.Checked = True
                   o.tbExtractDir.Text = cases
                   o.cbMonthsOfEvents.SelectedItem = "6"
                   o.cbAdjustEventTimestamps.Checked = True
                   o.cbUseBuiltInEventViewer.Checked = False
                   o.cbUseEventExplorer.Checked = True
                   o.lblELEPath.Text = Program("notepad.exe")
                   ' Registering raises a message mentioning Open as Source and writes the folder
                   ' verbs checked at the end.
                   Dim messages = Ui.Answering(DialogResult.OK, Sub() Ui.CallPrivate(o, "btnRegisterExtensions_Click", o, EventArgs.Empty))
                   Assert.Contains("Open as Source", String.Join(" ", messages))
                   ' OK hides the form and saves every choice, which then survives a Reload.
                   Ui.CallPrivate(o, "btnOK_Click", o, EventArgs.Empty)
                   Assert.False(o.Visible)

                   Ui.Settings.Reload()
                   Assert.Equal(cases, Ui.Settings.ExtractDir)
                   Assert.Equal("6", Ui.Settings.MonthsOfEventsToCollect)
                   Assert.True(Ui.Settings.AdjustEventTimestamps)
                   Assert.False(Ui.Settings.UseBuiltInEventViewer)
                   Assert.True(Ui.Settings.UseEventLogExplorer)
                   Assert.Equal(Program("notepad.exe"), Ui.Settings.EventLogExplorerPath)

                   Dim exe As String = WindowsApplication1.My.MyProject.Application.Info.DirectoryPath & "\WindowsApplication1.exe"
                   Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Open as Source (GalmeRix Analyst)\command")
                       ' The default value runs the exe with /source and %1, which the shell
                       ' replaces with the chosen folder; both are quoted since paths may hold
                       ' spaces.
                       Assert.Equal("""" & exe & """ /source ""%1""", k.GetValue(""))
                   End Using
                   Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\shell\Open as Target (GalmeRix Analyst)\command")
                       Assert.Equal("""" & exe & """ /target ""%1""", k.GetValue(""))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub EventLogExplorerOpensTheFirstTwoLogsOnLoadAndAllOnRequest()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Dim app As String = Path.Combine(dir, "SRV1_appevent.evt")
                   Dim sys As String = Path.Combine(dir, "SRV1_sysevent.evt")
                   ' Two old-format logs whose names end in event.evt, the pattern the expected
                   ' line uses.
                   File.WriteAllText(app, "old event log")
                   File.WriteAllText(sys, "old event log")
                   Ui.Settings.UseBuiltInEventViewer = False
                   Ui.Settings.UseEventLogExplorer = True
                   Ui.Settings.EventLogExplorerPath = Program("notepad.exe")
                   Dim log As String = Path.Combine(Path.GetDirectoryName(dir), "calls.log")
                   Environment.SetEnvironmentVariable("STANDIN_LOG", log)
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   ' Loading opens them once, both files on a single command line.
                   Assert.True(Ui.WaitFor(Function() File.Exists(log)))
                   ' Files are listed in Directory.GetFiles order, which the app must match.
                   Dim expected As String = "notepad /openfile " & String.Join(" ", Directory.GetFiles(dir, "*event.evt"))
                   Assert.Equal(expected, File.ReadAllLines(log).Single())
                   Assert.True(f.miSourceOpenEventLogsInELE.Enabled)

                   File.WriteAllText(Path.Combine(dir, "Application.evtx"), "new event log")
                   Ui.CallPrivate(f, "miSourceOpenEventLogsInELE_Click", f, EventArgs.Empty)
                   Assert.True(Ui.WaitFor(Function() File.ReadAllLines(log).Length = 2))
                   ' On request every file matching *.evt* is opened, which takes in the new .evtx
                   ' file too.
                   Assert.Equal("notepad /openfile " & String.Join(" ", Directory.GetFiles(dir, "*.evt*")), File.ReadAllLines(log)(1))
                   Assert.Contains("Application.evtx", File.ReadAllLines(log)(1))
                   Environment.SetEnvironmentVariable("STANDIN_LOG", Nothing)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteFilesRemovesTheFolderOnlyWhenConfirmed()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Ui.CallPrivate(f, "CollectInfo", dir, False)
                   ' Answering No leaves both the folder and the loaded target in place.
                   Ui.Answering(DialogResult.No, Sub() Ui.CallPrivate(f, "miTargetDeleteFiles_Click", f, EventArgs.Empty))
                   Assert.True(Directory.Exists(dir))
                   Assert.Equal("SRV1", f.strTargetName)
                   ' Yes deletes the whole folder and resets the target side to its placeholder.
                   Dim messages = Ui.Answering(DialogResult.Yes, Sub() Ui.CallPrivate(f, "miTargetDeleteFiles_Click", f, EventArgs.Empty))
                   Assert.Contains("Are you sure you want to delete them?", String.Join(" ", messages))
                   Assert.False(Directory.Exists(dir))
                   Assert.Equal("", f.strTargetName)
                   Assert.Equal("Select target DTInfo folder", f.txtTargetPath.Text)
               End Sub)
    End Sub

End Class
