Imports System.Reflection
Imports WindowsApplication1

''' <summary>
''' UI tests that drive frmMain through its private handlers with Ui.CallPrivate, each inside
''' Ui.Run. They load a sample folder, or one with event logs written by EvtxWriter, and then check
''' the grids, the HTML summaries and the forms that open.
''' </summary>
Public Class EventTests

    ' Whole seconds, as the grid shows them.
    Private Shared ReadOnly Now As DateTime = WholeSeconds(DateTime.UtcNow)

    ''' <summary>
    ''' Subtracts the ticks past the last whole second, so 12:00:07.4 becomes 12:00:07. The result
    ''' is always marked Utc, whatever Kind the input had. Expected times built from Now then equal
    ''' the grid's whole-second values exactly.
    ''' </summary>
    Private Shared Function WholeSeconds(ByVal t As DateTime) As DateTime
        Return New DateTime(t.Ticks - t.Ticks Mod TimeSpan.TicksPerSecond, DateTimeKind.Utc)
    End Function

    ''' <summary>
    ''' Data is the event's string list, and it is empty when no strings follow. Levels as the tests
    ''' read them back: 2 shows as Error (red icon), 3 as Warning (yellow) and 4 as Information
    ''' (blue).
    ''' </summary>
    Private Shared Function Ev(ByVal source As String, ByVal id As Integer, ByVal level As Integer, ByVal utc As DateTime, ParamArray data() As String) As EvtxEvent
        Return New EvtxEvent With {.Provider = source, .EventId = id, .Level = level, .TimeUtc = utc, .Data = data}
    End Function

    ''' <summary>
    ''' The sample folder with an Application and a System log, written oldest first as Windows
    ''' writes them, and a dtlog whose lines carry the newest application event's time.
    ''' </summary>
    Private Shared Function EventFolder(Optional ByVal appLog As String = "Application.evtx", Optional ByVal sysLog As String = "System.evtx") As String
        Dim dir As String = Ui.SampleCopy()
        ' Six events, oldest first. The default load shows only four of them: the MSSQLSERVER
        ' event is dropped as foreign, and 4111 at 150 days is dropped as too old. Two events
        ' share the newest time, so the grid's first row must be the Storage Mirroring 4006.
        EvtxWriter.Write(Path.Combine(dir, appLog), {
            Ev("Storage Mirroring", 4111, 2, Now.AddDays(-150), "Sharing violation"),
            Ev("Storage Mirroring", 4110, 2, Now.AddDays(-45), "Target disk full"),
            Ev("Storage Mirroring", 4007, 4, Now.AddHours(-3), "Auto-disconnect again"),
            Ev("Storage Mirroring", 4007, 3, Now.AddHours(-2), "Auto-disconnect"),
            Ev("MSSQLSERVER", 4006, 2, Now.AddHours(-1), "Another product"),
            Ev("Storage Mirroring", 4006, 2, Now.AddHours(-1), "Service aborted", "code 5")})
        ' Both system events are kept, although neither source is Storage Mirroring. Newest first
        ' they show as 8196 (30 minutes ago), then 16384 (a day ago).
        EvtxWriter.Write(Path.Combine(dir, sysLog), {
            Ev("repdrv", 16384, 2, Now.AddDays(-1), "Replication stopped"),
            Ev("dblhook", 8196, 3, Now.AddMinutes(-30), "Queue limit")})
        ' The local time of the newest application event (4006). The third dtlog line carries
        ' exactly this time, and the find-in-dtlogs test expects that line to be marked.
        Dim t As DateTime = Now.AddHours(-1).ToLocalTime()
        ' The time is written with the invariant culture as MM/dd/yyyy HH:mm:ss, followed by two
        ' spaces. This is the same shape the dump test's pattern matches, "12/14/2026 10:30:00
        ' Appl".
        Dim Line = Function(d As DateTime, s As String) d.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "  " & s
        File.WriteAllLines(Path.Combine(dir, "SRV1_dtlog3.dtl"), {
            Line(t.AddHours(-1), "Start of logfile"),
            Line(t.AddMinutes(-10), "Queue check"),
            Line(t, "Service aborted here"),
            Line(t.AddMinutes(5), "Service restarted")})
        ' The write time is set explicitly here and set again after the UTF-16 rewrite, so
        ' rewriting the file leaves it the same.
        File.SetLastWriteTime(Path.Combine(dir, "SRV1_dtlog3.dtl"), DateTime.Now.AddMinutes(-5))
        Return dir
    End Function

    ''' <summary>
    ''' Starts collection through the private CollectInfo for one side, then polls until none of the
    ''' four shared workers is busy. It returns WaitFor's result, so each caller asserts that the
    ''' load settled.
    ''' </summary>
    Private Shared Function Load(ByVal f As frmMain, ByVal dir As String, ByVal isSource As Boolean) As Boolean
        Ui.CallPrivate(f, "CollectInfo", dir, isSource)
        Return Ui.WaitFor(Function() Not frmMain.bwSourceApp.IsBusy AndAlso Not frmMain.bwSourceSys.IsBusy AndAlso
                                     Not frmMain.bwTargetApp.IsBusy AndAlso Not frmMain.bwTargetSys.IsBusy)
    End Function

    ''' <summary>
    ''' Clicks through the event tabs, ending on page, as a user does: Mono's TabControl hides a page
    ''' only when another is selected, and the form's Load shows all four.
    ''' </summary>
    Private Shared Sub ClickTab(ByVal f As frmMain, ByVal page As TabPage)
        ' DoEvents after every selection lets the control handle each switch before the next one.
        ' Selecting page last leaves it shown even when it is the final page in the reversed
        ' order.
        For Each p As TabPage In f.tabEvents.TabPages.Cast(Of TabPage)().Reverse()
            f.tabEvents.SelectedTab = p
            Application.DoEvents()
        Next
        f.tabEvents.SelectedTab = page
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads the rows in display order, so an assertion on this array checks both membership and
    ''' order.
    ''' </summary>
    Private Shared Function Ids(ByVal dgv As DataGridView) As String()
        Return dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Event ID").Value)).ToArray()
    End Function

    ''' <summary>
    ''' Samples one pixel of the type icon to tell Error, Warning and Information apart. CType fails
    ''' if the value is not a Bitmap.
    ''' </summary>
    Private Shared Function Pixel(ByVal img As Object) As Color
        Return CType(img, Bitmap).GetPixel(5, 5)
    End Function

    ''' <summary>
    ''' Calls the protected OnNavigating through reflection, with an empty target frame. This raises
    ''' the form's Navigating handlers as a clicked link would, so filter:, about: and dump links
    ''' reach the form's code.
    ''' </summary>
    Private Shared Sub Navigate(ByVal wb As WebBrowser, ByVal url As String)
        GetType(WebBrowser).GetMethod("OnNavigating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(wb, {New WebBrowserNavigatingEventArgs(New Uri(url), "")})
    End Sub

    ''' <summary>
    ''' Polls Application.OpenForms with a limit of 20 and keeps the last form of type T. If none
    ''' appears it returns Nothing. Callers close older forms of that type first, so a stale one
    ''' cannot be picked up.
    ''' </summary>
    Private Shared Function OpenForm(Of T As Form)() As T
        Dim found As T = Nothing
        Ui.WaitFor(Function()
                       found = Application.OpenForms.OfType(Of T)().LastOrDefault()
                       Return found IsNot Nothing
                   End Function, 20)
        Return found
    End Function

    Private Shared Sub CloseAll(Of T As Form)()
        ' Closing removes a form from OpenForms, so the list is copied before the loop.
        For Each frm As T In Application.OpenForms.OfType(Of T)().ToList()
            frm.Close()
        Next
    End Sub

    <Fact>
    Public Sub EventLogsFillTheGridsAndSummariesOfTheSideTheyAreLoadedAs()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = EventFolder()
                   Assert.True(Load(f, dir, True))
                   Assert.Equal({"4006", "4007", "4007", "4110"}, Ids(f.dgvSourceApp))
                   Assert.All(f.dgvSourceApp.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.Equal("Storage Mirroring", r.Cells("Source").Value))
                   Assert.Equal("SRV1", f.dgvSourceApp.Rows(0).Cells("Computer").Value)
                   ' The event's strings are joined with a space here, giving "Service aborted
                   ' code 5". The event window joins them with "|" instead.
                   Assert.Equal("Service aborted code 5", f.dgvSourceApp.Rows(0).Cells("Message").Value)
                   Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), Pixel(f.dgvSourceApp.Rows(0).Cells("Type").Value).ToArgb())
                   Assert.Equal(Color.FromArgb(255, 204, 0).ToArgb(), Pixel(f.dgvSourceApp.Rows(1).Cells("Type").Value).ToArgb())
                   Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), Pixel(f.dgvSourceApp.Rows(2).Cells("Type").Value).ToArgb())
                   Assert.Equal(Now.AddHours(-1).ToLocalTime(), CDate(f.dgvSourceApp.Rows(0).Cells("Time").Value))
                   Assert.Equal({"8196", "16384"}, Ids(f.dgvSourceSys))
                   ' The summary's record count links to an empty filter. Each ID link is titled
                   ' with that ID's description and counts the ID's events, for example two for
                   ' 4007.
                   Assert.Contains("<a href='filter:'>4 records</a>", f.wbSourceApp.DocumentText)
                   Assert.Contains("<a href='filter:4006' title='4006: Service has aborted due to an unrecoverable error.'>4006 Events: 1</a>", f.wbSourceApp.DocumentText)
                   Assert.Contains(">4007 Events: 2</a>", f.wbSourceApp.DocumentText)
                   Assert.Contains(">8196 Events: 1</a>", f.wbSourceSys.DocumentText)
                   Assert.Contains(">16384 Events: 1</a>", f.wbSourceSys.DocumentText)
                   Assert.Equal("", f.lblSourceAppStatus.Text)
                   Assert.False(f.btnSourceAppCancel.Enabled)
                   Assert.Equal(0, f.dgvTargetApp.Rows.Count)

                   Assert.True(Load(f, dir, False))
                   Assert.Equal({"4006", "4007", "4007", "4110"}, Ids(f.dgvTargetApp))
                   Assert.Equal({"8196", "16384"}, Ids(f.dgvTargetSys))
                   Assert.Contains(">16384 Events: 1</a>", f.wbTargetSys.DocumentText)
               End Sub)
    End Sub

    ''' <summary>
    ''' The setting is a string. With one month, 4110 (45 days old) is also left out, which leaves
    ''' the three newest events.
    ''' </summary>
    <Fact>
    Public Sub TheMonthsSettingAndTheSourceListLeaveOutOldAndForeignEvents()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Ui.Settings.MonthsOfEventsToCollect = "1"
                   Assert.True(Load(f, EventFolder(), True))
                   Assert.Equal({"4006", "4007", "4007"}, Ids(f.dgvSourceApp))
               End Sub)
    End Sub

    <Fact>
    Public Sub SummaryLinksFilterTheGridAndTheRecordCountClearsIt()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Assert.True(Load(f, EventFolder(), True))
                   ' Navigating to filter:ID keeps only that ID's rows, and an empty filter
                   ' restores all four. Each summary filters only its own grid.
                   Navigate(f.wbSourceApp, "filter:4007")
                   Assert.Equal({"4007", "4007"}, Ids(f.dgvSourceApp))
                   Navigate(f.wbSourceApp, "filter:")
                   Assert.Equal({"4006", "4007", "4007", "4110"}, Ids(f.dgvSourceApp))
                   Navigate(f.wbSourceSys, "filter:16384")
                   Assert.Equal({"16384"}, Ids(f.dgvSourceSys))
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickShowsTheEventAndNextAndPreviousWalkTheGrid()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Assert.True(Load(f, EventFolder(), True))
                   CloseAll(Of DisplayEvent)()
                   f.dgvSourceApp.ClearSelection()
                   f.dgvSourceApp.Rows(1).Selected = True
                   ' Row 1 is the Warning 4007. Next moves up the grid to row 0, the newer 4006.
                   ' Two Prev clicks then go 0 → 1 → 2, the Information 4007.
                   Ui.CallPrivate(f, "dgvSourceApp_CellContentDoubleClick", f.dgvSourceApp, New DataGridViewCellEventArgs(3, 1))
                   Dim d As DisplayEvent = OpenForm(Of DisplayEvent)()
                   Assert.Contains("<b>Event ID: </b>4007<br><b>Type: </b>Warning<br>", d.wbDisplayEvent.DocumentText)
                   Assert.Contains("<b>Source: </b>Storage Mirroring<br><b>Computer: </b>SRV1<br>", d.wbDisplayEvent.DocumentText)
                   Assert.Contains("<b>Message: </b>Auto-disconnect<p>", d.wbDisplayEvent.DocumentText)
                   Assert.Equal(Color.FromArgb(255, 204, 0).ToArgb(), Pixel(d.pbType.Image).ToArgb())

                   Ui.CallPrivate(d, "btnNext_Click", d, EventArgs.Empty)
                   Assert.Equal(0, d.RowIndex)
                   Assert.Contains("<b>Event ID: </b>4006<br><b>Type: </b>Error<br>", d.wbDisplayEvent.DocumentText)
                   Assert.Contains("<b>Strings: </b>Service aborted|code 5<br>", d.wbDisplayEvent.DocumentText)
                   Ui.CallPrivate(d, "btnPrev_Click", d, EventArgs.Empty)
                   Ui.CallPrivate(d, "btnPrev_Click", d, EventArgs.Empty)
                   Assert.Equal(2, d.RowIndex)
                   Assert.Contains("<b>Type: </b>Information<br>", d.wbDisplayEvent.DocumentText)
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenLogInNewWindowShowsTheVisibleGridsEvents()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Assert.True(Load(f, EventFolder(), True))
                   CloseAll(Of frmEventsGrid)()
                   ClickTab(f, f.tabSourceSys)
                   ' The new window shows the grid of the selected tab, sharing its DataSource
                   ' object rather than a copy. ClickTab makes the System tab the selected one
                   ' first.
                   Ui.CallPrivate(f, "miOpenEventsInNewWindow_Click", f, EventArgs.Empty)
                   Dim g As frmEventsGrid = OpenForm(Of frmEventsGrid)()
                   Assert.Same(f.dgvSourceSys.DataSource, g.dgvEvents.DataSource)
                   Assert.Equal({"8196", "16384"}, Ids(g.dgvEvents))
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CopySelectionPutsTheSelectedRowOnTheClipboard()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Assert.True(Load(f, EventFolder(), True))
                   ClickTab(f, f.tabSourceSys)
                   f.dgvSourceSys.ClearSelection()
                   f.dgvSourceSys.Rows(1).Selected = True
                   ' Clearing first means only the copy can produce the expected text. The text
                   ' holds the row's ID, source, computer and message, separated by tabs.
                   Clipboard.Clear()
                   Ui.CallPrivate(f, "miCopySelectionToClipboard_Click", f, EventArgs.Empty)
                   Assert.Contains("16384" & vbTab & "repdrv" & vbTab & "SRV1" & vbTab & "Replication stopped", Clipboard.GetText())
               End Sub)
    End Sub

    <Fact>
    Public Sub AllEventsWithinADayComeFromTheWholeLogAroundTheSelectedOne()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Dim t As DateTime = Now.AddDays(-10)
                   EvtxWriter.Write(Path.Combine(dir, "SRV1_AppEvent.evtx"), {
                       Ev("Storage Mirroring", 4110, 2, t.AddDays(-3)),
                       Ev("Storage Mirroring", 4007, 3, t.AddDays(-1)),
                       Ev("Storage Mirroring", 4006, 2, t),
                       Ev("Other", 9999, 4, t),
                       Ev("Storage Mirroring", 4111, 2, t.AddDays(2)),
                       Ev("Storage Mirroring", 4112, 2, t.AddDays(4))})
                   Assert.True(Load(f, dir, True))
                   Assert.Equal({"4110", "4007", "4006", "4111", "4112"}, Ids(f.dgvSourceApp).Reverse().ToArray())
                   CloseAll(Of frmEventsGrid)()
                   ClickTab(f, f.tabSourceApp)
                   f.dgvSourceApp.ClearSelection()
                   ' In the newest-first grid the rows are 4112, 4111, 4006, 4007, 4110, so row 2
                   ' is 4006 at t.
                   f.dgvSourceApp.Rows(2).Selected = True
                   Ui.CallPrivate(f, "miGetAllEventsWithin1Day_Click", f, EventArgs.Empty)
                   Dim g As frmEventsGrid = OpenForm(Of frmEventsGrid)()
                   ' Read from the whole file, the window includes the Other 9999 event that the
                   ' grid left out, together with 4007 and 4111. It leaves out 4110 (three days
                   ' before t) and 4112 (four days after). The title gives the dates a day either
                   ' side of t.
                   Assert.Equal({"4007", "4006", "9999", "4111"}, Ids(g.dgvEvents).Reverse().ToArray())
                   Assert.EndsWith(" (source) Application Log for " & t.ToLocalTime().AddDays(-1).ToString("M/d/yyyy") & " to " & t.ToLocalTime().AddDays(1).ToString("M/d/yyyy"), g.Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub FindInDtlogsOpensTheLogAtTheEventsTime()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = EventFolder()
                   Assert.True(Load(f, dir, True))
                   CloseAll(Of frmLogDisplay)()
                   ClickTab(f, f.tabSourceApp)
                   f.dgvSourceApp.ClearSelection()
                   f.dgvSourceApp.Rows(0).Selected = True
                   ' A second click while the search still runs is ignored.
                   Ui.CallPrivate(f, "miFindEventInDtlogs_Click", f, EventArgs.Empty)
                   ' This second click comes while the first search may still be running on
                   ' bgwFindEventInDtLog. Only one log window is expected from the two clicks.
                   Ui.CallPrivate(f, "miFindEventInDtlogs_Click", f, EventArgs.Empty)
                   Dim l As frmLogDisplay = OpenForm(Of frmLogDisplay)()
                   Assert.Equal(Path.Combine(dir, "SRV1_dtlog3.dtl"), l.Text)
                   Assert.Matches("id='scrollhere'[^>]*>[0-9/: ]+Service aborted here</a>", l.wb.DocumentText)
                   l.Close()

                   ' A log written as UTF-16 is rewritten as ASCII first; the same line is marked.
                   Dim dtl As String = Path.Combine(dir, "SRV1_dtlog3.dtl")
                   ' UnicodeEncoding(False, False) writes UTF-16 little-endian without a
                   ' byte-order mark. The test waits for the search worker to go idle before
                   ' searching again.
                   File.WriteAllText(dtl, String.Join(vbCrLf, File.ReadAllLines(dtl)) & vbCrLf, New Text.UnicodeEncoding(False, False))
                   File.SetLastWriteTime(dtl, DateTime.Now.AddMinutes(-5))
                   Assert.True(Ui.WaitFor(Function() Not f.bgwFindEventInDtLog.IsBusy))
                   Ui.CallPrivate(f, "miFindEventInDtlogs_Click", f, EventArgs.Empty)
                   l = OpenForm(Of frmLogDisplay)()
                   Assert.Matches("id='scrollhere'[^>]*>[0-9/: ]+Service aborted here</a>", l.wb.DocumentText)
                   l.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AProcessDumpLinkOpensTheDtlogAtTheDumpsTime()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Assert.True(Load(f, dir, True))
                   CloseAll(Of frmLogDisplay)()
                   ' The dump's and the log's times are read alike under a day-first culture.
                   Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                   ' en-GB reads dates day first. The old culture is restored in Finally, so a
                   ' failed lookup does not leave en-GB on this thread.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                   Dim l As frmLogDisplay
                   Try
                       ' The date and time inside the dump's name select SRV1_dtlog2.dtl from the
                       ' sample folder and mark its line at 12/14/2026 10:30:00.
                       Navigate(f.wbSourceInfo, "about:SRV1_DoubleTake_1234_pid_2026_12_14_10_30_00_0.dmp")
                       l = OpenForm(Of frmLogDisplay)()
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
                   Assert.Equal(Path.Combine(dir, "SRV1_dtlog2.dtl"), l.Text)
                   ' Lines over 50 characters are shown shortened.
                   Assert.Matches("id='scrollhere'[^>]*>12/14/2026 10:30:00  Appl</a>", l.wb.DocumentText)
                   l.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AReportPageLinkOpensThePageWindowOnTheSidesPage()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Assert.True(Load(f, dir, True))
                   ' An about: link naming a report page opens a BrowserWindow on that file in the
                   ' loaded folder, titled "Hyper-V Job(s)".
                   Navigate(f.wbSourceInfo, "about:AnalystHVJobs.html")
                   Dim w As BrowserWindow = OpenForm(Of BrowserWindow)()
                   Assert.Equal("Hyper-V Job(s)", w.Text)
                   Assert.Equal(Path.Combine(dir, "AnalystHVJobs.html"), w.WebBrowser1.Url.LocalPath)
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AdjustingTimestampsMovesEventTimesToTheServersZone()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim zones = TimeZoneInfo.GetSystemTimeZones()
                   ' Picks a zone whose base offset differs from the local one and whose standard
                   ' name matches exactly one zone's standard or daylight name. That way the name
                   ' written into the nfo can lead back to only this zone. First throws if no zone
                   ' qualifies.
                   Dim zone As TimeZoneInfo = zones.First(Function(z) z.BaseUtcOffset <> TimeZoneInfo.Local.BaseUtcOffset AndAlso
                       zones.Where(Function(o) o.StandardName = z.StandardName OrElse o.DaylightName = z.StandardName).Count() = 1)
                   Dim dir As String = EventFolder()
                   Dim nfo As String = Path.Combine(dir, "SRV1_msdreport.nfo")
                   File.WriteAllText(nfo, File.ReadAllText(nfo).Replace("[Eastern Standard Time]", "[" & zone.StandardName & "]"))
                   Ui.Settings.AdjustEventTimestamps = True
                   Assert.True(Load(f, dir, True))
                   ' The newest event's local time, converted into the chosen zone, is what the
                   ' grid should show once timestamps are adjusted.
                   Dim expected As DateTime = TimeZoneInfo.ConvertTime(Now.AddHours(-1).ToLocalTime(), TimeZoneInfo.Local, zone)
                   Assert.Equal(expected, CDate(f.dgvSourceApp.Rows(0).Cells("Time").Value))
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelStopsALoadBeforeItFillsTheGrid()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Dim many As New List(Of EvtxEvent)
                   ' The count runs from 20000 down to 1, so the 20000 events are written oldest
                   ' first, one second apart, ending a second before Now.
                   For i As Integer = 20000 To 1 Step -1
                       many.Add(Ev("Storage Mirroring", 4007, 3, Now.AddSeconds(-i), "Auto-disconnect"))
                   Next
                   EvtxWriter.Write(Path.Combine(dir, "Application.evtx"), many)
                   Dim server As New ServerInfo()
                   server.IsSource = True
                   server.DTInfoPath = dir
                   ' Loads through a new ServerInfo rather than through f. The next assertions
                   ' expect f's source application pane to show the load as running.
                   server.LoadEventLogs(Path.Combine(dir, "Application.evtx"))
                   Assert.Equal("Loading...", f.lblSourceAppStatus.Text)
                   Assert.True(f.btnSourceAppCancel.Enabled)
                   ' The worker takes cancelling once it has started.
                   Ui.WaitFor(Function() frmMain.bwSourceApp.WorkerSupportsCancellation)
                   Ui.CallPrivate(f, "btnSourceAppCancel_Click", f, EventArgs.Empty)
                   Assert.False(frmMain.bwSourceApp.IsBusy)
                   ' Always waits out the limit of 1 while the UI keeps running, so a worker that
                   ' finished late would have had time to bind the grid.
                   Ui.WaitFor(Function() False, 1)
                   Assert.Null(f.dgvSourceApp.DataSource)
                   Assert.Equal("", f.lblSourceAppStatus.Text)
                   Assert.False(f.btnSourceAppCancel.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnUnreadableLogLeavesItsPaneLoadingAndTheRestWorks()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = EventFolder()
                   ' The application log is replaced with text that is not an event log. Its pane
                   ' keeps "Loading..." with no data bound, while the system grid and the source
                   ' name still fill from the rest of the folder.
                   File.WriteAllText(Path.Combine(dir, "Application.evtx"), "not an event log")
                   Assert.True(Load(f, dir, True))
                   Assert.Equal("Loading...", f.lblSourceAppStatus.Text)
                   Assert.Null(f.dgvSourceApp.DataSource)
                   Assert.Equal({"8196", "16384"}, Ids(f.dgvSourceSys))
                   Assert.Equal("SRV1", f.strSourceName)
               End Sub)
    End Sub

End Class
