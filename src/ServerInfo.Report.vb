Imports System.Xml
Imports System.IO

Partial Friend Class ServerInfo

    Sub ProcessDtInfo()

        'Replace the UNC if the file was dragged off a share
        ReplaceUNC()

        'Setup GUI elements
        SetupGuiElements()

        'Setup the Browser Text
        SetupBrowserText()

        'Check for the existence of the DTInfo Directory. If it doesn't exist then msg the user and exit the sub
        If Not My.Computer.FileSystem.DirectoryExists(DTInfoPath) Then
            ' The side being loaded is cleared, so no half-filled report remains on screen.
            MsgBox("That's not a directory!")
            If IsSource = True Then frmMain.ClearSource()
            If IsSource = False Then frmMain.ClearTarget()
            Exit Sub
        End If

        'Set the DtamPath according to the users input
        If My.Computer.FileSystem.DirectoryExists(DTInfoPath & "\Application Manager") Then
            DtamPath = DTInfoPath & "\Application Manager"
        Else
            DtamPath = DTInfoPath
        End If

        'Set the path and Everything
        Select Case IsSource
            ' The name, time zone and version for this side are cleared first, so values from a
            ' previously loaded bundle don't survive if this one lacks them.
            Case True
                frmMain.strSourceTimezone = ""
                frmMain.strSourceName = ""
                frmMain.strSourceVersion = ""
                frmMain.strSourcePath = DTInfoPath
            Case False
                frmMain.strTargetTimezone = ""
                frmMain.strTargetName = ""
                frmMain.strTargetVersion = ""
                frmMain.strTargetPath = DTInfoPath
        End Select

        'If AnalystReport.xml exists then get it and exit the sub
        If My.Computer.FileSystem.FileExists(DTInfoPath & "\AnalystReport.xml") Then
            GetExistingReport()
            Exit Sub
        End If

        frmMain.StatusStripLabel.Text = "Starting to process files..."
        frmMain.Refresh()

        'Mine the appropriate files
        'Start with the cluster report
        Try
            ' GetFiles(...)(0) throws when no file matches. The empty Catch then skips this step,
            ' so a missing file just leaves its report section as it was. Only the first match is
            ' used when several files match.
            ReformatClusterReport(Directory.GetFiles(DTInfoPath, "*clusrpt.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now process the ipconfig file
        Try
            GetIPConfig(Directory.GetFiles(DTInfoPath, "*ipconfig.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now Process the filter information file
        Try
            GetFilterInfo(Directory.GetFiles(DTInfoPath, "*filter information.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now process the testcons file
        Try
            GetTestCons(Directory.GetFiles(DTInfoPath, "*dtinfo_testcon.dts", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now check the boot.ini file
        Try
            TestFor3GBSwitch(Directory.GetFiles(DTInfoPath, "*boot.ini", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now Processs the msdreport.nfo file
        Try
            MineMsdReport(Directory.GetFiles(DTInfoPath, "*msdreport.nfo", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now process the DTCheck file
        Try
            MineDTCheck(Directory.GetFiles(DTInfoPath, "*dtcheck.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now process the currentcontrolset.txt
        Try
            MineCurrentCtrlSet(Directory.GetFiles(DTInfoPath, "*currentcontrolset.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        'Now process the localmachine_software.txt hive
        Try
            MineSoftwareHive(Directory.GetFiles(DTInfoPath, "*localmachine_software.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Checking for cluster node..."
        frmMain.Refresh()
        'We're only going to do cluster stuff if the node is actually in a cluster
        Try
            ' Both the cluster test and the cluster log read the same first *cluster.txt file.
            TestForCluster(Directory.GetFiles(DTInfoPath, "*cluster.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Processing cluster log..."
        frmMain.Refresh()
        Try
            ProcessClusterLog(Directory.GetFiles(DTInfoPath, "*cluster.txt", SearchOption.TopDirectoryOnly)(0))
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Creating Backup job report..."
        frmMain.Refresh()
        Try
            GetBackupJobs()
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Creating Hyper-V job report..."
        frmMain.Refresh()
        Try
            GetHVJobs()
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Creating VRA job report..."
        frmMain.Refresh()
        Try
            GetVRAJobs()
        Catch ex As Exception
        End Try

        frmMain.StatusStripLabel.Text = "Creating one big log file..."
        frmMain.Refresh()
        ' Create one big, organized file from all configuration and status data since it's nicer for us
        Try
            OneBigDtLog()
        Catch ex As Exception
        End Try


        Dim strDfoLogPath As String
        If Directory.GetFiles(DtamPath, "*dfolog.log", SearchOption.TopDirectoryOnly).Length > 0 Then
            strDfoLogPath = Directory.GetFiles(DtamPath, "*dfolog.log", SearchOption.TopDirectoryOnly)(0)
            ' Replace strips every ".log", so "x_dfolog.log" maps to "x_dfolog.summarized.log".
            ' The log is only preened when that summarized file is not already there.
            If My.Computer.FileSystem.FileExists(Replace(strDfoLogPath, ".log", "") & ".summarized.log") = False Then
                ' If this is a 5.6125 or later instance of DTAM then start the process of reversing the 3 hour time limit if necessary
                PreenDfoLog(strDfoLogPath)
            End If
        End If

        'Now process the event logs if they're there
        GetEventLogs()

        'Now start building links for process dumps if necessary
        frmMain.StatusStripLabel.Text = "Building links for process dumps..."
        frmMain.Refresh()
        ProcessDumps()

        'Check for KernelFileAccessInterception Caching
        frmMain.StatusStripLabel.Text = "Checking KfaiCaching configuration..."
        frmMain.Refresh()
        FlagKfaiCachingMisconfig()

        'Check for AutoRemirror setting
        frmMain.StatusStripLabel.Text = "Checking AutoRemirror configuration..."
        frmMain.Refresh()
        FlagAutoRemirrorMisconfig()


        ' The plain name and time zone are kept here before being wrapped in HTML. The XML stores
        ' these unwrapped values, which frmMain later uses as the source or target name and time
        ' zone.
        Dim strSysName As String = SystemName
        Dim strTimeZone As String = TimeZone
        ' The id 'systemname' must match the argument passed to Copy2Clipboard. The name is
        ' HTML-encoded so its characters can't break the markup.
        SystemName = "<a id='systemname' " & _
            "title='Click to copy the computer name to the clipboard.' " & _
            "style='cursor:hand' onclick=""Copy2Clipboard('systemname');"">" & _
            "<b>" & System.Net.WebUtility.HtmlEncode(SystemName) & "</b></a>" & "<hr>"
        TimeZone = "<li><b>Time Zone: </b>" & System.Net.WebUtility.HtmlEncode(TimeZone) & "</li>"

        'Now let's assemble all the components of the web page
        BrowserText = BrowserText & _
                    vbCrLf & SystemName & vbCrLf & _
                    ActivationCode & vbCrLf & _
                    DoubletakeVersion & vbCrLf & _
                    DblhookVersion & vbCrLf & _
                    RepDrvVersion & vbCrLf & _
                    DtamVersion & vbCrLf & _
                    MSDData & vbCrLf & _
                    LargeXfpFile & _
                    DisableKfaiCaching & vbCrLf & _
                    IgnoreSystemVolume & vbCrLf & _
                    SystemManufacturer & vbCrLf & _
                    SystemModel & vbCrLf & _
                    TimeZone & vbCrLf & _
                    SystemPages & vbCrLf & _
                    ThreeGBSwitch & vbCrLf & _
                    ExchangeInstalled & vbCrLf & _
                    SQLInstalled & vbCrLf & _
                    ClusterNode & vbCrLf & _
                    DotNetVersions & _
                    Monitors & _
                    BackupJobs & _
                    VRAJobs & _
                    HVJobs & _
                    DCRetryList & _
                    DTParameters & vbCrLf & _
                    strDmpFiles & _
                    VirtualTargets & _
                    TestCons & vbCrLf & _
                    IPConfig & vbCrLf & _
                    FilterInfo & "</BODY>"


        'Save AnalystReport.xml so we don't have to parse everything again
        frmMain.StatusStripLabel.Text = "Saving AnalystReport.xml..."
        frmMain.Refresh()
        ' GetExistingReport reads these columns by position (0 to 3) under the same table name, so
        ' the order and the name must stay in step with it.
        Dim DtAnalystReport As New DataTable
        DtAnalystReport.TableName = "DTInfo Analyst Report"
        DtAnalystReport.Columns.Add("Name")
        DtAnalystReport.Columns.Add("Timezone")
        DtAnalystReport.Columns.Add("Report")
        DtAnalystReport.Columns.Add("Version")
        Dim RowName As DataRow = DtAnalystReport.Rows.Add()
        RowName(0) = strSysName
        RowName(1) = strTimeZone
        RowName(2) = BrowserText
        RowName(3) = Version
        ' A failed save only shows the message; the report is still displayed, but it will be
        ' parsed again next time.
        Try
            DtAnalystReport.WriteXml(DTInfoPath & "\AnalystReport.xml")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Send it to the browser
        DisplayReport()

    End Sub

    Sub GetEventLogs()
        Dim strEvtxFile As String
        'Look for EVTX files
        Dim arrEvtxFiles() As String = Directory.GetFiles(DTInfoPath, "*.evtx", SearchOption.TopDirectoryOnly)
        ' EVTX files take priority. The older EVT files below are read only when no EVTX file is
        ' present.
        For Each strEvtxFile In arrEvtxFiles
            LoadEventLogs(strEvtxFile)
        Next
        ' Did we find EVTX files? If so we're done processing the event logs
        If Directory.GetFiles(DTInfoPath, "*.evtx", SearchOption.TopDirectoryOnly).Length > 0 Then Exit Sub

        'Look for EVT files if you got this far
        Dim strEventFile As String
        Dim arrEvtFiles() As String = Directory.GetFiles(DTInfoPath, "*event.evt", SearchOption.TopDirectoryOnly)
        For Each strEventFile In arrEvtFiles
            ' The match is case-insensitive and can fall anywhere in the path, so only application
            ' and system EVT logs are loaded.
            If InStr(LCase(strEventFile), "appevent.evt") Or _
                InStr(LCase(strEventFile), "sysevent.evt") Then
                LoadEventLogs(strEventFile)
            End If
        Next

    End Sub

    Sub DisplayReport()
        ' IsSource chooses which pane and path box receive the report.
        Select Case IsSource
            Case False
                frmMain.wbTargetInfo.DocumentText = BrowserText
                frmMain.txtTargetPath.Text = DTInfoPath
                frmMain.wbTargetInfo.Show()
            Case True
                frmMain.wbSourceInfo.DocumentText = BrowserText
                frmMain.txtSourcePath.Text = DTInfoPath
                frmMain.wbSourceInfo.Show()
        End Select

        'For some reason it stopped showing the HTML - this seems to kick it into gear
        BuildContextMenu()
        'Clear the status bar text
        frmMain.StatusStripLabel.Text = ""
        frmMain.Refresh()
        frmMain.Cursor = Cursors.Arrow
    End Sub

    Sub GetExistingReport()
        'Don't parse the directory again - get AnalystReport.xml
        frmMain.StatusStripLabel.Text = "Loading report..."
        Dim dtExistingReport As New DataTable
        dtExistingReport.TableName = "DTInfo Analyst Report"
        dtExistingReport.Columns.Add("Name")
        dtExistingReport.Columns.Add("Timezone")
        dtExistingReport.Columns.Add("Report")
        dtExistingReport.Columns.Add("Version")

        ' A report that can't be read is shown as an error and the folder is mined again.
        Try
            dtExistingReport.ReadXml(DTInfoPath & "\AnalystReport.xml")
        Catch ex As Exception
            MsgBox(ex.Message)
            frmMain.Reparse(IsSource)
            Exit Sub
        End Try


        'The report is in row(2)
        SystemName = dtExistingReport.Rows(0)(0)
        TimeZone = dtExistingReport.Rows(0)(1)
        BrowserText = dtExistingReport.Rows(0)(2)
        ' If the saved version can't be read back into Version, the bundle is handed to
        ' frmMain.Reparse and nothing from the cached report is shown.
        Try
            Version = dtExistingReport.Rows(0)(3)
        Catch ex As Exception
            frmMain.Reparse(IsSource)
            Exit Sub
        End Try

        If IsSource = True Then
            frmMain.strSourceName = SystemName
            frmMain.strSourceTimezone = TimeZone
            frmMain.strSourceVersion = Version
        End If
        If IsSource = False Then
            frmMain.strTargetName = SystemName
            frmMain.strTargetTimezone = TimeZone
            frmMain.strTargetVersion = Version
        End If

        DisplayReport()
        ' Event logs are not part of AnalystReport.xml, so they are loaded again even when the
        ' cached report is used.
        GetEventLogs()

        Exit Sub
    End Sub

    Sub ProcessDumps()
        Dim objDmpFile As String
        Dim objDmpEntry As Object
        ' Start with a clean ArrayList
        arrDmpFiles = New ArrayList
        For Each objDmpFile In Directory.GetFiles(DTInfoPath, "*.dmp", SearchOption.TopDirectoryOnly)
            strFileNameOnly = My.Computer.FileSystem.GetName(objDmpFile)
            ' InStr gives the 1-based start of "DoubleTake", so this keeps what follows those 10
            ' letters minus one more separator character. For example, "DoubleTake_abc.dmp" (18
            ' chars, found at 1) keeps Mid(1+11) = "abc.dmp". If "DoubleTake" is absent, InStr is
            ' 0 and only the first 10 characters are dropped; a shorter name keeps nothing.
            strTemp = "..." & Mid(strFileNameOnly, InStr(strFileNameOnly, "DoubleTake") + 11)
            strTemp = strTemp & " (" & BytesToX(My.Computer.FileSystem.GetFileInfo(objDmpFile).Length) & ")"
            strTemp = "<li><nobr><a title='Click to open the Double-Take log file at this point in time'" & _
                "href='" & System.Net.WebUtility.HtmlEncode(strFileNameOnly) & "'>" & System.Net.WebUtility.HtmlEncode(strTemp) & "</a></nobr></li>"
            arrDmpFiles.Add(strTemp)
        Next

        'If there are process dumps present then add a link with the sort of process dump
        If arrDmpFiles.Count <> 0 Then
            strDmpFiles = "<li><b><a style='cursor:hand' onclick" & _
                "=""ShowHideObject('dmpfiles')"">Process Dumps</a></b> &nbsp; (clickable)" & _
                "<ul style='margin-left:10mm' id='dmpfiles'>"
            For Each objDmpEntry In arrDmpFiles
                strDmpFiles = strDmpFiles & vbNewLine & objDmpEntry
            Next
            strDmpFiles = strDmpFiles & vbNewLine & "</ul></li><br>"
        End If
    End Sub

    Function BytesToX(ByVal value As String)
        'This procedure converts bytes to MB GB TB etc
        Dim l As Long = CLng(value)

        ' Anything under 10000 stays in bytes, so 9999 shows as "9999 bytes" but 10000 shows as
        ' "9.77 KB". Larger units divide by powers of 1024, e.g. 1572864 gives "1.50 MB".
        ' FormatNumber follows the current culture's separators.
        Select Case l
            Case Is < 10000
                BytesToX = CStr(l) + " bytes"
            Case Is < 1048576
                BytesToX = FormatNumber(l / 1024, 2) + " KB"
            Case Is < 1073741824
                BytesToX = FormatNumber(l / 1048576, 2) + " MB"
            Case Is < 1099511627776
                BytesToX = FormatNumber(l / 1073741824, 2) + " GB"
            Case Else
                BytesToX = FormatNumber(l / 1099511627776, 2) + " TB"
        End Select
    End Function

End Class
