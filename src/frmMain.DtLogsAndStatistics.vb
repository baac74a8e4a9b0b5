Imports System.Text
Imports System.IO
Imports System.IO.File
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The source version picks the viewer. The target version is checked only when the source
    ''' version is empty, and when both are empty the 5.2 viewer is used. Strings.Left returns ""
    ''' for Nothing, so an unset version never matches "5.2".
    ''' </summary>
    Private Sub btnStsViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStsViewer.Click
        Dim strStatsviewer = ""
        If Strings.Left(strSourceVersion, 3) = "5.2" Then
            strStatsviewer = strStsviewer52
        Else
            strStatsviewer = strStsviewer
        End If
        If strSourceVersion = "" Then
            If Strings.Left(strTargetVersion, 3) = "5.2" Then
                strStatsviewer = strStsviewer52
            Else
                strStatsviewer = strStsviewer
            End If

            If strTargetVersion = "" Then
                strStatsviewer = strStsviewer52
            End If
        End If


        Process.Start(strStatsviewer)
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        frmOptions.Show()
    End Sub

#Region "Copying selection from the datagrids"

    Private Sub dgvSourceApp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSourceApp.MouseDown

        SelectRowOnRightClick(dgvSourceApp, e)

    End Sub
    Private Sub dgvSourceSys_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvSourceSys.MouseDown
        SelectRowOnRightClick(dgvSourceSys, e)
    End Sub

    Private Sub dgvTargetSys_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvTargetSys.MouseDown
        SelectRowOnRightClick(dgvTargetSys, e)
    End Sub
    Private Sub dgvTargetApp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvTargetApp.MouseDown
        SelectRowOnRightClick(dgvTargetApp, e)
    End Sub

    ''' <summary>
    ''' Control.MouseButtons reads the buttons held down now, not e.Button. The selection is cleared
    ''' before the hit test.
    ''' </summary>
    Public Sub SelectRowOnRightClick(ByVal dgv As DataGridView, ByVal e As MouseEventArgs)
        'This sub allows you to right-click instead of having to left-click and then right-click
        If MouseButtons = Windows.Forms.MouseButtons.Right Then
            Try
                dgv.ClearSelection()
                ' A click outside any cell gives HitTest indices of -1. The indexer then throws,
                ' and the catch leaves the grid with no selection and the menu items unchanged.
                dgv(dgv.HitTest(e.X, e.Y).ColumnIndex, dgv.HitTest(e.X, e.Y).RowIndex).Selected = True
                dgv.Refresh()
                miFindEventInDtlogs.Enabled = True
                miGetAllEventsWithin1Day.Enabled = True
                miCopySelectionToClipboard.Enabled = True
            Catch ex As Exception
                'nothing
            End Try
        End If
    End Sub

#End Region

    ''' <summary>
    ''' While an earlier search is still running, the click is ignored.
    ''' </summary>
    Private Sub miFindEventInDtlogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFindEventInDtlogs.Click
        'Enables the datagrid to use multiple threads to search for the correct line in the dtlogs.  
        If Not bgwFindEventInDtLog.IsBusy Then bgwFindEventInDtLog.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' This is called from the worker thread. The window is built on the UI thread through the
    ''' Invoke at the end. intLineToHighlight is a zero-based line index and matches intLoop.
    ''' </summary>
    Private Sub OpenDtLogWithHighlightedLine(ByVal strFile As String, ByVal intLineToHighlight As Integer)
        'get the contents from the DTInfo file and stick it into a collection for sending to a new window.
        Dim objStreamReader As StreamReader
        objStreamReader = My.Computer.FileSystem.OpenTextFileReader(strFile)
        Dim intLoop As Integer = 0
        Dim strLogHTML As String
        Dim strHTML As String
        Dim strScript As String = "<html><head><SCRIPT language='javascript'>" & vbCrLf & _
                                  "function Copy2Clipboard(x)" & vbCrLf & _
                                  "{" & vbCrLf & _
                                  "copydiv = document.all(x);" & vbCrLf & _
                                  "formtext = copydiv.innerText;" & vbCrLf & _
                                  "clipboardData.setData('Text',formtext);" & vbCrLf & _
                                  "}</SCRIPT>" & vbCrLf & _
                                  "</head>" & vbCrLf
        Dim strOnload As String = "<body onload='document.all.scrollhere.scrollIntoView(true);window.scrollBy(0,-50);'><font face='lucida console' size=2>"

        strLogHTML = strScript & strOnload

        Do While Not objStreamReader.EndOfStream
            strHTML = objStreamReader.ReadLine
            'trim the string if it is more than 50 characters.  This is for overly-long paths.
            If Len(strHTML) > 50 Then
                ' Keeps characters 1 to 25 and 58 onward, dropping 32 characters. A 60-character
                ' line becomes 25 + 3 = 28 characters, and a line of 51 to 57 characters keeps
                ' only its first 25.
                strHTML = Strings.Left(strHTML, 25) & Mid(strHTML, 58)
            End If
            ' Encoding comes after truncation, so a cut never splits an entity.
            Dim strLineText As String = System.Net.WebUtility.HtmlEncode(strHTML)
            ' Only the target line gets the id scrollhere. The onload handler scrolls to it and
            ' then moves up 50 pixels.
            If intLoop = intLineToHighlight Then
                strLogHTML &= "<nobr><a id='scrollhere' style= 'background-color: lightskyblue' title='Click to copy this line to the clipboard.' style='cursor:hand' onclick=""Copy2Clipboard('scrollhere');"">" & strLineText & "</a></nobr><br>" & vbCrLf
            ElseIf InStr(strHTML, "00/00/00") = 0 Then
                'If this line contains a date/time, highlight it.
                If intLoop > intLineToHighlight - 10 And intLoop < intLineToHighlight + 10 Then
                    ' Lines within nine of the target on either side get their own id, line<n>, so
                    ' each can be copied with a click.
                    strLogHTML &= "<nobr><a id='line" & intLoop & "' title='Click to copy this line to the clipboard.' style='cursor:hand' onclick=""Copy2Clipboard('line" & intLoop & "');"">" & strLineText & "</a></nobr><br>" & vbCrLf
                Else
                    strLogHTML &= "<nobr>" & strLineText & "</nobr><br>" & vbCrLf
                End If
            Else
                ' Lines containing "00/00/00" are shown only when they hold one of these markers;
                ' the rest are dropped. Each marker is tested on its own, so a line with two
                ' markers is written twice.
                If InStr(strHTML, "Application terminating") Then
                    strLogHTML &= "<nobr><span style= 'background-color: tomato'>" & strLineText & "</span></nobr><br>" & vbCrLf
                End If
                If InStr(strHTML, "Application starting") Then
                    strLogHTML &= "<nobr><span style= 'background-color: yellowgreen'>" & strLineText & "</span></nobr><br>" & vbCrLf
                End If
                If InStr(strHTML, "Start of logfile") Then
                    strLogHTML &= "<nobr>" & strLineText & "</nobr><br>" & vbCrLf
                End If

            End If

            intLoop += 1
        Loop
        objStreamReader.Close()
        strLogHTML &= "</font></body></html>"
        Dim arrDisplayInfo As New ArrayList
        arrDisplayInfo.Add(strFile)
        arrDisplayInfo.Add(strLogHTML)

        Dim form As frmMain
        form = My.Application.OpenForms.Item("frmMain")
        form.Invoke(New ShowfrmDisplayDelegate(AddressOf ShowfrmDisplay), New Object() {arrDisplayInfo})

    End Sub
    ''' <summary>
    ''' arrData holds the log path at index 0 and the HTML at index 1, as packed by
    ''' OpenDtLogWithHighlightedLine.
    ''' </summary>
    Private Sub ShowfrmDisplay(ByVal arrData As ArrayList)
        Dim strFile As String = arrData(0)
        Dim strLogHTML As String = arrData(1)
        Dim NewWindow As New frmLogDisplay
        NewWindow.wb.DocumentText = strLogHTML
        NewWindow.Text = strFile
        NewWindow.Show()
    End Sub
    Private Sub bgwFindEventInDtLog_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwFindEventInDtLog.DoWork
        Dim datEventTime As Date
        Dim form As frmEventsGrid = Nothing

        Dim dgv As DataGridView
        ' form is Nothing here, so the title assignments in GetActiveEventGrid throw and are
        ' swallowed. Only the grid is used.
        dgv = GetActiveEventGrid(form)

        Try
            ' This throws when no row is selected or when Time does not hold a date, and the
            ' search then ends after the message.
            datEventTime = dgv.SelectedRows(0).Cells.Item("Time").Value
        Catch ex As Exception
            MsgBox("Error getting time from the event.  This is NOT your lucky day!")
            Exit Sub
        End Try

        FindTimestampInDtLog(datEventTime)
    End Sub

    ''' <summary>
    ''' Returns Object, since there is no As clause. Every grid is tested, so when more than one is
    ''' visible the last one wins. When none is visible it returns Nothing.
    ''' </summary>
    Private Function GetActiveEventGrid(Optional ByRef form As frmEventsGrid = Nothing)
        Dim dgv As DataGridView = Nothing

        If dgvSourceApp.Visible = True Then
            dgv = dgvSourceApp
            Try
                form.Text = "Source Application Log"
            Catch ex As Exception
                'nevermind
            End Try

        End If
        If dgvSourceSys.Visible = True Then
            dgv = dgvSourceSys
            Try
                form.Text = "Source System Log"
            Catch ex As Exception
                'nevermind
            End Try

        End If
        If dgvTargetApp.Visible = True Then
            dgv = dgvTargetApp
            Try
                form.Text = "Target Application Log"
            Catch ex As Exception
                'nevermind
            End Try

        End If
        If dgvTargetSys.Visible = True Then
            dgv = dgvTargetSys
            Try
                form.Text = "Target System Log"
            Catch ex As Exception
                'nevermind
            End Try


        End If
        GetActiveEventGrid = dgv
    End Function

    Public Sub FindTimestampInDtLog(ByVal ts As Date, Optional ByVal Dir As String = "")
        'Given a timestamp, look though the directory for the dtlog closest to the time
        'in the timestamp given, then display the line with the same timestamp.

        Dim strLine As String
        Dim strTime As String = ""
        Dim datTime As Date
        Dim objStreamReader As StreamReader

        Dim arrPaths As New ArrayList
        Dim arrFiles As ArrayList

        ' An empty Dir searches the source directory and then the target directory, skipping any
        ' that does not exist.
        If Dir = "" Then
            If My.Computer.FileSystem.DirectoryExists(strSourcePath) = True Then
                arrPaths.Add(strSourcePath)
            End If
            If My.Computer.FileSystem.DirectoryExists(strTargetPath) = True Then
                arrPaths.Add(strTargetPath)
            End If
        Else
            arrPaths.Add(Dir)
        End If

        For Each objPath In arrPaths
            ' Files are visited oldest write time first, so the match comes from the earliest log
            ' whose lines reach ts.
            arrFiles = GetFilesSortedByDate(objPath, "*dtlog*.dtl")

            For Each objFile In arrFiles
                Dim intLineNumber As Integer = 1
                objStreamReader = My.Computer.FileSystem.OpenTextFileReader(objFile)
                strLine = objStreamReader.ReadLine
                ' Two lines are consumed here. The second is read only for its length, and a
                ' length under 5, or no second line at all, sends the file through the ASCII
                ' rewrite.
                If Len(objStreamReader.ReadLine) < 5 Then
                    objStreamReader.Close()

                    'program did not dump file as UTF-16Little.  Dump and process using asc
                    Dim dateModifiedCached As Date
                    dateModifiedCached = GetLastWriteTime(objFile)

                    objStreamReader = My.Computer.FileSystem.OpenTextFileReader(objFile, System.Text.Encoding.Unicode)
                    strLine = objStreamReader.ReadToEnd()
                    objStreamReader.Close()

                    Dim unicode, ascii As Encoding
                    Dim bytes As Byte()
                    Dim chars As Char()
                    unicode = Encoding.Unicode
                    ascii = Encoding.ASCII
                    bytes = unicode.GetBytes(strLine)
                    ' Characters outside ASCII become '?' in this conversion.
                    bytes = Encoding.Convert(unicode, ascii, bytes)
                    ' Convert the new byte[] into a char[] and then into a string.
                    chars = New [Char](ascii.GetCharCount(bytes, 0, bytes.Length) - 1) {}
                    ascii.GetChars(bytes, 0, bytes.Length, chars, 0)

                    strLine = New [String](chars)
                    ' The log is overwritten in place, so later searches take the normal path for
                    ' this file.
                    My.Computer.FileSystem.WriteAllText(objFile, strLine, False)
                    ' Restores the write time so the rewrite does not move this file in the date
                    ' sort.
                    System.IO.File.SetLastWriteTime(objFile, dateModifiedCached)
                    objStreamReader = My.Computer.FileSystem.OpenTextFileReader(objFile)
                    ' The rewritten file is read again from its first line, so the counter
                    ' restarts before index 0.
                    intLineNumber = -1
                End If

                Do While Not objStreamReader.EndOfStream
                    strLine = objStreamReader.ReadLine
                    ' On the normal path two lines were already read. After this increment,
                    ' intLineNumber equals the zero-based index of strLine, which is the index
                    ' OpenDtLogWithHighlightedLine highlights.
                    intLineNumber += 1
                    ' strTime keeps the last timestamp seen, even across files, so lines without
                    ' one inherit it. Only the first 20 characters are parsed, with double spaces
                    ' collapsed to one.
                    If InStr(strLine, "00/00/00") = 0 Then
                        'started the line with a timestamp, so must be the opening of a log file.
                        strTime = Strings.Replace(Strings.Left(strLine, 20), "  ", " ")
                    End If
                    Try

                        ' The log's times are month-first, whatever the current culture. Text
                        ' that does not parse is skipped by the empty catch.
                        datTime = Date.Parse(strTime, Globalization.CultureInfo.InvariantCulture)

                        If datTime >= ts Then
                            OpenDtLogWithHighlightedLine(objFile, intLineNumber)
                            objStreamReader.Close()
                            ' Exit For ends the file loop for this directory only, so the source
                            ' and the target can each open a window.
                            Exit For
                        End If
                    Catch ex As Exception

                    End Try
                Loop
                objStreamReader.Close()

            Next
        Next

    End Sub
    Public Function GetFilesSortedByDate(ByVal strDir As String, ByVal strFilter As String)
        'Returns an ArrayList of files given a directory and a filter.
        Dim arrFiles As New ArrayList
        Dim arrTemp As Array
        Dim strFilename
        Dim newRow As DataRow
        Dim table As New DataTable
        table.Columns.Add("Filename", GetType(String))
        table.Columns.Add("Date", GetType(DateTime))

        ' Only the top level is searched, and each entry is a full path.
        arrTemp = Directory.GetFiles(strDir, "*dtlog*.dtl")

        For Each strFilename In arrTemp
            'This basically converts it from and enumeration to a datatable so that we
            'can sort it by date.
            newRow = table.NewRow()
            newRow.Item(0) = strFilename
            newRow.Item(1) = GetLastWriteTime(strFilename)

            table.Rows.Add(newRow)

        Next
        ' An empty filter keeps every row, and "Date ASC" puts the oldest write time first.
        arrTemp = table.Select("", "Date ASC")
        For Each objrow As DataRow In arrTemp
            arrFiles.Add(objrow.Item(0))
        Next
        GetFilesSortedByDate = arrFiles

    End Function

    ''' <summary>
    ''' Resetting these items means they are enabled only after a right-click lands on a cell.
    ''' </summary>
    Private Sub cmsEventLogs_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles cmsEventLogs.Closed
        miFindEventInDtlogs.Enabled = False
        miCopySelectionToClipboard.Enabled = False
        miOpenEventsInNewWindow.Enabled = False
    End Sub

    Private Sub miSourceFixcsvFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceFixcsvFiles.Click
        ' Every file is converted on the UI thread, which stays blocked until the last one is
        ' done.
        Me.Cursor = Cursors.WaitCursor
        FixCsvFiles(True)
        Me.Cursor = Cursors.Arrow
        miSourceStatistics.Enabled = False

        Dim objServer As New ServerInfo
        objServer.DTInfoPath = strSourcePath
        objServer.IsSource = True
        objServer.BuildFileMenu()

    End Sub
    Private Sub FixCsvFiles(ByVal bolIsSource As Boolean)
        'changes the csv files to be read with extensions to excel.
        Dim strPath As Object
        Dim strFilename As String

        strPath = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)

        For Each strFilename In My.Computer.FileSystem.GetFiles(strPath, FileIO.SearchOption.SearchTopLevelOnly, "*statistic*.csv")
            FixCsvFile(strFilename)
        Next

    End Sub
    Private Sub FixCsvFile(ByVal strFilename)
        Dim strOriginalName As String
        Dim intLoop As Integer
        Dim strFirstLine As String = ""
        'basically, excel will open a csv file with a ".csv" extension, but it doesn't like headers with more than
        'three columns.  This means we need to fix the header row so that it does not exceed three columns without
        'putting them in quotes.  We do this by first copying over the information as it stands, then copying this
        'new file back over the old one.
        Dim objStreamReader As StreamReader
        Dim objStreamWriter As StreamWriter
        ' The source is read as UTF-16, but the .tmp writer uses its default encoding, so the
        ' rewritten file changes encoding.
        objStreamReader = My.Computer.FileSystem.OpenTextFileReader(strFilename, System.Text.Encoding.Unicode)
        objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strFilename & ".tmp", False)

        Dim strText As String
        strText = objStreamReader.ReadLine

        ' The header line is copied unchanged.
        objStreamWriter.WriteLine(strText)

        'convert the first row to something suitable for loading into excel as a csv file.

        Do While Not objStreamReader.EndOfStream
            'take each line, remove the last comma, and stick it in quotes.
            strText = Trim(objStreamReader.ReadLine)
            ' Drops the final character, which is expected to be a trailing comma. An empty line
            ' stays empty.
            strText = Strings.Left(strText, Math.Max(Len(strText) - 1, 0))
            'split the line upon commas so we can put each in its appropriate quotes
            Dim arrValues As Array = strText.Split(",")

            ' Longer rows are folded to exactly 45 fields, with fields 36 through n-9 joined into
            ' one quoted field. With 47 fields, fields 36 to 38 become one and fields 39 to 46
            ' follow, giving 36 + 1 + 8 = 45.
            If arrValues.Length > 45 Then
                'fix the first 35 so that the first column has the first 36 values enclosed in quotes.
                For intLoop = 0 To arrValues.Length - 45
                    strFirstLine &= arrValues(36 + intLoop) & ","
                Next
                strFirstLine = Strings.Left(strFirstLine, Len(strFirstLine) - 1)
                strText = ""
                For intLoop = 0 To 35
                    strText &= """" & arrValues(intLoop) & ""","
                Next
                strText &= """" & strFirstLine & ""","

                For intLoop = 37 + arrValues.Length - 45 To arrValues.Length - 1
                    strText &= """" & arrValues(intLoop) & ""","
                Next
                strText = Strings.Left(strText, Len(strText) - 1)
                ' Cleared so the next long row starts its merged field empty.
                strFirstLine = ""

            Else
                ' Rows of 45 fields or fewer have every field wrapped in quotes.
                strText = """" & Strings.Replace(strText, ",", """,""") & """"
            End If
            objStreamWriter.WriteLine(strText)
        Loop
        objStreamReader.Close()
        objStreamWriter.Close()

        ' The original is deleted first because RenameFile does not overwrite an existing file.
        My.Computer.FileSystem.DeleteFile(strFilename)
        strOriginalName = My.Computer.FileSystem.GetName(strFilename)
        My.Computer.FileSystem.RenameFile(strFilename & ".tmp", strOriginalName)

        Csv2Xls(strFilename)
    End Sub

    ''' <summary>
    ''' Excel is left running and visible with the converted workbook open. Only the Workbooks and
    ''' Application references are released.
    ''' </summary>
    Private Sub Csv2Xls(ByVal strFilename)
        'opens up the statistic file in excel and saves it as an excel xls file
        Dim oMacroXls As Microsoft.Office.Interop.Excel.Workbook
        Dim oStatsXls As Microsoft.Office.Interop.Excel.Workbook
        Dim oXLWorkBooks As Microsoft.Office.Interop.Excel.Workbooks
        Dim oXL As Microsoft.Office.Interop.Excel.Application
        Dim strMacroFile As String

        strMacroFile = My.Application.Info.DirectoryPath & "\StatsMacro.xls"

        oXL = CreateObject("Excel.Application")

        oXL.Visible = False
        oXLWorkBooks = oXL.Workbooks
        ' The macro workbook must be open because Run names the macro through it.
        oMacroXls = oXLWorkBooks.Open(strMacroFile)
        oStatsXls = oXLWorkBooks.Open(strFilename)
        ' Suppresses Excel prompts during the macro and during the SaveAs over the temp file.
        oXL.DisplayAlerts = False
        oXL.Run("StatsMacro.xls!stats")
        oMacroXls.Close()

        'save statsxls as xls file
        Dim strXlsFilepath As String
        Dim strTempFilepath As String
        ' Swaps the last three characters, so "x_statistic.csv" becomes "x_statistic.xls".
        strXlsFilepath = Strings.Left(strFilename, Len(strFilename) - 3) & "xls"
        'save it as a dissimilar file due to the fact that DeleteFile does not refresh soon enough to allow an overwrite.
        strTempFilepath = My.Computer.FileSystem.GetTempFileName
        Try
            ' This fails when no earlier .xls exists, and the failure is ignored.
            My.Computer.FileSystem.DeleteFile(strXlsFilepath)
        Catch ex As Exception
            'just let it go.
        End Try
        ' -4143 is the Excel FileFormat value xlWorkbookNormal. GetTempFileName has already
        ' created an empty file at this path, and SaveAs replaces it because alerts are off.
        oStatsXls.SaveAs(strTempFilepath, -4143)
        oStatsXls.Close()

        ' Overwrite is True, so an .xls that survived the failed delete is replaced.
        My.Computer.FileSystem.MoveFile(strTempFilepath, strXlsFilepath, True)
        oXL.Visible = True

        oStatsXls = oXLWorkBooks.Open(strXlsFilepath)

        ' Only a COM object holds a reference to release; ReleaseComObject throws for a managed one.
        If System.Runtime.InteropServices.Marshal.IsComObject(oXL) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oXLWorkBooks)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oXL)
        End If
        oXLWorkBooks = Nothing
        oXL = Nothing

    End Sub

    Private Sub miSourceConvertStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceConvertStatistics.Click
        ProcessStatsFiles(True)
        ' Enabling the fix item and disabling this one makes conversion happen before the CSV fix.
        miSourceFixcsvFiles.Enabled = True
        miSourceConvertStatistics.Enabled = False
        ' Blocks the UI thread for two seconds before the menu is rebuilt.
        System.Threading.Thread.Sleep(2000)

        Dim objServer As New ServerInfo
        objServer.DTInfoPath = strSourcePath
        objServer.IsSource = True
        objServer.BuildFileMenu()

    End Sub

    Private Sub miTargetConvertStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetConvertStatistics.Click
        ProcessStatsFiles(False)
        miTargetFixcsvFiles.Enabled = True
        miTargetConvertStatistics.Enabled = False
        System.Threading.Thread.Sleep(2000)

        Dim objServer As New ServerInfo
        objServer.DTInfoPath = strTargetPath
        objServer.IsSource = False
        objServer.BuildFileMenu()

    End Sub

    Private Sub miTargetFixcsvFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetFixcsvFiles.Click
        Me.Cursor = Cursors.WaitCursor
        FixCsvFiles(False)
        Me.Cursor = Cursors.Arrow
        miTargetStatistics.Enabled = False

        Dim objServer As New ServerInfo
        objServer.DTInfoPath = strTargetPath
        objServer.IsSource = False
        objServer.BuildFileMenu()

    End Sub

#Region "DTInfo Navigation"

    Private Sub wbSourceInfo_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbSourceInfo.Navigating
        ProcessWbFileDrop(True, e)
    End Sub
    Private Sub wbTargetInfo_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbTargetInfo.Navigating
        ProcessWbFileDrop(False, e)
    End Sub

#End Region

End Class
