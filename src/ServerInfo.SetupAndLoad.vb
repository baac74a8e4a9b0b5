' Prepares one side of a source/target comparison from a folder of collected server data, selected
' by IsSource and rooted at DTInfoPath. It resets that side's controls, starts the HTML page for
' its report, maps shared UNC paths to a local drive, and hands event log files to an external
' viewer or to background EventLoader jobs. It also rewrites a cluster report into name-value
' lines, drops one bad line from an XML report, and scans an exported Software registry hive with
' one shared reader. The hive readers run in a fixed order because each one continues where the
' previous one stopped.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Data.SqlClient
Partial Class ServerInfo

#Region "Properties"
    Public Property GalmeRixPath()
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Starts BrowserText with a style block and two script helpers. ShowHideObject toggles an
    ''' element's display between hidden and shown, and Copy2Clipboard copies an element's
    ''' innerText. Both rely on document.all and clipboardData from older Internet Explorer. The
    ''' page ends with &lt;body&gt;&lt;ul&gt; still open so that list items can be appended.
    ''' </summary>
    Public Sub SetupBrowserText()
        ' Refresh repaints the form so the status text shows before the work that follows.
        frmMain.StatusStripLabel.Text = "Setting up the display page..."
        frmMain.Refresh()
        BrowserText = "<head><style> LI {font-size: 10pt; margin-left: 0mm; line-height: 5mm}" & vbNewLine
        BrowserText &= "BODY {margin-top: 2mm; margin-left: 5mm; margin-right: 5mm; font-size: 10pt; font-family: arial}" & vbNewLine
        BrowserText &= "UL {margin-left: .1in; margin-right: .1in}" & vbNewLine
        BrowserText &= " </style>"

        BrowserText &= "<SCRIPT language='javascript'>" & vbNewLine
        BrowserText &= "function ShowHideObject( targetId )" & vbNewLine
        BrowserText &= "{" & vbNewLine
        BrowserText &= vbTab & "target = document.all( targetId );" & vbNewLine
        BrowserText &= vbTab & "if (target.style.display == 'none')" & vbNewLine
        BrowserText &= vbTab & "{" & vbNewLine
        BrowserText &= vbTab & vbTab & "target.style.display = '';" & vbNewLine
        BrowserText &= vbTab & "} else {" & vbNewLine
        BrowserText &= vbTab & vbTab & "target.style.display = 'none';" & vbNewLine
        BrowserText &= vbTab & "}" & vbNewLine
        BrowserText &= "}" & vbNewLine
        BrowserText &= "function Copy2Clipboard(x)" & vbNewLine
        BrowserText &= "{" & vbNewLine
        BrowserText &= "copydiv = document.all(x);" & vbNewLine
        BrowserText &= "formtext = copydiv.innerText;" & vbNewLine
        BrowserText &= "clipboardData.setData('Text',formtext);" & vbNewLine
        BrowserText &= "}</SCRIPT>" & vbNewLine
        BrowserText &= "</head>" & vbNewLine
        BrowserText &= "<body><ul>"
    End Sub

    ''' <summary>
    ''' IsSource chooses the source or the target set of controls. For that side, it unbinds both
    ''' grids, enables the open-directory and copy-report menu items, and hides the info browser
    ''' until it is filled.
    ''' </summary>
    Public Sub SetupGuiElements()
        frmMain.StatusStripLabel.Text = "Setting up GUI elements..."
        frmMain.Refresh()
        Select Case IsSource
            Case False
                frmMain.dgvTargetApp.DataSource = Nothing
                frmMain.dgvTargetSys.DataSource = Nothing
                frmMain.miTargetOpenDirectory.Enabled = True
                frmMain.miTargetCopyReportToClipboard.Enabled = True
                frmMain.wbTargetInfo.Hide()
            Case True
                frmMain.dgvSourceApp.DataSource = Nothing
                frmMain.dgvSourceSys.DataSource = Nothing
                frmMain.miSourceOpenDirectory.Enabled = True
                frmMain.miSourceCopyReportToClipboard.Enabled = True
                frmMain.wbSourceInfo.Hide()
        End Select
        frmMain.StatusStripLabel.Text = "Setting up the display page..."
        frmMain.Refresh()
    End Sub

    ''' <summary>
    ''' Rewrites DTInfoPath so that either spelling of the shared active-tickets UNC root becomes
    ''' the locally mapped drive. The match ignores case, through LCase here and vbTextCompare in
    ''' Replace.
    ''' </summary>
    Public Sub ReplaceUNC()
        If InStr(LCase(DTInfoPath), "\\fileserver.example\ftpsite\ftp-inprogress\active tickets") Or _
           InStr(LCase(DTInfoPath), "\\fileserver.example\data\ftp\ftp-inprogress\active tickets") Then
            ' An empty result means no mapped drive was found. The path is then left unchanged,
            ' and at most the warning is shown.
            If GetDriveMappedToFtpSite() <> "" Then
                DTInfoPath = Replace(DTInfoPath, "\\fileserver.example\ftpsite\ftp-inprogress\active tickets", GetDriveMappedToFtpSite, , , vbTextCompare)
                DTInfoPath = Replace(DTInfoPath, "\\fileserver.example\data\ftp\ftp-inprogress\active tickets", GetDriveMappedToFtpSite, , , vbTextCompare)
            Else
                ' The warning appears only while the setting is on. Answering No turns it off, and
                ' the settings are saved whichever answer is given.
                If My.Settings.DriveMapWarning Then
                    Select Case MsgBox("You don't seem to have a drive mapped to ""\\fileserver.example\data\ftp\ftp-inprogress\Active Tickets.""  Event logs at this location will not be loaded in the built-in viewer unless a drive is mapped." & _
                                vbNewLine & vbNewLine & _
                                "Do you wish to continue receiving this warning?", MsgBoxStyle.YesNo)
                        Case MsgBoxResult.No
                            My.Settings.DriveMapWarning = False
                    End Select
                    My.Settings.Save()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' EnumNetworkDrives returns a flat list of pairs: the drive name at each even index and its
    ''' remote path at the next index. For example, the items ("Z:", "\\...\active tickets") return
    ''' "Z:". An empty string means no drive maps either UNC root.
    ''' </summary>
    Private Function GetDriveMappedToFtpSite() As String
        Dim DriveEnumerator As Object
        Dim wshNetwork = CreateObject("WScript.Network")
        DriveEnumerator = wshNetwork.EnumNetworkDrives
        For i = 0 To DriveEnumerator.Count - 1 Step 2
            If InStr(LCase(DriveEnumerator.Item(i + 1)), "\\fileserver.example\ftpsite\ftp-inprogress\active tickets") Or _
           InStr(LCase(DriveEnumerator.Item(i + 1)), "\\fileserver.example\data\ftp\ftp-inprogress\active tickets") Then
                Return DriveEnumerator.Item(i)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' A file may go to either viewer or to both. The external viewer is launched once, when
    ''' exactly two files have been collected, and both paths are passed quoted after /openfile.
    ''' </summary>
    Public Sub LoadEventLogs(ByVal file As String)
        If My.Settings.UseEventLogExplorer = True Then
            EventLogsToOpen.Add(file)
            If EventLogsToOpen.Count = 2 Then
                Process.Start(My.Settings.EventLogExplorerPath, _
                              "/openfile """ & EventLogsToOpen(0) & Chr(34) & " " & Chr(34) & EventLogsToOpen(1) & Chr(34))
            End If
        End If
        If My.Settings.UseBuiltInEventViewer Then
            ' The four branches pick the pane from IsSource and a case-insensitive substring match
            ' on the classic or the newer event log file name. Each branch cancels that pane's
            ' running worker and replaces it with a new BackgroundWorker before the new load
            ' starts.
            If IsSource = True And (InStr(LCase(file), "appevent.evt") Or InStr(LCase(file), "application.evtx")) Then
                Dim AppThread As New EventLoader
                EventLoader.CancelThread(frmMain.bwSourceApp)
                frmMain.bwSourceApp = New BackgroundWorker
                AppThread.EventLogType = LogType.SourceApplication
                AppThread.Filename = file
                frmMain.lblSourceAppStatus.BringToFront()
                frmMain.wbSourceApp.Hide()
                frmMain.lblSourceAppStatus.Text = "Loading..."
                frmMain.btnSourceAppCancel.Enabled = True
                AppThread.LoadEvents()

            End If
            If IsSource = True And (InStr(LCase(file), "sysevent.evt") Or InStr(LCase(file), "system.evtx")) Then
                Dim SysThread As New EventLoader
                EventLoader.CancelThread(frmMain.bwSourceSys)
                frmMain.bwSourceSys = New BackgroundWorker
                SysThread.EventLogType = LogType.SourceSystem
                SysThread.Filename = file
                frmMain.lblSourceSysStatus.BringToFront()
                frmMain.wbSourceSys.Hide()
                frmMain.lblSourceSysStatus.Text = "Loading..."
                frmMain.btnSourceSysCancel.Enabled = True
                SysThread.LoadEvents()

            End If
            If IsSource = False And (InStr(LCase(file), "appevent.evt") Or InStr(LCase(file), "application.evtx")) Then
                Dim AppThread As New EventLoader
                EventLoader.CancelThread(frmMain.bwTargetApp)
                frmMain.bwTargetApp = New BackgroundWorker
                AppThread.EventLogType = LogType.TargetApplication
                AppThread.Filename = file
                frmMain.lblTargetAppStatus.BringToFront()
                frmMain.wbTargetApp.Hide()
                frmMain.lblTargetAppStatus.Text = "Loading..."
                frmMain.btnTargetAppCancel.Enabled = True
                AppThread.LoadEvents()
            End If
            If IsSource = False And (InStr(LCase(file), "sysevent.evt") Or InStr(LCase(file), "system.evtx")) Then
                Dim SysThread As New EventLoader
                EventLoader.CancelThread(frmMain.bwTargetSys)
                frmMain.bwTargetSys = New BackgroundWorker
                SysThread.EventLogType = LogType.TargetSystem
                SysThread.Filename = file
                frmMain.lblTargetSysStatus.BringToFront()
                frmMain.wbTargetSys.Hide()
                frmMain.lblTargetSysStatus.Text = "Loading..."
                frmMain.btnTargetSysCancel.Enabled = True
                SysThread.LoadEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs at most once per folder, because an existing ~ClusterReport.txt stops it. Files under
    ''' 200 bytes are also skipped.
    ''' </summary>
    Public Sub ReformatClusterReport(ByVal file As String)
        If System.IO.File.Exists(DTInfoPath & "\~ClusterReport.txt") Then Exit Sub
        If GetFileSize(file) < 200 Then Exit Sub
        frmMain.StatusStripLabel.Text = "Reformatting the cluster report..."
        frmMain.Refresh()
        Dim output As String = ""
        Dim newline As String = ""
        Dim name As String = ""
        Dim TagNames As New ArrayList
        TagNames = GetClusterPropsArray()

        Dim ClusterReader As StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        Do Until ClusterReader.EndOfStream
            newline = ClusterReader.ReadLine
            name = Trim(newline)
            ' Blank lines are dropped from the output.
            If name = "" Then Continue Do
            For Each xname In TagNames
                ' When a trimmed line equals a known property name, the next line is read as its
                ' value. For example, "Name" followed by "  Cluster1" becomes "Name: Cluster1".
                If name = xname Then
                    newline &= ": " & Trim(ClusterReader.ReadLine)
                    Exit For
                End If
            Next
            ' Each kept line is preceded by a newline, so the output starts with an empty line.
            output &= vbNewLine & newline
        Loop
        ClusterReader.Close()
        System.IO.File.AppendAllText(DTInfoPath & "\~ClusterReport.txt", output)

    End Sub

    ''' <summary>
    ''' Reads ClusterProps.xml from the application folder into a table named ClusProps. It returns
    ''' the first column of every row as the list of property names.
    ''' </summary>
    Private Function GetClusterPropsArray()
        Dim TagNamesArray As New ArrayList
        Dim TagNamesTable As New DataTable
        TagNamesTable.TableName = "ClusProps"
        TagNamesTable.Columns.Add("PropName")
        TagNamesTable.ReadXml(My.Application.Info.DirectoryPath & "\ClusterProps.xml")
        For Each row As DataRow In TagNamesTable.Rows
            TagNamesArray.Add(row.Item(0))
        Next
        Return TagNamesArray
    End Function

    ''' <summary>
    ''' Returns the length of the file in bytes.
    ''' </summary>
    Public Function GetFileSize(ByVal filename As String)
        Return New System.IO.FileInfo(filename).Length
    End Function

    ''' <summary>
    ''' Copies the file with the line at the 1-based position linenumber left out; for example,
    ''' linenumber 3 drops the third line. The copy goes to file.new. The original is then kept as
    ''' file.old, and the copy takes the original name.
    ''' </summary>
    Public Sub FixXmlWithInvalidChars(ByVal file, ByVal linenumber)
        Dim thisline As Integer
        Dim output As String = ""
        Dim name As String = ""

        frmMain.StatusStripLabel.Text = "Fixing bad data in MSDReport"
        frmMain.Refresh()

        Dim FileReader As StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        Do Until FileReader.EndOfStream
            thisline += 1
            If thisline <> linenumber Then
                output &= FileReader.ReadLine & vbNewLine
            Else
                FileReader.ReadLine()
            End If
        Loop
        FileReader.Close()

        System.IO.File.WriteAllText(file & ".new", output)

        ' Any earlier .old copy is deleted first, so the rename below does not collide with it.
        If System.IO.File.Exists(file & ".old") Then
            frmMain.StatusStripLabel.Text = "Deleting .old file"
            My.Computer.FileSystem.DeleteFile(file & ".old")
        End If

        frmMain.StatusStripLabel.Text = "Renaming original file"
        frmMain.Refresh()
        name = My.Computer.FileSystem.GetName(file)
        Try
            My.Computer.FileSystem.RenameFile(file, name & ".old")
        Catch ex As Exception
            ' The original stays in place, so the fixed copy is not renamed onto it.
            MsgBox(ex.Message)
            Exit Sub
        End Try
        My.Computer.FileSystem.RenameFile(file & ".new", name)
    End Sub

    ''' <summary>
    ''' All four readers share the one StreamReader and move it forward. Changing their order
    ''' changes which lines each of them sees.
    ''' </summary>
    Public Sub MineSoftwareHive(ByVal file As String)
        frmMain.StatusStripLabel.Text = "Mining LocalMachine_Software..."
        frmMain.Refresh()
        Using rdr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
            GetDotNetVersions(rdr)
            GetVirtualTargets(rdr)
            GetDCRetryList(rdr)
            GetFailoverMonitors(rdr)
        End Using
    End Sub

    ''' <summary>
    ''' Collects every value under DCRetryList that has the form IPv4 address, colon, port. The
    ''' result is a single list item, with the values separated by "; ", stored in DCRetryList.
    ''' </summary>
    Public Sub GetDCRetryList(ByVal rdr As StreamReader)
        Dim str As String = ""
        Dim RetryList As New ArrayList
        Do While True
            str = rdr.ReadLine
            ' Stops at the end of the file, at the first line of another Software key outside
            ' strNsiHive, or at its Failover subkey. Lines read up to here are consumed.
            If str Is Nothing Or (InStr(str, "HKEY_LOCAL_MACHINE\Software\") <> 0 And _
                InStr(str, strNsiHive) = 0) Or _
                InStr(str, strNsiHive & "\Failover") <> 0 Then
                ' If nothing was found, DCRetryList keeps its earlier value.
                If RetryList.Count = 0 Then Exit Sub
                DCRetryList = "<li><b>DCRetryList: </b>"
                For Each itm In RetryList
                    DCRetryList &= itm & "; "
                Next
                ' Removes the trailing "; " from the last entry. For example, "a; b; " becomes "a;
                ' b" and is then closed with </li>.
                DCRetryList = Left(DCRetryList, Len(DCRetryList) - 2) & "</li>"
                Exit Sub
            End If
            If Regex.Match(str, "DCRetryList\\\b\d{1,3}\.\d{1,3}\.\d{1,3}.\d{1,3}\b ?: ?\d{1,5}\z").Success Then
                str = Right(str, InStr(StrReverse(str), "\") - 1)
                RetryList.Add(str)
            End If
        Loop
    End Sub

#End Region

End Class
