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
            Case LogType.SourceApplication
                frmMain.dgvSourceApp.DataSource = Nothing
                eventsThread = frmMain.bwSourceApp
            Case LogType.SourceSystem
                frmMain.dgvSourceSys.DataSource = Nothing
                eventsThread = frmMain.bwSourceSys
            Case LogType.TargetApplication
                frmMain.dgvTargetApp.DataSource = Nothing
                eventsThread = frmMain.bwTargetApp
            Case LogType.TargetSystem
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
        Dim nbColumns As Integer

        ' The setting plus one is padded to two digits to fit the 'yyyy-MM-dd' pattern. For
        ' example, a setting of 2 gives "03", so the literal becomes '0000-03-01'.
        Dim strMonthsToCollect As String = CDbl(My.Settings.MonthsOfEventsToCollect) + 1
        If Len(strMonthsToCollect) = 1 Then
            strMonthsToCollect = "0" & strMonthsToCollect
        End If

        ' "BW" reads the log backward, so rows arrive newest first.
        inputFormat.direction = "BW"
        Dim sql As String = "SELECT EventType as [Type], TimeGenerated as Time, EventID as [Event ID], SourceName as Source, " & _
            "ComputerName as Computer, Message, Strings " & _
            "FROM '" & strFilename & "' " & _
            "WHERE (Sourcename LIKE 'SydeRel' OR Sourcename LIKE 'dblhook' OR Sourcename LIKE 'repdrv' OR Sourcename LIKE 'repkap' OR " & _
            "Sourcename LIKE 'DTCounters'OR Sourcename LIKE 'nsifiltr' OR Sourcename LIKE 'Storage Mirroring') " & _
            "AND TimeGenerated >= SUB( TO_LOCALTIME(SYSTEM_TIMESTAMP()), " & _
            "TIMESTAMP('0000-" & strMonthsToCollect & "-01', 'yyyy-MM-dd') )"

        Select Case EventLogType
            Case LogType.SourceApplication
                dsEvents.DataSetName = "SourceAppEvents"
            Case LogType.SourceSystem
                dsEvents.DataSetName = "SourceSysEvents"
            Case LogType.TargetApplication
                dsEvents.DataSetName = "TargetAppEvents"
            Case LogType.TargetSystem
                dsEvents.DataSetName = "TargetSysEvents"
        End Select

        logRecordSet = evtLogquery.Execute(sql, inputFormat)
        nbColumns = logRecordSet.getColumnCount()
        Dim dcEventTypeText As DataColumn = dsEvents.Tables(0).Columns.Add("EventTypeText")

        'Setting up the datasets columns
        For i As Integer = 1 To nbColumns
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
