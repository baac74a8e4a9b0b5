' Turns user actions on the main form into navigation, layout and clipboard work. Link clicks in
' the source or target info browser are stopped and routed by URL: to loading a folder, unzipping
' an archive, finding a dump's time in the log, or opening a report page in the shared
' BrowserWindow. Layout buttons move the splitters of SplitContainer1 and SplitContainer2. Context
' menus and Ctrl hotkeys copy selected browser text. Event-grid menu items copy rows, open grids
' in new windows, or open a window of events around the selected row. The source and target sides
' share helpers that take a Boolean or a control to pick the side, and the public per-side fields
' are what ClearSource resets.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Data
Imports System
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Diagnostics
Imports System.Threading
Imports IWshRuntimeLibrary
Imports System.Collections.Generic
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Filebased variables
    Public strSourcePath, strTargetPath, strSourceTimezone, strSourceName As Object
    ''' <summary>
    ''' These per-collection fields are typed Object. ClearSource sets the source ones to empty
    ''' strings, and the report-link branches of ProcessWbFileDrop build file URLs from
    ''' strSourcePath or strTargetPath.
    ''' </summary>
    Public strTargetName, strSourceVersion As Object

    ''' <summary>
    ''' Handles navigation in the source or target info browser, with bolIsSource choosing which
    ''' one. File links are turned into Windows paths and loaded or unzipped. A blank URL is let
    ''' through. Every other URL is cancelled and checked by substring against the .dmp and report
    ''' keywords. The keyword checks are separate If blocks, so a URL containing two keywords runs
    ''' both.
    ''' </summary>
    Private Sub ProcessWbFileDrop(ByVal bolIsSource As Boolean, e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
        'Processes clicking on link in DTLog tab

        ' Convert the weburl to device slash device path
        Dim webb As WebBrowser
        webb = IIf(bolIsSource, wbSourceInfo, wbTargetInfo)

        ' Each path that reaches the end of the method, or the about:blank exit, sets this back to
        ' True.
        webb.AllowNavigation = False    ' Disable all naivagtion while function is running.

        If LCase(Strings.Left(e.Url.ToString, 7)) = "file://" Then

            ' Do some string processing on the path
            Dim strFile As String
            strFile = Replace(e.Url.ToString, "file:///", "")
            strFile = Replace(strFile, "file://", "")
            strFile = Replace(strFile, "/", "\")

            ' Confirm we have a valid path or file.
            If Mid(strFile, 2, 1) <> ":" Then strFile = "\\" & strFile
            ' A path without a colon as its second character gets "\\" added in front, so
            ' "server\share" becomes "\\server\share". Only existing folders go to CollectInfo. A
            ' .zip file fails DirectoryExists and is handled by the extension check that follows.
            If My.Computer.FileSystem.DirectoryExists(strFile) Then
                CollectInfo(strFile, bolIsSource)
            End If

            ' If it's a zip file, run the unzipping function
            If LCase(Strings.Right(e.Url.ToString, 4)) = ".zip" Then UnzipFiles(strFile, bolIsSource)

        End If

        ' A blank or empty URL is not cancelled, and navigation is turned back on before leaving,
        ' so that page loads normally.
        If LCase(e.Url.ToString) = "about:blank" Or e.Url.ToString = "" Then
            webb.AllowNavigation = True     ' Enable navigation again.  Causes reload of DTLog iFrame.
            Exit Sub
        End If

        ' Every other URL is cancelled, including file links already handled above, so the info
        ' page stays in place.
        e.Cancel = True     ' Do not load the drilled-down path

        ' InStr gives a position, and any nonzero value counts as True. The first six characters
        ' of the URL are dropped before it is handed on as the file name.
        If InStr(LCase(e.Url.ToString), ".dmp") Then    ' Based on Link from pop-up error list
            FindDmpTimeInDtLog(Strings.Right(e.Url.ToString, Len(e.Url.ToString) - 6), bolIsSource)
        End If

        ' Open AnalystMonitors.html
        If InStr(e.Url.ToString, "AnalystMonitors") Then
            Dim strPath As String
            strPath = IIf(bolIsSource, strSourcePath, strTargetPath)
            ' BrowserWindow is one shared default instance, so a later report link replaces the
            ' page and title in the same window. This branch sets no size, so the window keeps its
            ' previous size.
            BrowserWindow.Show()
            BrowserWindow.WebBrowser1.Navigate("file://" & Replace(strPath, "\", "/") & "/AnalystMonitors.html")
            BrowserWindow.Text = "Failover Monitor(s)"
        End If

        ' Open AnalystBackupJobs.html
        If InStr(e.Url.ToString, "AnalystBackupJobs") Then
            Dim strPath As String
            strPath = IIf(bolIsSource, strSourcePath, strTargetPath)
            BrowserWindow.Show()
            BrowserWindow.WebBrowser1.Navigate("file://" & Replace(strPath, "\", "/") & "/AnalystBackupJobs.html")
            BrowserWindow.Text = "Backup Job(s)"
            BrowserWindow.Width = 800
            BrowserWindow.Height = 800
        End If

        ' Open AnalystHVJobs.html
        If InStr(e.Url.ToString, "AnalystHVJobs") Then
            Dim strPath As String
            strPath = IIf(bolIsSource, strSourcePath, strTargetPath)
            BrowserWindow.Show()
            BrowserWindow.WebBrowser1.Navigate("file://" & Replace(strPath, "\", "/") & "/AnalystHVJobs.html")
            BrowserWindow.Text = "Hyper-V Job(s)"
            BrowserWindow.Width = 1000
            BrowserWindow.Height = 1000
        End If

        ' Open AnalystVRAJobs.html
        If InStr(e.Url.ToString, "AnalystVRAJobs") Then
            Dim strPath As String
            strPath = IIf(bolIsSource, strSourcePath, strTargetPath)
            BrowserWindow.Show()
            BrowserWindow.WebBrowser1.Navigate("file://" & Replace(strPath, "\", "/") & "/AnalystVRAJobs.html")
            BrowserWindow.Text = "VRA Job(s)"
            BrowserWindow.Width = 1000
            BrowserWindow.Height = 1000
        End If

        ' Open Server Settings.htm
        If InStr(LCase(e.Url.ToString), "server settings.htm") Then
            Dim strUrl As String
            strUrl = Replace(e.Url.ToString, "about:", "")
            strUrl = My.Application.Info.DirectoryPath & "/" & strUrl
            strUrl = "file://" & Replace(strUrl, "\", "/")
            BrowserWindow.Show()
            BrowserWindow.WebBrowser1.Navigate(strUrl)
            BrowserWindow.Text = "Server Settings"
            BrowserWindow.Width = 1000
            BrowserWindow.Height = 300
        End If

        webb.AllowNavigation = True     ' Enable navigation again.  Causes reload of DTLog iFrame.

    End Sub
    ''' <summary>
    ''' Reads a timestamp out of a dump file name and passes it, with the side's path text box
    ''' contents, to FindTimestampInDtLog. The name must contain the ten-letter marker word,
    ''' followed by one character, two underscore-ended fields, a four-digit year, and then month,
    ''' day, hour, minute and second, each ending in an underscore. For example,
    ''' "&lt;marker&gt;_svc_1234_2015_03_07_14_05_09_0.dmp" gives year 2015, month 03, day 07, hour
    ''' 14, minute 05 and second 09. If the underscore after the seconds is missing, InStr returns 0
    ''' and Left is given -1, which throws.
    ''' </summary>
    Private Sub FindDmpTimeInDtLog(ByVal strFile As String, ByVal bolIsSource As Boolean)

        Dim strMonth As String
        Dim strDay As String
        Dim strYear As String
        Dim strHour As String
        Dim strMinute As String
        Dim strSecond As String
        Dim objStrPath As Object

        objStrPath = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)

        ' Keeps everything after the marker word and the one character that follows it, because
        ' InStr's position plus ten covers the marker and that character.
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "DoubleTake") - 10)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strYear = Strings.Left(strFile, 4)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strMonth = Strings.Left(strFile, InStr(strFile, "_") - 1)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strDay = Strings.Left(strFile, InStr(strFile, "_") - 1)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strHour = Strings.Left(strFile, InStr(strFile, "_") - 1)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strMinute = Strings.Left(strFile, InStr(strFile, "_") - 1)
        strFile = Strings.Right(strFile, Len(strFile) - InStr(strFile, "_"))
        strSecond = Strings.Left(strFile, InStr(strFile, "_") - 1)

        Dim datDumpTime As Date
        ' The Date is built from the name's fields, whatever the current culture's date rules.
        datDumpTime = New Date(strYear, strMonth, strDay, strHour, strMinute, strSecond)

        ' objStrPath holds the text box contents for the chosen side, not the strSourcePath or
        ' strTargetPath field.
        FindTimestampInDtLog(datDumpTime, objStrPath)

    End Sub


    ''' <summary>
    ''' The source and target menu items open the same file name, and the Boolean tells RunFile
    ''' which side's folder to use.
    ''' </summary>
    Private Sub miSourcePreenedDfoLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourcePreenedDfoLog.Click

        RunFile("dfolog.summarized.log", True)

    End Sub

    Private Sub miTargetPreenedDfoLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetPreenedDfoLog.Click

        RunFile("dfolog.summarized.log", False)

    End Sub

    Private Sub btnMaximizeSourceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizeSourceInfo.Click
        ' Moving the splitter to the full width leaves Panel2 of SplitContainer2 no room; setting
        ' it to 0, as the target button does, leaves Panel1 no room instead.
        SplitContainer2.SplitterDistance = SplitContainer2.Width
    End Sub

    Private Sub btnMaximizeTargetInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizeTargetInfo.Click
        SplitContainer2.SplitterDistance = 0
    End Sub

    Private Sub btnSplitEvenly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSplitEvenly.Click
        ' Width / 2 is a Double that is rounded to Integer when assigned, with halves going to the
        ' even number. For example, a width of 801 gives 400.5, which becomes 400.
        SplitContainer2.SplitterDistance = SplitContainer2.Width / 2
    End Sub

    Private Sub btnMaximizeReportPanes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizeReportPanes.Click
        ' A distance equal to the height gives Panel1 of SplitContainer1 the whole height, and 0,
        ' used by the events button, gives it all to Panel2.
        SplitContainer1.SplitterDistance = SplitContainer1.Height
    End Sub

    Private Sub btnSplitHorizontalEven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSplitHorizontalEven.Click
        ' Gives Panel1 three fifths of the height. For example, a height of 700 gives 140 × 3 =
        ' 420.
        SplitContainer1.SplitterDistance = (SplitContainer1.Height / 5) * 3
    End Sub

    Private Sub btnMaximizeEventsPane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximizeEventsPane.Click
        SplitContainer1.SplitterDistance = 0
    End Sub

    ''' <summary>
    ''' The new form is created before the row check, so an empty grid returns without showing it.
    ''' Both grids are then bound to the same DataSource object.
    ''' </summary>
    Private Sub miOpenEventsInNewWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOpenEventsInNewWindow.Click

        Dim objEventGrid As DataGridView
        Dim frmNewGrid As New frmEventsGrid
        objEventGrid = GetActiveEventGrid(frmNewGrid)

        If objEventGrid.RowCount = 0 Then Exit Sub

        frmNewGrid.dgvEvents.DataSource = objEventGrid.DataSource

        frmNewGrid.Show()

    End Sub

    Private Sub bgwLogScraper_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwLogScraper.DoWork

    End Sub

    ''' <summary>
    ''' Any exception from GetClipboardContent or SetDataObject is thrown away without a message.
    ''' </summary>
    Private Sub miCopySelectionToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopySelectionToClipboard.Click

        Dim objEventGrid As DataGridView = Me.GetActiveEventGrid(Nothing)

        Try
            Clipboard.SetDataObject(objEventGrid.GetClipboardContent)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' This handler only ever enables the item and never disables it. If finding the grid fails, a
    ''' message is shown and the menu does not open.
    ''' </summary>
    Private Sub cmsEventLogs_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsEventLogs.Opening
        Dim objEventGrid As DataGridView
        objEventGrid = GetActiveEventGrid(Nothing)
        Try
            If objEventGrid.RowCount <> 0 Then
                miOpenEventsInNewWindow.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("Error determining visible event grid.")
            e.Cancel = True
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Opens the PDF in the application folder with whatever program the shell has set for that
        ' file type.
        System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\DTInfo Analyst.pdf")
    End Sub


    ''' <summary>
    ''' Uses late binding on sender.name, so the clicked control's Name must hold a file path. Batch
    ''' files are opened in Notepad to be read rather than run. Other files start with their shell
    ''' association, and any failure is shown as a message.
    ''' </summary>
    Sub FileMenuClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        If LCase(Strings.Right(sender.name, 4)) <> ".bat" Then
            Try
                System.Diagnostics.Process.Start(sender.name)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            System.Diagnostics.Process.Start("notepad.exe", sender.name)
        End If
    End Sub
    ''' <summary>
    ''' Reads the browser's current selection through the MSHTML DOM interfaces: selection, then
    ''' createRange, then its text. It puts only plain text on the clipboard, without formatting.
    ''' </summary>
    Private Sub CopyFromBrowser(ByVal wb As WebBrowser)
        Dim istm As mshtml.IHTMLTxtRange
        Dim idoc As mshtml.IHTMLDocument2
        Dim isel As mshtml.IHTMLSelectionObject

        idoc = wb.Document.DomDocument

        isel = idoc.selection
        istm = isel.createRange

        Clipboard.SetDataObject(istm.text)
    End Sub
    Private Sub miSourceCopySelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceCopySelection.Click
        CopyFromBrowser(wbSourceInfo)
        ' The item stays disabled until the menu's Opening handler finds selected text again.
        miSourceCopySelection.Enabled = False
    End Sub

    Private Sub miTargetCopySelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetCopySelection.Click
        CopyFromBrowser(wbTargetInfo)
        miTargetCopySelection.Enabled = False
    End Sub

    ''' <summary>
    ''' Any exception while reading the selection is ignored, so the menu still opens with the
    ''' item's Enabled state unchanged.
    ''' </summary>
    Private Sub cmsSource_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsSource.Opening
        Try
            EnableCopySelectionMenuItem(wbSourceInfo, miSourceCopySelection)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Only ever sets Enabled to True. Disabling is left to the copy handlers and to ClearSource.
    ''' </summary>
    Private Sub EnableCopySelectionMenuItem(ByVal wb As WebBrowser, ByVal mi As ToolStripMenuItem)
        Dim istm As mshtml.IHTMLTxtRange
        Dim idoc As mshtml.IHTMLDocument2
        Dim isel As mshtml.IHTMLSelectionObject

        idoc = wb.Document.DomDocument

        isel = idoc.selection
        istm = isel.createRange

        If istm.text <> "" Then mi.Enabled = True
    End Sub
    ''' <summary>
    ''' cmsTarget may be the menu of either info browser, so the selection is read from wbSourceInfo
    ''' when that browser currently uses cmsTarget, and from wbTargetInfo otherwise.
    ''' </summary>
    Private Sub cmsTarget_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsTarget.Opening
        Dim wb As WebBrowser
        If wbSourceInfo.ContextMenuStrip.Equals(cmsTarget) Then
            wb = wbSourceInfo
        Else
            wb = wbTargetInfo
        End If
        Try
            EnableCopySelectionMenuItem(wb, miTargetCopySelection)
        Catch
        End Try
    End Sub


    Private Sub wbSourceInfo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbSourceInfo.PreviewKeyDown
        CheckForHotKeys(wbSourceInfo, e)
    End Sub
    ''' <summary>
    ''' Shared by all six browsers, and it runs before the browser handles the key. Ctrl+C copies
    ''' from the browser that raised the event, Ctrl+O opens options, and Ctrl+T and Ctrl+S show the
    ''' target and source menus. All other keys pass through.
    ''' </summary>
    Private Sub CheckForHotKeys(ByVal wb As WebBrowser, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.C
                    CopyFromBrowser(wb)
                Case Keys.O
                    frmOptions.Show()
                Case Keys.T
                    ShowContextMenu(cmsTarget)
                Case Keys.S
                    ShowContextMenu(cmsSource)
            End Select
        End If
    End Sub
    Private Sub wbTargetInfo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbTargetInfo.PreviewKeyDown
        CheckForHotKeys(wbTargetInfo, e)
    End Sub
    Private Sub wbSourceApp_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbSourceApp.PreviewKeyDown
        CheckForHotKeys(wbSourceApp, e)
    End Sub
    Private Sub wbSourceSys_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbSourceSys.PreviewKeyDown
        CheckForHotKeys(wbSourceSys, e)
    End Sub
    Private Sub wbTargetApp_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbTargetApp.PreviewKeyDown
        CheckForHotKeys(wbTargetApp, e)
    End Sub
    Private Sub wbTargetSys_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbTargetSys.PreviewKeyDown
        CheckForHotKeys(wbTargetSys, e)
    End Sub


    ''' <summary>
    ''' Opens a new frmEventsGrid for the log file behind the active grid. It gives the form the
    ''' selected event's time, the file path, and a title covering the day before to the day after
    ''' that time. The grid starts bound to an empty DataTable.
    ''' </summary>
    Private Sub miGetAllEventsWithin1Day_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miGetAllEventsWithin1Day.Click
        Dim objEventGrid As DataGridView
        Dim NewEventGrid As frmEventsGrid
        Dim strFullPath As String
        Dim strShortName As String
        Dim strDate As String
        Dim dtFile As DataTable
        Dim datStartDate As DateTime
        Dim strFileExt As String

        objEventGrid = GetActiveEventGrid(Nothing)
        NewEventGrid = New frmEventsGrid
        dtFile = New DataTable
        datStartDate = Nothing

        strFullPath = ""
        strShortName = ""
        strDate = ""
        strFileExt = ".evt"

        ' Checks the OS of the machine running this tool, not the collected server. Version 6 and
        ' later (such as "10.0") pick .evtx.
        If Val(My.Computer.Info.OSVersion) >= 6 Then strFileExt = ".evtx"

        ' Returns before SelectedRows(0) is read when the grid has no rows.
        If objEventGrid.RowCount = 0 Then Exit Sub

        Try
            datStartDate = objEventGrid.SelectedRows(0).Cells("Time").Value
        Catch ex As Exception
            MsgBox("Error getting time from the event.  This is NOT your lucky day!")
            Exit Sub
        End Try

        ' Builds "M/D/YYYY to M/D/YYYY" with no leading zeros. DateAdd handles month and year
        ' rollover, so an event on the first of a month starts the range on the last day of the
        ' previous month.
        strDate = DatePart(DateInterval.Month, DateAdd(DateInterval.Day, -1, datStartDate)) & "/"
        strDate = strDate & DatePart(DateInterval.Day, DateAdd(DateInterval.Day, -1, datStartDate)) & "/"
        strDate = strDate & DatePart(DateInterval.Year, DateAdd(DateInterval.Day, -1, datStartDate))
        strDate = strDate & " to "
        strDate = strDate & DatePart(DateInterval.Month, DateAdd(DateInterval.Day, 1, datStartDate)) & "/"
        strDate = strDate & DatePart(DateInterval.Day, DateAdd(DateInterval.Day, 1, datStartDate)) & "/"
        strDate = strDate & DatePart(DateInterval.Year, DateAdd(DateInterval.Day, 1, datStartDate))

        ' The grid's Name picks the folder and the file pattern. The first match returned from the
        ' top folder is used, and any name not listed leaves both strings empty.
        Select Case objEventGrid.Name
            Case "dgvSourceApp"
                strFullPath = Directory.GetFiles(txtSourcePath.Text, "*AppEvent" & strFileExt, SearchOption.TopDirectoryOnly)(0)
                strShortName = strSourceName & " (source) Application Log"

            Case "dgvSourceSys"
                strFullPath = Directory.GetFiles(txtSourcePath.Text, "*SysEvent" & strFileExt, SearchOption.TopDirectoryOnly)(0)
                strShortName = strSourceName & " (source) System Log"

            Case "dgvTargetApp"
                strFullPath = Directory.GetFiles(txtTargetPath.Text, "*AppEvent" & strFileExt, SearchOption.TopDirectoryOnly)(0)
                strShortName = strTargetName & " (target) Application Log"

            Case "dgvTargetSys"
                strFullPath = Directory.GetFiles(txtTargetPath.Text, "*SysEvent" & strFileExt, SearchOption.TopDirectoryOnly)(0)
                strShortName = strTargetName & " (target) System Log"

        End Select

        NewEventGrid.dgvEvents.DataSource = dtFile
        NewEventGrid.Timestamp = datStartDate
        NewEventGrid.Filename = strFullPath
        NewEventGrid.Text = strShortName & " for " & strDate

        NewEventGrid.Show()

    End Sub

    Private Sub btnClearSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSource.Click
        ClearSource()
    End Sub
    ''' <summary>
    ''' Resets the whole source side. It restores the browser's initial HTML, unbinds both event
    ''' grids, cancels both source background workers through EventLoader, clears the status labels
    ''' and browsers, empties the per-side fields, and disables every item in cmsSource. It is
    ''' Public, so it can be called from outside the Clear button as well.
    ''' </summary>
    Public Sub ClearSource()
        wbSourceInfo.Visible = True
        txtSourcePath.Text = "Select source DTInfo folder"
        ' Restores the HTML held in strInitialBrowserText.
        wbSourceInfo.DocumentText = strInitialBrowserText
        dgvSourceApp.DataSource = Nothing
        dgvSourceSys.DataSource = Nothing
        EventLoader.CancelThread(bwSourceApp)
        EventLoader.CancelThread(bwSourceSys)
        lblSourceAppStatus.Text = ""
        lblSourceSysStatus.Text = ""
        btnSourceAppCancel.Enabled = False
        btnSourceSysCancel.Enabled = False
        wbSourceApp.DocumentText = ""
        wbSourceSys.DocumentText = ""
        strSourcePath = ""
        strSourceTimezone = ""
        strSourceName = ""
        strSourceVersion = ""

        Dim objMenuItem As ToolStripMenuItem
        ' Disables all source menu items, which is why the Opening handlers have to enable copy
        ' again when text is selected.
        For Each objMenuItem In Me.cmsSource.Items
            objMenuItem.Enabled = False
        Next
    End Sub


    Private Sub btnClearTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTarget.Click
        ClearTarget()
    End Sub

End Class
