' Turns text registry exports and log files into HTML fragments and summary files for a server
' report. Each routine reads its input line by line and keys on registry paths or fixed phrases.
' The subs that take a StreamReader begin wherever the caller left it and read forward, so a
' section already passed is not seen. Their results go into class-level strings such as Monitors,
' DotNetVersions and strVirtualTargets, or into files under DTInfoPath. GetTargetState serves
' GetVirtualTargets by turning a hex state value into readable flag names.
Imports Microsoft.VisualBasic.FileIO
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports System.Text.RegularExpressions

Partial Class ServerInfo

    ''' <summary>
    ''' Builds one HTML table per failover monitoring key named by an address and writes them all to
    ''' AnalystMonitors.html. The file is written only when a later software key outside the scanned
    ''' hive is reached; if the stream ends first, nothing is written and Monitors stays unchanged.
    ''' </summary>
    Sub GetFailoverMonitors(ByVal rdr As System.IO.StreamReader)

        Dim currLine As String = ""
        Dim strHTML As String = ""
        Dim strPrevVariable As String = ""
        Dim strStyle As String = "<style>TD {font-size: 8pt; font-family: verdana; padding-left: .05in; padding-right: .05in} BODY {margin-left: .25in; margin-top: .25in; margin-right: .25in}</style>"
        Dim strShading As String = ""
        Dim lookAhead As String = ""     'for REG_MULTI_SZ - contains the next line.  If REG_MULTI_SZ we have to concat very often
        Dim sourceIPs As New ArrayList   'keep a list of each IP address that's being monitored
        Dim currValue As String = ""
        Dim sourceIPProcessed As Boolean = False
        ' Reset for every line; set when a monitor key's address was already listed by an earlier
        ' SourceIPList value.
        Dim sourceIPIsDuplicate As Boolean

        Do Until rdr.EndOfStream
            sourceIPIsDuplicate = False
            currLine = Trim(rdr.ReadLine)
            ' Any software key whose path lacks the hive name ends the scan, but with no tables
            ' collected the sub returns without writing a file.
            If Not InStr(currLine, "HKEY_LOCAL_MACHINE\Software\", CompareMethod.Binary) = 0 And _
                   InStr(currLine, "NSI Software", CompareMethod.Binary) = 0 Then 'another software key, not NSI Software - we're done with this table
                If strHTML = "" Then
                    Return
                End If
                strHTML = "<html><head>" & strStyle & "</head><body>" & strHTML & "</body></html>"
                My.Computer.FileSystem.WriteAllText(DTInfoPath & "\AnalystMonitors.html", strHTML, False)
                Monitors = "<li><a href='AnalystMonitors.html'><b>Failover Monitors</b></a>"
                Exit Do
            ElseIf Regex.Match(currLine, "\\NSI Software\\Failover\\Monitoring\\\b\d{1,3}\.\d{1,3}\.\d{1,3}.\d{1,3}\z").Success Then
                currLine = StrReverse(currLine)
                ' Reversing, cutting at the first backslash and reversing back keeps the last path
                ' segment, so a key ending in "\Monitoring\<ip>" leaves just "<ip>".
                currLine = StrReverse(Microsoft.VisualBasic.Left(currLine, InStr(currLine, "\", CompareMethod.Binary) - 1))

                For Each value In sourceIPs
                    If currLine = value Then
                        sourceIPIsDuplicate = True 'we already have this IP address's keys in our table
                        Exit For
                    End If
                Next
                ' The skipped key's value lines then fall to the outer loop, where they match
                ' neither test and are ignored.
                If sourceIPIsDuplicate = True Then
                    Continue Do
                End If
                ' "<isffo>" is a placeholder that the FailoverType check swaps for " (Full Server)
                ' ". Otherwise it is removed when the table closes.
                strHTML = strHTML & "<table><tr><td align=center colspan=2 style='background-color: gray; font-size: 12pt; color: white'><b>Failover Monitor for " & currLine & "<isffo><b></td></tr>"
                ' Every table starts with an unshaded first row, after which rows alternate
                ' between unshaded and light gray.
                sourceIPProcessed = False
                strShading = ""

                Do

                    ' A line held back by the REG_MULTI_SZ joining below is used before another
                    ' line is read, so no line is lost.
                    If lookAhead = "" Then
                        currLine = Trim(rdr.ReadLine)
                    Else
                        currLine = lookAhead
                        lookAhead = ""
                    End If

                    ' A blank line or the end of the file also ends the key's values.
                    If currLine = "" Then
                        strHTML = Replace(strHTML, "<isffo>", "") & "</table> <p>"
                        Exit Do
                    End If

                    If sourceIPProcessed = True Then
                        strShading = "bgcolor=lightgray "
                        sourceIPProcessed = False
                    Else
                        strShading = ""
                        sourceIPProcessed = True
                    End If

                    If InStr(currLine, "REG_MULTI_SZ") <> 0 Then     'we concat all the lines of a REG_MULTI_SZ row before going on
                        ' Continuation lines are joined with ";" until a line containing "REG_"
                        ' starts the next value; that line is kept in lookAhead for the next pass.
                        Do Until rdr.EndOfStream
                            lookAhead = Trim(rdr.ReadLine)
                            If InStr(lookAhead, "REG_") <> 0 Then
                                Exit Do
                            End If
                            currLine = currLine & ";" & lookAhead
                        Loop
                    End If
                    ' The value name is the text before the first space, so every value line must
                    ' contain a space, or Left gets a negative length and raises an error.
                    strPrevVariable = Microsoft.VisualBasic.Left(currLine, InStr(currLine, " ", CompareMethod.Binary) - 1)

                    If strPrevVariable = "SourceIPList" Then
                        currValue = Replace(GetDtParam(currLine), """", "", 1, -1, CompareMethod.Binary)
                        ' Quotes are stripped and the list is split on ";", so every address it
                        ' names causes a later monitor key for that address to be skipped.
                        sourceIPs.InsertRange(0, Split(currValue, ";"))
                        currValue = ""
                    End If

                    strHTML = strHTML & "<tr " & strShading & _
                        "><td valign=top align=right><b>" & strPrevVariable & _
                        ":</b> </td><td>" & GetDtParam(currLine) & _
                        "</td></tr>" & vbCrLf

                    ' Only the current table still holds the placeholder, since each earlier table
                    ' removed it when it closed, so replacing every occurrence affects this table
                    ' alone.
                    If strPrevVariable = "FailoverType" And GetDtParam(currLine) = "1" Then
                        strHTML = Replace(strHTML, "<isffo>", " (Full Server) ", 1, -1, CompareMethod.Binary)
                    End If

                    ' UseShareFile is treated as the last value of a monitor key and closes its
                    ' table even before a blank line.
                    If strPrevVariable = "UseShareFile" Then
                        strHTML = Replace(strHTML, "<isffo>", "") & "</table> <p>"
                        Exit Do
                    End If

                Loop
            End If

        Loop



    End Sub

    ''' <summary>
    ''' Collects the direct subkeys of strDotNetHive as bracketed version labels in DotNetVersions,
    ''' then wraps them in one list item. The text is appended to whatever DotNetVersions already
    ''' holds.
    ''' </summary>
    Sub GetDotNetVersions(ByVal rdr As System.IO.StreamReader)

        Dim strLine As String = ""

        ' There is no end-of-stream test here; at the end ReadLine returns Nothing, InStr on it
        ' finds nothing, and the exit check below catches it.
        Do
            strLine = rdr.ReadLine
            If InStr(strLine, strDotNetHive, CompareMethod.Binary) Then
                strLine = Trim(Replace(strLine, strDotNetHive, "", 1, -1, CompareMethod.Binary))
                ' Deeper keys such as a version's own subkeys contain a further backslash and are
                ' left out; a remainder of "v4.0" becomes "[4.0] &nbsp; ", with every "v" removed.
                If InStr(strLine, "\") = 0 Then
                    DotNetVersions = DotNetVersions & "[" & Replace(strLine, "v", "", 1, -1, CompareMethod.Binary) & "] &nbsp; "
                End If
            End If
            ' The scan stops at this key or at the end of the file, so .NET keys must appear
            ' before it in the export.
            If Trim(strLine) = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows" Or strLine Is Nothing Then
                If DotNetVersions <> "" Then
                    DotNetVersions = "<li><b>.NET versions installed: </b>" & DotNetVersions & "</li>"
                Else
                    DotNetVersions = "<li><b>.NET versions installed: </b> None found</li>"
                End If
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Finds the Connections key and, for each connection's TargetState subkey, adds a list entry
    ''' with its source name, replica set name and decoded state to strVirtualTargets. The Return
    ''' below ends the sub after the first Connections section, so any later one is not read.
    ''' </summary>
    Sub GetVirtualTargets(ByVal rdr As System.IO.StreamReader)

        Dim currLine As String = ""
        Dim nodeList As New ArrayList
        ' Each name is compared with the start of the trimmed line; only the three names handled
        ' in the Select below add text.
        nodeList.Add("AddressFromSource")
        nodeList.Add("RepsetName")
        nodeList.Add("SourceName")
        nodeList.Add("State")
        Do Until rdr.EndOfStream
            currLine = rdr.ReadLine

            If Trim(currLine) = strNsiHive & "\Double-Take\CurrentVersion\Connections" Then
                ' The first pass tests the Connections header itself, which matches neither test,
                ' and later lines come from the ReadLine at the bottom of this loop.
                Do
                    ' Leaving the hive, reaching the Failover or DCRetryList key, or the end of the
                    ' file ends the Connections section.
                    If currLine Is Nothing Or (Not InStr(currLine, "HKEY_LOCAL_MACHINE\Software\", CompareMethod.Binary) = 0 And _
                    InStr(currLine, strNsiHive, CompareMethod.Binary) = 0) Or _
                        Trim(currLine) = strNsiHive & "\Failover" Or _
                        Trim(currLine) = strNsiHive & "\Double-Take\CurrentVersion\DCRetryList" Then

                        If strVirtualTargets <> "" Then
                            ' Removes the last 10 characters, which are the "<br>&nbsp;" that
                            ' follows each State line (4 + 6 characters).
                            strVirtualTargets = Microsoft.VisualBasic.Left(strVirtualTargets, Len(strVirtualTargets) - 10)
                            strVirtualTargets = strVirtualTargets & "</ul></li><br>"
                        End If
                        Return
                    End If

                    ' A matching key path looks like
                    ' "...\Connections\<ip>:<port>-<n>\TargetState", with optional spaces around
                    ' the colon.
                    If Regex.Match(currLine, "Connections\\\b\d{1,3}\.\d{1,3}\.\d{1,3}.\d{1,3}\b ?: ?\d{1,5}-\d{1,3}\\TargetState\z").Success Then

                        If strVirtualTargets = "" Then
                            strVirtualTargets = "<li><b><a style='cursor:hand' onclick=""ShowHideObject('VirtualTargets')"">Virtual Targets</a></b> &nbsp; (clickable)" & _
                                                "<ul type='square' style='margin-left:6mm' id='VirtualTargets'>"
                        End If

                        currLine = StrReverse(currLine)
                        ' "\snoitcennoC" is "Connections\" reversed, so this keeps only the text
                        ' after the Connections key, for example "<ip>:<port>-<n>\TargetState",
                        ' and the next line strips "\TargetState".
                        currLine = StrReverse(Microsoft.VisualBasic.Left(currLine, InStr(currLine, "\snoitcennoC", CompareMethod.Binary) - 1))
                        currLine = Replace(currLine, "\TargetState", "", 1, -1, CompareMethod.Binary)
                        strVirtualTargets = strVirtualTargets & "<li><b>" & currLine & "</b>"

                        ' Reads the connection's values until its State line; the Exit Do inside
                        ' the Select leaves this inner loop, not the For.
                        Do

                            currLine = rdr.ReadLine
                            ' End of stream is tested after the read, so the last line of the file
                            ' is not matched against the names.
                            If rdr.EndOfStream = True Then
                                strVirtualTargets = strVirtualTargets & "</ul></li>"
                                Exit Do
                            End If

                            For Each value In nodeList
                                If Microsoft.VisualBasic.Left(Trim(currLine), Len(value)) = value Then
                                    currLine = Replace(currLine, """", "", 1, -1, CompareMethod.Binary)
                                    Select Case value
                                        Case "SourceName"
                                            strVirtualTargets = strVirtualTargets & "<br>" & value & ": " & GetDtParam(currLine)
                                        Case "RepsetName"
                                            strVirtualTargets = strVirtualTargets & "<br>" & value & ": " & GetDtParam(currLine)
                                        Case "State"
                                            strVirtualTargets = strVirtualTargets & "<br>" & value & ": " & GetTargetState(currLine) & "<br>&nbsp;"
                                            Exit Do
                                    End Select
                                End If
                            Next
                        Loop
                    End If

                    currLine = rdr.ReadLine
                Loop
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Decodes the hex number at the end of a State value line into "Target State: 0x..." followed
    ''' by a name for each set bit, or "OK" when the value is zero. For example, "State REG_DWORD
    ''' 0x00000005" sets bits 0 and 2 and yields "Target State: 0x00000005 (Mirroring) (Op
    ''' Dropped)".
    ''' </summary>
    Function GetTargetState(ByVal strText As String)
        Dim strReverse As String = ""
        Dim arrStateList As New ArrayList
        Dim intNumber As UInt32
        Dim strTargetState As String = ""
        Dim intLeft As Integer = 0

        arrStateList.Add(" (Mirroring)")              'bit 0 = 0, bit 1 = 1, etc.
        arrStateList.Add(" (Mirror Stopped)")
        arrStateList.Add(" (Op Dropped)")
        arrStateList.Add(" (Retrying)")
        arrStateList.Add(" (Paused)")
        arrStateList.Add(" (Pause Pending)")
        arrStateList.Add(" (Restore Required)")
        arrStateList.Add(" (Replication Pending)")
        arrStateList.Add(" (Snapshot Reverted)")
        arrStateList.Add(" (Failover Unblocked)")
        arrStateList.Add(" (Disconnected)")
        arrStateList.Add(" (SRO connection)")
        arrStateList.Add(" (Monitoring)")
        ' Indexes 13 through 30 stay empty, so those bits add nothing and the next entry lands at
        ' index 31.
        Do While arrStateList.Count < 31
            arrStateList.Add("")
        Loop
        arrStateList.Add(" (Target Path Blocking)")

        strText = Trim(strText)
        strText = Strings.StrReverse(strText)
        ' Reversing and cutting at the first space keeps the last token of the line; the next
        ' lines restore its order and drop its first two characters, the "0x".
        strText = Microsoft.VisualBasic.Left(strText, InStr(strText, " ", CompareMethod.Binary))
        strText = Trim(Strings.StrReverse(strText))
        strText = Microsoft.VisualBasic.Right(strText, Len(strText) - 2)
        ' A token that is not valid hex makes this conversion raise an error.
        intNumber = CType("&h" & strText, UInt32)

        If intNumber = 0 Then
            Return "OK"
        End If

        strReverse = Strings.StrReverse(Convert.ToString(intNumber, 2))                 'converts number to a flag string of binary
        strReverse = Microsoft.VisualBasic.Right(strReverse, 32)
        ' The bit string is read lowest bit first and padded with zeros to 32 places, so the 33rd
        ' place read by the loop is empty and never matches "1".
        strReverse = strReverse & StrDup((32 - Len(strReverse)), "0")
        strTargetState = "Target State: 0x" & strText
        For intLeft = 0 To 32
            If Mid(strReverse, intLeft + 1, 1) = "1" Then
                If arrStateList(intLeft) <> "None" Then
                    strTargetState = strTargetState & arrStateList(intLeft)
                End If
            End If
        Next
        Return strTargetState
    End Function

    ''' <summary>
    ''' Scans the whole CurrentControlSet export once and sets HTML list items for the service keys
    ''' and values it recognizes. The flags are only ever set and never cleared, so one matching
    ''' line anywhere is enough.
    ''' </summary>
    Sub MineCurrentCtrlSet(ByVal file As String)

        Dim currLine As String = ""

        frmMain.StatusStripLabel.Text = "Getting CurrentControlSet data..."
        frmMain.Refresh()
        Dim rdr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)

        Do While rdr.EndOfStream <> True
            currLine = rdr.ReadLine
            If Trim(LCase(currLine)) = "hkey_local_machine\system\currentcontrolset\services\msexchangeis" Then
                ExchangeInstalled = "<li><b>Exchange Server installed</b></li>"
            End If
            If Trim(LCase(currLine)) Like "hkey_local_machine\system\currentcontrolset\services\mssql*" Then
                SQLInstalled = "<li><b>SQL Server installed </b></li>"
            End If
            If InStr(LCase(currLine), "disablekfaicaching", CompareMethod.Binary) Then
                ' Reverse, cut at the first space and reverse back keeps the value's last token; a
                ' token containing the digit 1 anywhere counts as set.
                currLine = StrReverse(Trim(currLine))
                currLine = StrReverse(Microsoft.VisualBasic.Left(currLine, InStr(currLine, " ", CompareMethod.Binary)))
                If InStr(currLine, "1", CompareMethod.Binary) Then
                    DisableKfaiCaching = "<li><b>DisableKfaiCaching: </b>1</li>"
                End If
            End If
            If InStr(LCase(currLine), "ignoresystemvolume", CompareMethod.Binary) Then
                currLine = StrReverse(Trim(currLine))
                currLine = StrReverse(Microsoft.VisualBasic.Left(currLine, InStr(currLine, " ", CompareMethod.Binary)))
                If InStr(currLine, "1", CompareMethod.Binary) Then
                    IgnoreSystemVolume = "<li><a title='Data on system volume will not be replicated.'><font color=blue><b>IgnoreSystemVolume: </b>1</font></a></li>"

                End If
            End If
            If InStr(LCase(currLine), "systempages", CompareMethod.Binary) Then
                ' An all-zero value is left out of the report; any other value is shown as its raw
                ' last token.
                If InStr(currLine, "0x00000000") = 0 Then
                    currLine = StrReverse(Trim(currLine))
                    currLine = StrReverse(Microsoft.VisualBasic.Left(currLine, InStr(currLine, " ", CompareMethod.Binary)))
                    SystemPages = "<li><b>SystemPages: </b>" & currLine & "</li>"
                End If
            End If
        Loop
        rdr.Close()


    End Sub

    ''' <summary>
    ''' Maps cluster resource GUIDs to their Name values from a registry export and writes the
    ''' matching .log file, with each GUID replaced by its name, to ~Cluster.log. It runs once per
    ''' output folder, because an existing ~Cluster.log makes it return at once.
    ''' </summary>
    Private Sub ProcessClusterLog(ByVal file As String)
        Dim strLine As String = ""
        Dim strGUID As String = ""
        Dim currRow As DataRow
        Dim strPrettyName As String = ""
        Dim wholeText As String = ""

        Dim rdr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        Dim objFileInfo As New System.IO.FileInfo(file)
        Dim size As Long = objFileInfo.Length

        frmMain.StatusStripLabel.Text = "Replacing resource GUIDs in cluster log..."
        frmMain.Refresh()

        ' The reader is already open at this point, so it must be closed before the early return.
        If size < 200 Or System.IO.File.Exists(DTInfoPath & "\~Cluster.log") Then
            rdr.Close()
            Return
        End If

        Dim dtGuidResource As New DataTable
        dtGuidResource.TableName = "Resource GUIDs"
        dtGuidResource.Columns.Add("GUID")
        dtGuidResource.Columns.Add("Name")

        Do Until rdr.EndOfStream
            strLine = rdr.ReadLine
            ' Only a line exactly 77 characters long that holds the resource key path is taken as
            ' a resource key, and its last 36 characters are used as the GUID.
            If Len(strLine) = 77 And InStr(strLine, "HKEY_LOCAL_MACHINE\Cluster\Resources\", CompareMethod.Binary) Then
                strGUID = Microsoft.VisualBasic.Right(strLine, 36)
                ' Reads forward to the next Name value and records it under the GUID; if the
                ' stream ends first, that GUID gets no row.
                Do Until rdr.EndOfStream
                    strLine = rdr.ReadLine
                    If Microsoft.VisualBasic.Left(Trim(strLine), 4) = "Name" Then
                        ' Removes the fixed-width "Name ... REG_SZ" prefix, leaving the resource's
                        ' name.
                        strLine = Trim(Replace(strLine, "Name                REG_SZ", "", 1, -1, CompareMethod.Binary))
                        currRow = dtGuidResource.NewRow
                        currRow("GUID") = strGUID
                        currRow("Name") = strLine
                        dtGuidResource.Rows.Add(currRow)
                        dtGuidResource.AcceptChanges()
                        Exit Do
                    End If
                Loop
            End If
        Loop
        rdr.Close()

        ' The log to rewrite is the input path with its last three characters replaced by "log",
        ' for example "cluster.txt" becomes "cluster.log", and that file must exist.
        file = Microsoft.VisualBasic.Left(file, Len(file) - 3) & "log"
        rdr = My.Computer.FileSystem.OpenTextFileReader(file)
        wholeText = rdr.ReadToEnd
        rdr.Close()

        For Each currRow In dtGuidResource.Rows
            strGUID = currRow("GUID")
            strPrettyName = currRow("Name")
            ' Each GUID is replaced everywhere in the log, in the order the rows were added.
            wholeText = Replace(wholeText, strGUID, strPrettyName, 1, -1, CompareMethod.Binary)
        Next

        System.IO.File.AppendAllText(DTInfoPath & "\~Cluster.log", wholeText)

    End Sub

    ''' <summary>
    ''' Writes a short summary of a failover log next to it, keeping start and version lines,
    ''' failback mode, and error details for each run. Lines are gathered in arrOfInterest and
    ''' written only when an "Exit with status" line closes the run.
    ''' </summary>
    Sub PreenDfoLog(ByVal strFile As String)
        Dim arrOfInterest As New ArrayList
        Dim blnSuppressing As Boolean = False

        frmMain.StatusStripLabel.Text = "Preening dfolog.log..."
        frmMain.Refresh()

        ' Every ".log" in the path is removed before the suffix is added, so "dfolog.log" gives
        ' "dfolog.summarized.log".
        Dim strFileOutput As String = Replace(strFile, ".log", "", 1, -1, CompareMethod.Binary) & ".summarized.log"
        Dim objWrt As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strFileOutput, False)
        Dim currLine As String

        Dim rdr As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFile)
        Do
            currLine = rdr.ReadLine
            If InStr(currLine, " started at ") Then                'prep the "DFO.exe started at ..." and "Double-Take Availability Version .." lines
                arrOfInterest.Add(currLine)
                ' The two lines after the start line are skipped, and the fourth line, the version
                ' line, is kept.
                rdr.ReadLine()
                rdr.ReadLine()
                currLine = rdr.ReadLine
                arrOfInterest.Add(currLine)

            End If

            If Trim(currLine) = "Failback Mode =   True" Then
                arrOfInterest.Add(currLine)
            End If
            If InStr(currLine, "Error encountered") Or _
                InStr(currLine, "Error trying to access DNS resource") Then
                ' The flag flips on each matching error line: one opens a block and collects it,
                ' and the next matching line only clears the flag without collecting anything.
                If Not blnSuppressing Then
                    blnSuppressing = True
                    arrOfInterest.Add("")
                    arrOfInterest.Add(currLine)
                    currLine = rdr.ReadLine
                    Do Until currLine Is Nothing
                        ' The block ends at "Error Line Number:" or the end of the file, and that
                        ' line itself is not kept.
                        If InStr(currLine, "Error Line Number:", CompareMethod.Binary) Then
                            Exit Do
                        End If
                        ' Inside the block, only lines mentioning "Error" or "DNS Resource" are
                        ' kept.
                        If InStr(currLine, "Error") Or InStr(currLine, "DNS Resource") Then
                            arrOfInterest.Add(currLine)
                        End If
                        currLine = rdr.ReadLine()
                    Loop
                Else
                    blnSuppressing = False
                End If
            End If
            If InStr(currLine, "Exit with status") Then                 'ExitCode(s)
                For Each line As String In arrOfInterest
                    ' Start lines stay at the left margin and every other kept line is indented
                    ' with two tabs, so each run's details sit under its start line.
                    If InStr(line, "DFO.exe", CompareMethod.Binary) Then
                        objWrt.WriteLine(line)
                    Else
                        objWrt.WriteLine(vbTab & vbTab & line)
                    End If
                Next
                objWrt.WriteLine("")
                arrOfInterest.Clear()
            End If
            If InStr(currLine, "Credentials stored successfully") Then
                ' A successful credential store discards everything collected so far for the run.
                arrOfInterest.Clear()
            End If
            ' End of stream is tested only after a line has been handled; lines collected since
            ' the last "Exit with status" are not written.
            If rdr.EndOfStream Then
                rdr.Close()
                objWrt.Close()
                Exit Do
            End If
        Loop
    End Sub

End Class
