' Handles startup, single-instance forwarding, drag and drop and archive extraction for the main
' form, then shows loaded event data in the grids and browser panes. Load either forwards a
' two-argument command line to an already running copy over WM_COPYDATA and closes, or restores
' the window and runs ArgumentHandler. Command-line paths, received messages and dropped items all
' follow the same route: a name ending in ".zip" goes through UnzipFiles, and anything else goes
' straight to CollectInfo, which hands the folder to ServerInfo. Loaded datasets come back through
' BindDataGridView, which picks the source or target controls and time zone by DataSetName.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Command Line Stuff"

    ''' <summary>
    ''' Lets the two info browsers accept a drop only when the first dragged item is an existing
    ''' directory or its name ends in ".zip". For example "C:\logs\x.zip" is allowed by its suffix,
    ''' while "C:\logs\x.txt" fails both tests.
    ''' </summary>
    Private Sub frmMain_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        Dim ObjectDragged As DataObject = e.Data
        Dim FilePath As String = ""
        ' If the drag carries no file list, the exception is swallowed and FilePath stays "". VB
        ' treats that as equal to Nothing, so both browsers refuse the drop.
        Try : FilePath = ObjectDragged.GetFileDropList(0)
        Catch ex As Exception
        End Try
        If (My.Computer.FileSystem.DirectoryExists(FilePath) = False And Strings.Right(FilePath, 4) <> ".zip") Or FilePath = Nothing Then
            wbSourceInfo.AllowWebBrowserDrop = False
            wbTargetInfo.AllowWebBrowserDrop = False
        Else
            wbSourceInfo.AllowWebBrowserDrop = True
            wbTargetInfo.AllowWebBrowserDrop = True
        End If
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveWindowSize()
    End Sub

    ''' <summary>
    ''' Persists window placement only while the form is visible. A minimized window saves settings
    ''' unchanged. A maximized one records just the flag, so the last normal bounds stay stored for
    ''' the next start.
    ''' </summary>
    Private Sub SaveWindowSize()
        ' Returns before Save when the form was never shown, as when Load closes a forwarding
        ' instance, so that copy leaves the stored bounds untouched.
        If Not Me.Visible Then Return
        If WindowState <> FormWindowState.Minimized Then
            If WindowState = FormWindowState.Maximized Then
                My.Settings.Maximized = True
            Else
                My.Settings.Maximized = False
                ' Save position and size
                My.Settings.Top = Me.Top
                My.Settings.Left = Me.Left
                My.Settings.Height = Me.Height
                My.Settings.Width = Me.Width
            End If
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' With exactly two arguments and another running copy, the arguments go to that copy and this
    ''' one closes. Otherwise the form restores its bounds, lays out its panes, shows itself and
    ''' then processes the arguments.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If My.Application.CommandLineArgs.Count = 2 Then
            Dim bSourceMsg As Boolean
            ' Only the first argument picks the side: any text containing "/source", in any case,
            ' marks a source path, and everything else is sent as a target.
            bSourceMsg = (InStr(LCase(My.Application.CommandLineArgs(0)), "/source") <> 0)
            Dim strMsg As String = Trim(My.Application.CommandLineArgs(1))

            ' Processes are matched by the executing assembly's name, so this instance is in the
            ' list itself. A length above one means at least one other copy is running.
            Dim processes() As Process = Process.GetProcessesByName(Assembly.GetExecutingAssembly().GetName().Name)
            If processes.Length > 1 Then
                Dim objProcess As Process = Nothing
                For Each objProcess In processes
                    ' Skips this form's own window by comparing window handles, so the message
                    ' goes only to the other copies.
                    If Me.Handle <> objProcess.MainWindowHandle Then
                        SendMessageWrapper(objProcess, bSourceMsg, strMsg)
                    End If
                Next
                Close()
                Exit Sub
            End If
        End If

        ' Bounds are applied first and the maximized flag afterwards, matching SaveWindowSize,
        ' which keeps the normal bounds when the window is maximized.
        Me.Top = My.Settings.Top
        Me.Left = My.Settings.Left
        Me.Height = My.Settings.Height
        Me.Width = My.Settings.Width

        If My.Settings.Maximized Then
            Me.WindowState = FormWindowState.Maximized
        End If

        ' The fixed offsets of 45 and 90 leave room for the controls above each browser. The same
        ' numbers are repeated in frmMain_Resize and SplitContainer1_SplitterMoved and must stay
        ' in step.
        StatusStrip.Parent = SplitContainer1.Panel2
        ToolStrip1.Parent = SplitContainer1.Panel1
        wbTargetInfo.Height = SplitContainer2.Height - 45
        wbSourceInfo.Height = SplitContainer2.Height - 45
        wbSourceApp.Height = SplitContainer1.Panel2.Height - 90
        wbTargetApp.Height = SplitContainer1.Panel2.Height - 90
        wbSourceSys.Height = SplitContainer1.Panel2.Height - 90
        wbTargetSys.Height = SplitContainer1.Panel2.Height - 90
        StatusStripLabel.Owner = StatusStrip

        'This forces the tab page to correct its size, which fixes the drag and drop vertical alignment issue.
        tabTargetSys.Show() : tabTargetApp.Show() : tabSourceSys.Show() : tabSourceApp.Select()
        ' The form is shown before the arguments are handled, so cursor and status updates during
        ' a long unzip or load are visible.
        Me.Show()
        ArgumentHandler()
    End Sub

    ''' <summary>
    ''' Scans every argument for a switch starting with "/source" or "/target" and takes the
    ''' argument after it as the path. A path ending in ".zip" is unzipped first; any other path is
    ''' loaded directly. Loading one side resets the other side's info browser to the initial text,
    ''' and with no arguments both browsers show it.
    ''' </summary>
    Public Sub ArgumentHandler()

        Dim strArgument, CliItem As String
        strArgument = ""
        If My.Application.CommandLineArgs.Count <> 0 Then

            For Each CliItem In My.Application.CommandLineArgs
                If LCase(Microsoft.VisualBasic.Left(CliItem, 7)) = "/source" Then
                    ' Each switch must be followed by its path. IndexOf finds the first argument
                    ' with the same text, so the path used is the one after that first occurrence.
                    strArgument = My.Application.CommandLineArgs.Item(My.Application.CommandLineArgs.IndexOf(CliItem) + 1)
                    If LCase(Microsoft.VisualBasic.Right(strArgument, 4)) = ".zip" Then
                        UnzipFiles(strArgument, True)
                    Else
                        CollectInfo(strArgument, True)
                    End If
                    wbTargetInfo.DocumentText = strInitialBrowserText
                End If

                If LCase(Microsoft.VisualBasic.Left(CliItem, 7)) = "/target" Then
                    strArgument = My.Application.CommandLineArgs.Item(My.Application.CommandLineArgs.IndexOf(CliItem) + 1)
                    If LCase(Microsoft.VisualBasic.Right(strArgument, 4)) = ".zip" Then
                        UnzipFiles(strArgument, False)
                    Else
                        CollectInfo(strArgument, False)
                    End If
                    wbSourceInfo.DocumentText = strInitialBrowserText
                End If
            Next
        Else
            wbSourceInfo.DocumentText = strInitialBrowserText
            wbTargetInfo.DocumentText = strInitialBrowserText
        End If

    End Sub

    ''' <summary>
    ''' Packs the side flag and path into a COPYDATASTRUCT for the other instance's main window.
    ''' CLng(True) is -1, so a source message carries -1 and a target message carries 0, and the
    ''' receiver tests only for nonzero.
    ''' </summary>
    Private Sub SendMessageWrapper(ByVal objProcess As Process, ByVal bMsg As Boolean, ByVal strMsg As String)
        Dim cds As New COPYDATASTRUCT()
        Dim pcds As IntPtr = System.IntPtr.Zero
        Try
            cds.dwData = CType(CLng(bMsg), IntPtr)
            ' Byte count of the UTF-16 text plus its terminator. For example "C:\a" has 4
            ' characters, giving 2 * 5 = 10 bytes.
            cds.cbData = 2 * (strMsg.Length() + 1)
            cds.lpData = Runtime.InteropServices.Marshal.StringToCoTaskMemUni(strMsg)
            ' WM_COPYDATA passes a pointer in lParam, so the structure itself must sit in
            ' unmanaged memory. SendMessage is synchronous, so both blocks can be freed in Finally
            ' once it returns.
            pcds = Runtime.InteropServices.Marshal.AllocCoTaskMem(Runtime.InteropServices.Marshal.SizeOf(cds))
            Runtime.InteropServices.Marshal.StructureToPtr(cds, pcds, True)
            Dim i As Integer = SendMessage(objProcess.MainWindowHandle, WM_COPYDATA, IntPtr.Zero, pcds)
            ' ReceiveMessageWrapper sets Result to 0 on success and 1 after its own error box, and
            ' SendMessage returns that Result. A nonzero value therefore means the other copy
            ' failed to handle the path.
            If (0 <> i) Then
                MsgBox("Unexpected Win32 error trying to send message: " & i)
            End If
        Finally
            Runtime.InteropServices.Marshal.FreeCoTaskMem(cds.lpData)
            Runtime.InteropServices.Marshal.FreeCoTaskMem(pcds)
        End Try
    End Sub

    ''' <summary>
    ''' WM_COPYDATA is consumed here and not passed to the base class; every other message takes the
    ''' normal route.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        If WM_COPYDATA = msg.Msg Then
            ReceiveMessageWrapper(msg)
        Else
            MyBase.WndProc(msg)
        End If
    End Sub

    ''' <summary>
    ''' Reads the structure that lParam points to, decodes the side flag and the path, strips
    ''' invalid path characters, and then routes the path the same way as the command line.
    ''' </summary>
    Private Sub ReceiveMessageWrapper(ByRef msg As System.Windows.Forms.Message)
        Try
            Dim bIsSourceMsg As Boolean
            Dim FoundAt As Integer
            Dim cds As COPYDATASTRUCT = CType(Runtime.InteropServices.Marshal.PtrToStructure(msg.LParam, GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
            bIsSourceMsg = (CInt(cds.dwData) <> 0)
            ' The length cbData / 2 includes the terminator. For example, 10 bytes give 5
            ' characters, "C:\a" plus a null, and the null is among the invalid path characters
            ' removed below.
            Dim strMsg As String = Runtime.InteropServices.Marshal.PtrToStringUni(cds.lpData, cds.cbData / 2)

            For Each c As Char In System.IO.Path.GetInvalidPathChars()
                ' InStr serves only as a pre-test; Replace then removes every occurrence of that
                ' character.
                FoundAt = InStr(strMsg, c, CompareMethod.Binary)
                If FoundAt > 0 Then strMsg = Replace(strMsg, c.ToString, "")
            Next
            If LCase(Microsoft.VisualBasic.Right(strMsg, 4)) = ".zip" Then
                UnzipFiles(strMsg, bIsSourceMsg)
            Else
                CollectInfo(strMsg, bIsSourceMsg)
            End If
            msg.Result = CType(0, IntPtr)
        Catch ex As Exception
            MsgBox(String.Format("An error occurred while receiving the message: {0}: {1}", ex.Message, ex.StackTrace), MsgBoxStyle.Critical)
            msg.Result = CType(1, IntPtr)
        End Try
    End Sub

#End Region

#Region "Methods and General Subs"
    ''' <summary>
    ''' Each tab's repaint refits the Message column of that tab's grid.
    ''' </summary>
    Private Sub tabTargetApp_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tabTargetApp.Paint
        MessageColumnFill(dgvTargetApp)
    End Sub

    Private Sub tabSourceApp_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tabSourceApp.Paint
        MessageColumnFill(dgvSourceApp)
    End Sub

    Private Sub tabTargetSys_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tabTargetSys.Paint
        MessageColumnFill(dgvTargetSys)
    End Sub

    Private Sub tabSourceSys_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles tabSourceSys.Paint
        MessageColumnFill(dgvSourceSys)
    End Sub

    ''' <summary>
    ''' Records the path as the current source or target path, selects that side's application tab,
    ''' and runs ServerInfo.ProcessDtInfo on the folder, with a wait cursor shown meanwhile.
    ''' </summary>
    Private Sub CollectInfo(ByVal strDirPath As String, ByVal bolIsSource As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Dim objServerInfo As New ServerInfo
        If bolIsSource = False Then
            strTargetPath = strDirPath
            objServerInfo.IsSource = False
            tabEvents.SelectedTab = tabTargetApp
        Else
            strSourcePath = strDirPath
            objServerInfo.IsSource = True
            tabEvents.SelectedTab = tabSourceApp
        End If
        objServerInfo.DTInfoPath = strDirPath
        objServerInfo.ProcessDtInfo()
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        wbTargetInfo.Height = SplitContainer2.Height - 45
        wbSourceInfo.Height = SplitContainer2.Height - 45
    End Sub

    ''' <summary>
    ''' Setting Fill and then None sizes the Message column once to the remaining width and then
    ''' frees it for manual resizing. The Try ignores a grid that has no Message column yet, for
    ''' example before binding.
    ''' </summary>
    Public Sub MessageColumnFill(ByVal dgv As DataGridView)
        Try
            dgv.Columns("Message").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgv.Columns("Message").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        wbTargetInfo.Height = SplitContainer2.Height - 45
        wbSourceInfo.Height = SplitContainer2.Height - 45
        wbSourceApp.Height = SplitContainer1.Panel2.Height - 90
        wbTargetApp.Height = SplitContainer1.Panel2.Height - 90
        wbSourceSys.Height = SplitContainer1.Panel2.Height - 90
        wbTargetSys.Height = SplitContainer1.Panel2.Height - 90
    End Sub
#End Region

#Region "Source and Target Network Path Drag and Drop Events"

    Private Sub txtSourcePath_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSourcePath.DragDrop
        FileDropHandler(True, e)
    End Sub

    Private Sub txtTargetPath_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtTargetPath.DragDrop
        FileDropHandler(False, e)
    End Sub

    ''' <summary>
    ''' Uses only the first dropped item and routes it the same way as the command line: a name
    ''' ending in ".zip" is unzipped, and anything else is loaded as a folder.
    ''' </summary>
    Private Sub FileDropHandler(ByVal bolIsSource As Boolean, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim strDir As String
        Me.Cursor = Cursors.WaitCursor
        Dim FileList() As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then Exit Sub
        FileList = CType(e.Data.GetData(DataFormats.FileDrop), String())
        strDir = FileList(0)
        If Microsoft.VisualBasic.Right(strDir, 4) = ".zip" Then
            UnzipFiles(strDir, bolIsSource)
        Else
            CollectInfo(strDir, bolIsSource)
        End If
    End Sub

    ''' <summary>
    ''' Clears or hides that side's views, works out the extraction folder, creates it, may add a
    ''' shortcut, extracts the archive into it and then loads the extracted folder through
    ''' CollectInfo.
    ''' </summary>
    Private Sub UnzipFiles(ByVal strDirectory As String, ByVal bolIsSource As Boolean)
        Dim zf As String = strDirectory
        Dim zip As FastZip
        Dim events As FastZipEvents
        Dim extractDir As Object
        Dim CASNumber As String
        Dim cas As String
        Dim strParent As String = My.Computer.FileSystem.GetParentPath(strDirectory)
        cas = ""
        CASNumber = ""
        events = New FastZipEvents()
        zip = New FastZip(events)

        Me.Focus()
        Me.BringToFront()
        Me.Refresh()

        If bolIsSource = True Then
            wbSourceInfo.Hide()
            dgvSourceApp.DataSource = Nothing
            dgvSourceSys.DataSource = Nothing

            wbSourceApp.DocumentText = ""
            wbSourceSys.DocumentText = ""

        End If
        If bolIsSource = False Then
            wbTargetInfo.Hide()
            dgvTargetApp.Hide()
            dgvTargetSys.Hide()
        End If

        events.Progress = New ProgressHandler(AddressOf UnzipProgress)
        StatusStripLabel.Text = "Unzipping files..."

        ' The folder name is the archive's file name with ".zip" removed, for example
        ' "D:\in\CAS-123456_logs.zip" gives "CAS-123456_logs". Replace removes every ".zip" in the
        ' name.
        extractDir = Replace(My.Computer.FileSystem.GetName(zf), ".zip", "")

        If My.Settings.ExtractDir <> "" Then
            strDirectory = My.Settings.ExtractDir
            If Microsoft.VisualBasic.Right(strDirectory, 1) <> "\" Then strDirectory = strDirectory & "\"
            Try
                ' The last match wins. With ExtractDir set to "E:\x", the example archive extracts
                ' to "E:\x\CAS-123456\CAS-123456_logs". With no match, Item(-1) throws, the error
                ' is ignored, CASNumber stays "" and no case subfolder is added.
                Dim matches As System.Text.RegularExpressions.MatchCollection = Regex.Matches(zf, "CAS-\d\d\d\d\d\d", RegexOptions.IgnoreCase)
                CASNumber = matches.Item(matches.Count - 1).Value
            Catch ex As Exception
            End Try
            If CASNumber <> "" Then
                strDirectory = strDirectory & CASNumber & "\"
            End If
            ' cas keeps the folder that holds the extraction, with the case subfolder when one was
            ' found; it is later used as the shortcut target.
            cas = strDirectory
            strDirectory = strDirectory & extractDir
        Else
            ' With no ExtractDir setting, extraction goes beside the archive, for example
            ' "D:\in\logs.zip" extracts to "D:\in\logs".
            strDirectory = Microsoft.VisualBasic.Left(strDirectory, Len(strDirectory) - 4)
        End If

        Directory.CreateDirectory(strDirectory)
        ' Pumps messages until the new directory is visible before anything is written into it.
        Do Until Directory.Exists(strDirectory)
            Application.DoEvents()
        Loop
        ' A nonzero InStr position counts as True, so a shortcut is made only when ExtractDir is
        ' set and the archive's parent path contains the fixed fragment. Shortcut errors are
        ' ignored so extraction still goes ahead.
        If My.Settings.ExtractDir <> "" And InStr(strParent, "ftp-inprogress\Active Tickets\") Then
            Try
                CreateShortCut(CASNumber & " on " & My.Computer.Name, strParent, cas, cas)
            Catch ex As Exception
            End Try
        End If
        ExtractZipWithinFolder(zf, strDirectory)
        CollectInfo(strDirectory, bolIsSource)
    End Sub

    ''' <summary>
    ''' Resolves every entry against the base folder and skips any entry whose full path lands
    ''' outside it. The trailing separator matters: with base "C:\out\", an entry "..\evil.txt"
    ''' resolves to "C:\evil.txt" and is skipped, and a sibling such as "C:\out2\" cannot pass the
    ''' prefix test.
    ''' </summary>
    Private Sub ExtractZipWithinFolder(ByVal zipPath As String, ByVal targetDir As String)
        Dim basePath As String = Path.GetFullPath(targetDir)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath = basePath & Path.DirectorySeparatorChar
        Using zipArchive As New ZipFile(zipPath)
            For Each entry As ZipEntry In zipArchive
                Dim destPath As String = Path.GetFullPath(Path.Combine(basePath, entry.Name))
                If Not destPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then Continue For
                If entry.IsDirectory Then
                    Directory.CreateDirectory(destPath)
                    Continue For
                End If
                ' Entries that are neither directories nor files are skipped.
                If Not entry.IsFile Then Continue For
                StatusStripLabel.Text = "Unzipping " & entry.Name & "..."
                Me.Refresh()
                ' Repaints the status label and keeps the window responsive between entries.
                Application.DoEvents()
                ' Creates the parent folders of entries whose folders have no directory entry of
                ' their own.
                Directory.CreateDirectory(Path.GetDirectoryName(destPath))
                Using input As Stream = zipArchive.GetInputStream(entry)
                    Using output As FileStream = File.Create(destPath)
                        StreamUtils.Copy(input, output, New Byte(4095) {})
                    End Using
                End Using
                ' Gives the extracted file the timestamp stored in the archive.
                File.SetLastWriteTime(destPath, entry.DateTime)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Progress callback for FastZip events; it updates the status label in the same way as the
    ''' extraction loop.
    ''' </summary>
    Private Sub UnzipProgress(ByVal sender As Object, ByVal e As ProgressEventArgs)
        StatusStripLabel.Text = "Unzipping " & e.Name & "..."
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub txtSourcePath_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSourcePath.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub txtTargetPath_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtTargetPath.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' For each top-level "*statistic*.sts" file in that side's path text box, runs the stat tool
    ''' twice to write "-source.csv" and "-target.csv" files beside it. The 5.2 tool is chosen when
    ''' the side's version starts with "5.2".
    ''' </summary>
    Private Sub ProcessStatsFiles(ByVal bolIsSource As Boolean)
        Dim strStatFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim strArgs As String
        Dim strStat As String
        Dim strOut As String = ""
        Dim strDir As String
        Dim strTool As String = ""

        strDir = IIf(bolIsSource, txtSourcePath.Text, txtTargetPath.Text)
        If bolIsSource Then
            If Strings.Left(strSourceVersion, 3) = "5.2" Then
                strTool = strDtstat52
            Else
                strTool = strDtstat
            End If
        Else
            If Strings.Left(strTargetVersion, 3) = "5.2" Then
                strTool = strDtstat52
            Else
                strTool = strDtstat
            End If
        End If


        strStatFiles = My.Computer.FileSystem.GetFiles(strDir, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*statistic*.sts"})
        For Each strStat In strStatFiles
            ' Drops the last four characters, ".sts", for example "D:\l\x_statistic.sts" becomes
            ' "D:\l\x_statistic-source.csv". Any earlier output is deleted first, and a missing
            ' file is ignored.
            strOut = Microsoft.VisualBasic.Left(strStat, Len(strStat) - 4) & "-source.csv"
            strArgs = " -p -f """ & strStat & """ -s """ & strOut & """"
            Try
                My.Computer.FileSystem.DeleteFile(strOut)
            Catch ex As Exception
            End Try
            ' Process.Start does not wait, so the two conversions per file can run at the same
            ' time. The tool path is passed bare, which also allows spaces.
            Process.Start(strTool, strArgs)
            strOut = Microsoft.VisualBasic.Left(strStat, Len(strStat) - 4) & "-target.csv"
            ' The second run uses the -st switch in place of -s to produce the target file.
            strArgs = " -p -f """ & strStat & """ -st """ & strOut & """"
            Try
                My.Computer.FileSystem.DeleteFile(strOut)
            Catch ex As Exception
            End Try
            Process.Start(strTool, strArgs)

        Next
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ProcessStatsFiles(False)
    End Sub
#End Region

    ''' <summary>
    ''' Routes a loaded dataset to the grid, status label, cancel button, browser and time zone of
    ''' the matching side by its DataSetName. Only the first table is used, and any other name is
    ''' ignored.
    ''' </summary>
    Public Sub BindDataGridView(ByVal ds As DataSet)
        Select Case ds.DataSetName
            Case "SourceAppEvents"
                BindDataGridDetail(lblSourceAppStatus, dgvSourceApp, ds.Tables(0), btnSourceAppCancel, wbSourceApp, strSourceTimezone)

            Case "SourceSysEvents"
                BindDataGridDetail(lblSourceSysStatus, dgvSourceSys, ds.Tables(0), btnSourceSysCancel, wbSourceSys, strSourceTimezone)

            Case "TargetAppEvents"
                BindDataGridDetail(lblTargetAppStatus, dgvTargetApp, ds.Tables(0), btnTargetAppCancel, wbTargetApp, strTargetTimezone)

            Case "TargetSysEvents"
                BindDataGridDetail(lblTargetSysStatus, dgvTargetSys, ds.Tables(0), btnTargetSysCancel, wbTargetSys, strTargetTimezone)
        End Select
    End Sub

    ''' <summary>
    ''' Builds an HTML header with a "filter:" link giving the record count, then binds the table.
    ''' It disables the cancel button, formats the grid and optionally shifts timestamps while the
    ''' grid is hidden, and then appends the application or system summary.
    ''' </summary>
    Private Sub BindDataGridDetail(ByVal lbl As Label, ByVal dgv As DataGridView, ByVal tbl As DataTable, ByVal btn As Button, ByVal wb As WebBrowser, ByVal tz As String)

        Dim str As String = "<head><style> " & vbCrLf &
                 "BODY {margin-top: 1mm; margin-left: 1mm; margin-right: 1mm; font-size: 9pt; font-family: arial;}" & vbCrLf &
                 " </style>"
        str = str & "<center><b><a href='filter:'>" & tbl.Rows.Count & " records</a></b></center><hr>"
        dgv.DataSource = tbl
        btn.Enabled = False
        ' The grid stays hidden while formatting and timestamp changes run, so it does not repaint
        ' after each change.
        dgv.Visible = False
        FormatDataGrid(dgv)
        If My.Settings.AdjustEventTimestamps Then AdjustEventTimestamps(tbl)

        dgv.Visible = True
        ' The App grids get the application summary and the Sys grids the system summary; the two
        ' InStr tests are exact opposites.
        If InStr(dgv.Name, "App") Then str = str & GetAppEventSummary(tbl)
        If InStr(dgv.Name, "App") = False Then str = str & GetSysEventSummary(tbl)

        'These are here so the text properties of the label controls get set last and prevent the repainting dgv problem
        lbl.SendToBack()
        lbl.Text = ""
        wb.Show()
        wb.DocumentText = str
    End Sub

    ''' <summary>
    ''' Picks the time zone by whether the DataSetName contains "source" and converts each row's
    ''' Time from this machine's zone to the server's zone. An empty zone name shows a message and
    ''' leaves the rows unchanged.
    ''' </summary>
    Public Sub AdjustEventTimestamps(ByRef tbl As DataTable)
        Dim strTime As Date
        Dim localTimeZone As TimeZoneInfo = TimeZoneInfo.Local
        Dim strDsTz As String = ""
        If InStr(Strings.LCase(tbl.DataSet.DataSetName), "source") Then
            strDsTz = strSourceTimezone
        Else
            strDsTz = strTargetTimezone
        End If
        If strDsTz = "" Then
            MsgBox("Can't adjust event times due to unknown timezone")
            Exit Sub
        End If
        Dim serverTimeZone As TimeZoneInfo = GetTimeZone(strDsTz)
        For Each dtrow As DataRow In tbl.Rows
            strTime = dtrow.Item("Time")
            ' Example: with a local zone of UTC+1 and a server zone of UTC-5, 12:00 becomes 06:00.
            ' If the zone name matched nothing, GetTimeZone returns the local zone and times stay
            ' as they were.
            dtrow("Time") = TimeZoneInfo.ConvertTime(strTime, localTimeZone, serverTimeZone)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first system time zone whose daylight or standard name equals the text exactly,
    ''' or the local zone when none matches.
    ''' </summary>
    Public Function GetTimeZone(ByVal strServerTimezone As String)
        Dim tz As TimeZoneInfo
        Dim timeZones As System.Collections.ObjectModel.ReadOnlyCollection(Of TimeZoneInfo) = TimeZoneInfo.GetSystemTimeZones()
        tz = TimeZoneInfo.Local

        For Each objZone As TimeZoneInfo In timeZones
            If objZone.DaylightName = strServerTimezone Then
                tz = objZone
                Exit For
            ElseIf objZone.StandardName = strServerTimezone Then
                tz = objZone
                Exit For
            End If
        Next
        Return tz
    End Function

    ''' <summary>
    ''' Builds the system-event summary by passing the shared string and a "filter:" link prefix for
    ''' each of four event IDs to GetNumberOfEvents, in a fixed order.
    ''' </summary>
    Function GetSysEventSummary(ByVal eventtable As DataTable)
        Dim strSummary As String = ""
        Call GetNumberOfEvents(eventtable, "8192", strSummary, "<a href='filter:8192' title='8192: Kernel memory (paged pool) was exhausted.'>8192 Events: ")
        Call GetNumberOfEvents(eventtable, "8196", strSummary, "<a href='filter:8196' title='8196: The maximum amount of memory for replication queuing has been " _
                               & "reached.'>8196 Events: ")
        Call GetNumberOfEvents(eventtable, "16384", strSummary, "<a href='filter:16384' title='16384: Encountered an unrecoverable error. Replication is stopp" _
                               & "ed. A reboot of the server is required to re-enable replication.'>16384 Events: ")
        Call GetNumberOfEvents(eventtable, "16392", strSummary, "<a href='filter:16392' title='16392: An internal error occurred.'>16392 Events: ")
        Return strSummary
    End Function

End Class
