' Builds HTML fragments for a server report from parameter text lines and from captured
' command-output files. GetDtParamsArray produces a list of registry-style default entries, each a
' name, a type and a value separated by spaces, chosen partly by substrings of DoubletakeVersion
' and MSDData. AddParam turns one such line into a linked list item, and GetDtParam extracts the
' line's value, converting REG_DWORD values from hex to decimal. Each Test and Get sub shows a
' status message, reads one text file and overwrites its own shared field (ClusterNode,
' ThreeGBSwitch, TestCons, FilterInfo or IPConfig) with finished list-item markup.
Partial Friend Class ServerInfo
    ''' <summary>
    ''' Returns DTParameters with one more list item appended but does not assign DTParameters, so
    ''' the caller must store the result to grow the list. strParam must contain a space, because
    ''' the text before the first space becomes both the link target and the link label.
    ''' </summary>
    Public Function AddParam(ByVal strParam, ByVal strLine)
        ' For 'AutoReconnect             REG_DWORD  1', InStr finds the first space at 14, so Left
        ' keeps 13 characters, 'AutoReconnect'. Text with no space makes InStr return 0 and Left
        ' receive -1, which raises an error.
        Dim strAnchor As String = Left(strParam, InStr(strParam, " ") - 1)
        ' The link points at an anchor named after the parameter inside 'Server settings.htm', so
        ' the name must match an anchor on that page for the link to land on a section.
        strAnchor = "<a href='Server settings.htm#" & strAnchor & "'>" & strAnchor & "</a>"
        ' strLine is placed straight after the extracted value with no separator, so any spacing
        ' or markup it needs must be part of strLine itself.
        AddParam = DTParameters & "<li>" _
      & strAnchor & ": " & GetDtParam(strParam) & strLine _
      & "</li>" & vbNewLine
    End Function
    ''' <summary>
    ''' A new ArrayList is built on each call, so changing one result does not affect another.
    ''' Entries keep the layout name, spaces, type, two spaces, value. GetDtParam relies on that
    ''' layout: it finds a DWORD value after the last space and a string value after the two spaces
    ''' that follow the type.
    ''' </summary>
    Public Function GetDtParamsArray()
        Dim alDTParms As New ArrayList()
        ' Version tests are plain substring searches that include the '>' before the number, so a
        ' text containing '>5.10' also matches '>5.1'. The two InStr positions are joined with a
        ' bitwise Or, which is nonzero when either search succeeds.
        If InStr(DoubletakeVersion, ">5.1") Or InStr(DoubletakeVersion, ">5.2") Then
            ' Shown in decimal by GetDtParam: hex 10000 becomes 65536 here and hex 8000 becomes
            ' 32768 in the other branch.
            alDTParms.Add("MirrorChunkSize             REG_DWORD  10000")
        Else
            alDTParms.Add("MirrorChunkSize             REG_DWORD  8000")
        End If
        ' When '>5.2' is found, the path entries use a different directory tree and several DWORD
        ' defaults differ from those in the Else branch.
        If InStr(DoubletakeVersion, ">5.2") Then
            alDTParms.Add("Advertisement             REG_DWORD  8")
            alDTParms.Add("DataPath                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\""")
            ' Checked only inside the '>5.2' branch: an MSDData text containing '2008' anywhere
            ' selects the other DefaultProtocol value.
            If InStr(MSDData, "2008") Then
                alDTParms.Add("DefaultProtocol             REG_DWORD  17")
            Else
                alDTParms.Add("DefaultProtocol             REG_DWORD  2")
            End If
            alDTParms.Add("InstallPath                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\""")
            alDTParms.Add("LogDir                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\""")
            ' Values are written in hex without a prefix, and GetDtParam adds '&h', so 30d40 is
            ' shown as 200000.
            alDTParms.Add("OpBufferMax             REG_DWORD  30d40")
            alDTParms.Add("QJournalDir                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\""")
            alDTParms.Add("QJournalFreeSpaceMin             REG_DWORD  fa")
            alDTParms.Add("TempDir                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\Temp""")
        Else
            alDTParms.Add("Advertisement             REG_DWORD  1")
            alDTParms.Add("DataPath                REG_SZ  ""C:\Program Files\DoubleTake\""")
            alDTParms.Add("DefaultProtocol             REG_DWORD  1")
            alDTParms.Add("InstallPath                REG_SZ  ""C:\Program Files\DoubleTake\""")
            alDTParms.Add("LogDir                REG_SZ  ""C:\Program Files\DoubleTake\""")
            alDTParms.Add("OpBufferMax             REG_DWORD  0")
            alDTParms.Add("QJournalDir                REG_SZ  ""C:\Program Files\DoubleTake\""")
            alDTParms.Add("QJournalFreeSpaceMin             REG_DWORD  32")
            alDTParms.Add("TempDir                REG_SZ  ""C:\Program Files\DoubleTake\Temp""")
        End If
        ' This test is separate from the '>5.2' test above. Only when '>4.5' is absent does the
        ' nested '>5.2' test choose the MoveOrphansDir path.
        If InStr(DoubletakeVersion, ">4.5") Then
            alDTParms.Add("StatsLoggingOn             REG_DWORD  0")
            alDTParms.Add("MoveOrphansDir                REG_SZ  ""C:\Program Files\DoubleTake\Orphans""")
        Else
            alDTParms.Add("StatsLoggingOn             REG_DWORD  1")
            If InStr(DoubletakeVersion, ">5.2") Then
                alDTParms.Add("MoveOrphansDir                REG_SZ  ""C:\Program Files\Double-Take Software\Double-Take\Orphans""")
            Else
                ' An empty quoted string: after GetDtParam the value shown is just the two quote
                ' characters.
                alDTParms.Add("MoveOrphansDir                REG_SZ  """"")
            End If
        End If
        ' Entries from here to the end are added whatever the version text holds.
        alDTParms.Add("AdapterFlags             REG_DWORD  4")
        alDTParms.Add("AllFailover             REG_DWORD  1")
        alDTParms.Add("AllMustFail             REG_DWORD  1")
        ' REG_MULTI_SZ values hold several quoted items joined by ';'. GetDtParam returns the
        ' whole text after the type, with the quotes and the ';' still in it.
        alDTParms.Add("ArchiveExclusionDirectories          REG_MULTI_SZ  ""\DTArchiveBin\"";""\RECYCLER\""")
        alDTParms.Add("ArchiveExclusionFiles          REG_MULTI_SZ  ""autoexec.bat"";""config.sys""")
        alDTParms.Add("ArchiveLoopAttempts             REG_DWORD  a")
        alDTParms.Add("ArchiveLoopDelay             REG_DWORD  3e8")
        alDTParms.Add("ArchivePreviewFileName                REG_SZ  ""ArchivePreview.txt""")
        alDTParms.Add("ArchivePreviewMaxFileSize             REG_DWORD  a00000")
        alDTParms.Add("ArchiveRequireMirrorCompleteTime             REG_DWORD  0")
        alDTParms.Add("ArchiveUseAlternateDate             REG_DWORD  0")
        alDTParms.Add("ArchiveUseDNSName             REG_DWORD  0")
        alDTParms.Add("AutoCalcEulaAccepted             REG_DWORD  0")
        alDTParms.Add("AutoReconnect             REG_DWORD  1")
        alDTParms.Add("AutoRemirror             REG_DWORD  1")
        alDTParms.Add("AutoRemirrorRetry             REG_DWORD  1e")
        alDTParms.Add("AutoRetransmit             REG_DWORD  1")
        alDTParms.Add("BackupDir                REG_SZ  "".""")
        alDTParms.Add("CalculateByVolume             REG_DWORD  0")
        alDTParms.Add("CalculateOnConnect             REG_DWORD  1")
        alDTParms.Add("CaseSensitiveRepSetQueries             REG_DWORD  0")
        alDTParms.Add("ChecksumAll             REG_DWORD  1")
        ' Hex 44c is shown as 1100 once GetDtParam converts it.
        alDTParms.Add("ClientNetPort             REG_DWORD  44c")
        alDTParms.Add("ConnectionFile                REG_SZ  ""connect.sts""")
        alDTParms.Add("CreateDumpOnAckErrors             REG_DWORD  0")
        alDTParms.Add("DefaultAddress                REG_SZ  """"")
        alDTParms.Add("DefaultReaderType             REG_DWORD  1")
        alDTParms.Add("DelayGCArbitration             REG_DWORD  0")
        alDTParms.Add("DelayGCConnection             REG_DWORD  3")
        alDTParms.Add("DirUNetPort             REG_DWORD  451")
        alDTParms.Add("DisableAttributeReplication             REG_DWORD  0")
        alDTParms.Add("DropOpOnAccessDeniedError             REG_DWORD  1")
        alDTParms.Add("DropOpOnHandleError             REG_DWORD  1")
        alDTParms.Add("DumpDiskQuotaIntervalMinutes             REG_DWORD  f0")
        alDTParms.Add("DumpHiveIntervalMinutes             REG_DWORD  f0")
        alDTParms.Add("EmailExcludeIds                REG_SZ  """"")
        alDTParms.Add("EmailIncludeCategories                REG_SZ  ""1,2""")
        alDTParms.Add("EmailNotificationList                REG_SZ  """"")
        alDTParms.Add("EmailServer                REG_SZ  """"")
        alDTParms.Add("EmailServerPort             REG_DWORD  19")
        alDTParms.Add("EmailSmtpLogin             REG_DWORD  0")
        alDTParms.Add("EmailSubjectDesc             REG_DWORD  1")
        alDTParms.Add("EmailSubjectPrefix                REG_SZ  ""Double-Take Notification""")
        alDTParms.Add("EnableDHCP             REG_DWORD  1")
        alDTParms.Add("EnablePerformanceTracking             REG_DWORD  0")
        alDTParms.Add("EnableRootEncryption             REG_DWORD  1")
        alDTParms.Add("EnableShortFileNameProcessing             REG_DWORD  0")
        alDTParms.Add("EnableSnapshots             REG_DWORD  1")
        alDTParms.Add("EnableTaskCmdProcessing             REG_DWORD  0")
        alDTParms.Add("ExtensionNumber             REG_DWORD  0")
        alDTParms.Add("FailbackHostname             REG_DWORD  0")
        alDTParms.Add("FailoverHostname             REG_DWORD  0")
        alDTParms.Add("FailoverOnRouteFailure             REG_DWORD  1")
        alDTParms.Add("FileAccessRetry             REG_DWORD  a")
        alDTParms.Add("FileQueueSize             REG_DWORD  10")
        alDTParms.Add("ForceReplaceOnFailover             REG_DWORD  0")
        alDTParms.Add("ForceVerifyOnMirror             REG_DWORD  0")
        alDTParms.Add("HardLinkLogPath                REG_SZ  """"")
        alDTParms.Add("HardlinkInterval             REG_DWORD  e10")
        alDTParms.Add("HBExternalRate             REG_DWORD  3")
        alDTParms.Add("HBInternalRate             REG_DWORD  2")
        alDTParms.Add("HBLoopback             REG_DWORD  0")
        alDTParms.Add("HBTTL             REG_DWORD  a")
        alDTParms.Add("HBTrace             REG_DWORD  0")
        alDTParms.Add("HPQueueRatio             REG_DWORD  5")
        alDTParms.Add("HeartbeatIgnoreIPs                REG_SZ  """"")
        alDTParms.Add("IPFailover             REG_DWORD  1")
        alDTParms.Add("IgnoreArchiveBit             REG_DWORD  1")
        alDTParms.Add("IgnoreAlternateStreamFiles                REG_SZ  """"")
        alDTParms.Add("IgnoreDeleteOps             REG_DWORD  0")
        alDTParms.Add("IgnorePPPAddresses             REG_DWORD  1")
        alDTParms.Add("IgnoreThumbnailStreams             REG_DWORD  1")
        alDTParms.Add("IgnoreWriteFailureOnTarget             REG_DWORD  0")
        alDTParms.Add("IncludeSysVolInfo             REG_DWORD  0")
        alDTParms.Add("IntermediateQueueLimit             REG_DWORD  10000")
        alDTParms.Add("KFAIOpenRetry             REG_DWORD  a")
        alDTParms.Add("LanguageSelected             REG_DWORD  409")
        alDTParms.Add("LanguagesAvailable          REG_MULTI_SZ  ""1033""")
        alDTParms.Add("LanguagesSupported                REG_SZ  ""1033""")
        alDTParms.Add("LastModifiedReadDelay             REG_DWORD  f")
        alDTParms.Add("LoadSourceTarget             REG_DWORD  3")
        alDTParms.Add("LogAllOrphans             REG_DWORD  0")
        alDTParms.Add("LogFile                REG_SZ  """"")
        alDTParms.Add("LogHardlinks             REG_DWORD  0")
        alDTParms.Add("LogMessageLevel             REG_DWORD  2")
        alDTParms.Add("LoopbackID                REG_SZ  """"")
        alDTParms.Add("MaxChecksumBlocks             REG_DWORD  20")
        alDTParms.Add("MaxConnections             REG_DWORD  5")
        alDTParms.Add("MaxLogFileSize             REG_DWORD  100000")
        alDTParms.Add("MaxLogPathname             REG_DWORD  7ff8")
        alDTParms.Add("MaxNumberofLogFiles             REG_DWORD  5")
        alDTParms.Add("MaxRemoveOrphansOpSize             REG_DWORD  3e8")
        alDTParms.Add("MaxRetry             REG_DWORD  5")
        alDTParms.Add("MaxWriteChunkSize             REG_DWORD  10000")
        alDTParms.Add("MemoryAllocatorCallbackMode             REG_DWORD  2")
        alDTParms.Add("MemoryQueueToDiskThreshold             REG_DWORD  64")
        alDTParms.Add("MinCompressionFileSize             REG_DWORD  400")
        alDTParms.Add("MirrorEncryptedFiles             REG_DWORD  1")
        alDTParms.Add("MirrorOverwrite             REG_DWORD  1")
        alDTParms.Add("MirrorPrompting             REG_DWORD  0")
        alDTParms.Add("MirrorRootAttributes             REG_DWORD  1")
        alDTParms.Add("MirrorQueueLimit             REG_DWORD  3e8")
        alDTParms.Add("MirrorZeroKFiles             REG_DWORD  1")
        alDTParms.Add("MissedHeartbeats             REG_DWORD  14")
        alDTParms.Add("MissedPackets             REG_DWORD  a")
        alDTParms.Add("MoveOrphanedFiles             REG_DWORD  0")
        alDTParms.Add("NameFailover             REG_DWORD  1")
        alDTParms.Add("NetPort             REG_DWORD  44c")
        alDTParms.Add("NetworkRetry             REG_DWORD  a")
        alDTParms.Add("NetworkStatusInterval             REG_DWORD  3c")
        alDTParms.Add("NetworkTimeout             REG_DWORD  78")
        alDTParms.Add("NodeLockedLicenseKey                REG_SZ  """"")
        alDTParms.Add("NodeLockedServerInfo                REG_SZ  """"")
        alDTParms.Add("OpLogging             REG_DWORD  0")
        alDTParms.Add("PingFrequency             REG_DWORD  5")
        alDTParms.Add("Port             REG_DWORD  18b0")
        alDTParms.Add("PostFailbackScript                REG_SZ  """"")
        alDTParms.Add("PostFailbackScriptArgs                REG_SZ  """"")
        alDTParms.Add("PostFailoverScript                REG_SZ  """"")
        alDTParms.Add("PostFailoverScriptArgs                REG_SZ  """"")
        alDTParms.Add("PreFailbackScript                REG_SZ  """"")
        alDTParms.Add("PreFailbackScriptArgs                REG_SZ  """"")
        alDTParms.Add("PreFailbackWait             REG_DWORD  0")
        alDTParms.Add("PreFailoverScript                REG_SZ  """"")
        alDTParms.Add("PreFailoverScriptArgs                REG_SZ  """"")
        alDTParms.Add("PreFailoverWait             REG_DWORD  0")
        alDTParms.Add("PriorityClass             REG_DWORD  3")
        alDTParms.Add("ProductName                REG_SZ  ""Double-Take""")
        alDTParms.Add("QJournalFileSize             REG_DWORD  5")
        alDTParms.Add("QJournalPreload             REG_DWORD  a")
        alDTParms.Add("QJournalSpaceMax             REG_DWORD  ffffffff")
        alDTParms.Add("QLogWriteThrough             REG_DWORD  0")
        alDTParms.Add("QMemoryBufferMax             REG_DWORD  80")
        alDTParms.Add("QueryOnQuorumFile             REG_DWORD  1")
        alDTParms.Add("QueueSizeAlertThreshold             REG_DWORD  32")
        alDTParms.Add("Registered             REG_DWORD  1")
        alDTParms.Add("RemoveAllOrphans             REG_DWORD  1")
        alDTParms.Add("RemoveOrphansTime             REG_DWORD  3c")
        alDTParms.Add("RemoveSharesOnDisconnect             REG_DWORD  1")
        alDTParms.Add("RepSetDBName                REG_SZ  ""DblTake.db""")
        alDTParms.Add("ReplaceTarget             REG_DWORD  0")
        alDTParms.Add("ReplicateNtSecurityByName             REG_DWORD  0")
        alDTParms.Add("ReplicationDiskCheckScript                REG_SZ  """"")
        alDTParms.Add("ReplicationDiskCheckTimeOut             REG_DWORD  12c")
        alDTParms.Add("RestoreOverwrite             REG_DWORD  2")
        alDTParms.Add("RestorePrompting             REG_DWORD  0")
        alDTParms.Add("RetentionFlag             REG_DWORD  0")
        alDTParms.Add("RunDtInfoOnCutover             REG_DWORD  1")
        alDTParms.Add("SSMKeepTargetActivationCode             REG_DWORD  0")
        alDTParms.Add("SSMShutdownServices             REG_DWORD  1")
        alDTParms.Add("SSMStagingBase                REG_SZ  """"")
        alDTParms.Add("SSMUseDiskSignature             REG_DWORD  0")
        alDTParms.Add("SaveStatFile             REG_DWORD  1")
        alDTParms.Add("ScheduleFile                REG_SZ  ""schedule.sts""")
        alDTParms.Add("ScheduleInterval             REG_DWORD  1")
        alDTParms.Add("SendDirLastModifiedTime             REG_DWORD  1")
        alDTParms.Add("SendFileTimesOnCreate             REG_DWORD  0")
        alDTParms.Add("SendLastModifiedTimeOnClose             REG_DWORD  1")
        alDTParms.Add("ServicesToKeepRunning                REG_SZ  """"")
        alDTParms.Add("ShareFailover             REG_DWORD  1")
        alDTParms.Add("ShareUpdateInterval             REG_DWORD  3c")
        alDTParms.Add("ShortFileNameScanIntervalMinutes             REG_DWORD  f0")
        alDTParms.Add("ShutdownRebootTimeoutMinutes             REG_DWORD  5")
        alDTParms.Add("ShutdownTimeout             REG_DWORD  0")
        alDTParms.Add("SkipCompressionFileExt                REG_SZ  ""mp3.exe.wmv.wma.qt.mpg.mpeg.zip.jpg.jpeg.tiff.tar.rar.cab""")
        alDTParms.Add("SnapshotType             REG_DWORD  0")
        alDTParms.Add("SourceNewerMaxFileCount             REG_DWORD  10")
        alDTParms.Add("SourcePendingAcks             REG_DWORD  7d0")
        alDTParms.Add("SourcePostFailbackScript                REG_SZ  """"")
        alDTParms.Add("SourcePostFailbackScriptArgs                REG_SZ  """"")
        alDTParms.Add("StartupScript                REG_SZ  """"")
        alDTParms.Add("StatsDriverLogFlags             REG_DWORD  0")
        alDTParms.Add("StatsFileName                REG_SZ  ""statistic.sts""")
        ' This entry has no value, and its type is neither REG_DWORD nor a string type, so
        ' GetDtParam returns the whole line unchanged.
        alDTParms.Add("StatsMaxFileSize            REG_BINARY")
        alDTParms.Add("StatsMaxObjects             REG_DWORD  32")
        alDTParms.Add("StatsPort             REG_DWORD  452")
        alDTParms.Add("StatsShmSize             REG_DWORD  800")
        alDTParms.Add("StatsWriteInterval             REG_DWORD  5")
        alDTParms.Add("TCPBufferSize             REG_DWORD  5b8d8")
        alDTParms.Add("TGBlockOnConnect             REG_DWORD  0")
        alDTParms.Add("TGCloseDelay             REG_DWORD  3e8")
        alDTParms.Add("TGDaysToKeepMovedFiles             REG_DWORD  0")
        alDTParms.Add("TGDisableAttributeReplication             REG_DWORD  0")
        alDTParms.Add("TGExecutionRetryLimit             REG_DWORD  0")
        alDTParms.Add("TGFileAlloc             REG_DWORD  1")
        alDTParms.Add("TGMirrorCapacityHigh             REG_DWORD  14")
        alDTParms.Add("TGMirrorCapacityLow             REG_DWORD  f")
        alDTParms.Add("TGMoveFilesOnDelete             REG_DWORD  0")
        alDTParms.Add("TGMoveFilesPath                REG_SZ  """"")
        alDTParms.Add("TGRetryLocked             REG_DWORD  3")
        alDTParms.Add("TGThreadCount             REG_DWORD  4")
        alDTParms.Add("TGUnfinishedOPEvent             REG_DWORD  1")
        alDTParms.Add("TGWriteCache             REG_DWORD  1")
        alDTParms.Add("TGWriteFailureBeforeNotification             REG_DWORD  a")
        alDTParms.Add("UNetPort             REG_DWORD  44c")
        alDTParms.Add("UpdateInterval             REG_DWORD  1")
        alDTParms.Add("UpgradeCode                REG_SZ  ""{4326EC3F-8247-11D3-92F5-00A02471D5EC}""")
        alDTParms.Add("UseEventLog             REG_DWORD  1")
        alDTParms.Add("UseScheduledPause             REG_DWORD  1")
        alDTParms.Add("UseShareFile             REG_DWORD  1")
        alDTParms.Add("UserIntervention             REG_DWORD  1")
        alDTParms.Add("VerifyLogAppend             REG_DWORD  1")
        alDTParms.Add("VerifyLogLimit             REG_DWORD  100000")
        alDTParms.Add("VerifyLogName                REG_SZ  ""DTVerify.log""")
        alDTParms.Add("VerifyRetryInterval             REG_DWORD  3")
        alDTParms.Add("VerifyRetryLimit             REG_DWORD  5")
        alDTParms.Add("WarningPings             REG_DWORD  3")
        alDTParms.Add("WatchDogFailureScript                REG_SZ  """"")

        Return alDTParms
    End Function
    ''' <summary>
    ''' Extracts the value part of one parameter line. For REG_DWORD, the last space-separated word
    ''' is read as hex and returned in decimal. For REG_SZ and REG_MULTI_SZ, everything after the
    ''' type is returned with its quotes. Any other line is returned unchanged. The function
    ''' declares no return type, so the result is an Object.
    ''' </summary>
    Private Function GetDtParam(ByVal strText As String)
        If InStr(strText, "REG_DWORD") > 0 Then
            ' Trim is needed here: a trailing space would become the first character after
            ' reversal, InStr would return 1, and the value would come out empty, which CLng
            ' cannot convert.
            strText = Trim(strText)
            ' Reversing puts the value first, so the first space marks its end. 'X  REG_DWORD
            ' 10000' reversed starts with '00001 ', InStr gives 6, and Left keeps those six
            ' characters.
            strText = StrReverse(strText)
            strText = Left(strText, InStr(strText, " "))
            strText = Trim(StrReverse(strText))
            ' CLng('&h10000') is 65536. The Long is stored back into the String variable as
            ' '65536', which no longer contains a type name, so the string test below does not
            ' match.
            strText = CLng("&h" + strText)
        End If
        ' A search for 'REG_SZ' does not match 'REG_MULTI_SZ', which is why a second search is
        ' needed.
        If InStr(strText, "REG_SZ") > 0 Or InStr(strText, "REG_MULTI_SZ") Then
            strText = Trim(strText)
            strText = StrReverse(strText)
            ' The reversed search text is two spaces followed by '_SZ' backwards, so it matches
            ' both REG_SZ and REG_MULTI_SZ just after the value. Left keeps up to and including
            ' the first of those spaces. For 'BackupDir  REG_SZ  "."', the match starts at 4, so
            ' four characters are kept and '"."' remains after the reverse and Trim.
            strText = Left(strText, InStr(strText, "  ZS_"))
            strText = Trim(StrReverse(strText))
        End If
        GetDtParam = strText
    End Function
    ''' <summary>
    ''' Sets ClusterNode to a Yes or No list item from the captured output in file. The result is No
    ''' only when the text contains the file-not-found message, compared case-insensitively. Any
    ''' other content, including an empty file, gives Yes. The file is opened without an existence
    ''' check.
    ''' </summary>
    Public Sub TestForCluster(ByVal file)
        ' Calling Refresh after setting the label lets the new status paint before the file read
        ' runs on the same thread.
        frmMain.StatusStripLabel.Text = "Checking to see if server is a cluster node..."
        frmMain.Refresh()
        Dim appStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        ' ClusterNode holds the raw text only until the test below replaces it with markup.
        ClusterNode = Trim(appStreamReader.ReadToEnd())
        If InStr(LCase(ClusterNode), "the system cannot find the file specified") Then
            ClusterNode = "<li><b>Cluster Node: </b> No</li>"
        Else
            ClusterNode = "<li><b>Cluster Node: </b> Yes</li>"
        End If
        appStreamReader.Close()
    End Sub
    ''' <summary>
    ''' Sets ThreeGBSwitch to Yes when '3gb' appears anywhere in the lowercased file text. Any other
    ''' content, including an empty file, gives No.
    ''' </summary>
    Public Sub TestFor3GBSwitch(ByVal file)
        frmMain.StatusStripLabel.Text = "Getting 3GB switch data..."
        frmMain.Refresh()
        Dim appStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        ThreeGBSwitch = Trim(appStreamReader.ReadToEnd())
        If InStr(LCase(ThreeGBSwitch), "3gb") Then
            ThreeGBSwitch = "<li><b>3GB Switch: </b> Yes</li>"
        Else
            ThreeGBSwitch = "<li><b>3GB Switch: </b> No</li>"
        End If
        appStreamReader.Close()
    End Sub
    ''' <summary>
    ''' Builds TestCons as a collapsible list item. The text is HTML-encoded, each carriage return
    ''' becomes &lt;br&gt;, and the result is wrapped in a div whose id 'testcon' matches the
    ''' argument the header link passes to ShowHideObject.
    ''' </summary>
    Public Sub GetTestCons(ByVal file As String)
        frmMain.StatusStripLabel.Text = "Getting testcons data..."
        frmMain.Refresh()
        Dim appStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        TestCons = Trim(appStreamReader.ReadToEnd())
        ' Drops the first character left after Trim. An empty file leaves the text empty.
        TestCons = Mid(TestCons, 2)
        ' Encoding happens before the <br> replacement, so the inserted tags are not escaped while
        ' characters such as '<' from the output still show as text.
        TestCons = System.Net.WebUtility.HtmlEncode(CStr(TestCons))
        ' Only vbCr is replaced, so a CRLF pair becomes '<br>' followed by a line feed, which HTML
        ' renders as white space. The closing </li> here pairs with the <li> prepended on the next
        ' line.
        TestCons = "<div id='testcon' style='background-color: whitesmoke'>" & Replace(TestCons, vbCr, "<br>") & "</div><br></li>"
        TestCons = "<li><b><a style='cursor:hand' onclick=""ShowHideObject('testcon')"">dtinfo_testcon.dts</a></b> &nbsp; (clickable)" & TestCons
        appStreamReader.Close()
    End Sub
    ''' <summary>
    ''' Builds FilterInfo as a collapsible preformatted block with id 'filterinfo', or as a short
    ''' message when the file is empty.
    ''' </summary>
    Public Sub GetFilterInfo(ByVal file As String)
        frmMain.StatusStripLabel.Text = "Getting file filter data..."
        frmMain.Refresh()
        ' The size is checked before the file is opened, so an empty file produces a fixed message
        ' instead of an empty block.
        If GetFileSize(file) > 0 Then
            Dim appStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
            FilterInfo = Trim(appStreamReader.ReadToEnd())
            ' Drops the first two characters after Trim. A file whose trimmed text is shorter than
            ' two characters leaves the text empty.
            FilterInfo = Mid(FilterInfo, 3)
            ' Angle brackets are deleted rather than encoded, so any '<' or '>' in the file does
            ' not appear in the page at all.
            FilterInfo = Replace(Replace(FilterInfo, ">", ""), "<", "")
            ' The pre element keeps the file's line breaks and spacing, so no <br> replacement is
            ' needed here, unlike the other subs.
            FilterInfo = "<div id='filterinfo'><pre style='font-family: courier new; background-color: whitesmoke; margin-top: 0mm'>" & FilterInfo & "</pre></div><br></li>"
            FilterInfo = "<li><b><a style='cursor:hand' onclick=""ShowHideObject('filterinfo')"">Filter Information.txt</a></b> &nbsp; (clickable)" & FilterInfo
            appStreamReader.Close()
        Else
            FilterInfo = "<li><b>Filter Information.txt: </b> File is empty"
        End If
    End Sub
    ''' <summary>
    ''' Uses the same layout as GetTestCons, with the div id 'ipconfig', but converts line breaks in
    ''' two passes.
    ''' </summary>
    Public Sub GetIPConfig(ByVal file As String)
        frmMain.StatusStripLabel.Text = "Getting IPConfig data..."
        frmMain.Refresh()
        Dim appStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(file)
        IPConfig = Trim(appStreamReader.ReadToEnd())
        ' Drops the first character after Trim. An empty file leaves the text empty.
        IPConfig = Mid(IPConfig, 2)
        IPConfig = System.Net.WebUtility.HtmlEncode(CStr(IPConfig))
        ' CRLF pairs are replaced first, so a CR, CR, LF run becomes one lone CR followed by <br>.
        ' The next pass turns each remaining pair of CRs into a single <br>, and a single leftover
        ' CR stays in the text.
        IPConfig = Replace(IPConfig, vbCrLf, "<br>")
        IPConfig = "<div id='ipconfig' style='background-color: whitesmoke'>" & Replace(IPConfig, vbCr & vbCr, "<br>") & "</div><br></li>"
        ' The header is prepended last, so the </li> closing the div string above pairs with the
        ' <li> that opens this string.
        IPConfig = "<li><b><a style='cursor:hand' onclick=""ShowHideObject('ipconfig')"">IPConfig.txt</a></b> &nbsp; (clickable)" & IPConfig
        appStreamReader.Close()
    End Sub
End Class
