Imports WindowsApplication1
Imports ICSharpCode.SharpZipLib.Zip

Public Class ReportTests

    ''' <summary>
    ''' First row of the first table the XML yields; a report without rows throws, failing the test.
    ''' </summary>
    Private Shared Function ReadReport(ByVal dir As String) As DataRow
        Dim ds As New DataSet()
        ds.ReadXml(Path.Combine(dir, "AnalystReport.xml"))
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' Reads one file of the folder as text; a missing file throws, failing the test.
    ''' </summary>
    Private Shared Function Text(ByVal dir As String, ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(dir, name))
    End Function

    <Fact>
    Public Sub LoadingAFolderMinesItsFilesIntoTheReport()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   ' True loads the folder as source; other tests pass False to load it as target.
                   Ui.CallPrivate(f, "CollectInfo", dir, True)

                   ' The report is saved as AnalystReport.xml inside the loaded folder and is read
                   ' back from disk here.
                   Dim row As DataRow = ReadReport(dir)
                   Assert.Equal("SRV1", row("Name"))
                   Assert.Equal("Eastern Standard Time", row("Timezone"))
                   Assert.Equal("5.2.1.1234", row("Version"))
                   ' The Report column holds HTML, so the checks below look for literal HTML
                   ' fragments.
                   Dim report As String = row("Report")
                   Assert.Contains("<b>3GB Switch: </b> Yes", report)
                   Assert.Contains("<b>Cluster Node: </b> Yes", report)
                   Assert.Contains("<b>System Model: </b>Model 7", report)
                   Assert.Contains("[2.0.50727] &nbsp; [4] &nbsp; ", report)
                   ' 1234 hex is 4660; MaxConnections has its default value and is left out.
                   Assert.Contains("<a href='Server settings.htm#NetPort'>NetPort</a>: 4660", report)
                   Assert.DoesNotContain("#MaxConnections", report)
                   ' SQL Server with AutoRemirror 3 is flagged.
                   Assert.Contains("AutoRemirror</a>: <font color=red>3 (diff, NO checksum)<br>This needs", report)
                   Assert.Contains("<b>SQL Server installed </b>", report)
                   ' A dump file in the folder is linked by its file name.
                   Assert.Contains("href='SRV1_DoubleTake_1234_pid_2026_12_14_10_30_00_0.dmp'", report)
                   Assert.Contains("Target State: 0x00000401 (Mirroring) (Disconnected)", report)
                   Assert.Contains("<b>DCRetryList: </b>10.0.0.9:6320</li>", report)
                   Assert.Contains("<a href='AnalystBackupJobs.html'><b>Backup Jobs</b></a>", report)
                   Assert.Contains("<a href='AnalystHVJobs.html'><b>Hyper-V Jobs</b></a>", report)
                   Assert.Contains("<a href='AnalystVRAJobs.html'><b>VRA Jobs</b></a>", report)

                   ' Loading also writes separate HTML pages and text files into the same folder,
                   ' checked from here on.
                   Assert.Contains("Failover Monitor for 10.0.0.7 (Full Server)", Text(dir, "AnalystMonitors.html"))
                   Assert.Contains("SRCBACKUP", Text(dir, "AnalystBackupJobs.html"))
                   ' HVHOST belongs only on the HV jobs page, never on the backup jobs page.
                   Assert.DoesNotContain("HVHOST", Text(dir, "AnalystBackupJobs.html"))
                   Assert.Contains("HVHOST", Text(dir, "AnalystHVJobs.html"))
                   Assert.Contains("VRAHOST", Text(dir, "AnalystVRAJobs.html"))
                   Assert.Contains("  Name: CLUSTER1", Text(dir, "~ClusterReport.txt"))
                   Assert.Contains("Resource Disk Q: online", Text(dir, "~Cluster.log"))
                   Dim all As String = Text(dir, "dtlogs-all.dtl")
                   ' In the combined log the mirror line must come before the queue line.
                   Assert.True(all.IndexOf("Mirror started") < all.IndexOf("Queue growing"))
                   Assert.Contains("Error encountered while moving SPNs", Text(dir, "SRV1_dfolog.summarized.log"))

                   ' The browser shows exactly the saved report HTML, so stored and displayed
                   ' reports cannot drift apart.
                   Assert.Equal(report, f.wbSourceInfo.DocumentText)
                   Assert.Equal("SRV1", f.strSourceName)
                   Assert.Equal("5.2.1.1234", f.strSourceVersion)
                   Assert.Equal(dir, f.txtSourcePath.Text)
                   ' Only source menu items are enabled; the target side, never loaded, stays off.
                   Assert.True(f.miSourceOpenDTCheck.Enabled)
                   Assert.True(f.miSourceStatistics.Enabled)
                   Assert.True(f.miSourceOpenClusterRpt.Enabled)
                   Assert.False(f.miTargetOpenDTCheck.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ASecondLoadUsesTheSavedReportAndRegenerateMinesAgain()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   Dim strXml As String = Path.Combine(dir, "AnalystReport.xml")
                   ' Changing only the saved XML shows whether a later load reads it or mines the
                   ' files again.
                   File.WriteAllText(strXml, File.ReadAllText(strXml).Replace("<Name>SRV1</Name>", "<Name>CACHED</Name>"))

                   ' The second load shows CACHED, so an existing report is read instead of
                   ' rebuilt.
                   Ui.CallPrivate(f, "CollectInfo", dir, True)
                   Assert.Equal("CACHED", f.strSourceName)

                   ' Reparse(True) bypasses the saved report: the name and the rewritten XML both
                   ' return to SRV1.
                   f.Reparse(True)
                   Assert.Equal("SRV1", f.strSourceName)
                   Assert.Equal("SRV1", ReadReport(dir)("Name"))

                   ' A saved report that can't be read is shown as an error and mined again.
                   File.WriteAllText(strXml, "not a report")
                   ' Exactly one message is raised for the unreadable report, which is then
                   ' rebuilt from the files.
                   Dim messages = Ui.Answering(DialogResult.OK, Sub() Ui.CallPrivate(f, "CollectInfo", dir, True))
                   Assert.Single(messages)
                   Assert.Equal("SRV1", f.strSourceName)
                   Assert.Equal("SRV1", ReadReport(dir)("Name"))
               End Sub)
    End Sub

    <Fact>
    Public Sub APickedFolderIsLoadedAndACancelledPickLoadsNothing()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   ' SelectedPath is preset before the source button is clicked; the name
                   ' afterwards shows the folder was loaded.
                   f.FolderBrowserDialog1.SelectedPath = Ui.SampleCopy()
                   Ui.Answering(DialogResult.OK, Sub() Ui.CallPrivate(f, "btnSelectSource_Click", f, EventArgs.Empty), "DialogForm")
                   Assert.Equal("SRV1", f.strSourceName)
                   ' With Cancel nothing is loaded and the target box keeps its placeholder.
                   Ui.Answering(DialogResult.Cancel, Sub() Ui.CallPrivate(f, "btnSelectTgt_Click", f, EventArgs.Empty), "DialogForm")
                   Assert.Equal("", f.strTargetName)
                   Assert.Equal("Select target DTInfo folder", f.txtTargetPath.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub FilesThatEndEarlyOrHoldNothingLeaveTheRestOfTheReport()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   ' A queue file listed with no size, and add-on codes as the file's last value.
                   Dim chk As String = Path.Combine(dir, "SRV1_dtcheck.txt")
                   ' lost.xfp is inserted with no size before big.xfp, and an AddOnCodes
                   ' multi-string with a second line, X2, becomes the file's very end.
                   File.WriteAllText(chk, File.ReadAllText(chk).Replace("  big.xfp", "  lost.xfp" & vbCrLf & "  big.xfp") &
                                     "AddOnCodes          REG_MULTI_SZ  ""X1""" & vbCrLf & "  X2" & vbCrLf)
                   ' Empty files still get links, as the dtinfo_testcon.dts and IPConfig.txt
                   ' asserts show.
                   File.WriteAllText(Path.Combine(dir, "SRV1_dtinfo_testcon.dts"), "")
                   File.WriteAllText(Path.Combine(dir, "SRV1_ipconfig.txt"), "")
                   ' Any .dmp file is linked, whatever its name.
                   File.WriteAllText(Path.Combine(dir, "x.dmp"), "dump")
                   ' The log ends inside an error block, so no run of it is written.
                   Dim dfo As String = Path.Combine(dir, "SRV1_dfolog.log")
                   File.WriteAllLines(dfo, File.ReadAllLines(dfo).Take(6))
                   Ui.CallPrivate(f, "CollectInfo", dir, True)

                   Dim report As String = ReadReport(dir)("Report")
                   ' The multi-string's lines are joined with "; ", keeping X1's quotes.
                   Assert.Contains("<b>Add-On Codes: </b>""X1""; X2</li>", report)
                   ' The size-less entry neither stops the large-file warning nor keeps NetPort
                   ' out of the report.
                   Assert.Contains("Large .xfp file detected", report)
                   Assert.Contains("<a href='Server settings.htm#NetPort'>NetPort</a>: 4660", report)
                   Assert.Contains(">dtinfo_testcon.dts</a></b>", report)
                   Assert.Contains(">IPConfig.txt</a></b>", report)
                   Assert.Contains("href='x.dmp'", report)
                   ' The summary file is still created, only empty.
                   Assert.Equal("", Text(dir, "SRV1_dfolog.summarized.log"))
               End Sub)
    End Sub

    ''' <summary>Mines the sample's software hive, as edit leaves it, in a folder of its own.</summary>
    Private Shared Function MineHive(ByVal edit As Func(Of String(), IEnumerable(Of String))) As ServerInfo
        Dim dir As String = Ui.SampleCopy()
        Dim hive As String = Path.Combine(dir, "SRV1_localmachine_software.txt")
        ' edit receives every line of the hive and its result replaces the file, so a test can cut
        ' it short or append keys.
        File.WriteAllLines(hive, edit(File.ReadAllLines(hive)))
        ' DTInfoPath matters because mining writes pages such as AnalystMonitors.html into that
        ' folder.
        Dim server As New ServerInfo With {.DTInfoPath = dir, .IsSource = True}
        server.MineSoftwareHive(hive)
        Return server
    End Function

    <Fact>
    Public Sub TheSoftwareHiveIsMinedUpToItsEnd()
        Ui.Run(Sub()
                   Ui.FreshForm()
                   ' No Windows key follows the .NET keys.
                   Assert.Equal("<li><b>.NET versions installed: </b>[2.0.50727] &nbsp; [4] &nbsp; </li>",
                                MineHive(Function(l) l.Where(Function(x) Not x.EndsWith("\Microsoft\Windows"))).DotNetVersions)
                   ' The file ends in the DCRetryList key, in the Connections key, or in a multi-string value.
                   Assert.Equal("<li><b>DCRetryList: </b>10.0.0.9:6320</li>", MineHive(Function(l) l.Take(15)).DCRetryList)
                   ' The appended REG_SZ line is now the last line, yet the virtual target list
                   ' still ends with its closing tags.
                   Assert.EndsWith("(Mirroring) (Disconnected)</ul></li><br>",
                                   MineHive(Function(l) l.Take(13).Concat({"    TargetPath                REG_SZ  ""D:\Data"""})).VirtualTargets)
                   ' Cutting at 20 lines gives the same item as cutting at 15.
                   Assert.Equal("<li><b>DCRetryList: </b>10.0.0.9:6320</li>", MineHive(Function(l) l.Take(20)).DCRetryList)
                   ' Only the later monitor is full server; it has no UseShareFile, and a blank line ends it.
                   Dim server As ServerInfo = MineHive(Function(l) l.Take(17).Concat({
                       "HKEY_LOCAL_MACHINE\Software\NSI Software\Failover\Monitoring\10.0.0.7",
                       "    FailoverType             REG_DWORD  0",
                       "    UseShareFile             REG_DWORD  1",
                       "HKEY_LOCAL_MACHINE\Software\NSI Software\Failover\Monitoring\10.0.0.8",
                       "    FailoverType             REG_DWORD  1",
                       "",
                       "HKEY_LOCAL_MACHINE\Software\Policies"}))
                   ' The monitor page lands in the mined folder itself.
                   Dim page As String = Text(server.DTInfoPath, "AnalystMonitors.html")
                   Assert.Contains("Failover Monitor for 10.0.0.7<b>", page)
                   ' Only this heading carries the Full Server tag, and its spacing before <b>
                   ' differs from the other's.
                   Assert.Contains("Failover Monitor for 10.0.0.8 (Full Server) <b>", page)
               End Sub)
    End Sub

    <Fact>
    Public Sub AZipIsExtractedNextToItselfOrIntoTheCaseFolder()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   Dim root As String = Path.GetDirectoryName(dir)
                   Dim zip As String = Path.Combine(root, "CAS-123456-logs.zip")
                   ' Zips the folder's top-level files (no recursion, empty filter) into its
                   ' parent as CAS-123456-logs.zip.
                   Call New FastZip().CreateZip(zip, dir, False, "")

                   ' False extracts beside the zip into a folder named after it without .zip, and
                   ' loads that folder as target.
                   Ui.CallPrivate(f, "UnzipFiles", zip, False)
                   Dim extracted As String = Path.Combine(root, "CAS-123456-logs")
                   Assert.True(File.Exists(Path.Combine(extracted, "AnalystReport.xml")))
                   Assert.Equal("SRV1", f.strTargetName)
                   Assert.Equal(extracted, f.txtTargetPath.Text)

                   Dim cases As String = Path.Combine(root, "cases")
                   Directory.CreateDirectory(cases)
                   ' With ExtractDir set, extraction goes below it, into a folder named by the
                   ' CAS-123456 part of the zip's name and then one named after the zip.
                   Ui.Settings.ExtractDir = cases
                   ' True loads the extracted folder as source this time.
                   Ui.CallPrivate(f, "UnzipFiles", zip, True)
                   Assert.True(File.Exists(Path.Combine(cases, "CAS-123456", "CAS-123456-logs", "AnalystReport.xml")))
                   Assert.Equal("SRV1", f.strSourceName)
               End Sub)
    End Sub

    <Fact>
    Public Sub SwitchTradesTheSidesAndClearResetsOne()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim src As String = Ui.SampleCopy()
                   Dim tgt As String = Ui.SampleCopy()
                   Dim nfo As String = Path.Combine(tgt, "SRV1_msdreport.nfo")
                   ' Only the nfo changes the name and only dtcheck changes the version, so the
                   ' asserts show which file supplies each value.
                   File.WriteAllText(nfo, File.ReadAllText(nfo).Replace("[SRV1]", "[SRV2]"))
                   Dim chk As String = Path.Combine(tgt, "SRV1_dtcheck.txt")
                   File.WriteAllText(chk, File.ReadAllText(chk).Replace("5.2.1.1234 07", "5.1.0.99 07"))
                   Ui.CallPrivate(f, "CollectInfo", src, True)
                   Ui.CallPrivate(f, "CollectInfo", tgt, False)
                   Assert.Equal("SRV2", f.strTargetName)

                   ' Names, versions, paths and path boxes all swap together.
                   Ui.CallPrivate(f, "btnSwithSourceTarget_Click", f, EventArgs.Empty)
                   Assert.Equal("SRV2", f.strSourceName)
                   Assert.Equal("SRV1", f.strTargetName)
                   Assert.Equal("5.1.0.99", f.strSourceVersion)
                   Assert.Equal("5.2.1.1234", f.strTargetVersion)
                   Assert.Equal(tgt, f.strSourcePath)
                   Assert.Equal(tgt, f.txtSourcePath.Text)
                   Assert.Equal(src, f.txtTargetPath.Text)
                   Assert.True(f.miSourceOpenDTCheck.Enabled)

                   ' Clearing resets the source's name, path, placeholder text, grid and menu
                   ' items, leaving the target untouched.
                   f.ClearSource()
                   Assert.Equal("", f.strSourceName)
                   Assert.Equal("", f.strSourcePath)
                   Assert.Equal("Select source DTInfo folder", f.txtSourcePath.Text)
                   Assert.Null(f.dgvSourceApp.DataSource)
                   Assert.All(f.cmsSource.Items.Cast(Of ToolStripItem)(), Sub(i) Assert.False(i.Enabled))
                   Assert.Equal("SRV1", f.strTargetName)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheReportSaysWhatTheFilesLackOrDeny()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim dir As String = Ui.SampleCopy()
                   ' Each of these files lacks or denies what the report looks for, one per
                   ' assertion below.
                   File.WriteAllText(Path.Combine(dir, "SRV1_msdreport.nfo"), "not an nfo report")
                   ' A boot.ini holding only these lines yields No for the 3GB switch.
                   File.WriteAllText(Path.Combine(dir, "SRV1_boot.ini"), "[boot loader]" & vbCrLf & "timeout=30" & vbCrLf)
                   File.WriteAllText(Path.Combine(dir, "SRV1_cluster.txt"), "ERROR: The system cannot find the file specified.")
                   Dim chk As String = Path.Combine(dir, "SRV1_dtcheck.txt")
                   ' A version outside those listed gets the notice and no parameter list, so
                   ' NetPort is absent.
                   File.WriteAllText(chk, File.ReadAllText(chk).Replace("5.2.1.1234 07", "6.0.0.12 07"))
                   Ui.CallPrivate(f, "CollectInfo", dir, True)

                   Dim report As String = ReadReport(dir)("Report")
                   Assert.Contains("System Info report corrupt or not Windows 2003", report)
                   Assert.Contains("<b>3GB Switch: </b> No", report)
                   Assert.Contains("<b>Cluster Node: </b> No", report)
                   Assert.Contains("Parameter checking is only available for versions 4.5, 5.0, 5.1, and 5.2.", report)
                   Assert.DoesNotContain("#NetPort", report)
               End Sub)
    End Sub

    <Fact>
    Public Sub ATicketShareFolderWithNoMappedDriveWarnsUntilToldNotTo()
        Ui.Run(Sub()
                   Dim f As frmMain = Ui.FreshForm()
                   Dim unc As String = "\\fileserver.example\ftpsite\ftp-inprogress\Active Tickets\CAS-123456"
                   ' Answering No to the drive-mapping warning turns it off, as the reloaded
                   ' setting shows; the path is still not a directory here.
                   Dim messages = Ui.Answering(DialogResult.No, Sub() Ui.CallPrivate(f, "CollectInfo", unc, True))
                   Assert.Contains("You don't seem to have a drive mapped", String.Join(" ", messages))
                   Assert.Contains("That's not a directory!", String.Join(" ", messages))
                   Ui.Settings.Reload()
                   Assert.False(Ui.Settings.DriveMapWarning)

                   ' The second load brings no warning, and nothing is loaded.
                   messages = Ui.Answering(DialogResult.No, Sub() Ui.CallPrivate(f, "CollectInfo", unc, True))
                   Assert.DoesNotContain("drive mapped", String.Join(" ", messages))
                   Assert.Equal("Select source DTInfo folder", f.txtSourcePath.Text)
               End Sub)
    End Sub

End Class
