' Gathers a server's diagnostic results as text, much of it ready-made HTML list items, and also
' holds the page style and script text for an HTML report. Nearly every property simply stores and
' returns its backing field. TimeZone and Version are the exceptions: a value with no "<li>" tag
' is also copied into frmMain's source or target field, chosen by IsSource. IsSource must
' therefore be set before either of those two is assigned.
Partial Class ServerInfo

    Private strBrowserText As String = ""
    Private strSystemPages As String = ""
    ''' <summary>
    ''' The three version fields start as a ready-made list item saying no version was found. A
    ''' report built from them still shows that line if the value is never overwritten.
    ''' </summary>
    Private strDoubletakeVersion As String = "<li><b>doubletake.exe:</b> version not found in DTCheck</li>"
    Private strDblhookVersion As String = "<li><b>dblhook.sys:</b> version not found in DTCheck</li>"
    Private strRepDrvVersion As String = "<li><b>repdrv.sys:</b> version not found in DTCheck</li>"
    Private strDtamVersion As String = ""
    Private strTestCons As String = ""
    Private str3GB As String = ""
    Private strIPConfig As String = ""
    Private strClusterNode As String = ""
    Private strFilterInfo As String = ""
    Private strMsdData As String = ""
    Private strSystemName As String = ""
    Private strSysMan As String = ""
    Private strSysMod As String = ""
    Private strTimeZone As String = ""
    Private strDisableKfaiCaching As String = ""
    ''' <summary>
    ''' These two fields have no As clause, so they are Object fields that start as an empty string
    ''' and can hold a value of any type.
    ''' </summary>
    Private strExchangeInstalled = ""
    Private strSQLInstalled = ""
    ''' <summary>
    ''' The getter hands out this same list instance, so a caller that adds entries to the returned
    ''' list changes this object's state.
    ''' </summary>
    Private alEventLogsToOpen As New ArrayList
    Private bolIsSource As Boolean
    Private strDtInfoPath As String
    Private colFiles
    Private strActivationCode As String
    Private strDtParams As String
    Private strAutoRemirror As String
    Private arrDmpFiles As New ArrayList
    Private strFileNameOnly As String
    Private strTemp As String
    Private strDmpFiles As String
    Private strIgnoreSystemVolume As String
    Private strVirtualTargets As String
    ''' <summary>
    ''' Fields with no initializer start as Nothing, not "". This differs from the fields above,
    ''' which start as empty strings.
    ''' </summary>
    Private strVersion As String
    Private strDtamPath As String
    Private strDotNetVersions As String
    Private strLargeXfpFile As String
    Private strMonitors As String
    Private strBackupJobs As String
    Private strHVJobs As String
    Private strVRAJobs As String
    Private strDCRetryList As String
    ''' <summary>
    ''' HideAllObjects sets display to none on every element whose id is non-empty, found through
    ''' document.all. ShowHideObject calls it first and then shows only the target, so only one
    ''' block is visible at a time. The text ends with "&lt;/head&gt;", which closes the head that
    ''' strStyle opens, so strStyle must be written to the page before this.
    ''' </summary>
    Private Const strScript As String = "<SCRIPT language='javascript'>" & vbCrLf & _
                                        "  function ShowHideObject( targetId )" & vbCrLf & _
                                        "  {" & vbCrLf & _
                                        "            HideAllObjects()" & vbCrLf & _
                                        "	target = document.all( targetId );" & vbCrLf & _
                                        "	target.style.display = '';" & vbCrLf & _
                                        "  }" & vbCrLf & _
                                        "  function HideAllObjects()" & vbCrLf & _
                                        "  {" & vbCrLf & _
                                        "	for(i = 0; i < document.all.length; i++)" & vbCrLf & _
                                        "    {" & vbCrLf & _
                                        "	if (document.all(i).id != '') document.all(i).style.display = 'none';" & vbCrLf & _
                                        "    }" & vbCrLf & _
                                        "  }" & vbCrLf & _
                                        "</SCRIPT>" & vbCrLf & _
                                        "</head>"

    ''' <summary>
    ''' Opens the head element and sets margins and fonts for the body, tables and lists. The head
    ''' is left open for strScript to close.
    ''' </summary>
    Private Const strStyle As String = "<head><style>BODY {margin-left: .25in; margin-top: .25in; margin-right: .25in}" & vbCrLf & _
                                        "TD {font-size: 9pt; font-family: verdana}" & vbCrLf & _
                                        "UL {margin-top: 0mm; margin-bottom: 1mm}</style>" & vbCrLf
    ''' <summary>
    ''' Registry key paths. This one ends with a backslash, so a subkey name can be appended to it
    ''' directly. strNsiHive has no trailing backslash, so a caller appending a subkey to it must
    ''' add the separator itself.
    ''' </summary>
    Private Const strDotNetHive = "HKEY_LOCAL_MACHINE\Software\Microsoft\NET Framework Setup\NDP\"
    Private Const strNsiHive = "HKEY_LOCAL_MACHINE\Software\NSI Software"

    ''' <summary>
    ''' Properties with no As clause are typed Object. Assigning one to a String field converts the
    ''' value at run time, so setting DTParameters to the integer 5 stores "5".
    ''' </summary>
    Public Property DTParameters
        Get
            Return strDtParams
        End Get
        Set(ByVal value)
            strDtParams = value
        End Set
    End Property
    Public Property ActivationCode
        Get
            Return strActivationCode
        End Get
        Set(ByVal value)
            strActivationCode = value
        End Set
    End Property

    Public Property SystemPages
        Get
            Return strSystemPages
        End Get
        Set(ByVal value)
            strSystemPages = value
        End Set
    End Property

    Public Property BrowserText
        Get
            Return strBrowserText
        End Get
        Set(ByVal value)
            strBrowserText = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the whole list reference rather than copying entries. Later reads return
    ''' whatever list was assigned last.
    ''' </summary>
    Public Property EventLogsToOpen
        Get
            Return alEventLogsToOpen
        End Get
        Set(ByVal value)
            alEventLogsToOpen = value
        End Set
    End Property

    Public Property SQLInstalled
        Get
            Return strSQLInstalled
        End Get
        Set(ByVal value)
            strSQLInstalled = value
        End Set
    End Property
    Public Property ExchangeInstalled
        Get
            Return strExchangeInstalled
        End Get
        Set(ByVal value)
            strExchangeInstalled = value
        End Set
    End Property

    Public Property DisableKfaiCaching
        Get
            Return strDisableKfaiCaching
        End Get
        Set(ByVal value)
            strDisableKfaiCaching = value
        End Set
    End Property
    Public Property IgnoreSystemVolume
        Get
            Return strIgnoreSystemVolume
        End Get
        Set(ByVal value)
            strIgnoreSystemVolume = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike most properties here, the setter also feeds frmMain, so assigning a value has an
    ''' effect outside this object.
    ''' </summary>
    Public Property TimeZone
        Get
            Return strTimeZone
        End Get
        Set(ByVal value)
            strTimeZone = value
            ' A value containing "<li>" is treated as an HTML message rather than a plain time
            ' zone, and it is kept only locally. For example, "Eastern Standard Time" contains no
            ' tag, so InStr returns 0 and the value is copied on. "<li>not found</li>" returns 1,
            ' so frmMain is left unchanged.
            If InStr(value, "<li>") = 0 Then
                ' IsSource selects the destination: True writes strSourceTimezone and False writes
                ' strTargetTimezone. If IsSource has not been set, its default False sends the
                ' value to the target field.
                Select Case IsSource
                    Case True
                        frmMain.strSourceTimezone = strTimeZone
                    Case False
                        frmMain.strTargetTimezone = strTimeZone
                End Select
            End If

        End Set
    End Property

    Public Property SystemModel
        Get
            Return strSysMod
        End Get
        Set(ByVal value)
            strSysMod = value
        End Set
    End Property

    Public Property SystemManufacturer
        Get
            Return strSysMan
        End Get
        Set(ByVal value)
            strSysMan = value
        End Set
    End Property
    Public Property SystemName
        Get
            Return strSystemName
        End Get
        Set(ByVal value)
            strSystemName = value
        End Set
    End Property

    Public Property MSDData
        Get
            Return strMsdData
        End Get
        Set(ByVal value)
            strMsdData = value
        End Set
    End Property
    Public Property AutoRemirror
        Get
            Return strAutoRemirror
        End Get
        Set(ByVal value)
            strAutoRemirror = value
        End Set
    End Property


    Public Property ClusterNode
        Get
            Return strClusterNode
        End Get
        Set(ByVal value)
            strClusterNode = value
        End Set
    End Property

    Public Property DblhookVersion
        Get
            Return strDblhookVersion
        End Get
        Set(ByVal value)
            strDblhookVersion = value
        End Set
    End Property

    Public Property DoubletakeVersion
        Get
            Return strDoubletakeVersion
        End Get
        Set(ByVal value)
            strDoubletakeVersion = value
        End Set
    End Property
    Public Property DotNetVersions
        Get
            Return strDotNetVersions
        End Get
        Set(ByVal value)
            strDotNetVersions = value
        End Set
    End Property
    Public Property DtamVersion
        Get
            Return strDtamVersion
        End Get
        Set(ByVal value)
            strDtamVersion = value
        End Set
    End Property

    Public Property DTInfoPath
        Get
            Return strDtInfoPath
        End Get
        Set(ByVal value)
            strDtInfoPath = value
        End Set
    End Property

    Public Property DtamPath
        Get
            Return strDtamPath
        End Get
        Set(ByVal value)
            strDtamPath = value
        End Set
    End Property
    Public Property FilterInfo
        Get
            Return strFilterInfo
        End Get
        Set(ByVal value)
            strFilterInfo = value
        End Set
    End Property
    Public Property LargeXfpFile
        Get
            Return strLargeXfpFile
        End Get
        Set(ByVal value)
            strLargeXfpFile = value
        End Set
    End Property


    Public Property IPConfig
        Get
            Return strIPConfig
        End Get
        Set(ByVal value)
            strIPConfig = value
        End Set
    End Property
    ''' <summary>
    ''' TimeZone and Version read this flag when they are assigned. It must hold the right role
    ''' before either of them is set, or their values go to the wrong frmMain field.
    ''' </summary>
    Public Property IsSource
        Get
            Return bolIsSource
        End Get
        Set(ByVal value)
            bolIsSource = value
        End Set
    End Property

    Public Property RepDrvVersion
        Get
            Return strRepDrvVersion
        End Get
        Set(ByVal value)
            strRepDrvVersion = value
        End Set
    End Property

    Public Property TestCons
        Get
            Return strTestCons
        End Get
        Set(ByVal value)
            strTestCons = value
        End Set
    End Property

    Public Property ThreeGBSwitch
        Get
            Return str3GB
        End Get
        Set(ByVal value)
            str3GB = value
        End Set
    End Property
    Public Property VirtualTargets
        Get
            Return strVirtualTargets
        End Get
        Set(ByVal value)
            strVirtualTargets = value
        End Set
    End Property
    Public Property Monitors
        Get
            Return strMonitors
        End Get
        Set(ByVal value)
            strMonitors = value
        End Set
    End Property
    Public Property BackupJobs
        Get
            Return strBackupJobs
        End Get
        Set(ByVal value)
            strBackupJobs = value
        End Set
    End Property
    Public Property HVJobs
        Get
            Return strHVJobs
        End Get
        Set(ByVal value)
            strHVJobs = value
        End Set
    End Property
    Public Property VRAJobs
        Get
            Return strVRAJobs
        End Get
        Set(ByVal value)
            strVRAJobs = value
        End Set
    End Property
    Public Property DCRetryList
        Get
            Return strDCRetryList
        End Get
        Set(ByVal value)
            strDCRetryList = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors TimeZone: a plain version string is stored here and also copied to frmMain's source
    ''' or target version field, depending on IsSource.
    ''' </summary>
    Public Property Version
        Get
            Return strVersion
        End Get
        Set(ByVal value)
            strVersion = value
            ' For example, with IsSource True, a value with no "<li>" tag sets
            ' frmMain.strSourceVersion. A value containing a list item stays only in strVersion.
            If InStr(value, "<li>") = 0 Then
                Select Case IsSource
                    Case True
                        frmMain.strSourceVersion = strVersion
                    Case False
                        frmMain.strTargetVersion = strVersion
                End Select
            End If

        End Set
    End Property

End Class
