Partial Friend Class ServerInfo

    Public Sub FlagKfaiCachingMisconfig()
        Dim strMsg, strDE As String
        strMsg = "<li><font color=red><b><a target='newie' href='http://support.doubletake.com/displayKb.aspx?id=c13485d9-eb70-dc11-9963-001185e7d629'>DisableKfaiCaching: </b>0</a></font></li>"
        strDE = "<font color=red><a target='newie' href='http://support.doubletake.com/displayKb.aspx?id=c13485d9-eb70-dc11-9963-001185e7d629'><app></a></font>"

        frmMain.StatusStripLabel.Text = "Checking for DisableKfaiCaching misconfiguration..."
        frmMain.Refresh()
        ' Any value containing "0" is handled the same as a missing setting, so the checks below
        ' flag it.
        If InStr(DisableKfaiCaching, "0") Then DisableKfaiCaching = "" 'CLEAR OUT AN INVALID VALUE (e.g. non-missing)
        ' Only the first installed application found gets flagged. Once DisableKfaiCaching holds
        ' the message, the SQL branch is skipped and SQLInstalled keeps its plain text.
        If ExchangeInstalled <> "" And DisableKfaiCaching = "" Then
            ExchangeInstalled = Replace(strDE, "<app>", ExchangeInstalled)
            DisableKfaiCaching = strMsg
        End If
        If SQLInstalled <> "" And DisableKfaiCaching = "" Then
            SQLInstalled = Replace(strDE, "<app>", SQLInstalled)
            DisableKfaiCaching = strMsg
        End If
    End Sub

    Public Sub FlagAutoRemirrorMisconfig()
        frmMain.StatusStripLabel.Text = "Checking for AutoRemirror misconfiguration..."
        frmMain.Refresh()
        ' AutoRemirror is set by FindNonDefaultParams, so MineDTCheck must run before this check.
        If (ExchangeInstalled <> "" Or SQLInstalled <> "") And (AutoRemirror = "3" Or AutoRemirror = "4") Then
            ' These search strings must match the text AddParam produces for the AutoRemirror
            ' suffixes: the name's anchor, then the value. If either side changes, the red
            ' highlight silently stops appearing.
            DTParameters = Replace(DTParameters, "AutoRemirror</a>: 3 (diff, NO checksum)", "AutoRemirror</a>: <font color=red>3 (diff, NO checksum)<br>This needs to be full or difference w/ checksum on a database or email server!</font>")
            DTParameters = Replace(DTParameters, "AutoRemirror</a>: 4 (diff, only if newer)", "AutoRemirror</a>: <font color=red>4 (diff, only if newer)<br>This needs to be full or difference w/ checksum on a database or email server!</font>")
        End If
    End Sub

    Public Sub MineMsdReport(ByVal file)
        Dim LoopCount As Integer, strTemp As String
        Dim xd As New Xml.XmlDocument

        frmMain.StatusStripLabel.Text = "Getting System Info report data..."
        frmMain.Refresh()
        strTemp = System.IO.File.ReadAllText(file)
        ' Only files that start with an XML declaration are parsed. Anything else gets the
        ' corrupt-report message.
        If Microsoft.VisualBasic.Left(strTemp, 5) = "<?xml" Then
            ' The retry loop ends on a load with content, on any error other than an invalid
            ' character, or after 5 line fixes. After a failure, every lookup below finds nothing
            ' and is skipped.
            Do
                Try
                    xd.Load(file)
                    If xd.FirstChild.InnerText <> "" Then Exit Do
                Catch ex As Exception
                    If InStr(ex.Message, "invalid character") Then
                        strTemp = ex.Message
                        strTemp = Microsoft.VisualBasic.Right(strTemp, Len(strTemp) - InStr(strTemp, "Line ") + 1) 'STRIP OFF EVERYTHING UP TO THE LINE #
                        strTemp = Trim(Replace(strTemp, "Line ", "")) 'STRIP OFF "LINE "
                        strTemp = Trim(Microsoft.VisualBasic.Left(strTemp, InStr(strTemp, ",") - 1))
                        Dim LineNumber As Integer = strTemp
                        FixXmlWithInvalidChars(file, LineNumber) 'FIX THE LINE WITH THE INVALID CHARACTER
                        LoopCount += 1
                        If LoopCount = 5 Then
                            MsgBox("Failed to clean and open " & file & " after 5 attempts")
                            Exit Do
                        End If
                    Else
                        MsgBox("Error occurred loading .nfo file: " & ex.Message)
                        Exit Do
                    End If
                End Try
            Loop
            Dim strFind As String
            Dim xn As Xml.XmlNode
            Dim strTemp2 As String = ""

            'GET OPERATING SYSTEM
            MSDData = "<li>Some OS version info not found <br>"
            Try
                ' The XPath matches the first Item whose text equals the label exactly. The value
                ' is the second child of its parent. A missing label leaves xn as Nothing, and the
                ' resulting exception is swallowed.
                strFind = "//Item[.='" & "OS Name" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                MSDData = "<li> <b>OS:</b> " & strTemp2 & "<br>"
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try
            'GET SERVICE PACK LEVEL
            Try
                strFind = "//Item[.='" & "Version" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                strMsdData += strTemp2
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try
            Try
                ' The trailing space in this label is part of the exact match.
                strFind = "//Item[.='" & "Other OS Description " & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                If Trim(LCase(strTemp2)) <> "not available" Then strMsdData = strMsdData & " " & strTemp2 & "</li>"
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            'GET PHYSICAL MEMORY (RAM)
            strTemp2 = ""
            Try
                strFind = "//Item[.='" & "Installed Physical Memory (RAM)" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                strMsdData += "<li> <b>Installed Physical Memory (RAM): </b>" & strTemp2

            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            Try
                ' Total Physical Memory is used only when the Installed Physical Memory entry is
                ' absent.
                If strTemp2 = "" Then
                    strFind = "//Item[.='" & "Total Physical Memory" & "']" 'parent node text
                    xn = xd.SelectSingleNode(strFind)
                    strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                    strMsdData += "<li> <b>Total Physical Memory: </b>" & strTemp2
                End If
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR EITHER
            End Try

            Try
                strFind = "//Item[.='" & "Available Physical Memory" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                strTemp2 = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                strMsdData = strMsdData & " (" & strTemp2 & " available)</li>"
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            'GET SYSTEM NAME
            Try
                strFind = "//Item[.='" & "System Name" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                SystemName = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                If bolIsSource = True Then frmMain.strSourceName = strSystemName
                If bolIsSource <> True Then frmMain.strTargetName = strSystemName
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            'GET SYSTEM MANUFACTURER
            Try
                strFind = "//Item[.='" & "System Manufacturer" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                SystemManufacturer = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                SystemManufacturer = "<li><b>System Manufacturer: </b>" & SystemManufacturer & "</li>"
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            'GET SYSTEM MODEL
            Try
                strFind = "//Item[.='" & "System Model" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                SystemModel = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
                SystemModel = "<li><b>System Model: </b>" & SystemModel & "</li>"
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            'GET TIME ZONE
            Try
                strFind = "//Item[.='" & "Time Zone" & "']" 'parent node text
                xn = xd.SelectSingleNode(strFind)
                TimeZone = xn.ParentNode.ChildNodes.Item(1).InnerText 'return child value
            Catch ex As Exception
                'DIDN'T FIND WHAT WE WERE LOOKING FOR
            End Try

            Exit Sub
        Else
            strMsdData = "<li>System Info report corrupt or not Windows 2003</li>"
        End If
    End Sub

    Public Sub MineDTCheck(ByVal file)
        Dim strLine, strTemp As String
        Dim objReader As System.IO.StreamReader
        frmMain.StatusStripLabel.Text = "Getting DTCheck data..."
        frmMain.Refresh()
        objReader = My.Computer.FileSystem.OpenTextFileReader(file)
        strTemp = ""
        ' The list opened here stays open until FindNonDefaultParams closes it on either of its
        ' exit paths.
        DTParameters = "<li><b><a style='cursor:hand' onclick=""ShowHideObject('dtparams')"">Non-Default Double-Take Parameters</a></b> &nbsp; (clickable)<ul type='square' style='margin-left:6mm' id='dtparams'>"
        Do While objReader.EndOfStream = False
            strLine = Trim(objReader.ReadLine)
            If InStr(LCase(strLine), "doubletake.exe") <> 0 Then
                ' Only the first doubletake.exe entry is used, while DoubletakeVersion still holds
                ' its placeholder containing "version not found". The version is on the next line.
                If InStr(DoubletakeVersion, "version not found", CompareMethod.Text) <> 0 Then 'ONLY PICK UP THE MOST RECENT VERSION OF DOUBLETAKE.EXE
                    strLine = objReader.ReadLine
                    strLine = Trim(strLine)
                    strLine = Trim(Microsoft.VisualBasic.Left(strLine, InStr(strLine, " ")))
                    DoubletakeVersion = "<li><b>doubletake.exe: </b><a id='doubletakeversion' title='Click to copy the version number to the clipboard.' style='cursor:hand' onclick=""Copy2Clipboard('doubletakeversion');"">" & strLine & "</a></li>"
                    Version = strLine
                End If
            End If
            ' The dblhook.sys and repdrv.sys versions are exclusive. Whichever appears later in
            ' the file wins and clears the other.
            If InStr(LCase(strLine), "dblhook.sys") <> 0 Then
                strLine = objReader.ReadLine
                strLine = Trim(strLine)
                strLine = Microsoft.VisualBasic.Left(strLine, InStr(strLine, " "))
                DblhookVersion = "<li> <b>dblhook.sys:</b> " & strLine & "</li>"
                RepDrvVersion = ""
            End If
            If InStr(LCase(strLine), "repdrv.sys") <> 0 Then
                strLine = objReader.ReadLine
                strLine = Trim(strLine)
                strLine = Microsoft.VisualBasic.Left(strLine, InStr(strLine, " "))
                RepDrvVersion = "<li> <b>repdrv.sys:</b> " & strLine & "</li>"
                DblhookVersion = ""
            End If
            If InStr(LCase(strLine), "dtam.exe") <> 0 Then
                strLine = objReader.ReadLine
                strLine = Trim(strLine)
                strLine = Trim(Replace(strLine, "DTAM", ""))
                DtamVersion = "<li> <b>dtam.exe:</b> <a id='dtamversion' title='Click to copy the version number to the clipboard.' style='cursor:hand' onclick=""Copy2Clipboard('dtamversion');"">" & strLine & "</a></li>"
            End If
            Try
                ' When the line has no space, the length becomes -1 and Left throws. The Try turns
                ' that into "not this parameter".
                If Microsoft.VisualBasic.Left(strLine, InStr(strLine, " ") - 1) = "ActivationCode" Then
                    ActivationCode = "<li> <b>Activation Code: </b><a id='activationcode' title='Click to copy the code to the clipboard.' style='cursor:hand' onclick=""Copy2Clipboard('activationcode');"">" & Replace(GetDtParam(strLine), """", "") & "</a></li>"
                End If
            Catch ex As Exception
                'NO ACTIVATION CODE FOUND
            End Try

            Try
                If Microsoft.VisualBasic.Left(strLine, InStr(strLine, " ") - 1) = "AddOnCodes" Then
                    ' The six quote marks make a two-character string of two double quotes, which
                    ' is the empty registry value. An empty list of codes is skipped.
                    If GetDtParam(strLine) <> """""" Then
                        strTemp = GetDtParam(strLine)
                        ' Continuation lines of the multi-string value are gathered until the next
                        ' line containing "REG_" or the end of the file. That line has already been
                        ' consumed, so the name checks above never see it.
                        Do Until objReader.EndOfStream
                            strLine = Trim(objReader.ReadLine)
                            If InStr(strLine, "REG_") Then Exit Do
                            strTemp = strTemp & "; " & strLine
                        Loop
                        ActivationCode = ActivationCode & "<li><b>Add-On Codes: </b>" & strTemp & "</li>"
                    End If
                End If
            Catch ex As Exception
                'NO ADD ON CODES
            End Try

            'GET OFFLINE SYNC AREA FILE SIZE (IF .XFP IS FOUND)
            If InStr(LCase(strLine), ".xfp") And LargeXfpFile = "" Then
                ' Example: "big.xfp 1000500 bytes" gives "1000500", which is above 999000 and so
                ' is flagged. Only the first large file is reported; a line with no size counts as 0.
                strLine = Trim(Microsoft.VisualBasic.Right(strLine, Len(strLine) - InStr(strLine, " ")))                                                 'TRIM FROM LEFT TO THE FIRST SPACE
                strLine = Trim(Microsoft.VisualBasic.Left(strLine, InStr(strLine, " ")))                                                                 'GET .XFP FILE SIZE 
                If Val(strLine) > 999000 Then LargeXfpFile = "<li><a title='An .xfp with a size > 999K was detected.  If it grows to 1 MB, it will cause doubletake.exe to crash (see KB 1773).'><b><font color=red>Large .xfp file detected</font></b></a></li>"
            End If

        Loop
        objReader.Close()
        ' This must follow the read loop. It closes the list opened in DTParameters above and sets
        ' AutoRemirror.
        FindNonDefaultParams(file)

    End Sub

    Private Sub FindNonDefaultParams(ByVal strFile)
        Dim strSearch As String, strCmp As String, strText As Object, strParam As String, arrDefaultParams As ArrayList, objFileStreamReader As System.IO.StreamReader, arrNonDefaultLines As ArrayList
        Dim strSep As String = "--Full DoubleTake Registry Output--"
        strText = ""
        arrDefaultParams = New ArrayList
        strParam = ""
        objFileStreamReader = My.Computer.FileSystem.OpenTextFileReader(strFile)
        arrNonDefaultLines = New ArrayList
        Dim strLine2 As String = ""
        strSearch = ""

        frmMain.StatusStripLabel.Text = "Getting non-default Double-Take parameters..."
        frmMain.Refresh()
        If InStr(DoubletakeVersion, ">5.1") Or InStr(DoubletakeVersion, ">5.0") Or InStr(DoubletakeVersion, ">4.5") Or InStr(DoubletakeVersion, ">5.2") Then
            arrDefaultParams = GetDtParamsArray()
        Else
            DTParameters &= "Parameter checking is only available for versions 4.5, 5.0, 5.1, and 5.2."
            DTParameters &= "</li></ul></li><br>"
            objFileStreamReader.Close()
            Exit Sub
        End If
        'LOOP TILL WE FIND THE "FULL" LIST OF PARAMETERS
        Do While objFileStreamReader.EndOfStream = False
            strSearch = objFileStreamReader.ReadLine
            If Trim(strSearch) = strSep Then Exit Do
        Loop

        'GET THE FIRST NON-DEFAULT REGISTRY SETTING READY FOR PROCESSING
        strSearch = ""
        ' The line right after the separator is discarded without comparison.
        objFileStreamReader.ReadLine()
        Do
            ' strLine2 is the look-ahead line read while joining continuations. It is processed on
            ' the next pass instead of reading a new line.
            If strLine2 = "" Then
                strSearch = Trim(objFileStreamReader.ReadLine)
            Else
                strSearch = strLine2
                strLine2 = ""
            End If
            ' Lines of 15 characters or fewer are ignored. Continuation values are joined with
            ' ";".
            If Len(Trim(strSearch)) > 15 Then
                If InStr(strSearch, "REG_MULTI_SZ") Then 'THIS ISN'T THE LAST LINE
                    Do Until objFileStreamReader.EndOfStream
                        strLine2 = Trim(objFileStreamReader.ReadLine)
                        If InStr(strLine2, "REG_") Then Exit Do
                        strSearch = strSearch & ";" & strLine2
                        strLine2 = ""
                    Loop
                End If
                ' The name keeps its trailing space, so "AutoRemirror " matches only that exact
                ' parameter and not a longer name that starts with it.
                strCmp = Microsoft.VisualBasic.Left(strSearch, InStr(strSearch, " "))
                For Each strText In arrDefaultParams
                    If Microsoft.VisualBasic.Left(strText, InStr(strText, " ")) = strCmp Then
                        ' The comparison is of the whole line, ignoring case, so any difference in
                        ' value or type marks the setting as non-default.
                        If LCase(strText) <> LCase(strSearch) Then arrNonDefaultLines.Add(strSearch)
                    End If
                Next

            End If
            ' A look-ahead line read at the end of the file is still compared on one more pass.
            If objFileStreamReader.EndOfStream = True And strLine2 = "" Then
                objFileStreamReader.Close()
                Exit Do
            End If
        Loop

        For Each strText In arrNonDefaultLines
            ' The suffix is reset for each line, so a description applies only to the current
            ' parameter.
            strSearch = ""
            ' The parameter name is the text before the first space. It also serves as the anchor
            ' into Server settings.htm.
            strParam = Microsoft.VisualBasic.Left(strText, InStr(strText, " ") - 1)
            strParam = "<a href='Server settings.htm#" & strParam & "'>" & strParam & "</a>"
            If InStr(strText, "IgnoreWriteFailureOnTarget") > 0 Then
                DTParameters &= "<li>" & strParam & ": <font color=red><b>" & GetDtParam(strText) & "</font></b></li>" & vbCrLf
            ElseIf InStr(strText, "AutoRemirror") > 0 Then
                ' Only the final character is kept, so the value is expected to be a single digit.
                AutoRemirror = Microsoft.VisualBasic.Right(Trim(strText), 1)
                'UPDATE THE PARAMETER DISPLAY TO BE IN WORDS INSTEAD OF NUMBERS
                Select Case AutoRemirror
                    Case "1"
                        strSearch += " (diff w/ checksum)"
                    Case "2"
                        strSearch += " (full)"
                    Case "3"
                        strSearch += " (diff, NO checksum)"
                    Case "4"
                        strSearch += " (diff, only if newer)"
                End Select
                DTParameters = AddParam(strText, strSearch)
            ElseIf InStr(strText, "DefaultProtocol") > 0 And InStr(MSDData, "2008") > 0 Then
                If Microsoft.VisualBasic.Right(strText, 2) = " 2" Then strSearch = " (default is 2 if IPv6 is disabled)"
                DTParameters = AddParam(strText, strSearch)
            Else
                DTParameters = AddParam(strText, strSearch)
            End If
        Next

        'CLOSE THE PARAMETERS LIST
        DTParameters &= "</ul></li><br>"

    End Sub
End Class
