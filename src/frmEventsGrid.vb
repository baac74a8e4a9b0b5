' Loads event log records from a file into a grid, covering a window of days around a chosen
' moment. Timestamp and Filename must be set before the form loads. If the grid is empty on load,
' one background worker runs a Log Parser query over the file and fills tbl, while the load
' handler waits and then binds tbl to the grid. From the context menu, a second worker reads the
' selected row's time and passes it to the main form's search. Formatting, row selection and event
' display are handled by frmMain.
Imports MSUtil

Public Class frmEventsGrid
    Private tsTime As Date
    Private strFile As String
    ''' <summary>
    ''' Icons are taken from the main form's image list when this form is created. Images 0 to 2 are
    ''' used as event-type icons.
    ''' </summary>
    Private ilEvents As ImageList = frmMain.ImageList1
    Public tbl As DataTable

    Public Property Timestamp()
        Get
            Return tsTime
        End Get
        Set(ByVal value)
            tsTime = value
        End Set
    End Property
    Public Property Filename()
        Get
            Return strFile
        End Get
        Set(ByVal value)
            strFile = value
        End Set
    End Property

    Private Sub bgwFindEventInDtLog_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwFindEventInDtLog.DoWork
        Dim evtTime As Date = Nothing
        Dim gridView = Me.dgvEvents

        Try
            ' The grid is read on the thread that owns it, not on this worker's.
            evtTime = Me.Invoke(New Func(Of Object)(Function() gridView.SelectedRows(0).Cells("Time").Value))
        Catch ex As Exception
            ' This path also runs when no row is selected, because SelectedRows(0) then throws. No
            ' search is started.
            MsgBox("Error getting time from the event.  This is NOT your lucky day!")
            Exit Sub
        End Try

        ' The main form is found by name, and the search is marshalled onto that form's own
        ' thread.
        Dim frm As frmMain = My.Application.OpenForms.Item("frmMain")

        frm.Invoke(New FindTimestampInDtLogDelegate(AddressOf frm.FindTimestampInDtLog), evtTime)
    End Sub

    Private Sub FindInDtlogsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindInDtlogsToolStripMenuItem.Click
        cms.Hide()
        ' While an earlier search still runs, the click is ignored.
        If Not bgwFindEventInDtLog.IsBusy Then bgwFindEventInDtLog.RunWorkerAsync()
    End Sub
    Private Sub dgvEvents_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvEvents.CellContentDoubleClick
        frmMain.DisplayEvents(Me.dgvEvents)
    End Sub
    Private Sub dgvEvents_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvEvents.MouseDown
        frmMain.SelectRowOnRightClick(Me.dgvEvents, e)
    End Sub
    Private Sub frmEventsGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid stays hidden until data is bound and formatted, so a half-built grid is never
        ' drawn.
        dgvEvents.Visible = False

        If dgvEvents.RowCount = 0 Then
            bgwLoad3DaysEvents.RunWorkerAsync()
            ' Messages are pumped so the UI stays responsive. Load still does not go on until the
            ' worker has assigned tbl.
            Do While bgwLoad3DaysEvents.IsBusy
                Application.DoEvents()
            Loop
            dgvEvents.DataSource = tbl
        End If

        frmMain.FormatDataGrid(Me.dgvEvents)

        dgvEvents.Visible = True
    End Sub
    Private Sub dgvEvents_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvEvents.Resize
        frmMain.MessageColumnFill(Me.dgvEvents)
    End Sub
    Private Sub CopyToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToClipboardToolStripMenuItem.Click
        Try
            ' Copies the selected cells. Any clipboard failure is ignored silently.
            Clipboard.SetDataObject(dgvEvents.GetClipboardContent)
        Catch
        End Try
    End Sub

    Private Sub bgwLoad3DaysEvents_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoad3DaysEvents.DoWork
        Dim myQry As New MSUtil.LogQuery
        Dim COMinfo As New MSUtil.COMEventLogInputContext
        Dim recSet As MSUtil.ILogRecordset
        Dim ds As New DataSet
        Dim rec As MSUtil.ILogRecord
        Dim i As Integer
        Dim col As DataColumn

        Dim d As String = DatePart(DateInterval.Day, tsTime)
        Dim m As String = DatePart(DateInterval.Month, tsTime)

        ' Zero-padding gives the yyyy-MM-dd form the query parses. For example, day 5 becomes
        ' "05".
        If Len(d) = 1 Then d = "0" & d
        If Len(m) = 1 Then m = "0" & m

        Dim LogDate As String = DatePart(DateInterval.Year, tsTime) & "-" & m & "-" & d
        Dim strQry As String

        tbl = ds.Tables.Add("MyTable")

        COMinfo.direction = "BW"

        ' Both bounds are exclusive and measured from midnight of the date. With day 10, records
        ' after day 8 00:00 and before day 13 00:00 are kept. Filename is inserted into the query
        ' unchanged, inside quotes.
        strQry = "SELECT EventType as [Type], TimeGenerated as Time, EventID as [Event ID], SourceName as Source, ComputerName as Computer, Message, Strings FROM '" & _
        strFile & "' WHERE TimeGenerated > SUB( TIMESTAMP( '" & LogDate & "', 'yyyy-MM-dd'), TIMESTAMP('2', 'd') ) " & _
         "AND TimeGenerated < ADD( TIMESTAMP( '" & LogDate & "', 'yyyy-MM-dd'), TIMESTAMP('3', 'd') )"

        recSet = myQry.Execute(strQry, COMinfo)

        Dim numColumns As Integer = recSet.getColumnCount

        ' This extra column comes first, so query column k lands at table index k+1. Index 0 holds
        ' the raw type and index 1 holds the icon.
        col = ds.Tables(0).Columns.Add("EventTypeText")

        For i = 1 To numColumns
            col = ds.Tables(0).Columns.Add()
            col.ColumnName = recSet.getColumnName(i - 1)
        Next

        ' The column type can only be changed here because the table has no rows yet.
        ds.Tables(0).Columns(1).DataType = GetType(System.Drawing.Bitmap)

        Dim dr As DataRow

        Do While Not recSet.atEnd
            dr = ds.Tables(0).NewRow
            ds.Tables(0).Rows.Add(dr)
            Try
                rec = recSet.getRecord()
                dr.Item(0) = rec.getValue(0)
                dr.Item(2) = rec.getValue(1)
                dr.Item(3) = rec.getValue(2)
                dr.Item(4) = rec.getValue(3)
                dr.Item(5) = rec.getValue(4)
                dr.Item(6) = rec.getValue(5)
                dr.Item(7) = rec.getValue(6)

                ' Type values 4, 2 and 1 map to images 2, 1 and 0. Any other value leaves the icon
                ' cell empty.
                Select Case rec.getValue(0)
                    Case "4" : dr.Item(1) = ilEvents.Images(2)
                    Case "2" : dr.Item(1) = ilEvents.Images(1)
                    Case "1" : dr.Item(1) = ilEvents.Images(0)
                End Select
                recSet.moveNext()
            Catch ex As Exception
                ' Reading stops at the first failure. Rows read so far, and the row just added,
                ' stay in tbl.
                MsgBox("One or more events may be missing!")
                Exit Do
            End Try
        Loop
        recSet.close()
    End Sub

    ''' <summary>
    ''' Matches the one-argument signature of FindTimestampInDtLog, so the call can go through
    ''' Invoke.
    ''' </summary>
    Public Delegate Sub FindTimestampInDtLogDelegate(ByVal value)

End Class
