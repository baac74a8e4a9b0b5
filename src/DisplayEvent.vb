''' <summary>
''' Shows one event-log row from a grid in a dialog, rendered as HTML in a web browser control, with
''' an icon and type label for the event kind. The caller must set EventData, EventType and RowIndex
''' before the form is shown, because Load builds the page from the row and Activated moves the
''' grid's current cell to RowIndex. GetEventData reads the row's cells, HTML-encodes them, and
''' passes mirror-completion messages through FormatMirrorCompleteEvent. Next and Previous find the
''' adjacent visible row, reload the three fields from it and rebuild the page, so the grid
''' selection follows the dialog.
''' </summary>
Public Class DisplayEvent
    Dim dgv As DataGridView
    Dim rowData As DataGridViewRow
    Dim intType As Integer
    Dim intRowIndex As Integer

    ''' <summary>
    ''' Setting this also takes the grid from the row, so any grid assigned earlier through DataGrid
    ''' is replaced by the row's own grid.
    ''' </summary>
    Public Property EventData() As Object
        Get
            Return rowData
        End Get
        Set(ByVal value As Object)
            rowData = value

            dgv = rowData.DataGridView

        End Set
    End Property

    ''' <summary>
    ''' The value is stored as an Integer, so the assigned object must convert to a number;
    ''' GetEventData only recognises 1, 2 and 4.
    ''' </summary>
    Public Property EventType() As Object
        Get
            Return intType
        End Get
        Set(ByVal value As Object)
            intType = value
        End Set
    End Property

    Public Property DataGrid() As Object
        Get
            Return dgv
        End Get
        Set(ByVal value As Object)
            dgv = value
        End Set
    End Property

    Public Property RowIndex() As Object
        Get
            Return intRowIndex
        End Get
        Set(ByVal value As Object)
            intRowIndex = value
        End Set
    End Property

    Private Sub DisplayEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetEventData()

    End Sub

    Private Sub DisplayEvent_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'In the event a change does happen, we have given the user a list of events, 
        ' and if the user is moving down that list they are going to want a indicator 
        'of where they have moved too in the data grid
        dgv.CurrentCell = dgv.Item(1, intRowIndex)
    End Sub

    Private Sub GetEventData()
        Dim strType As String = ""
        ' Any other type leaves strType empty and keeps whatever image the picture box already
        ' had.
        Select Case intType
            Case 1
                pbType.Image = frmMain.ImageList1.Images(0)
                strType = "Error"
            Case 2
                pbType.Image = frmMain.ImageList1.Images(1)
                strType = "Warning"
            Case 4
                pbType.Image = frmMain.ImageList1.Images(2)
                strType = "Information"
        End Select

        Dim strBody As String = "<head><style> BODY {margin-top: 15mm; margin-left: 10mm; margin-right: 5mm; font-size: 10pt; font-family: arial}" & vbNewLine &
                                 "P {line-height: 5mm}" & vbNewLine &
                                 "</style></head>" & vbNewLine &
                                 "<body><P>"

        strBody &= "<b>Event ID: </b>" & HtmlText(rowData.Cells("Event ID").Value) & "<br>"
        strBody &= "<b>Type: </b>" & strType & "<br>"
        strBody &= "<b>Time: </b>" & HtmlText(rowData.Cells("Time").Value) & "<br>"
        strBody &= "<b>Source: </b>" & HtmlText(rowData.Cells("Source").Value) & "<br>"
        strBody &= "<b>Computer: </b>" & HtmlText(rowData.Cells("Computer").Value) & "<br>"
        Dim strMessage As String
        strMessage = rowData.Cells("Message").Value
        ' The message is encoded before formatting, so the tags inserted next become live markup
        ' while the event's own text stays escaped. The labels contain no characters that encoding
        ' changes, so they still match.
        strMessage = System.Net.WebUtility.HtmlEncode(strMessage)
        If InStr(strMessage, "completed a mirror") <> 0 Then
            'format mirror complete event
            strMessage = FormatMirrorCompleteEvent(strMessage)
        End If
        strBody &= "<b>Message: </b>" & strMessage & "<p>"
        strBody &= "<b>Strings: </b>" & HtmlText(rowData.Cells("Strings").Value) & "<br>"
        strBody &= "</body></html>"
        Me.wbDisplayEvent.DocumentText = strBody

    End Sub

    Private Function HtmlText(ByVal value As Object) As String
        ' Concatenating with an empty string turns Nothing into an empty string before encoding.
        Return System.Net.WebUtility.HtmlEncode("" & value)
    End Function

    ''' <summary>
    ''' Each label is replaced wherever it appears. For example, "... Total Files Missing: 3"
    ''' becomes "... &lt;br&gt;&lt;b&gt;Total Files Missing:&lt;/b&gt; 3", so each statistic starts
    ''' on its own line in bold.
    ''' </summary>
    Public Function FormatMirrorCompleteEvent(ByVal message As String) As String
        Dim arrList As New ArrayList
        Dim varFieldToFind As Object
        Dim strMessage As String = message

        arrList.Insert(0, "Start Time:")
        arrList.Insert(1, "Completion Time:")
        arrList.Insert(2, "Elapsed Time (seconds):")
        arrList.Insert(3, "Total Directories Compared:")
        arrList.Insert(4, "Total Directories Missing:")
        arrList.Insert(5, "Total Files Compared:")
        arrList.Insert(6, "Total Files Missing:")
        arrList.Insert(7, "Total Files Different:")
        arrList.Insert(8, "Total Files Encrypted:")
        arrList.Insert(9, "Total Bytes Skipped:")
        arrList.Insert(10, "Total Bytes Compared:")
        arrList.Insert(11, "Total Bytes Missing:")
        arrList.Insert(12, "Total Bytes Different:")


        ' Put <br> tag before each field to mark the start of the next line
        For Each varFieldToFind In arrList
            strMessage = Replace(strMessage, varFieldToFind, "<br><b>" & varFieldToFind & "</b>")
        Next
        ' This runs after the loop, so it acts on the already bolded "Start Time:" and adds a
        ' paragraph break before the first field.
        strMessage = Replace(strMessage, "Start Time:", "<p>Start Time:")
        FormatMirrorCompleteEvent = strMessage
    End Function

   
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        'go the next event in the grid (down the list goes DOWN through time.  As items are added they are added to the TOP
        GetNextOrPreviousEvent(True)

    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        'go the previous event in the grid (up the list goes UP through time.  As items are added they are added to the TOP
        GetNextOrPreviousEvent(False)
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Only the rendered text is copied, not the HTML. Passing True keeps the data on the
        ' clipboard after the application exits.
        Clipboard.SetDataObject(Me.wbDisplayEvent.Document.Body.InnerText, True)
    End Sub

    Private Sub GetNextOrPreviousEvent(ByVal bolIsNext As Boolean)
        Try
            Dim intNextOrPrevIndex As Integer

            ' New events are added at the top, so "next" is the visible row above the current one
            ' and "previous" is the visible row below it.
            If bolIsNext Then
                intNextOrPrevIndex = dgv.Rows.GetPreviousRow(RowIndex, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            End If
            If Not bolIsNext Then
                intNextOrPrevIndex = dgv.Rows.GetNextRow(RowIndex, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            End If

            ' At the first or last visible row, no adjacent row exists and the index passed here
            ' is not valid. The Catch then ends the call, and the dialog and grid stay on the
            ' current event.
            dgv.CurrentCell = dgv.Item(1, intNextOrPrevIndex)
            RowIndex = intNextOrPrevIndex
            ' EventData is set before EventType is read, because the type is taken from the newly
            ' assigned row.
            EventData = dgv.Rows(RowIndex)
            EventType = rowData.Cells("EventTypeText").Value
            GetEventData()

        Catch ex As Exception

        End Try

    End Sub

End Class
