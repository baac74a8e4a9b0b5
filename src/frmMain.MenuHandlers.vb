' Builds an HTML summary of event counts and handles the main form's menus, buttons, grids and
' embedded browsers for two folders, a source side and a target side, whose paths are read from
' txtSourcePath and txtTargetPath. Each summary line is a link whose URL has the form filter:ID.
' When one is clicked, the browser's Navigating handler cancels the navigation and passes the URL
' to ApplyDgvFilter, which narrows the matching grid to that Event ID. Most menu items pass a
' file-name fragment and a side flag to RunFile, OpenLatestDTLog or OpenAllDTLogs, which search
' the chosen folder and open matches through the shell. strSourceVersion and strTargetVersion
' decide which rsviewer executable runs.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each helper path is built from the application's own folder, so these executables must sit
    ''' beside the program. The "52" variants are the ones chosen when a version string begins with
    ''' "5.2".
    ''' </summary>
    Public strDtstat As String = My.Application.Info.DirectoryPath & "\dtstat.exe"
    Public strDtstat52 As String = My.Application.Info.DirectoryPath & "\dtstat52.exe"
    Public strRsviewer As String = My.Application.Info.DirectoryPath & "\rsviewer.exe"
    Public strRsviewer52 As String = My.Application.Info.DirectoryPath & "\rsviewer52.exe"
    Public strStsviewer As String = My.Application.Info.DirectoryPath & "\stsviewer.exe"
    Public strStsviewer52 As String = My.Application.Info.DirectoryPath & "\stsviewer52.exe"

    ''' <summary>
    ''' Untyped HTML fragment whose visible text asks the user to drop a folder or a .zip onto the
    ''' form.
    ''' </summary>
    Dim strInitialBrowserText = ("<p>&nbsp;<p>&nbsp;<p style='margin-left: .5in'><font size=2>...or drag folder or .zip containing DTInfo here.</font>")

    ''' <summary>
    ''' Runs a fixed list of Event IDs through GetNumberOfEvents, in the order written, and appends
    ''' one HTML link per ID that has at least one row. Each link's href is filter:ID, which the
    ''' Navigating handlers below turn into a grid filter, and its title attribute carries a hover
    ''' description.
    ''' </summary>
    Function GetAppEventSummary(ByVal eventtable As System.Data.DataTable)

        'Read output to string variable.
        Dim strOutput As String = ""

        '-------------------------
        'Dataprotection Manager
        '-------------------------

        'Check for and write 4006 messages
        GetNumberOfEvents(eventTable, "4006", strOutput, "<a href='filter:4006' title='4006: Service has aborted due to an unrecoverable error.'>4006 Events: ")
        'Check for and write 4007 messages
        GetNumberOfEvents(eventTable, "4007", strOutput, "<a href='filter:4007' title='4007: Auto-disconnect occurred.'>4007 Events: ")
        'Check for and write 4044 messages
        GetNumberOfEvents(eventTable, "4044", strOutput, "<a href='filter:4044' title='4044: An error was encountered and replication has been stopped.  It is necessary to stop and restart the service to correct this error.'>4044 Events: ")
        'Check for and write 4046 messages
        GetNumberOfEvents(eventTable, "4046", strOutput, "<a href='filter:4046' title='4046: This service failed to start because of a possible port conflict.'>4046 Events: ")
        'Check for and write 4067 messages
        GetNumberOfEvents(eventTable, "4067", strOutput, "<a href='filter:4067' title='4067: No replication ops have been received from the driver for an extended period of time.'>4067 Events: ")
        'Check for and write 4068 messages
        GetNumberOfEvents(eventTable, "4068", strOutput, "<a href='filter:4068' title='4068: Failed to write to a replicating volume..'>4068 Events: ")

        '---------------------------------------
        'System Recovery PRB (dtstat.exe, part 1)
        '---------------------------------------

        'Check for and write 4110 messages
        GetNumberOfEvents(eventTable, "4110", strOutput, "<a href='filter:4110' title='4110: Target cannot write file due to target disk being full.'>4110 Events: ")
        'Check for and write 4111 messages
        GetNumberOfEvents(eventTable, "4111", strOutput, "<a href='filter:4111' title='4111: Target cannot write file due to a sharing violation.'>4111 Events: ")
        'Check for and write 4112 messages
        GetNumberOfEvents(eventTable, "4112", strOutput, "<a href='filter:4112' title='4112: Target cannot write file due to access denied.'>4112 Events: ")
        'Check for and write 4113 messages
        GetNumberOfEvents(eventTable, "4113", strOutput, "<a href='filter:4113' title='4113: Target cannot write file due to unknown reason.'>4113 Events: ")

        '----------------------
        'Exchange Failover PRB
        '----------------------

        'Check for and write 4204 messages
        GetNumberOfEvents(eventTable, "4204", strOutput, "<a href='filter:4204' title='4204: Error running in band script.'>4204 Events: ")

        '----------------------
        'System Recovery PRB (dtstat.exe, part 2)
        '----------------------

        'Check for and write 4408 messages (part of the 3 new messages associated with PRB QP4K7089ZRP)
        GetNumberOfEvents(eventTable, "4408", strOutput, "<a href='filter:4408' title='4408: Unable to move some orphans.'>4408 Events: ")
        'Check for and write 4409 messages (part of the 3 new messages associated with PRB QP4K7089ZRP)
        GetNumberOfEvents(eventTable, "4409", strOutput, "<a href='filter:4409' title='4409: Unable to delete some orphans.'>4409 Events: ")
        'Check for and write 4410 messages (part of the 3 new messages associated with PRB QP4K7089ZRP)
        GetNumberOfEvents(eventTable, "4410", strOutput, "<a href='filter:4410' title='4410: Registry hive dump failed.'>4410 Events: ")

        '-----------------------
        ' Cluster PRB
        '-----------------------

        'Check for and write 10002 messages
        GetNumberOfEvents(eventTable, "10002", strOutput, "<a href='filter:10002' title='10002: Disk check failed.'>10002 Events: ")
        'Check for and write 10003 messages
        GetNumberOfEvents(eventTable, "10003", strOutput, "<a href='filter:10003' title='10003: Quorum owner could not access arbitration path.'>10003 Events: ")

        ' The result is an empty string when none of the listed IDs occur in the table.
        Return strOutput

    End Function

    ''' <summary>
    ''' strOutput is ByRef, so each call appends to the caller's running HTML. The Select expression
    ''' compares [Event ID] as a quoted string, so eventid must match the stored text exactly.
    ''' </summary>
    Sub GetNumberOfEvents(ByVal eventtable As Data.DataTable, ByVal eventid As String, ByRef strOutput As String, ByVal strDescription As String)

        'Get number of events of given type found and append to strOutput.
        Dim rowNumOfEvents() As Data.DataRow = eventTable.Select("[Event ID] = '" & eventid & "'")
        ' Example: if three rows have Event ID "4006", the count is 3 and the text "...>4006
        ' Events: 3</a><br>" is appended.
        Dim intNumOfEvents As Integer = rowNumOfEvents.Count

        ' A zero count appends nothing, so IDs that never occurred leave no line in the summary.
        If intNumOfEvents <> 0 Then
            strOutput = strOutput & strDescription & CStr(intNumOfEvents) & "</a><br>"
        End If

    End Sub

    ''' <summary>
    ''' Expects a grid bound to a table with the columns EventTypeText, Type, Time, Event ID,
    ''' Source, Computer and Message. EventTypeText is only hidden, not removed, because
    ''' DisplayEvents still reads its value.
    ''' </summary>
    Sub FormatDataGrid(ByVal dgv As DataGridView)

        'Hide unnecessary columxns
        dgv.Columns("EventTypeText").Visible = False

        'Set reasonable column widths
        dgv.Columns("Type").Width = 35
        ' Type is fixed at 35 pixels and cannot be resized by the user.
        dgv.Columns("Type").Resizable = DataGridViewTriState.False

        ColumnCenterAll(dgv.Columns("Time"))
        ColumnCenterAll(dgv.Columns("Event ID"))
        ColumnCenterAll(dgv.Columns("Source"))

        ' ColumnCenterAll has just centered Source. This line moves its cells back to the left,
        ' while its header stays centered.
        dgv.Columns("Source").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ColumnCenterAll(dgv.Columns("Computer"))
        ' Setting Fill makes Message take the remaining width. Switching to None right after keeps
        ' that width but stops the grid from recomputing it, so the column can then be resized
        ' like the others.
        dgv.Columns("Message").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgv.Columns("Message").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

    End Sub

    ''' <summary>
    ''' The parameter is typed as a text-box column, so each column passed in must be one. AllCells
    ''' makes the column fit its contents, and Refresh forces that layout before Width is read. The
    ''' padding is then added, for example 60 becomes 70. Setting None last keeps the padded width
    ''' instead of letting AllCells size it again.
    ''' </summary>
    Sub ColumnCenterAll(ByVal col As DataGridViewTextBoxColumn)
        '"autosizes" the column, centers the column header, all cells, then resets the AutoSizeMode.

        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DataGridView.Refresh()
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.Width = col.Width + 10  'Add a smidgeon of column padding
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None

    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' All four event grids route a content double-click through DisplayEvents with the grid that
    ''' raised it.
    ''' </summary>
    Private Sub dgvSourceApp_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSourceApp.CellContentDoubleClick

        Dim dgv As DataGridView = sender

        DisplayEvents(dgv)

    End Sub

    ''' <summary>
    ''' Opens a separate, non-modal DisplayEvent window for the grid's first selected row, so
    ''' several can be open at once.
    ''' </summary>
    Sub DisplayEvents(ByVal dgv As DataGridView)
        Dim frmEventsDialog As New DisplayEvent
        ' Expects at least one selected row. With none, SelectedRows(0) throws.
        Dim row As DataGridViewRow = dgv.SelectedRows(0)
        ' EventTypeText is read here even though FormatDataGrid hides that column.
        frmEventsDialog.EventType = row.Cells("EventTypeText").Value
        frmEventsDialog.RowIndex = row.Index
        frmEventsDialog.EventData = row
        frmEventsDialog.Show()
    End Sub

    ''' <summary>
    ''' The Source and Target menu items differ only in the side flag they pass. The file fragments
    ''' are matched anywhere in a file name, so "~ClusterReport.txt" and "clusrpt.txt" select
    ''' different files.
    ''' </summary>
    Private Sub miTargetClusRptReformatted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetClusRptReformatted.Click
        RunFile("~ClusterReport.txt", False)
    End Sub

    Private Sub miTargetClusRptOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetClusRptOriginal.Click
        RunFile("clusrpt.txt", False)
    End Sub


    ''' <summary>
    ''' Searches the chosen folder and all its subfolders for any file whose name contains
    ''' strFilename, and opens the first match with its associated program. When nothing matches,
    ''' or the folder doesn't exist, the Catch turns that into the "Couldn't find" message.
    ''' </summary>
    Private Sub RunFile(ByVal strFilename As String, ByVal bolIsSource As Boolean)

        Dim colFoundFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim strLocation As String = ""

        ' Exactly one of these two lines applies, so strLocation ends up holding the chosen side's
        ' path box text.
        If bolIsSource = False Then strLocation = txtTargetPath.Text
        If bolIsSource = True Then strLocation = txtSourcePath.Text

        Try
            ' The pattern wraps the fragment in wildcards and searches every subfolder. For
            ' example, "dtcheck" matches any file whose name contains dtcheck at any depth.
            colFoundFiles = My.Computer.FileSystem.GetFiles(strLocation, _
                FileIO.SearchOption.SearchAllSubDirectories, "*" & strFilename & "*")

            ' Only the first match is opened, through its file association. An empty collection
            ' makes this index throw, which the Catch reports.
            System.Diagnostics.Process.Start(colFoundFiles(0))
        Catch ex As Exception
            MsgBox("Couldn't find file """ & strFilename & """")
        End Try
    End Sub

    Private Sub miSourceClusRptReformatted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceClusRptReformatted.Click
        RunFile("~ClusterReport.txt", True)
    End Sub

    Private Sub miSourceClusRptOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceClusRptOriginal.Click
        RunFile("clusrpt.txt", True)
    End Sub

    Private Sub dgvSourceSys_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSourceSys.CellContentDoubleClick
        Dim dgv As DataGridView = sender

        DisplayEvents(dgv)
    End Sub

    Private Sub dgvTargetApp_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTargetApp.CellContentDoubleClick
        Dim dgv As DataGridView = sender

        DisplayEvents(dgv)
    End Sub

    Private Sub dgvTargetSys_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTargetSys.CellContentDoubleClick
        Dim dgv As DataGridView = sender

        DisplayEvents(dgv)
    End Sub

    Private Sub miSourceOpenSysInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceOpenSysInfo.Click
        RunFile("msdreport.nfo", True)
    End Sub

    Private Sub miTargetOpenSysInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetOpenSysInfo.Click
        RunFile("msdreport.nfo", False)
    End Sub

    ''' <summary>
    ''' Opens frmOptions without blocking the main form.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click

        frmOptions.Show()

    End Sub

    ''' <summary>
    ''' Each cancel button passes its own BackgroundWorker to EventLoader.CancelThread, then clears
    ''' its status label and disables itself until it is enabled again elsewhere.
    ''' </summary>
    Private Sub btnSourceAppCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceAppCancel.Click
        EventLoader.CancelThread(bwSourceApp)
        lblSourceAppStatus.Text = ""
        btnSourceAppCancel.Enabled = False
    End Sub

    Private Sub btnSourceSysCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceSysCancel.Click
        EventLoader.CancelThread(bwSourceSys)
        lblSourceSysStatus.Text = ""
        btnSourceSysCancel.Enabled = False
    End Sub

    Private Sub btnTargetAppCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetAppCancel.Click
        EventLoader.CancelThread(bwTargetApp)
        lblTargetAppStatus.Text = ""
        btnTargetAppCancel.Enabled = False
    End Sub

    Private Sub btnTargetSysCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetSysCancel.Click
        EventLoader.CancelThread(bwTargetSys)
        lblTargetSysStatus.Text = ""
        btnTargetSysCancel.Enabled = False
    End Sub

    Private Sub miTargetLatestLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetLatestLog.Click
        OpenLatestDTLog(False)
    End Sub

    ''' <summary>
    ''' Picks the most recently written *dtlog* file in the top level of the chosen folder and opens
    ''' it. Unlike RunFile, there is no Catch here, so a missing folder makes GetFiles throw out of
    ''' this method.
    ''' </summary>
    Private Sub OpenLatestDTLog(ByVal bolIsSource As Boolean)

        Dim colFoundFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim fiFileToCheck As FileInfo
        Dim strLocationToCheck As String = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)
        ' Starting from DateTime.MinValue lets the first real file always become the initial
        ' candidate.
        Dim DateOfNewestFile = DateTime.MinValue
        Dim strOutput As String = ""

        colFoundFiles = My.Computer.FileSystem.GetFiles(strLocationToCheck, _
            FileIO.SearchOption.SearchTopLevelOnly, "*dtlog*")

        For Each foundFile As String In colFoundFiles
            'Now we'll check to make sure we haven't grabbed a dtlog-all.dtl file -- ever shown it to open this.
            If InStr(foundFile, "dtlogs-all.dtl") = 0 Then

                fiFileToCheck = My.Computer.FileSystem.GetFileInfo(foundFile)
                Dim dateLastModified As DateTime
                dateLastModified = fiFileToCheck.LastWriteTime

                ' The comparison is strict, so when two files share the newest write time, the one
                ' listed first wins. Example: times 10:00, 12:00 and 11:00 leave the 12:00 file in
                ' strOutput.
                If dateLastModified > DateOfNewestFile Then
                    strOutput = foundFile
                    DateOfNewestFile = dateLastModified
                End If
            End If
        Next
        fiFileToCheck = Nothing

        ' strOutput stays empty only when no eligible file was found, and that case shows the
        ' message instead.
        If strOutput <> "" Then
            System.Diagnostics.Process.Start(strOutput)
        Else : MsgBox("Couldn't find any dtlog files at " & strLocationToCheck)
        End If

    End Sub

    Private Sub miSourceLatestLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceLatestLog.Click
        OpenLatestDTLog(True)
    End Sub

    Private Sub miTargetAllLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetAllLogs.Click
        OpenAllDTLogs(False)
    End Sub

    ''' <summary>
    ''' Opens every top-level *dtlog* file, each in its own process through its file association.
    ''' Unlike OpenLatestDTLog, this does not skip the dtlogs-all.dtl file. A folder with no matches
    ''' opens nothing and shows no message.
    ''' </summary>
    Private Sub OpenAllDTLogs(ByVal bolIsSource As Boolean)

        Dim colFoundFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim strLocationToCheck As String = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)

        colFoundFiles = My.Computer.FileSystem.GetFiles(strLocationToCheck, _
        FileIO.SearchOption.SearchTopLevelOnly, "*dtlog*")

        For Each foundFile As String In colFoundFiles

            System.Diagnostics.Process.Start(foundFile)

        Next

    End Sub

    Private Sub miSourceAllLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceAllLogs.Click
        OpenAllDTLogs(True)
    End Sub

    Private Sub miSourceOpenDTCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSourceOpenDTCheck.Click
        RunFile("dtcheck", True)
    End Sub
    Private Sub miTargetOpenDTCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miTargetOpenDTCheck.Click
        RunFile("dtcheck", False)
    End Sub
    ''' <summary>
    ''' Passing a folder path to Process.Start opens that folder in the shell.
    ''' </summary>
    Private Sub miSourceOpenDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceOpenDirectory.Click
        System.Diagnostics.Process.Start(txtSourcePath.Text)
    End Sub

    ''' <summary>
    ''' Opens the target folder in the shell; the bare path stays one argument even with spaces.
    ''' </summary>
    Private Sub miTargetOpenDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetOpenDirectory.Click
        System.Diagnostics.Process.Start(txtTargetPath.Text)
    End Sub

    Private Sub miSourceClusterLogOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceClusterLogOriginal.Click
        RunFile("_cluster.log", True)
    End Sub

    Private Sub miSourceGUIDsReplaced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceGUIDsReplaced.Click
        RunFile("~Cluster.log", True)
    End Sub

    Private Sub miTargetGUIDsReplaced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetGUIDsReplaced.Click
        RunFile("~Cluster.log", False)
    End Sub

    Private Sub miTargetOriginalClusterLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetOriginalClusterLog.Click
        RunFile("_cluster.log", False)
    End Sub

    Private Sub miSourceDtamLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDtamLog.Click
        RunFile("dtam.log", True)
    End Sub

    Private Sub miSourceDtamVerboseLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDtamVerboseLog.Click
        RunFile("dtam.verbose.log", True)
    End Sub

    Private Sub miSourceDtamVerbosePrevLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDtamVerbosePrevLog.Click
        RunFile("dtam.verbose.prev.log", True)
    End Sub

    Private Sub miSourceDfoLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDfoLog.Click
        RunFile("dfolog.log", True)
    End Sub

    Private Sub miSourceExchfailoverLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceExchfailoverLog.Click
        RunFile("exchfailover.log", True)
    End Sub

    Private Sub miTargetDtamLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDtamLog.Click
        RunFile("dtam.log", False)
    End Sub

    Private Sub miTargetDtamVerboseLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDtamVerboseLog.Click
        RunFile("dtam.verbose.log", False)
    End Sub

    Private Sub miTargetDtamVerbosePrevLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDtamVerbosePrevLog.Click
        RunFile("dtam.verbose.prev.log", False)
    End Sub


    Private Sub miTargetDfoLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDfoLog.Click
        RunFile("dfolog.log", False)
    End Sub

    Private Sub miTargetExchfailoverLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetExchfailoverLog.Click
        RunFile("exchfailover.log", False)
    End Sub


    ''' <summary>
    ''' Closes the main form.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub

    Private Sub miOpenAllInEventLogExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOpenAllInEventLogExplorer.Click

        OpenAllLogsInEventExplorer()

    End Sub

    ''' <summary>
    ''' Gathers *.evt* files from the top level of both folders, source first, skipping a folder that
    ''' does not exist. All of them go into one command line. Example: two files give /openfile
    ''' "C:\s\App.evt" "C:\t\Sys.evt". With none, the viewer starts with "/openfile" alone.
    ''' </summary>
    Sub OpenAllLogsInEventExplorer()


        ' ArrayList keeps the files in the order they are added: all source files first, then all
        ' target files.
        Dim arraystrEventLogs As New ArrayList
        Dim strSourceLocation As String = txtSourcePath.Text
        Dim strTargetLocation As String = txtTargetPath.Text
        Dim strOutput As String = ""

        If My.Computer.FileSystem.DirectoryExists(strSourceLocation) Then
            For Each filename In My.Computer.FileSystem.GetFiles(strSourceLocation, _
          FileIO.SearchOption.SearchTopLevelOnly, "*.evt*")
                arraystrEventLogs.Add(filename)
            Next
        End If

        If My.Computer.FileSystem.DirectoryExists(strTargetLocation) Then
            For Each filename In My.Computer.FileSystem.GetFiles(strTargetLocation, _
          FileIO.SearchOption.SearchTopLevelOnly, "*.evt*")
                arraystrEventLogs.Add(filename)
            Next
        End If

        ' Each path is wrapped in double quotes and preceded by a space, so the argument string
        ' begins with a space after "/openfile".
        For Each item In arraystrEventLogs
            strOutput = strOutput & " " & """" & item & """"
        Next

        ' The viewer path comes from the user setting EventLogExplorerPath.
        System.Diagnostics.Process.Start(My.Settings.EventLogExplorerPath, "/openfile" & strOutput)

    End Sub

    ''' <summary>
    ''' Both the Source and the Target menu items load the logs from both folders, not just their
    ''' own side.
    ''' </summary>
    Private Sub miSourceOpenEventLogsInELE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceOpenEventLogsInELE.Click
        OpenAllLogsInEventExplorer()
    End Sub

    Private Sub miTargetOpenEventLogsInELE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetOpenEventLogsInELE.Click
        OpenAllLogsInEventExplorer()
    End Sub

    Private Sub OpenSourceContextMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSourceContextMenuToolStripMenuItem.Click

        ShowContextMenu(cmsSource)

    End Sub

    ''' <summary>
    ''' The menu is shown first and then moved to a position computed from the form and
    ''' SplitContainer2. Example: with Left 100, SplitterDistance 400 and Panel1.Width 400,
    ''' cmsSource goes to X 150, and cmsTarget goes to X 550. A menu with any other name keeps X at
    ''' 0.
    ''' </summary>
    Private Sub ShowContextMenu(ByVal cms As ContextMenuStrip)

        Dim pointToShow As Point
        pointToShow = New Point()

        cms.Show()

        ' Any error while computing or applying the position is swallowed, so the menu stays
        ' wherever Show placed it.
        Try
            If cms.Name = "cmsSource" Then pointToShow.X = Me.Left + (Me.SplitContainer2.SplitterDistance - Me.SplitContainer2.Panel1.Width + 50)
            If cms.Name = "cmsTarget" Then pointToShow.X = Me.Left + Me.SplitContainer2.SplitterDistance + 50
            pointToShow.Y = Me.Top + Me.SplitContainer2.Top + 100

            cms.Location = pointToShow
        Catch ex As Exception

        End Try
        cms.Focus()

    End Sub

    Private Sub OpenTargetContextMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTargetContextMenuToolStripMenuItem.Click
        ShowContextMenu(cmsTarget)
    End Sub

    ''' <summary>
    ''' Closes cmsMain each time it paints, so it is closed again as soon as it is drawn.
    ''' </summary>
    Private Sub cmsMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cmsMain.Paint
        cmsMain.Close()
    End Sub

    ''' <summary>
    ''' Copies the visible text of the side's info browser, with every "(clickable)" marker removed.
    ''' Passing True to SetDataObject keeps the data on the clipboard after the program exits.
    ''' </summary>
    Private Sub CopyReport2Clipboard(ByVal bolIsSource As Boolean)
        Dim wb As WebBrowser = IIf(bolIsSource, wbSourceInfo, wbTargetInfo)
        Clipboard.SetDataObject(Replace(wb.Document.Body.InnerText, "(clickable)", ""), True)

    End Sub

    Private Sub miSourceCopyReportToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceCopyReportToClipboard.Click
        CopyReport2Clipboard(True)
    End Sub

    Private Sub miTargetCopyReportToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetCopyReportToClipboard.Click
        CopyReport2Clipboard(False)
    End Sub

    ''' <summary>
    ''' The same pattern is used by all four browser handlers. Loading a document as text navigates
    ''' to about:blank, which contains "blank" and so is allowed through. Every other navigation is
    ''' cancelled so the summary page stays in place. Only filter: URLs do anything further, by
    ''' filtering this browser's paired grid.
    ''' </summary>
    Private Sub wbSourceApp_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbSourceApp.Navigating
        'Below - This code completely replaces the browser's navigation override.


        'Disable navigation override if webpage is ::blank
        wbSourceApp.AllowNavigation = False

        ' Or evaluates both sides. Any URL containing "blank" anywhere, in any letter case, is
        ' treated as a blank page.
        If InStr(LCase(e.Url.ToString), "blank") Or _
            e.Url.ToString = "" Then
            wbSourceApp.AllowNavigation = True
            Exit Sub
        End If


        ' Cancelling here keeps the current summary displayed even for links that are not filter:
        ' URLs, which are simply ignored.
        e.Cancel = True

        If InStr(LCase(e.Url.ToString), "filter:") Then
            ApplyDgvFilter(dgvSourceApp, e.Url.ToString)
        End If

        wbSourceApp.AllowNavigation = True

    End Sub

    Private Sub wbTargetApp_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbTargetApp.Navigating
        'Below - This code completely replaces the browser's navigation override.


        'Disable navigation override if webpage is ::blank
        wbTargetApp.AllowNavigation = False

        If InStr(LCase(e.Url.ToString), "blank") Or _
            e.Url.ToString = "" Then
            wbTargetApp.AllowNavigation = True
            Exit Sub
        End If


        e.Cancel = True

        If InStr(LCase(e.Url.ToString), "filter:") Then
            ApplyDgvFilter(dgvTargetApp, e.Url.ToString)
        End If

        wbTargetApp.AllowNavigation = True

    End Sub

    ''' <summary>
    ''' Wraps whatever the grid is currently bound to, including a BindingSource from an earlier
    ''' call, in a new BindingSource and rebinds the grid to it. The filter is then applied on that
    ''' new layer.
    ''' </summary>
    Private Sub ApplyDgvFilter(ByVal dgv As DataGridView, ByVal url As String)

        Dim bs As New BindingSource

        bs.DataSource = dgv.DataSource
        dgv.DataSource = bs

        ' Example: "filter:4006" is lowercased, loses "filter:", and is trimmed to "4006". A bare
        ' "filter:" leaves an empty string, which removes the filter instead.
        Dim filter As String = Trim(Replace(LCase(url), "filter:", ""))

        If Trim(filter) = "" Then
            bs.RemoveFilter()
        Else
            Try
                ' Single quotes are doubled so the value cannot end the quoted literal early.
                ' Example: "4006" gives the filter [Event ID] = '4006', the same comparison
                ' GetNumberOfEvents uses.
                bs.Filter = "[Event ID] = '" & Replace(filter, "'", "''") & "'"
            Catch ex As Exception
                MsgBox("Error filtering events: " & ex.Message)
            End Try
        End If

    End Sub

    Private Sub wbSourceSys_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbSourceSys.Navigating
        'Below - This code completely replaces the browser's navigation override.


        'Disable navigation override if webpage is ::blank
        wbSourceSys.AllowNavigation = False

        If InStr(LCase(e.Url.ToString), "blank") Or _
            e.Url.ToString = "" Then
            wbSourceSys.AllowNavigation = True
            Exit Sub
        End If


        e.Cancel = True

        If InStr(LCase(e.Url.ToString), "filter:") Then
            ApplyDgvFilter(dgvSourceSys, e.Url.ToString)
        End If

        wbSourceSys.AllowNavigation = True
    End Sub

    Private Sub wbTargetSys_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbTargetSys.Navigating
        'Below - This code completely replaces the browser's navigation override.


        'Disable navigation override if webpage is ::blank
        wbTargetSys.AllowNavigation = False

        If InStr(LCase(e.Url.ToString), "blank") Or _
            e.Url.ToString = "" Then
            wbTargetSys.AllowNavigation = True
            Exit Sub
        End If


        e.Cancel = True

        If InStr(LCase(e.Url.ToString), "filter:") Then
            ApplyDgvFilter(dgvTargetSys, e.Url.ToString)
        End If

        wbTargetSys.AllowNavigation = True
    End Sub

    Private Sub miSourceOpenDbltakedb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceOpenDbltakedb.Click
        OpenDblTakeDb(True)
    End Sub

    ''' <summary>
    ''' Exports the first *_dbltake.db found to a .csv beside it, then opens the .csv in Excel.
    ''' rsviewer52.exe is used when that side's version begins with "5.2". At least one .db must be
    ''' present, as colFoundFiles(0) is read.
    ''' </summary>
    Private Sub OpenDblTakeDb(ByVal bolIsSource)
        'In order to open the .db file, 
        '1) Use \DTInfo\rsviewer(52).exe to open it to a temp .csv file.
        '2) Open that .csv file in excel

        Dim colFoundFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        ' IIf chooses the source or target path box based on the Boolean passed in.
        Dim strLocationToCheck As String = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)
        Dim strCSVFilePath, strArguments As String
        Dim strRSVIEWERExePath As String = ""

        ' Only the first three characters of the side's version are compared. "5.21" would also
        ' select rsviewer52, and an empty version selects rsviewer.
        If bolIsSource = True Then
            If Strings.Left(strSourceVersion, 3) = "5.2" Then
                strRSVIEWERExePath = strRsviewer52
            Else
                strRSVIEWERExePath = strRsviewer
            End If
        Else
            If Strings.Left(strTargetVersion, 3) = "5.2" Then
                strRSVIEWERExePath = strRsviewer52
            Else
                strRSVIEWERExePath = strRsviewer
            End If
        End If

        colFoundFiles = My.Computer.FileSystem.GetFiles(strLocationToCheck, _
              FileIO.SearchOption.SearchTopLevelOnly, "*_dbltake.db")

        ' strCSVFilePath already includes its surrounding quotes, so it can be placed directly
        ' into both command lines. It names the .db path with ".csv" appended.
        strCSVFilePath = """" & colFoundFiles(0) & ".csv"""
        strArguments = "/e " & """" & colFoundFiles(0) & """" & " " & strCSVFilePath

        ' The export is skipped when that .csv already exists, so an earlier export is reused
        ' rather than regenerated.
        If My.Computer.FileSystem.FileExists(colFoundFiles(0) & ".csv") = False Then
            System.Diagnostics.Process.Start(strRSVIEWERExePath, strArguments)
        End If
        ' Excel is launched straight after the export process is started, without waiting for that
        ' process to finish.
        System.Diagnostics.Process.Start("excel.exe", strCSVFilePath)

    End Sub

    Private Sub miTargetOpenDblTakedb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetOpenDblTakedb.Click
        OpenDblTakeDb(False)
    End Sub

    ''' <summary>
    ''' Starts rsviewer with no arguments. The source version decides the executable unless it is
    ''' empty, in which case the target version decides. When both are empty, rsviewer52 is used.
    ''' Example: source "" and target "5.1" select strRsviewer.
    ''' </summary>
    Private Sub btnRSViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRSViewer.Click
        Dim strRunThis As String = ""
        If Strings.Left(strSourceVersion, 3) = "5.2" Then
            strRunThis = strRsviewer52
        Else
            strRunThis = strRsviewer
        End If

        If strSourceVersion = "" Then
            If Strings.Left(strTargetVersion, 3) = "5.2" Then
                strRunThis = strRsviewer52
            Else
                strRunThis = strRsviewer
            End If
            If strTargetVersion = "" Then
                strRunThis = strRsviewer52
            End If
        End If

        System.Diagnostics.Process.Start(strRunThis)

    End Sub


End Class
