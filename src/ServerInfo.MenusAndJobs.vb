' Sets up the source or target side's context menu from the files found in that server's folders,
' builds an "All Files" dropdown, joins the dtlog files into one, and turns job XML files into
' HTML report pages. IsSource picks between frmMain's source and target controls at almost every
' step. BuildContextMenu first disables every item, then enables those whose files exist, and
' calls BuildFileMenu last. The three job getters all use WriteJobsPage, which reads each job file
' against the ordered XPath list from GetBackupJobProperties. It gathers HTML in one string and
' writes a page only when something was found; each getter stores the returned link only when it
' is not empty.
Imports MSUtil
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Text

Partial Friend Class ServerInfo

    Public Sub BuildContextMenu()
        ' IIf evaluates both branches and returns Object, which is converted on assignment; both
        ' forms exist, so this only selects the side's menu.
        Dim x As ContextMenuStrip = IIf(IsSource, frmMain.cmsSource, frmMain.cmsTarget)
        ' Every item and the DTAM logs' submenu items are disabled first, because the blocks below
        ' only ever enable items. Without this, items from a previously loaded server would stay on.
        For Each Item As ToolStripMenuItem In x.Items
            Item.Enabled = False
        Next
        ' The DTAM logs submenu is not a top-level item of the strip, so its entries need a
        ' separate pass.
        For Each Item As ToolStripItem In IIf(IsSource, frmMain.miSourceDTAMLogs, frmMain.miTargetDtamLogs).DropDownItems
            Item.Enabled = False
        Next

        ' GetFiles here searches only the top level of the folder. A pattern whose extension has
        ' exactly three characters, such as "*.sts", also matches longer extensions that start
        ' with them.
        If Directory.GetFiles(DTInfoPath, "*statistic*.sts").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceStatistics.Enabled = True
                    frmMain.miSourceConvertStatistics.Enabled = True
                Case False
                    frmMain.miTargetStatistics.Enabled = True
                    frmMain.miTargetConvertStatistics.Enabled = True
            End Select
        End If

        ' The two Event Log Explorer items are shared by both sides, so either side's event files
        ' turn them on; only the ELE item is per side.
        If Directory.GetFiles(DTInfoPath, "*.evt*").Length > 0 Then
            frmMain.miOpenAllInEventLogExplorer.Enabled = True
            frmMain.miOpenEventsInNewWindow.Enabled = True
            If IsSource = True Then frmMain.miSourceOpenEventLogsInELE.Enabled = True
            If IsSource = False Then frmMain.miTargetOpenEventLogsInELE.Enabled = True
        End If

        If Directory.GetFiles(DTInfoPath, "*dtlog*.dtl").Length > 0 Then
            If IsSource = True Then frmMain.miSourceDoubleTakeLogs.Enabled = True
            If IsSource = False Then frmMain.miTargetDoubleTakeLogs.Enabled = True
        End If

        ' The DTAM logs are looked for in DtamPath, not DTInfoPath. Each of the five DTAM checks
        ' also enables the submenu parent, so the parent is on when at least one of them matches.
        If Directory.GetFiles(DtamPath, "*dtam.log").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceDTAMLogs.Enabled = True
                    frmMain.miSourceDtamLog.Enabled = True
                Case False
                    frmMain.miTargetDtamLogs.Enabled = True
                    frmMain.miTargetDtamLog.Enabled = True
            End Select
        End If

        If Directory.GetFiles(DtamPath, "*dtam.verbose.log").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceDTAMLogs.Enabled = True
                    frmMain.miSourceDtamVerboseLog.Enabled = True
                Case False
                    frmMain.miTargetDtamLogs.Enabled = True
                    frmMain.miTargetDtamVerboseLog.Enabled = True
            End Select
        End If

        If Directory.GetFiles(DtamPath, "*dtam.verbose.prev.log").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceDTAMLogs.Enabled = True
                    frmMain.miSourceDtamVerbosePrevLog.Enabled = True
                Case False
                    frmMain.miTargetDtamLogs.Enabled = True
                    frmMain.miTargetDtamVerbosePrevLog.Enabled = True
            End Select
        End If

        If Directory.GetFiles(DtamPath, "*exchfailover.log").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceDTAMLogs.Enabled = True
                    frmMain.miSourceExchfailoverLog.Enabled = True
                Case False
                    frmMain.miTargetDtamLogs.Enabled = True
                    frmMain.miTargetExchfailoverLog.Enabled = True
            End Select
        End If

        ' A dfolog file enables both the raw entry and the preened entry.
        If Directory.GetFiles(DtamPath, "*dfolog.log").Length > 0 Then
            Select Case IsSource
                Case True
                    frmMain.miSourceDTAMLogs.Enabled = True
                    frmMain.miSourceDfoLog.Enabled = True
                    frmMain.miSourcePreenedDfoLog.Enabled = True
                Case False
                    frmMain.miTargetDtamLogs.Enabled = True
                    frmMain.miTargetDfoLog.Enabled = True
                    frmMain.miTargetPreenedDfoLog.Enabled = True
            End Select
        End If

        ' Reparse, Delete Files, Open Directory and Copy Report do not depend on any file, so the
        ' current side always gets them.
        If IsSource = False Then
            frmMain.miTargetReparse.Enabled = True
        End If

        If IsSource = True Then
            frmMain.miSourceReparse.Enabled = True
        End If

        If IsSource = False Then
            frmMain.miTargetDeleteFiles.Enabled = True
        End If

        If IsSource = True Then
            frmMain.miSourceDeleteFiles.Enabled = True
        End If

        If Directory.GetFiles(DTInfoPath, "*msdreport.nfo").Length > 0 Then
            If IsSource = False Then
                frmMain.miTargetOpenSysInfo.Enabled = True
            End If

            If IsSource = True Then
                frmMain.miSourceOpenSysInfo.Enabled = True
            End If
        End If

        If Directory.GetFiles(DTInfoPath, "*dtcheck.txt").Length > 0 Then
            If IsSource = True Then
                frmMain.miSourceOpenDTCheck.Enabled = True
            End If

            If IsSource = False Then
                frmMain.miTargetOpenDTCheck.Enabled = True
            End If
        End If

        If Directory.GetFiles(DTInfoPath, "*dbltake.db").Length > 0 Then
            If IsSource = True Then
                frmMain.miSourceOpenDbltakedb.Enabled = True
            End If

            If IsSource = False Then
                frmMain.miTargetOpenDblTakedb.Enabled = True
            End If
        End If

        ' Only the first file GetFiles returns is measured. If GetFileSize gives 200 or less, the
        ' item stays off even though the file exists.
        If Directory.GetFiles(DTInfoPath, "*clusrpt.txt").Length > 0 AndAlso GetFileSize(Directory.GetFiles(DTInfoPath, "*clusrpt.txt", SearchOption.TopDirectoryOnly)(0)) > 200 Then
            If IsSource = False Then
                frmMain.miTargetOpenClusterRpt.Enabled = True
            End If
            If IsSource = True Then
                frmMain.miSourceOpenClusterRpt.Enabled = True
            End If
        End If

        If Directory.GetFiles(DTInfoPath, "*cluster.log").Length > 0 AndAlso GetFileSize(Directory.GetFiles(DTInfoPath, "*cluster.log", SearchOption.TopDirectoryOnly)(0)) > 200 Then
            If IsSource = False Then
                frmMain.miTargetClusterLog.Enabled = True
            End If
            If IsSource = True Then
                frmMain.miSourceClusterLog.Enabled = True
            End If
        End If

        Select Case IsSource
            Case False
                frmMain.miTargetOpenDirectory.Enabled = True
                frmMain.miTargetCopyReportToClipboard.Enabled = True
            Case True
                frmMain.miSourceOpenDirectory.Enabled = True
                frmMain.miSourceCopyReportToClipboard.Enabled = True
        End Select

        ' This runs last because the disable loop above would otherwise turn off an existing All
        ' Files item; BuildFileMenu sets its state itself.
        BuildFileMenu()
    End Sub

    ''' <summary>
    ''' Gives the side's context menu one item whose dropdown lists the folder's top-level files.
    ''' Each entry is named with its file's path, which FileMenuClickHandler opens; the list is
    ''' rebuilt on each call, so new files such as converted statistics appear.
    ''' </summary>
    Public Sub BuildFileMenu()
        Dim cms As ContextMenuStrip = IIf(IsSource, frmMain.cmsSource, frmMain.cmsTarget)
        Dim strName As String = IIf(IsSource, "miSourceFiles", "miTargetFiles")
        Dim miFiles As ToolStripMenuItem = Nothing
        ' The existing item is found by name, so repeated calls reuse it instead of adding another
        ' All Files entry.
        For Each Item As ToolStripMenuItem In cms.Items
            If Item.Name = strName Then miFiles = Item
        Next
        If miFiles Is Nothing Then
            miFiles = New ToolStripMenuItem("All F&iles")
            miFiles.Name = strName
            cms.Items.Add(miFiles)
        End If
        miFiles.DropDownItems.Clear()
        Dim arrFiles() As String = Directory.GetFiles(DTInfoPath, "*", SearchOption.TopDirectoryOnly)
        ' All paths share one folder, so sorting full paths orders the entries by file name,
        ' ignoring case.
        Array.Sort(arrFiles, StringComparer.OrdinalIgnoreCase)
        For Each strFile As String In arrFiles
            Dim mi As New ToolStripMenuItem(Path.GetFileName(strFile))
            mi.Name = strFile
            AddHandler mi.Click, AddressOf frmMain.FileMenuClickHandler
            miFiles.DropDownItems.Add(mi)
        Next
        ' An empty folder leaves the item present but disabled.
        miFiles.Enabled = arrFiles.Length > 0
    End Sub

    ''' <summary>
    ''' Joins the folder's dtlog files, oldest first, into dtlogs-all.dtl. An existing combined
    ''' file is left alone, as the cluster-log steps leave theirs.
    ''' </summary>
    Private Sub OneBigDtLog()
        Dim strOutput As String = DTInfoPath & "\dtlogs-all.dtl"
        ' The output name also matches "*dtlog*.dtl", so this early exit also keeps the combined
        ' file from being read back into a new one.
        If System.IO.File.Exists(strOutput) Then Exit Sub
        Dim arrFiles As ArrayList = frmMain.GetFilesSortedByDate(DTInfoPath, "*dtlog*.dtl")
        ' With no dtlog files, no output file is created.
        If arrFiles.Count = 0 Then Exit Sub
        Dim sb As New StringBuilder()
        For Each strFile As String In arrFiles
            Dim strText As String = My.Computer.FileSystem.ReadAllText(strFile)
            sb.Append(strText)
            ' A CRLF goes in only when the text does not end in LF. For example, text ending "x"
            ' gets one, and text ending "x" & vbCrLf gets none, so each file starts on its own
            ' line.
            If Not strText.EndsWith(vbLf) Then sb.Append(vbCrLf)
        Next
        System.IO.File.WriteAllText(strOutput, sb.ToString())
    End Sub

    Private Sub GetBackupJobs()
        ' Each ? stands for exactly one character, so this needs "Job" followed right away by
        ' eight characters and a hyphen; "HVJob_" names have an underscore there instead.
        Dim strLink As String = WriteJobsPage("*Job????????-????-????-????-????????????.xml", "AnalystBackupJobs.html", "Backup Jobs")
        ' An empty result leaves BackupJobs as it was.
        If strLink <> "" Then BackupJobs = strLink
    End Sub

    ''' <summary>
    ''' Hyper-V job files are named *HVJob_ plus a GUID, which the backup pattern does not match.
    ''' </summary>
    Private Sub GetHVJobs()
        Dim strLink As String = WriteJobsPage("*HVJob_????????-????-????-????-????????????.xml", "AnalystHVJobs.html", "Hyper-V Jobs")
        If strLink <> "" Then HVJobs = strLink
    End Sub

    ''' <summary>
    ''' VRA job files are named *VRAJob_ plus a GUID, which the backup pattern does not match.
    ''' </summary>
    Private Sub GetVRAJobs()
        Dim strLink As String = WriteJobsPage("*VRAJob_????????-????-????-????-????????????.xml", "AnalystVRAJobs.html", "VRA Jobs")
        If strLink <> "" Then VRAJobs = strLink
    End Sub

    ''' <summary>
    ''' Writes strPage in DTInfoPath from the job files that match strPattern and returns the
    ''' report's link item for it, or "" when no job file added anything and no page is written.
    ''' </summary>
    Private Function WriteJobsPage(ByVal strPattern As String, ByVal strPage As String, ByVal strTitle As String) As String
        Dim sTmp As String = ""
        Dim doc As XmlDocument = New XmlDocument()
        ' With no resolver, external DTDs or entities named in a job file are not fetched while
        ' loading.
        doc.XmlResolver = Nothing
        ' Properties are read and shown in this list's order, and several cases below depend on
        ' it.
        Dim Props As ArrayList = GetBackupJobProperties()
        ' Collects one left-column link per job file that has a SourceName.
        Dim aServers As New ArrayList
        Dim Suffix As String
        Dim Header As String

        Suffix = ""

        Header = "<table cellpadding=20><tr><td valign=top><b><nobr>Source Servers</nobr></b><hr>" & vbCrLf

        ' Each ? matches exactly one character, so only names ending in the pattern's prefix plus an
        ' 8-4-4-4-12 GUID and ".xml" are read.
        For Each sPath As String In Directory.GetFiles(DTInfoPath, strPattern, SearchOption.TopDirectoryOnly)
            Try
                ' The same XmlDocument is reused, and each Load replaces its content. A load
                ' failure goes to the catch before any text is added for that file.
                doc.Load(sPath)
                Dim nav As XPathNavigator = doc.CreateNavigator()
                Dim iterator As XPathNodeIterator
                ' This starts just after the last backslash and takes 36 characters, so it is the
                ' start of the file name. For "Job" plus a GUID, that is "Job" plus the GUID's
                ' first 33 characters. It makes the span id unique per file when names differ
                ' there.
                Suffix = Mid(sPath, Len(sPath) - InStr(StrReverse(sPath), "\") + 2, 36)
                For Each Prop In Props
                    iterator = nav.Select(Prop)
                    ' Only the first node the XPath matches is used. CurrentPosition stays 0 when
                    ' nothing matched, so absent elements add nothing.
                    iterator.MoveNext()
                    If iterator.CurrentPosition <> 0 Then
                        Select Case Prop
                            Case "/JobBase/XmlCreateData/SourceName"
                                ' The span opened here is hidden until its link is clicked; its id
                                ' is the source name plus the file-name suffix.
                                sTmp &= "<SPAN style='display: none' id='" & WebUtility.HtmlEncode(iterator.Current.Value & Suffix) & "'>" & vbCrLf
                                sTmp &= "<b>" & WebUtility.HtmlEncode(iterator.Current.Name) & ": </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "<br>" & vbCrLf
                                ' The id is JS-escaped for the string literal and then
                                ' HTML-encoded for the attribute, so it matches the span id once
                                ' the browser decodes it. The link text shows the name in upper
                                ' case.
                                aServers.Add("<a style='cursor:hand' onclick=""ShowHideObject('" & WebUtility.HtmlEncode(JsStringEncode(iterator.Current.Value & Suffix)) & "')"">" & WebUtility.HtmlEncode(UCase(iterator.Current.Value)) & "</a><br>" & vbCrLf)
                            Case "/JobBase/XmlCreateData/Rules"
                                ' The child count is taken before moving, and it bounds the walk
                                ' over the rule elements below.
                                Dim nodeCount As Integer = iterator.Current().SelectChildren("", "").Count
                                sTmp &= "<b>Replication Set Rules:</b><ul>" & vbCrLf
                                ' Moving Current moves the iterator's own navigator. The loop then
                                ' reads each rule's Path, Include and Recursive attributes and
                                ' steps to the next sibling.
                                iterator.Current().MoveToFirstChild()
                                For N As Integer = 1 To nodeCount
                                    sTmp &= "<li><b>Path:</b> " & WebUtility.HtmlEncode(iterator.Current.GetAttribute("Path", "")) & "</li>" & vbCrLf & _
                                        "<ul><li><b>Include:</b> " & WebUtility.HtmlEncode(iterator.Current.GetAttribute("Include", "")) & "</li>" & vbCrLf & _
                                        "<li><b>Recursive:</b> " & WebUtility.HtmlEncode(iterator.Current.GetAttribute("Recursive", "")) & "</li></ul>" & vbCrLf
                                    iterator.Current.MoveToNext()
                                Next
                                sTmp &= "</ul>"
                            Case "/JobBase/XmlCreateData/DeleteOrphans"
                                sTmp &= "<b>Delete Orphans Enabled: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "<br>" & vbCrLf
                            Case "/JobBase/XmlCreateData/SnapshotConfig/Enabled"
                                sTmp &= "<b>Snapshots Enabled: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "<br>" & vbCrLf
                            Case "/JobBase/XmlCreateData/SnapshotConfig/StartTime"
                                sTmp &= "<b>Snapshots Start Time: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "<br>" & vbCrLf
                            Case "/JobBase/XmlCreateData/SnapshotConfig/IntervalInTicks"
                                ' Ticks are 100 ns, so there are 10,000,000 per second. For
                                ' example, 36,000,000,000 ticks shows as 60. A non-numeric value
                                ' throws here, and the catch drops the rest of that file's
                                ' properties and closes its span.
                                sTmp &= "<b>Interval In Minutes: </b>" & iterator.Current.Value / 10000000 / 60 & "<br>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/enabled"
                                ' This opens the CDP list that stateUpdateFailed closes.
                                sTmp &= "<b>CDP Config:</b><ul>" & vbCrLf & "<li><b>Enabled: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "</li>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/window/uom"
                                ' "<RetentionPolicy>" is a placeholder. The window value is read
                                ' after the unit, so the value case below puts it in front. For
                                ' example, uom "Days" and value "7" give "7 Days".
                                sTmp &= "<li><b>Retention Policy: </b><RetentionPolicy> " & WebUtility.HtmlEncode(iterator.Current.Value) & "</li>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/window/value"
                                Dim sString As String = WebUtility.HtmlEncode(iterator.Current.Value)
                                ' Replace acts on all the text gathered so far, filling the
                                ' placeholder the uom case left.
                                sTmp = Replace(sTmp, "<RetentionPolicy>", sString)
                                sTmp &= "</li>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/serverRepository"
                                sTmp &= "<li><b>Repository: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "</li>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/initialMirrorState"
                                sTmp &= "<li><b>Initial Mirror State: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "</li>" & vbCrLf
                            Case "/JobBase/XmlCreateData/ConfigCdp/stateUpdateFailed"
                                sTmp &= "<li><b>State Update Failed: </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "</li></ul>" & vbCrLf
                            Case Else
                                ' Any other property shows its element name and value as a plain
                                ' line.
                                sTmp &= "<b>" & WebUtility.HtmlEncode(iterator.Current.Name) & ": </b>" & WebUtility.HtmlEncode(iterator.Current.Value) & "<br>" & vbCrLf
                        End Select
                    End If
                Next
                ' Closes the span for this file. A file without SourceName opened no span, yet its
                ' properties and this closing tag are still added.
                sTmp &= "</span>" & vbCrLf
            Catch ex As Exception
                ' The span is closed only if the last "<SPAN" comes after the last "</span>",
                ' meaning this file opened one. A file that failed before SourceName therefore
                ' adds nothing here.
                If InStrRev(sTmp, "<SPAN") > InStrRev(sTmp, "</span>") Then sTmp &= "</span>" & vbCrLf
            End Try
        Next
        ' If no job file added anything, no page is written and the caller keeps its earlier value.
        If sTmp <> "" Then
            ' The links are sorted as whole markup strings, which share a prefix up to the id.
            ' They end up ordered by the encoded id, not by the displayed upper-case name.
            aServers.Sort()

            For Each s In aServers
                Header &= s
            Next
            Header &= "</td>"
            ' Builds a two-cell table: the server links on the left and every hidden span on the
            ' right. ShowHideObject hides every element with a non-empty id through document.all,
            ' then shows the chosen one.
            sTmp = "<html><head><style>BODY {margin-left: .25in; margin-top: .25in; margin-right: .25in}" & vbCrLf & _
"TD {font-size: 9pt; font-family: verdana}" & vbCrLf & _
"UL {margin-top: 0mm; margin-bottom: 1mm}</style>" & vbCrLf & _
"<SCRIPT language='javascript'>" & vbCrLf & _
"  function ShowHideObject( targetId )" & vbCrLf & _
"  {" & vbCrLf & _
"            HideAllObjects()" & vbCrLf & _
vbTab & "target = document.all( targetId );" & vbCrLf & _
vbTab & "target.style.display = '';" & vbCrLf & _
"  }" & vbCrLf & _
"  function HideAllObjects()" & vbCrLf & _
"  {" & vbCrLf & _
vbTab & "for(i = 0; i < document.all.length; i++)" & vbCrLf & _
"    {" & vbCrLf & _
vbTab & "if (document.all(i).id != '') document.all(i).style.display = 'none';" & vbCrLf & _
"    }" & vbCrLf & _
"  }" & vbCrLf & _
"</SCRIPT>" & vbCrLf & _
"</head>" & vbCrLf & _
"<body>" & Header & "<td>" & sTmp & "</td></tr></table></body></html>"
            ' False overwrites any earlier page of the same name.
            My.Computer.FileSystem.WriteAllText(DTInfoPath & "\" & strPage, sTmp, False)
        End If
        ' sTmp now holds the full page, so it is empty only when no job file added anything.
        If sTmp = "" Then Return ""
        Return "<li><a href='" & strPage & "'><b>" & strTitle & "</b></a>"
    End Function

    Private Shared Function JsStringEncode(ByVal value As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In value
            If Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "."c OrElse c = "_"c Then
                sb.Append(c)
            Else
                sb.Append("\u" & AscW(c).ToString("x4"))
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The order of this list is the display order. SourceName must come first because it opens the
    ''' span that WriteJobsPage closes after each file's properties. The ConfigCdp entries must stay
    ''' in this sequence because enabled opens the list, value fills the uom placeholder, and
    ''' stateUpdateFailed closes the list.
    ''' </summary>
    Public Function GetBackupJobProperties()
        Dim al As New ArrayList
        ' Each entry is both the XPath expression and a Case label in WriteJobsPage, so a changed
        ' path must be changed there too, or it falls to the plain name-and-value case.
        al.Add("/JobBase/XmlCreateData/SourceName")
        al.Add("/JobBase/ImageStatus")
        al.Add("/JobBase/XmlCreateData/Rules")
        al.Add("/JobBase/XmlCreateData/TargetRoute")
        al.Add("/JobBase/XmlCreateData/ImagePath")
        al.Add("/JobBase/XmlCreateData/DeleteOrphans")
        al.Add("/JobBase/XmlCreateData/CompressionLvl")
        al.Add("/JobBase/XmlCreateData/BandwidthMax")
        al.Add("/JobBase/XmlCreateData/SnapshotConfig/Enabled")
        al.Add("/JobBase/XmlCreateData/SnapshotConfig/StartTime")
        al.Add("/JobBase/XmlCreateData/SnapshotConfig/IntervalInTicks")
        al.Add("/JobBase/XmlCreateData/JobName")
        al.Add("/JobBase/XmlCreateData/JobID")
        al.Add("/JobBase/XmlCreateData/SourceDomain")
        al.Add("/JobBase/XmlCreateData/TargetName")
        al.Add("/JobBase/XmlCreateData/TargetUserName")
        al.Add("/JobBase/XmlCreateData/TargetDomain")
        al.Add("/JobBase/XmlCreateData/OrigProtectionImagePath")
        al.Add("/JobBase/XmlCreateData/Imported")
        al.Add("/JobBase/PersistDataOn")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/enabled")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/window/uom")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/window/value")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/serverRepository")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/initialMirrorState")
        al.Add("/JobBase/XmlCreateData/ConfigCdp/stateUpdateFailed")
        Return al
    End Function

End Class
