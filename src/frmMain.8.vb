Imports System.Net.Mail
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the target DTInfo
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearTarget()
        wbTargetInfo.Visible = True
        txtTargetPath.Text = "Select target DTInfo folder"
        wbTargetInfo.DocumentText = strIntialBrowserText
        dgvTargetApp.DataSource = Nothing
        dgvTargetSys.DataSource = Nothing
        ' CancelThread blocks until the worker has stopped, so later fields are reset with no load
        ' still running.
        EventLoader.CancelThread(bwTargetApp)
        EventLoader.CancelThread(bwTargetSys)
        lblTargetAppStatus.Text = ""
        lblTargetSysStatus.Text = ""
        btnTargetAppCancel.Enabled = False
        btnTargetSysCancel.Enabled = False
        wbTargetApp.DocumentText = ""
        wbTargetSys.DocumentText = ""
        strTargetPath = ""
        strTargetTimezone = ""
        strTargetName = ""
        strTargetVersion = ""

        ' Target menu items stay disabled until a target is loaded again.
        For Each temp_menu_item As ToolStripMenuItem In cmsTarget.Items
            temp_menu_item.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Switches the source and target systems
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSwithSourceTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwithSourceTarget.Click
        Dim temp As String
        Dim server As ServerInfo
        Dim strPathToUse As String

        ' All four loaders are stopped before anything is exchanged, so no load is in flight while
        ' the grids, paths and browser texts trade places.
        EventLoader.CancelThread(bwSourceApp)
        EventLoader.CancelThread(bwSourceSys)
        EventLoader.CancelThread(bwTargetApp)
        EventLoader.CancelThread(bwTargetSys)


        'stop event thread

        temp = CStr(strSourcePath)
        strSourcePath = strTargetPath
        strTargetPath = temp

        temp = CStr(strSourceName)
        strSourceName = strTargetName
        strTargetName = temp

        temp = CStr(strSourceVersion)
        strSourceVersion = strTargetVersion
        strTargetVersion = temp

        temp = txtSourcePath.Text
        txtSourcePath.Text = txtTargetPath.Text
        txtTargetPath.Text = temp

        temp = CStr(strSourceTimezone)
        strSourceTimezone = strTargetTimezone
        strTargetTimezone = temp

        temp = wbSourceInfo.DocumentText
        wbSourceInfo.DocumentText = wbTargetInfo.DocumentText
        wbTargetInfo.DocumentText = temp

        temp = wbSourceApp.DocumentText
        wbSourceApp.DocumentText = wbTargetApp.DocumentText
        wbTargetApp.DocumentText = temp

        temp = wbSourceSys.DocumentText
        wbSourceSys.DocumentText = wbTargetSys.DocumentText
        wbTargetSys.DocumentText = temp

        Dim dtTemp As DataTable

        dtTemp = dgvSourceApp.DataSource
        dgvSourceApp.DataSource = dgvTargetApp.DataSource
        dgvTargetApp.DataSource = dtTemp

        dtTemp = dgvSourceSys.DataSource
        dgvSourceSys.DataSource = dgvTargetSys.DataSource
        dgvTargetSys.DataSource = dtTemp

        ' One ServerInfo is reused for both sides. Its properties are set again before each
        ' BuildContextMenu call.
        server = New ServerInfo

        strPathToUse = ""

        ' An empty or missing path fails Directory.Exists, so that side gets no rebuilt menu. The
        ' "Application Manager" subfolder is preferred when present.
        If IO.Directory.Exists(strSourcePath) Then
            If (IO.Directory.Exists(strSourcePath & "\Application Manager")) Then
                strPathToUse = strSourcePath & "\Application Manager"
            Else
                strPathToUse = strSourcePath
            End If

            server.DTInfoPath = strSourcePath
            server.DtamPath = strPathToUse
            server.IsSource = True
            server.BuildContextMenu()
        End If

        If IO.Directory.Exists(strTargetPath) Then
            If (IO.Directory.Exists(strTargetPath & "\Application Manager")) Then
                strPathToUse = strTargetPath & "\Application Manager"
            Else
                strPathToUse = strTargetPath
            End If

            server.DTInfoPath = strTargetPath
            server.DtamPath = strPathToUse
            server.IsSource = False
            server.BuildContextMenu()
        End If

    End Sub

    ''' <summary>
    ''' Sends an email to Support
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SendEmail()

        Dim msg As MailMessage
        Dim smtp As SmtpClient
        Dim strBody As String
        Dim strFromEmail As String
        Dim strSubject = ""
        Dim strPath As String
        Dim strCaseNumber As String

        strSubject = ""
        strBody = ""
        strFromEmail = ""
        strCaseNumber = ""

        If (strSourcePath <> "") Then
            strPath = strSourcePath
        Else
            strPath = strTargetPath
        End If

        While True
            Try
                ' The last match wins. For example, "D:\CAS-111111\x\CAS-222222" gives
                ' "CAS-222222". With no match, matches(-1) throws and the case number becomes "".
                ' Only six digits are taken, so "CAS-1234567" yields "CAS-123456".
                Dim matches As MatchCollection = Regex.Matches(strPath, "CAS-\d\d\d\d\d\d", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strCaseNumber = matches(matches.Count - 1).Value
            Catch ex As Exception
                strCaseNumber = ""
            End Try

            If strCaseNumber = "" Then
                ' The entered text goes back through the same pattern. Text without a case number
                ' prompts again, and an empty answer (including Cancel) returns without sending.
                strPath = (InputBox("Enter the case number (e.g., CAS-123456):", "Enter Case Number", "CAS-"))

                If (strPath = "") Then
                    Exit Sub
                End If
            Else
                Exit While
            End If
        End While


        strSubject = strCaseNumber & " / DTInfo Analyst Report"

        ' A side is reported only when its name is set. ClearTarget resets the name to "", which
        ' drops that side from the body.
        If (strSourceName <> "") Then
            strBody = strBody & "<b>SOURCE</b><div style='margin-left: .5in'>" & vbCrLf & Replace(wbSourceInfo.Document.Body.InnerHtml, "(clickable)", "") & "</div><p>&nbsp;<p>&nbsp;"
        End If

        If (strTargetName <> "") Then
            strBody = strBody & "<b>TARGET</b><div style='margin-left: .5in'>" & vbCrLf & Replace(wbTargetInfo.Document.Body.InnerHtml, "(clickable)", "") & "</div>"
        End If

        'build email
        msg = New MailMessage()
        msg.IsBodyHtml = True
        msg.To.Add("support@company.example")
        msg.From = New MailAddress(GetUserAddress())
        msg.Subject = strSubject
        msg.Body = strBody

        smtp = New SmtpClient("mail.corp.example")
        smtp.Send(msg)

    End Sub

    ''' <summary>
    ''' Returns the email address of the current user
    ''' based only on the user name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetUserAddress()
        Dim strUserName As String
        Dim strFullUserName As String
        Dim intPos As Integer
        Dim strDomainName As String

        strFullUserName = My.User.Name

        intPos = strFullUserName.LastIndexOf("\")

        strUserName = strFullUserName.Substring(intPos + 1)
        strDomainName = "(do_not_reply)@company.example"

        Return strUserName & strDomainName
    End Function

    ''' <summary>
    ''' Sends the report email to Support
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        SendEmail()
    End Sub

    ''' <summary>
    ''' Calls the reparse function on the source with the source path,
    ''' overwriting the previously saved AnalystReport.xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceReparse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceReparse.Click
        Reparse(True)
    End Sub

    ''' <summary>
    ''' Calls the reparse function on the target the target path,
    ''' overwriting the previously saved AnalystReport.xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miTargetReparse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetReparse.Click
        Reparse(False)
    End Sub

    ''' <summary>
    ''' This function allows to reparse source or target by just deleting the analyst report
    ''' Very simple function but it avoids redundant code
    ''' </summary>
    ''' <param name="bolIsSource">bolIsSource is a boolean that states if user wants to reparse source or target</param>
    ''' <remarks></remarks>
    Public Sub Reparse(ByVal bolIsSource As Boolean)
        Dim strPathToEvaluate As String

        strPathToEvaluate = IIf(bolIsSource, strSourcePath, strTargetPath)

        ' DeleteFile throws if AnalystReport.xml is absent, and then CollectInfo is not reached.
        My.Computer.FileSystem.DeleteFile(strPathToEvaluate & "\" & "AnalystReport.xml")

        CollectInfo(strPathToEvaluate, bolIsSource)

    End Sub

    ''' <summary>
    ''' Deletes the analyzed DTInfo folder so it can
    ''' be analyzed again.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceDeleteFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDeleteFiles.Click
        Dim dial As Integer
        Dim temp
        dial = MsgBox("This will delete the (extracted) files of this DTInfo.  Are you sure you want to delete them?", MsgBoxStyle.YesNo, "Confirm File Delete")

        If (dial = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' The path is copied before ClearSource runs, and the delete uses the copy.
        temp = strSourcePath

        ClearSource()
        My.Computer.FileSystem.DeleteDirectory(temp, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ''' <summary>
    ''' Deletes the analyzed DTInfo folder so it can
    ''' be analyzed again.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmsTargetDeleteFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDeleteFiles.Click
        Dim dial As Integer
        Dim temp
        dial = MsgBox("This will delete the (extracted) files of this DTInfo.  Are you sure you want to delete them?", MsgBoxStyle.YesNo, "Confirm File Delete")

        If (dial = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' The path is copied first because ClearTarget sets strTargetPath to "". Clearing first
        ' also stops both target loaders before their folder is removed.
        temp = strTargetPath

        ClearTarget()
        My.Computer.FileSystem.DeleteDirectory(temp, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ''' <summary>
    ''' Collects the logfiles for the source system
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceLogsCombined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceLogsCombined.Click
        RunFile("dtlogs-all.dtl", True)
    End Sub

    ''' <summary>
    ''' Collects the logfiles for the target system
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miTargetLogsCombined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetLogsCombined.Click
        RunFile("dtlogs-all.dtl", False)
    End Sub

    ''' <summary>
    ''' Creates a shortcut (.lnk) in the given folder
    ''' </summary>
    ''' <param name="shortcutName"></param>
    ''' <param name="creationDir"></param>
    ''' <param name="targetFullpath"></param>
    ''' <param name="workingDir"></param>
    ''' <remarks></remarks>
    Private Sub CreateShortCut(shortcutName As String, creationDir As String, targetFullpath As String, workingDir As String)
        Dim WshShell As IWshRuntimeLibrary.WshShell
        Dim file As String
        Dim MyShortcut As IWshRuntimeLibrary.IWshShortcut

        WshShell = New IWshRuntimeLibrary.WshShell

        file = creationDir & "\" & shortcutName & ".lnk"

        MyShortcut = DirectCast(WshShell.CreateShortcut(file), IWshRuntimeLibrary.IWshShortcut)
        MyShortcut.TargetPath = targetFullpath
        ' WindowStyle 1 opens the target in a normal, activated window.
        MyShortcut.WindowStyle = 1I
        MyShortcut.Description = shortcutName
        MyShortcut.WorkingDirectory = workingDir
        MyShortcut.Save()

    End Sub

    ''' <summary>
    ''' The field order and types match the Win32 COPYDATASTRUCT used with WM_COPYDATA. Reordering
    ''' them breaks marshalling.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Public Delegate Sub ShowfrmDisplayDelegate(ByVal value As Object)
End Class


''' <summary>
''' Loads one event log into one of the four grids on a BackgroundWorker. Set Filename and
''' EventLogType (1 to 4), then call LoadEvents.
''' </summary>
Class EventLoader

    Dim intEventLogType As Integer
    Dim strFilename As String
    Private WithEvents eventsThread As System.ComponentModel.BackgroundWorker
    Dim ilEvents As ImageList

    ''' <summary>
    ''' Filename
    ''' </summary>
    ''' <value></value>
    ''' <returns>The filename of the event log.</returns>
    ''' <remarks></remarks>
    Public Property Filename()
        Get
            Return strFilename
        End Get
        Set(ByVal Value)
            strFilename = Value
        End Set
    End Property

    ''' <summary>
    ''' EventLogType
    ''' </summary>
    ''' <value></value>
    ''' <returns>The type of event log to pull. Accepts values 1 - 4</returns>
    ''' <remarks>1 = source application events
    ''' 2 = source system events
    ''' 3 = target application events
    ''' 4 = target system events</remarks>
    Public Property EventLogType()
        Get
            Return intEventLogType
        End Get
        Set(ByVal Value)
            intEventLogType = Value
        End Set
    End Property

    Sub New()
        ' Image indexes used in DoWork_Handler refer to this list on the default form instance.
        ilEvents = frmMain.ImageList1
    End Sub

    ''' <summary>
    ''' LoadEvents
    ''' </summary>
    ''' <remarks>Loads the event logs specified by EventLogType into the eventsThread background worker.</remarks>
    Sub LoadEvents()
        Dim strOldFile As String
        Dim strShellCmd As String

        ' Only types 1 to 4 select a worker. Any other value leaves eventsThread Nothing.
        Select Case EventLogType
            Case 1
                frmMain.dgvSourceApp.DataSource = Nothing
                eventsThread = frmMain.bwSourceApp
            Case 2
                frmMain.dgvSourceSys.DataSource = Nothing
                eventsThread = frmMain.bwSourceSys
            Case 3
                frmMain.dgvTargetApp.DataSource = Nothing
                eventsThread = frmMain.bwTargetApp
            Case 4
                frmMain.dgvTargetSys.DataSource = Nothing
                eventsThread = frmMain.bwTargetSys
        End Select

        ' If the current OS is Vista or newer load the .evtx file
        ' Otherwise load the .evt file
        Dim bolIsWindowsVistaOrNewer As Boolean = _
                (Left(My.Computer.Info.OSVersion, 1) = "6")  'vista = 6; XP = 5
        ' On a 6.x OS, an .evt file is converted once to .evtx next to it, for example "App.evt"
        ' becomes "App.evtx". An existing .evtx is reused. Filename is changed before the worker
        ' starts, so the query reads the converted file.
        If bolIsWindowsVistaOrNewer And InStr(LCase(Filename), ".evtx") = 0 Then
            strOldFile = Filename
            Filename = Filename & "x"

            If Not My.Computer.FileSystem.FileExists(Filename) Then
                strShellCmd = "export-log """ & strOldFile & """"
                strShellCmd = strShellCmd & " "
                strShellCmd = strShellCmd & """" & Filename & """"
                ' /lf tells wevtutil that the first argument is a log file path, not a channel
                ' name.
                strShellCmd = strShellCmd & " /lf"

                Try
                    Dim wevtutil As Process = New Process()
                    wevtutil.StartInfo.Arguments = strShellCmd
                    wevtutil.StartInfo.FileName = "C:\Windows\System32\wevtutil.exe"

                    wevtutil.Start()

                    ' Set Timeout
                    wevtutil.WaitForExit(30000) 'set timeout in miliseconds
                    ' After 30 seconds the export is killed. Loading continues either way, so a
                    ' failed or cut-short conversion only shows up in the query result.
                    If Not wevtutil.HasExited = True Then
                        MsgBox("Killing wevtutil.exe...")
                        wevtutil.Kill()
                    End If
                Catch ex As Exception
                    MsgBox("Error returned while attempting to convert .evt file: " & ex.Message)
                End Try
            End If
        End If

        ' RunWorkerAsync throws if this worker is still busy, so CancelThread must run before
        ' LoadEvents.
        eventsThread.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Cancels the given thread. This function is called before LoadEvents is called.
    ''' </summary>
    ''' <param name="thd">The thread to cancel.</param>
    ''' <remarks>We run this so that LoadEvents() is not run more than once at a time for the same BackgroundWorker.</remarks>
    Public Shared Sub CancelThread(ByVal thd As System.ComponentModel.BackgroundWorker)
        ' Only a busy worker is cancelled. The status text is cleared in either case.
        If thd.IsBusy Then
            frmMain.StatusStripLabel.Text = "Killing previous event collection thread..."
            frmMain.Refresh()

            thd.CancelAsync()
            ' IsBusy only turns false after the completion is posted back to this UI thread, so
            ' messages must be pumped here. A plain wait would never end. DoEvents also lets other
            ' UI events run while waiting.
            While thd.IsBusy
                Application.DoEvents()
            End While
        End If
        frmMain.StatusStripLabel.Text = ""
        frmMain.Refresh()
    End Sub

    ''' <summary>
    ''' DoWork_handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>The event handler for BackgroundWorker.DoWork. Puts a set of events into a dataset
    ''' containing only the most interesting event sources and filters out cruft. The events are then 
    ''' put into the proper DataGridView.</remarks>
    Sub DoWork_Handler(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles eventsThread.DoWork
        Dim evtLogquery As MSUtil.LogQueryClass = New MSUtil.LogQueryClass
        Dim inputFormat As MSUtil.COMEventLogInputContextClass = New MSUtil.COMEventLogInputContextClass

        Dim dsEvents As DataSet = New DataSet
        dsEvents.Tables.Add("MyTable")

        ' CancelThread calls CancelAsync on this worker, which throws unless cancellation is
        ' supported.
        eventsThread.WorkerSupportsCancellation = True
        eventsThread.WorkerReportsProgress = True

        Dim logRecord As MSUtil.ILogRecord
        Dim logRecordSet As MSUtil.ILogRecordset
        Dim nbEvents As Integer

        ' The setting plus one is padded to two digits to fit the 'yyyy-MM-dd' pattern. For
        ' example, a setting of 2 gives "03", so the literal becomes '0000-03-01'.
        Dim intMonthsToCollect As String = CDbl(My.Settings.MonthsOfEventsToCollect) + 1
        If Len(intMonthsToCollect) = 1 Then
            intMonthsToCollect = "0" & intMonthsToCollect
        End If

        ' "BW" reads the log backward, so rows arrive newest first.
        inputFormat.direction = "BW"
        Dim sql As String = "SELECT EventType as [Type], TimeGenerated as Time, EventID as [Event ID], SourceName as Source, " & _
            "ComputerName as Computer, Message, Strings " & _
            "FROM '" & strFilename & "' " & _
            "WHERE (Sourcename LIKE 'SydeRel' OR Sourcename LIKE 'dblhook' OR Sourcename LIKE 'repdrv' OR Sourcename LIKE 'repkap' OR " & _
            "Sourcename LIKE 'DTCounters'OR Sourcename LIKE 'nsifiltr' OR Sourcename LIKE 'Storage Mirroring') " & _
            "AND TimeGenerated >= SUB( TO_LOCALTIME(SYSTEM_TIMESTAMP()), " & _
            "TIMESTAMP('0000-" & intMonthsToCollect & "-01', 'yyyy-MM-dd') )"

        Select Case EventLogType
            Case 1
                dsEvents.DataSetName = "SourceAppEvents"
            Case 2
                dsEvents.DataSetName = "SourceSysEvents"
            Case 3
                dsEvents.DataSetName = "TargetAppEvents"
            Case 4
                dsEvents.DataSetName = "TargetSysEvents"
        End Select

        logRecordSet = evtLogquery.Execute(sql, inputFormat)
        nbEvents = logRecordSet.getColumnCount()
        Dim dcEventTypeText As DataColumn = dsEvents.Tables(0).Columns.Add("EventTypeText")

        'Setting up the datasets columns
        For i As Integer = 1 To nbEvents
            dcEventTypeText = dsEvents.Tables(0).Columns.Add()
            dcEventTypeText.ColumnName = logRecordSet.getColumnName(i - 1)
        Next
        ' Column 0 is EventTypeText and the query columns start at index 1. Column 1, the query's
        ' Type, holds the icon instead of the raw type. Its DataType can only be changed while the
        ' table has no rows.
        dsEvents.Tables(0).Columns(1).DataType = GetType(Bitmap)

        Dim drEvents As DataRow
        ' Parses the results
        While logRecordSet.atEnd = False
            drEvents = dsEvents.Tables(0).NewRow()
            dsEvents.Tables(0).Rows.Add(drEvents)

            'Adding the recordset to the dataset
            Try

                logRecord = logRecordSet.getRecord()
                ' Each query value goes one column to the right because of the extra column 0.
                ' Value 0 (the numeric event type) lands in EventTypeText.
                drEvents(0) = logRecord.getValue(0)
                drEvents(2) = logRecord.getValue(1)
                drEvents(3) = logRecord.getValue(2)
                drEvents(4) = logRecord.getValue(3)
                drEvents(5) = logRecord.getValue(4)
                drEvents(6) = logRecord.getValue(5)
                drEvents(7) = logRecord.getValue(6)

                'This section adds the appropriate image to the dataset.
                'The image is an offline computer, a warning triangle, or an error symbol
                'This is tied to ImageList1
                Select Case logRecord.getValue(0)
                    ' Event types 4, 2 and 1 are the standard information, warning and error
                    ' types. They map to ImageList1 indexes 2, 1 and 0. Any other type leaves
                    ' column 1 empty.
                    Case "4"
                        drEvents(1) = ilEvents.Images(2)
                    Case "2"
                        drEvents(1) = ilEvents.Images(1)
                    Case "1"
                        drEvents(1) = ilEvents.Images(0)
                End Select

                logRecordSet.moveNext()
            Catch ex As Exception
                MsgBox("One or more events may be missing!")
                Exit While
            End Try

            ' Cancellation is checked once per record. A cancelled load exits before binding, so
            ' the grid keeps the Nothing DataSource set in LoadEvents.
            If eventsThread.CancellationPending Then
                eventsThread.CancelAsync()
                logRecordSet.close()
                Exit Sub
            End If

        End While

        logRecordSet.close()

        Dim mainForm As frmMain
        mainForm = My.Application.OpenForms.Item("frmMain")

        ' DoWork runs on a worker thread. Binding is marshalled to the form's thread because the
        ' grids may only be touched there.
        mainForm.Invoke(New BindDataGridViewDelegate(AddressOf mainForm.BindDataGridView), dsEvents)

        mainForm = Nothing

    End Sub

    Delegate Sub BindDataGridViewDelegate(ByVal value As System.Object)
    'the form calls this method to set the DataSource
End Class
