Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.wbSourceInfo = New System.Windows.Forms.WebBrowser
        Me.cmsSource = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miSourceDoubleTakeLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceLatestLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceAllLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceLogsCombined = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenDTCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenSysInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDTAMLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDtamLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDtamVerboseLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDtamVerbosePrevLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDfoLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourcePreenedDfoLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceExchfailoverLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenClusterRpt = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceClusRptReformatted = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceClusRptOriginal = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceClusterLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceGUIDsReplaced = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceClusterLogOriginal = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenDirectory = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenEventLogsInELE = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceOpenDbltakedb = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceStatistics = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceConvertStatistics = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceFixcsvFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceCopyReportToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceCopySelection = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceReparse = New System.Windows.Forms.ToolStripMenuItem
        Me.miSourceDeleteFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSourcePath = New System.Windows.Forms.TextBox
        Me.btnSelectSource = New System.Windows.Forms.Button
        Me.wbTargetInfo = New System.Windows.Forms.WebBrowser
        Me.cmsTarget = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miTargetDoubleTakeLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetLatestLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetAllLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetLogsCombined = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenDTCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenSysInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDtamLogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDtamLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDtamVerboseLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDtamVerbosePrevLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDfoLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetPreenedDfoLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetExchfailoverLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenClusterRpt = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetClusRptReformatted = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetClusRptOriginal = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetClusterLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetGUIDsReplaced = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOriginalClusterLog = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenDirectory = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenEventLogsInELE = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetOpenDblTakedb = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetStatistics = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetConvertStatistics = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetFixcsvFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetCopyReportToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetCopySelection = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetReparse = New System.Windows.Forms.ToolStripMenuItem
        Me.miTargetDeleteFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.txtTargetPath = New System.Windows.Forms.TextBox
        Me.btnSelectTgt = New System.Windows.Forms.Button
        Me.tabEvents = New System.Windows.Forms.TabControl
        Me.tabSourceApp = New System.Windows.Forms.TabPage
        Me.dgvSourceApp = New System.Windows.Forms.DataGridView
        Me.cmsEventLogs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miOpenAllInEventLogExplorer = New System.Windows.Forms.ToolStripMenuItem
        Me.miOpenEventsInNewWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.miFindEventInDtlogs = New System.Windows.Forms.ToolStripMenuItem
        Me.miGetAllEventsWithin1Day = New System.Windows.Forms.ToolStripMenuItem
        Me.miCopySelectionToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlSourceApp = New System.Windows.Forms.Panel
        Me.wbSourceApp = New System.Windows.Forms.WebBrowser
        Me.btnSourceAppCancel = New System.Windows.Forms.Button
        Me.lblSourceAppStatus = New System.Windows.Forms.Label
        Me.tabSourceSys = New System.Windows.Forms.TabPage
        Me.dgvSourceSys = New System.Windows.Forms.DataGridView
        Me.pnlSourceSys = New System.Windows.Forms.Panel
        Me.wbSourceSys = New System.Windows.Forms.WebBrowser
        Me.btnSourceSysCancel = New System.Windows.Forms.Button
        Me.lblSourceSysStatus = New System.Windows.Forms.Label
        Me.tabTargetApp = New System.Windows.Forms.TabPage
        Me.dgvTargetApp = New System.Windows.Forms.DataGridView
        Me.pnlTargetApp = New System.Windows.Forms.Panel
        Me.wbTargetApp = New System.Windows.Forms.WebBrowser
        Me.btnTargetAppCancel = New System.Windows.Forms.Button
        Me.lblTargetAppStatus = New System.Windows.Forms.Label
        Me.tabTargetSys = New System.Windows.Forms.TabPage
        Me.dgvTargetSys = New System.Windows.Forms.DataGridView
        Me.pnlTargetSys = New System.Windows.Forms.Panel
        Me.wbTargetSys = New System.Windows.Forms.WebBrowser
        Me.btnTargetSysCancel = New System.Windows.Forms.Button
        Me.lblTargetSysStatus = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStripLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnOptions = New System.Windows.Forms.ToolStripButton
        Me.btnRSViewer = New System.Windows.Forms.ToolStripButton
        Me.btnStsViewer = New System.Windows.Forms.ToolStripButton
        Me.btnEmail = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnMaximizeSourceInfo = New System.Windows.Forms.ToolStripButton
        Me.btnSplitEvenly = New System.Windows.Forms.ToolStripButton
        Me.btnMaximizeTargetInfo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnMaximizeReportPanes = New System.Windows.Forms.ToolStripButton
        Me.btnSplitHorizontalEven = New System.Windows.Forms.ToolStripButton
        Me.btnMaximizeEventsPane = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnClearSource = New System.Windows.Forms.ToolStripButton
        Me.btnClearTarget = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnSwithSourceTarget = New System.Windows.Forms.ToolStripButton
        Me.cmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenSourceContextMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenTargetContextMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.bgwFindEventInDtLog = New System.ComponentModel.BackgroundWorker
        Me.bgwLogScraper = New System.ComponentModel.BackgroundWorker
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.cmsSource.SuspendLayout()
        Me.cmsTarget.SuspendLayout()
        Me.tabEvents.SuspendLayout()
        Me.tabSourceApp.SuspendLayout()
        CType(Me.dgvSourceApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsEventLogs.SuspendLayout()
        Me.pnlSourceApp.SuspendLayout()
        Me.tabSourceSys.SuspendLayout()
        CType(Me.dgvSourceSys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSourceSys.SuspendLayout()
        Me.tabTargetApp.SuspendLayout()
        CType(Me.dgvTargetApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTargetApp.SuspendLayout()
        Me.tabTargetSys.SuspendLayout()
        CType(Me.dgvTargetSys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTargetSys.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.cmsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1MinSize = 50
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabEvents)
        Me.SplitContainer1.Panel2MinSize = 50
        Me.SplitContainer1.Size = New System.Drawing.Size(917, 603)
        Me.SplitContainer1.SplitterDistance = 360
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.wbSourceInfo)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtSourcePath)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSelectSource)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.wbTargetInfo)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtTargetPath)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnSelectTgt)
        Me.SplitContainer2.Size = New System.Drawing.Size(917, 360)
        Me.SplitContainer2.SplitterDistance = 458
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'wbSourceInfo
        '
        Me.wbSourceInfo.ContextMenuStrip = Me.cmsSource
        Me.wbSourceInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.wbSourceInfo.IsWebBrowserContextMenuEnabled = False
        Me.wbSourceInfo.Location = New System.Drawing.Point(0, 40)
        Me.wbSourceInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbSourceInfo.Name = "wbSourceInfo"
        Me.wbSourceInfo.Size = New System.Drawing.Size(454, 316)
        Me.wbSourceInfo.TabIndex = 2
        Me.wbSourceInfo.WebBrowserShortcutsEnabled = False
        '
        'cmsSource
        '
        Me.cmsSource.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceDoubleTakeLogs, Me.miSourceOpenDTCheck, Me.miSourceOpenSysInfo, Me.miSourceDTAMLogs, Me.miSourceOpenClusterRpt, Me.miSourceClusterLog, Me.miSourceOpenDirectory, Me.miSourceOpenEventLogsInELE, Me.miSourceOpenDbltakedb, Me.miSourceStatistics, Me.miSourceCopyReportToClipboard, Me.miSourceCopySelection, Me.miSourceReparse, Me.miSourceDeleteFiles})
        Me.cmsSource.Name = "cmsSource"
        Me.cmsSource.Size = New System.Drawing.Size(210, 334)
        '
        'miSourceDoubleTakeLogs
        '
        Me.miSourceDoubleTakeLogs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceLatestLog, Me.miSourceAllLogs, Me.miSourceLogsCombined})
        Me.miSourceDoubleTakeLogs.Enabled = False
        Me.miSourceDoubleTakeLogs.Image = My.Resources.Resources.Double_Take516
        Me.miSourceDoubleTakeLogs.Name = "miSourceDoubleTakeLogs"
        Me.miSourceDoubleTakeLogs.Size = New System.Drawing.Size(209, 22)
        Me.miSourceDoubleTakeLogs.Text = "&Double-Take Logs"
        '
        'miSourceLatestLog
        '
        Me.miSourceLatestLog.Image = My.Resources.Resources.TextFile16
        Me.miSourceLatestLog.Name = "miSourceLatestLog"
        Me.miSourceLatestLog.Size = New System.Drawing.Size(158, 22)
        Me.miSourceLatestLog.Text = "&Latest Log"
        '
        'miSourceAllLogs
        '
        Me.miSourceAllLogs.Image = My.Resources.Resources.TextFile16
        Me.miSourceAllLogs.Name = "miSourceAllLogs"
        Me.miSourceAllLogs.Size = New System.Drawing.Size(158, 22)
        Me.miSourceAllLogs.Text = "&All Logs"
        '
        'miSourceLogsCombined
        '
        Me.miSourceLogsCombined.Image = My.Resources.Resources.TextFile16
        Me.miSourceLogsCombined.Name = "miSourceLogsCombined"
        Me.miSourceLogsCombined.Size = New System.Drawing.Size(158, 22)
        Me.miSourceLogsCombined.Text = "Logs &Combined"
        '
        'miSourceOpenDTCheck
        '
        Me.miSourceOpenDTCheck.Enabled = False
        Me.miSourceOpenDTCheck.Image = My.Resources.Resources.TextFile16
        Me.miSourceOpenDTCheck.Name = "miSourceOpenDTCheck"
        Me.miSourceOpenDTCheck.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenDTCheck.Text = "Open DTChec&k"
        '
        'miSourceOpenSysInfo
        '
        Me.miSourceOpenSysInfo.Enabled = False
        Me.miSourceOpenSysInfo.Image = My.Resources.Resources.sysinfo1
        Me.miSourceOpenSysInfo.ImageTransparentColor = System.Drawing.Color.Black
        Me.miSourceOpenSysInfo.Name = "miSourceOpenSysInfo"
        Me.miSourceOpenSysInfo.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenSysInfo.Text = "Open &Sys Info"
        '
        'miSourceDTAMLogs
        '
        Me.miSourceDTAMLogs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceDtamLog, Me.miSourceDtamVerboseLog, Me.miSourceDtamVerbosePrevLog, Me.miSourceDfoLog, Me.miSourcePreenedDfoLog, Me.miSourceExchfailoverLog})
        Me.miSourceDTAMLogs.Enabled = False
        Me.miSourceDTAMLogs.Image = My.Resources.Resources.Double_Take16
        Me.miSourceDTAMLogs.Name = "miSourceDTAMLogs"
        Me.miSourceDTAMLogs.Size = New System.Drawing.Size(209, 22)
        Me.miSourceDTAMLogs.Text = "DT&AM Logs"
        '
        'miSourceDtamLog
        '
        Me.miSourceDtamLog.Image = CType(resources.GetObject("miSourceDtamLog.Image"), System.Drawing.Image)
        Me.miSourceDtamLog.Name = "miSourceDtamLog"
        Me.miSourceDtamLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourceDtamLog.Text = "dt&am.log"
        '
        'miSourceDtamVerboseLog
        '
        Me.miSourceDtamVerboseLog.Image = CType(resources.GetObject("miSourceDtamVerboseLog.Image"), System.Drawing.Image)
        Me.miSourceDtamVerboseLog.Name = "miSourceDtamVerboseLog"
        Me.miSourceDtamVerboseLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourceDtamVerboseLog.Text = "dtam.&verbose.log"
        '
        'miSourceDtamVerbosePrevLog
        '
        Me.miSourceDtamVerbosePrevLog.Image = My.Resources.Resources.TextFile16
        Me.miSourceDtamVerbosePrevLog.Name = "miSourceDtamVerbosePrevLog"
        Me.miSourceDtamVerbosePrevLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourceDtamVerbosePrevLog.Text = "dtam.verbose.&prev.log"
        '
        'miSourceDfoLog
        '
        Me.miSourceDfoLog.Image = CType(resources.GetObject("miSourceDfoLog.Image"), System.Drawing.Image)
        Me.miSourceDfoLog.Name = "miSourceDfoLog"
        Me.miSourceDfoLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourceDfoLog.Text = "&dfolog.log"
        '
        'miSourcePreenedDfoLog
        '
        Me.miSourcePreenedDfoLog.Image = My.Resources.Resources.TextFile16
        Me.miSourcePreenedDfoLog.Name = "miSourcePreenedDfoLog"
        Me.miSourcePreenedDfoLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourcePreenedDfoLog.Text = "dfolog.&summarized.log"
        '
        'miSourceExchfailoverLog
        '
        Me.miSourceExchfailoverLog.Image = CType(resources.GetObject("miSourceExchfailoverLog.Image"), System.Drawing.Image)
        Me.miSourceExchfailoverLog.Name = "miSourceExchfailoverLog"
        Me.miSourceExchfailoverLog.Size = New System.Drawing.Size(197, 22)
        Me.miSourceExchfailoverLog.Text = "&exchfailover.log"
        '
        'miSourceOpenClusterRpt
        '
        Me.miSourceOpenClusterRpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceClusRptReformatted, Me.miSourceClusRptOriginal})
        Me.miSourceOpenClusterRpt.Enabled = False
        Me.miSourceOpenClusterRpt.Name = "miSourceOpenClusterRpt"
        Me.miSourceOpenClusterRpt.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenClusterRpt.Text = "Cluster &Report"
        '
        'miSourceClusRptReformatted
        '
        Me.miSourceClusRptReformatted.Image = My.Resources.Resources.TextFile16
        Me.miSourceClusRptReformatted.Name = "miSourceClusRptReformatted"
        Me.miSourceClusRptReformatted.Size = New System.Drawing.Size(152, 22)
        Me.miSourceClusRptReformatted.Text = "&Reformatted"
        '
        'miSourceClusRptOriginal
        '
        Me.miSourceClusRptOriginal.Image = My.Resources.Resources.TextFile16
        Me.miSourceClusRptOriginal.Name = "miSourceClusRptOriginal"
        Me.miSourceClusRptOriginal.Size = New System.Drawing.Size(152, 22)
        Me.miSourceClusRptOriginal.Text = "&Original"
        '
        'miSourceClusterLog
        '
        Me.miSourceClusterLog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceGUIDsReplaced, Me.miSourceClusterLogOriginal})
        Me.miSourceClusterLog.Enabled = False
        Me.miSourceClusterLog.Name = "miSourceClusterLog"
        Me.miSourceClusterLog.Size = New System.Drawing.Size(209, 22)
        Me.miSourceClusterLog.Text = "Cluster &Log"
        '
        'miSourceGUIDsReplaced
        '
        Me.miSourceGUIDsReplaced.Image = My.Resources.Resources.TextFile16
        Me.miSourceGUIDsReplaced.Name = "miSourceGUIDsReplaced"
        Me.miSourceGUIDsReplaced.Size = New System.Drawing.Size(157, 22)
        Me.miSourceGUIDsReplaced.Text = "&GUIDs Replaced"
        '
        'miSourceClusterLogOriginal
        '
        Me.miSourceClusterLogOriginal.Image = My.Resources.Resources.TextFile16
        Me.miSourceClusterLogOriginal.Name = "miSourceClusterLogOriginal"
        Me.miSourceClusterLogOriginal.Size = New System.Drawing.Size(157, 22)
        Me.miSourceClusterLogOriginal.Text = "&Original"
        '
        'miSourceOpenDirectory
        '
        Me.miSourceOpenDirectory.Enabled = False
        Me.miSourceOpenDirectory.Image = My.Resources.Resources.folder_open_16
        Me.miSourceOpenDirectory.Name = "miSourceOpenDirectory"
        Me.miSourceOpenDirectory.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenDirectory.Text = "&Open Directory"
        '
        'miSourceOpenEventLogsInELE
        '
        Me.miSourceOpenEventLogsInELE.Enabled = False
        Me.miSourceOpenEventLogsInELE.Image = My.Resources.Resources.eventlog
        Me.miSourceOpenEventLogsInELE.Name = "miSourceOpenEventLogsInELE"
        Me.miSourceOpenEventLogsInELE.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenEventLogsInELE.Text = "Open &Event Logs in ELE"
        '
        'miSourceOpenDbltakedb
        '
        Me.miSourceOpenDbltakedb.Enabled = False
        Me.miSourceOpenDbltakedb.Image = My.Resources.Resources.cmrepset
        Me.miSourceOpenDbltakedb.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miSourceOpenDbltakedb.Name = "miSourceOpenDbltakedb"
        Me.miSourceOpenDbltakedb.Size = New System.Drawing.Size(209, 22)
        Me.miSourceOpenDbltakedb.Text = "Open dblta&ke.db"
        '
        'miSourceStatistics
        '
        Me.miSourceStatistics.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSourceConvertStatistics, Me.miSourceFixcsvFiles})
        Me.miSourceStatistics.Enabled = False
        Me.miSourceStatistics.Image = My.Resources.Resources.Monitor16
        Me.miSourceStatistics.Name = "miSourceStatistics"
        Me.miSourceStatistics.Size = New System.Drawing.Size(209, 22)
        Me.miSourceStatistics.Text = "S&tatistics"
        '
        'miSourceConvertStatistics
        '
        Me.miSourceConvertStatistics.Enabled = False
        Me.miSourceConvertStatistics.Name = "miSourceConvertStatistics"
        Me.miSourceConvertStatistics.Size = New System.Drawing.Size(213, 22)
        Me.miSourceConvertStatistics.Text = "&Convert statistic.sts to .csv"
        '
        'miSourceFixcsvFiles
        '
        Me.miSourceFixcsvFiles.Enabled = False
        Me.miSourceFixcsvFiles.Name = "miSourceFixcsvFiles"
        Me.miSourceFixcsvFiles.Size = New System.Drawing.Size(213, 22)
        Me.miSourceFixcsvFiles.Text = "Convert to .&xls"
        Me.miSourceFixcsvFiles.ToolTipText = "This fixes the alignment issue that occurs if there are commas in the file name " & _
            "in the Last File Touched field"
        '
        'miSourceCopyReportToClipboard
        '
        Me.miSourceCopyReportToClipboard.Enabled = False
        Me.miSourceCopyReportToClipboard.Image = My.Resources.Resources.copy_clipboard_16
        Me.miSourceCopyReportToClipboard.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSourceCopyReportToClipboard.Name = "miSourceCopyReportToClipboard"
        Me.miSourceCopyReportToClipboard.Size = New System.Drawing.Size(209, 22)
        Me.miSourceCopyReportToClipboard.Text = "Copy Report to Clip&board"
        '
        'miSourceCopySelection
        '
        Me.miSourceCopySelection.Enabled = False
        Me.miSourceCopySelection.Image = My.Resources.Resources.copy_clipboard_16
        Me.miSourceCopySelection.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSourceCopySelection.Name = "miSourceCopySelection"
        Me.miSourceCopySelection.Size = New System.Drawing.Size(209, 22)
        Me.miSourceCopySelection.Text = "&Copy Selection"
        '
        'miSourceReparse
        '
        Me.miSourceReparse.Enabled = False
        Me.miSourceReparse.Image = My.Resources.Resources.refresh_doc_16
        Me.miSourceReparse.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSourceReparse.Name = "miSourceReparse"
        Me.miSourceReparse.Size = New System.Drawing.Size(209, 22)
        Me.miSourceReparse.Text = "Re&generate Report"
        '
        'miSourceDeleteFiles
        '
        Me.miSourceDeleteFiles.Enabled = False
        Me.miSourceDeleteFiles.Image = My.Resources.Resources.delete_x_16_h
        Me.miSourceDeleteFiles.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miSourceDeleteFiles.Name = "miSourceDeleteFiles"
        Me.miSourceDeleteFiles.Size = New System.Drawing.Size(209, 22)
        Me.miSourceDeleteFiles.Text = "Delete &Files"
        '
        'txtSourcePath
        '
        Me.txtSourcePath.AllowDrop = True
        Me.txtSourcePath.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSourcePath.BackColor = System.Drawing.SystemColors.Control
        Me.txtSourcePath.ContextMenuStrip = Me.cmsSource
        Me.txtSourcePath.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtSourcePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourcePath.Location = New System.Drawing.Point(118, 14)
        Me.txtSourcePath.Name = "txtSourcePath"
        Me.txtSourcePath.ReadOnly = True
        Me.txtSourcePath.Size = New System.Drawing.Size(323, 22)
        Me.txtSourcePath.TabIndex = 1
        Me.txtSourcePath.Text = "Select source DTInfo folder"
        Me.txtSourcePath.WordWrap = False
        '
        'btnSelectSource
        '
        Me.btnSelectSource.Location = New System.Drawing.Point(12, 12)
        Me.btnSelectSource.Name = "btnSelectSource"
        Me.btnSelectSource.Size = New System.Drawing.Size(100, 23)
        Me.btnSelectSource.TabIndex = 0
        Me.btnSelectSource.Text = "Select Source..."
        Me.btnSelectSource.UseVisualStyleBackColor = True
        '
        'wbTargetInfo
        '
        Me.wbTargetInfo.ContextMenuStrip = Me.cmsTarget
        Me.wbTargetInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.wbTargetInfo.IsWebBrowserContextMenuEnabled = False
        Me.wbTargetInfo.Location = New System.Drawing.Point(0, 40)
        Me.wbTargetInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTargetInfo.Name = "wbTargetInfo"
        Me.wbTargetInfo.Size = New System.Drawing.Size(451, 316)
        Me.wbTargetInfo.TabIndex = 3
        Me.wbTargetInfo.WebBrowserShortcutsEnabled = False
        '
        'cmsTarget
        '
        Me.cmsTarget.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetDoubleTakeLogs, Me.miTargetOpenDTCheck, Me.miTargetOpenSysInfo, Me.miTargetDtamLogs, Me.miTargetOpenClusterRpt, Me.miTargetClusterLog, Me.miTargetOpenDirectory, Me.miTargetOpenEventLogsInELE, Me.miTargetOpenDblTakedb, Me.miTargetStatistics, Me.miTargetCopyReportToClipboard, Me.miTargetCopySelection, Me.miTargetReparse, Me.miTargetDeleteFiles})
        Me.cmsTarget.Name = "cmsTarget"
        Me.cmsTarget.Size = New System.Drawing.Size(210, 312)
        '
        'miTargetDoubleTakeLogs
        '
        Me.miTargetDoubleTakeLogs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetLatestLog, Me.miTargetAllLogs, Me.miTargetLogsCombined})
        Me.miTargetDoubleTakeLogs.Enabled = False
        Me.miTargetDoubleTakeLogs.Image = My.Resources.Resources.Double_Take516
        Me.miTargetDoubleTakeLogs.Name = "miTargetDoubleTakeLogs"
        Me.miTargetDoubleTakeLogs.Size = New System.Drawing.Size(209, 22)
        Me.miTargetDoubleTakeLogs.Text = "&Double-Take Logs"
        '
        'miTargetLatestLog
        '
        Me.miTargetLatestLog.Image = My.Resources.Resources.TextFile16
        Me.miTargetLatestLog.Name = "miTargetLatestLog"
        Me.miTargetLatestLog.Size = New System.Drawing.Size(158, 22)
        Me.miTargetLatestLog.Text = "&Latest Log"
        '
        'miTargetAllLogs
        '
        Me.miTargetAllLogs.Image = My.Resources.Resources.TextFile16
        Me.miTargetAllLogs.Name = "miTargetAllLogs"
        Me.miTargetAllLogs.Size = New System.Drawing.Size(158, 22)
        Me.miTargetAllLogs.Text = "&All Logs"
        '
        'miTargetLogsCombined
        '
        Me.miTargetLogsCombined.Image = My.Resources.Resources.TextFile16
        Me.miTargetLogsCombined.Name = "miTargetLogsCombined"
        Me.miTargetLogsCombined.Size = New System.Drawing.Size(158, 22)
        Me.miTargetLogsCombined.Text = "Logs &Combined"
        '
        'miTargetOpenDTCheck
        '
        Me.miTargetOpenDTCheck.Enabled = False
        Me.miTargetOpenDTCheck.Image = My.Resources.Resources.TextFile16
        Me.miTargetOpenDTCheck.Name = "miTargetOpenDTCheck"
        Me.miTargetOpenDTCheck.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenDTCheck.Text = "Open DTChec&k"
        '
        'miTargetOpenSysInfo
        '
        Me.miTargetOpenSysInfo.Enabled = False
        Me.miTargetOpenSysInfo.Image = My.Resources.Resources.sysinfo11
        Me.miTargetOpenSysInfo.ImageTransparentColor = System.Drawing.Color.Black
        Me.miTargetOpenSysInfo.Name = "miTargetOpenSysInfo"
        Me.miTargetOpenSysInfo.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenSysInfo.Text = "Open &Sys Info"
        '
        'miTargetDtamLogs
        '
        Me.miTargetDtamLogs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetDtamLog, Me.miTargetDtamVerboseLog, Me.miTargetDtamVerbosePrevLog, Me.miTargetDfoLog, Me.miTargetPreenedDfoLog, Me.miTargetExchfailoverLog})
        Me.miTargetDtamLogs.Enabled = False
        Me.miTargetDtamLogs.Name = "miTargetDtamLogs"
        Me.miTargetDtamLogs.Size = New System.Drawing.Size(209, 22)
        Me.miTargetDtamLogs.Text = "DT&AM Logs"
        '
        'miTargetDtamLog
        '
        Me.miTargetDtamLog.Image = CType(resources.GetObject("miTargetDtamLog.Image"), System.Drawing.Image)
        Me.miTargetDtamLog.Name = "miTargetDtamLog"
        Me.miTargetDtamLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetDtamLog.Text = "dt&am.log"
        '
        'miTargetDtamVerboseLog
        '
        Me.miTargetDtamVerboseLog.Image = CType(resources.GetObject("miTargetDtamVerboseLog.Image"), System.Drawing.Image)
        Me.miTargetDtamVerboseLog.Name = "miTargetDtamVerboseLog"
        Me.miTargetDtamVerboseLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetDtamVerboseLog.Text = "dtam.&verbose.log"
        '
        'miTargetDtamVerbosePrevLog
        '
        Me.miTargetDtamVerbosePrevLog.Image = My.Resources.Resources.TextFile16
        Me.miTargetDtamVerbosePrevLog.Name = "miTargetDtamVerbosePrevLog"
        Me.miTargetDtamVerbosePrevLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetDtamVerbosePrevLog.Text = "dtam.verbose.&prev.log"
        '
        'miTargetDfoLog
        '
        Me.miTargetDfoLog.Image = CType(resources.GetObject("miTargetDfoLog.Image"), System.Drawing.Image)
        Me.miTargetDfoLog.Name = "miTargetDfoLog"
        Me.miTargetDfoLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetDfoLog.Text = "&dfolog.log"
        '
        'miTargetPreenedDfoLog
        '
        Me.miTargetPreenedDfoLog.Image = My.Resources.Resources.TextFile16
        Me.miTargetPreenedDfoLog.Name = "miTargetPreenedDfoLog"
        Me.miTargetPreenedDfoLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetPreenedDfoLog.Text = "dfolog.&summarized.log"
        '
        'miTargetExchfailoverLog
        '
        Me.miTargetExchfailoverLog.Image = CType(resources.GetObject("miTargetExchfailoverLog.Image"), System.Drawing.Image)
        Me.miTargetExchfailoverLog.Name = "miTargetExchfailoverLog"
        Me.miTargetExchfailoverLog.Size = New System.Drawing.Size(197, 22)
        Me.miTargetExchfailoverLog.Text = "&exchfailover.log"
        '
        'miTargetOpenClusterRpt
        '
        Me.miTargetOpenClusterRpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetClusRptReformatted, Me.miTargetClusRptOriginal})
        Me.miTargetOpenClusterRpt.Enabled = False
        Me.miTargetOpenClusterRpt.Name = "miTargetOpenClusterRpt"
        Me.miTargetOpenClusterRpt.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenClusterRpt.Text = "Cluster &Report"
        '
        'miTargetClusRptReformatted
        '
        Me.miTargetClusRptReformatted.Image = My.Resources.Resources.TextFile16
        Me.miTargetClusRptReformatted.Name = "miTargetClusRptReformatted"
        Me.miTargetClusRptReformatted.Size = New System.Drawing.Size(140, 22)
        Me.miTargetClusRptReformatted.Text = "&Reformatted"
        '
        'miTargetClusRptOriginal
        '
        Me.miTargetClusRptOriginal.Image = My.Resources.Resources.TextFile16
        Me.miTargetClusRptOriginal.Name = "miTargetClusRptOriginal"
        Me.miTargetClusRptOriginal.Size = New System.Drawing.Size(140, 22)
        Me.miTargetClusRptOriginal.Text = "&Original"
        '
        'miTargetClusterLog
        '
        Me.miTargetClusterLog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetGUIDsReplaced, Me.miTargetOriginalClusterLog})
        Me.miTargetClusterLog.Enabled = False
        Me.miTargetClusterLog.Name = "miTargetClusterLog"
        Me.miTargetClusterLog.Size = New System.Drawing.Size(209, 22)
        Me.miTargetClusterLog.Text = "Cluster &Log"
        '
        'miTargetGUIDsReplaced
        '
        Me.miTargetGUIDsReplaced.Image = My.Resources.Resources.TextFile16
        Me.miTargetGUIDsReplaced.Name = "miTargetGUIDsReplaced"
        Me.miTargetGUIDsReplaced.Size = New System.Drawing.Size(157, 22)
        Me.miTargetGUIDsReplaced.Text = "&GUIDs Replaced"
        '
        'miTargetOriginalClusterLog
        '
        Me.miTargetOriginalClusterLog.Image = My.Resources.Resources.TextFile16
        Me.miTargetOriginalClusterLog.Name = "miTargetOriginalClusterLog"
        Me.miTargetOriginalClusterLog.Size = New System.Drawing.Size(157, 22)
        Me.miTargetOriginalClusterLog.Text = "&Original"
        '
        'miTargetOpenDirectory
        '
        Me.miTargetOpenDirectory.Enabled = False
        Me.miTargetOpenDirectory.Image = My.Resources.Resources.folder_open_16
        Me.miTargetOpenDirectory.Name = "miTargetOpenDirectory"
        Me.miTargetOpenDirectory.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenDirectory.Text = "&Open Directory"
        '
        'miTargetOpenEventLogsInELE
        '
        Me.miTargetOpenEventLogsInELE.Enabled = False
        Me.miTargetOpenEventLogsInELE.Image = My.Resources.Resources.eventlog
        Me.miTargetOpenEventLogsInELE.Name = "miTargetOpenEventLogsInELE"
        Me.miTargetOpenEventLogsInELE.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenEventLogsInELE.Text = "Open &Event Logs in ELE"
        '
        'miTargetOpenDblTakedb
        '
        Me.miTargetOpenDblTakedb.Enabled = False
        Me.miTargetOpenDblTakedb.Image = My.Resources.Resources.cmrepset
        Me.miTargetOpenDblTakedb.ImageTransparentColor = System.Drawing.Color.Silver
        Me.miTargetOpenDblTakedb.Name = "miTargetOpenDblTakedb"
        Me.miTargetOpenDblTakedb.Size = New System.Drawing.Size(209, 22)
        Me.miTargetOpenDblTakedb.Text = "Open dblta&ke.db"
        '
        'miTargetStatistics
        '
        Me.miTargetStatistics.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miTargetConvertStatistics, Me.miTargetFixcsvFiles})
        Me.miTargetStatistics.Enabled = False
        Me.miTargetStatistics.Image = My.Resources.Resources.Monitor16
        Me.miTargetStatistics.Name = "miTargetStatistics"
        Me.miTargetStatistics.Size = New System.Drawing.Size(209, 22)
        Me.miTargetStatistics.Text = "S&tatistics"
        '
        'miTargetConvertStatistics
        '
        Me.miTargetConvertStatistics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miTargetConvertStatistics.Enabled = False
        Me.miTargetConvertStatistics.Name = "miTargetConvertStatistics"
        Me.miTargetConvertStatistics.Size = New System.Drawing.Size(213, 22)
        Me.miTargetConvertStatistics.Text = "&Convert statistic.sts to .csv"
        '
        'miTargetFixcsvFiles
        '
        Me.miTargetFixcsvFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miTargetFixcsvFiles.Enabled = False
        Me.miTargetFixcsvFiles.Name = "miTargetFixcsvFiles"
        Me.miTargetFixcsvFiles.Size = New System.Drawing.Size(213, 22)
        Me.miTargetFixcsvFiles.Text = "Convert to .&xls"
        Me.miTargetFixcsvFiles.ToolTipText = "This fixes the alignment issue that occurs if there are commas in the file name " & _
            "in the Last File Touched field"
        '
        'miTargetCopyReportToClipboard
        '
        Me.miTargetCopyReportToClipboard.Enabled = False
        Me.miTargetCopyReportToClipboard.Image = My.Resources.Resources.copy_clipboard_16
        Me.miTargetCopyReportToClipboard.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miTargetCopyReportToClipboard.Name = "miTargetCopyReportToClipboard"
        Me.miTargetCopyReportToClipboard.Size = New System.Drawing.Size(209, 22)
        Me.miTargetCopyReportToClipboard.Text = "Copy Report to Clip&board"
        '
        'miTargetCopySelection
        '
        Me.miTargetCopySelection.Enabled = False
        Me.miTargetCopySelection.Image = My.Resources.Resources.copy_clipboard_16
        Me.miTargetCopySelection.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miTargetCopySelection.Name = "miTargetCopySelection"
        Me.miTargetCopySelection.Size = New System.Drawing.Size(209, 22)
        Me.miTargetCopySelection.Text = "&Copy Selection"
        '
        'miTargetReparse
        '
        Me.miTargetReparse.Enabled = False
        Me.miTargetReparse.Image = My.Resources.Resources.refresh_doc_16
        Me.miTargetReparse.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miTargetReparse.Name = "miTargetReparse"
        Me.miTargetReparse.Size = New System.Drawing.Size(209, 22)
        Me.miTargetReparse.Text = "Re&generate Report"
        '
        'miTargetDeleteFiles
        '
        Me.miTargetDeleteFiles.Enabled = False
        Me.miTargetDeleteFiles.Image = My.Resources.Resources.delete_x_16_h
        Me.miTargetDeleteFiles.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miTargetDeleteFiles.Name = "miTargetDeleteFiles"
        Me.miTargetDeleteFiles.Size = New System.Drawing.Size(209, 22)
        Me.miTargetDeleteFiles.Text = "Delete &Files"
        '
        'txtTargetPath
        '
        Me.txtTargetPath.AllowDrop = True
        Me.txtTargetPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTargetPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtTargetPath.ContextMenuStrip = Me.cmsTarget
        Me.txtTargetPath.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTargetPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetPath.Location = New System.Drawing.Point(118, 14)
        Me.txtTargetPath.Name = "txtTargetPath"
        Me.txtTargetPath.ReadOnly = True
        Me.txtTargetPath.Size = New System.Drawing.Size(323, 22)
        Me.txtTargetPath.TabIndex = 2
        Me.txtTargetPath.Text = "Select target DTInfo folder"
        Me.txtTargetPath.WordWrap = False
        '
        'btnSelectTgt
        '
        Me.btnSelectTgt.Location = New System.Drawing.Point(12, 12)
        Me.btnSelectTgt.Name = "btnSelectTgt"
        Me.btnSelectTgt.Size = New System.Drawing.Size(100, 23)
        Me.btnSelectTgt.TabIndex = 0
        Me.btnSelectTgt.Text = "Select Target..."
        Me.btnSelectTgt.UseVisualStyleBackColor = True
        '
        'tabEvents
        '
        Me.tabEvents.Controls.Add(Me.tabSourceApp)
        Me.tabEvents.Controls.Add(Me.tabSourceSys)
        Me.tabEvents.Controls.Add(Me.tabTargetApp)
        Me.tabEvents.Controls.Add(Me.tabTargetSys)
        Me.tabEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabEvents.Location = New System.Drawing.Point(0, 0)
        Me.tabEvents.Name = "tabEvents"
        Me.tabEvents.SelectedIndex = 0
        Me.tabEvents.Size = New System.Drawing.Size(913, 235)
        Me.tabEvents.TabIndex = 0
        '
        'tabSourceApp
        '
        Me.tabSourceApp.Controls.Add(Me.dgvSourceApp)
        Me.tabSourceApp.Controls.Add(Me.pnlSourceApp)
        Me.tabSourceApp.Location = New System.Drawing.Point(4, 22)
        Me.tabSourceApp.Name = "tabSourceApp"
        Me.tabSourceApp.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSourceApp.Size = New System.Drawing.Size(905, 209)
        Me.tabSourceApp.TabIndex = 0
        Me.tabSourceApp.Text = "Source Application Log"
        Me.tabSourceApp.UseVisualStyleBackColor = True
        '
        'dgvSourceApp
        '
        Me.dgvSourceApp.AllowUserToAddRows = False
        Me.dgvSourceApp.AllowUserToDeleteRows = False
        Me.dgvSourceApp.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvSourceApp.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSourceApp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSourceApp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSourceApp.ContextMenuStrip = Me.cmsEventLogs
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSourceApp.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSourceApp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSourceApp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvSourceApp.Location = New System.Drawing.Point(140, 3)
        Me.dgvSourceApp.Name = "dgvSourceApp"
        Me.dgvSourceApp.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSourceApp.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSourceApp.RowHeadersVisible = False
        Me.dgvSourceApp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSourceApp.Size = New System.Drawing.Size(762, 203)
        Me.dgvSourceApp.TabIndex = 1
        Me.dgvSourceApp.TabStop = False
        '
        'cmsEventLogs
        '
        Me.cmsEventLogs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miOpenAllInEventLogExplorer, Me.miOpenEventsInNewWindow, Me.miFindEventInDtlogs, Me.miGetAllEventsWithin1Day, Me.miCopySelectionToClipboard})
        Me.cmsEventLogs.Name = "cmsEventLogs"
        Me.cmsEventLogs.Size = New System.Drawing.Size(234, 114)
        '
        'miOpenAllInEventLogExplorer
        '
        Me.miOpenAllInEventLogExplorer.Enabled = False
        Me.miOpenAllInEventLogExplorer.Image = My.Resources.Resources.eventlog
        Me.miOpenAllInEventLogExplorer.ImageTransparentColor = System.Drawing.Color.Black
        Me.miOpenAllInEventLogExplorer.Name = "miOpenAllInEventLogExplorer"
        Me.miOpenAllInEventLogExplorer.Size = New System.Drawing.Size(233, 22)
        Me.miOpenAllInEventLogExplorer.Text = "&Open All in Event Log Explorer"
        '
        'miOpenEventsInNewWindow
        '
        Me.miOpenEventsInNewWindow.Enabled = False
        Me.miOpenEventsInNewWindow.Image = My.Resources.Resources.newwindow
        Me.miOpenEventsInNewWindow.Name = "miOpenEventsInNewWindow"
        Me.miOpenEventsInNewWindow.Size = New System.Drawing.Size(233, 22)
        Me.miOpenEventsInNewWindow.Text = "Open log in &new window"
        '
        'miFindEventInDtlogs
        '
        Me.miFindEventInDtlogs.Enabled = False
        Me.miFindEventInDtlogs.Image = My.Resources.Resources.Search16
        Me.miFindEventInDtlogs.Name = "miFindEventInDtlogs"
        Me.miFindEventInDtlogs.Size = New System.Drawing.Size(233, 22)
        Me.miFindEventInDtlogs.Text = "&Find in dtlogs"
        '
        'miGetAllEventsWithin1Day
        '
        Me.miGetAllEventsWithin1Day.Enabled = False
        Me.miGetAllEventsWithin1Day.Name = "miGetAllEventsWithin1Day"
        Me.miGetAllEventsWithin1Day.Size = New System.Drawing.Size(233, 22)
        Me.miGetAllEventsWithin1Day.Text = "&Get all events within 1 day"
        '
        'miCopySelectionToClipboard
        '
        Me.miCopySelectionToClipboard.Enabled = False
        Me.miCopySelectionToClipboard.Image = My.Resources.Resources.copy_clipboard_16
        Me.miCopySelectionToClipboard.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.miCopySelectionToClipboard.Name = "miCopySelectionToClipboard"
        Me.miCopySelectionToClipboard.Size = New System.Drawing.Size(233, 22)
        Me.miCopySelectionToClipboard.Text = "&Copy selection to clipboard"
        '
        'pnlSourceApp
        '
        Me.pnlSourceApp.ContextMenuStrip = Me.cmsEventLogs
        Me.pnlSourceApp.Controls.Add(Me.wbSourceApp)
        Me.pnlSourceApp.Controls.Add(Me.btnSourceAppCancel)
        Me.pnlSourceApp.Controls.Add(Me.lblSourceAppStatus)
        Me.pnlSourceApp.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSourceApp.Location = New System.Drawing.Point(3, 3)
        Me.pnlSourceApp.Name = "pnlSourceApp"
        Me.pnlSourceApp.Size = New System.Drawing.Size(137, 203)
        Me.pnlSourceApp.TabIndex = 0
        '
        'wbSourceApp
        '
        Me.wbSourceApp.ContextMenuStrip = Me.cmsEventLogs
        Me.wbSourceApp.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbSourceApp.IsWebBrowserContextMenuEnabled = False
        Me.wbSourceApp.Location = New System.Drawing.Point(0, 0)
        Me.wbSourceApp.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbSourceApp.Name = "wbSourceApp"
        Me.wbSourceApp.Size = New System.Drawing.Size(137, 134)
        Me.wbSourceApp.TabIndex = 3
        '
        'btnSourceAppCancel
        '
        Me.btnSourceAppCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSourceAppCancel.Enabled = False
        Me.btnSourceAppCancel.Location = New System.Drawing.Point(30, 177)
        Me.btnSourceAppCancel.Name = "btnSourceAppCancel"
        Me.btnSourceAppCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnSourceAppCancel.TabIndex = 2
        Me.btnSourceAppCancel.Text = "Cancel"
        Me.btnSourceAppCancel.UseVisualStyleBackColor = True
        '
        'lblSourceAppStatus
        '
        Me.lblSourceAppStatus.AutoSize = True
        Me.lblSourceAppStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblSourceAppStatus.Name = "lblSourceAppStatus"
        Me.lblSourceAppStatus.Size = New System.Drawing.Size(52, 13)
        Me.lblSourceAppStatus.TabIndex = 1
        Me.lblSourceAppStatus.Text = "               "
        '
        'tabSourceSys
        '
        Me.tabSourceSys.Controls.Add(Me.dgvSourceSys)
        Me.tabSourceSys.Controls.Add(Me.pnlSourceSys)
        Me.tabSourceSys.Location = New System.Drawing.Point(4, 22)
        Me.tabSourceSys.Name = "tabSourceSys"
        Me.tabSourceSys.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSourceSys.Size = New System.Drawing.Size(905, 209)
        Me.tabSourceSys.TabIndex = 1
        Me.tabSourceSys.Text = "Source System Log"
        Me.tabSourceSys.UseVisualStyleBackColor = True
        '
        'dgvSourceSys
        '
        Me.dgvSourceSys.AllowUserToAddRows = False
        Me.dgvSourceSys.AllowUserToDeleteRows = False
        Me.dgvSourceSys.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        Me.dgvSourceSys.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSourceSys.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSourceSys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSourceSys.ContextMenuStrip = Me.cmsEventLogs
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSourceSys.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvSourceSys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSourceSys.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvSourceSys.Location = New System.Drawing.Point(140, 3)
        Me.dgvSourceSys.Name = "dgvSourceSys"
        Me.dgvSourceSys.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSourceSys.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSourceSys.RowHeadersVisible = False
        Me.dgvSourceSys.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSourceSys.Size = New System.Drawing.Size(762, 203)
        Me.dgvSourceSys.TabIndex = 3
        '
        'pnlSourceSys
        '
        Me.pnlSourceSys.ContextMenuStrip = Me.cmsEventLogs
        Me.pnlSourceSys.Controls.Add(Me.wbSourceSys)
        Me.pnlSourceSys.Controls.Add(Me.btnSourceSysCancel)
        Me.pnlSourceSys.Controls.Add(Me.lblSourceSysStatus)
        Me.pnlSourceSys.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSourceSys.Location = New System.Drawing.Point(3, 3)
        Me.pnlSourceSys.Name = "pnlSourceSys"
        Me.pnlSourceSys.Size = New System.Drawing.Size(137, 203)
        Me.pnlSourceSys.TabIndex = 2
        '
        'wbSourceSys
        '
        Me.wbSourceSys.ContextMenuStrip = Me.cmsEventLogs
        Me.wbSourceSys.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbSourceSys.IsWebBrowserContextMenuEnabled = False
        Me.wbSourceSys.Location = New System.Drawing.Point(0, 0)
        Me.wbSourceSys.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbSourceSys.Name = "wbSourceSys"
        Me.wbSourceSys.Size = New System.Drawing.Size(137, 134)
        Me.wbSourceSys.TabIndex = 4
        '
        'btnSourceSysCancel
        '
        Me.btnSourceSysCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSourceSysCancel.Enabled = False
        Me.btnSourceSysCancel.Location = New System.Drawing.Point(30, 177)
        Me.btnSourceSysCancel.Name = "btnSourceSysCancel"
        Me.btnSourceSysCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnSourceSysCancel.TabIndex = 3
        Me.btnSourceSysCancel.Text = "Cancel"
        Me.btnSourceSysCancel.UseVisualStyleBackColor = True
        '
        'lblSourceSysStatus
        '
        Me.lblSourceSysStatus.AutoSize = True
        Me.lblSourceSysStatus.Location = New System.Drawing.Point(12, 10)
        Me.lblSourceSysStatus.Name = "lblSourceSysStatus"
        Me.lblSourceSysStatus.Size = New System.Drawing.Size(52, 13)
        Me.lblSourceSysStatus.TabIndex = 0
        Me.lblSourceSysStatus.Text = "               "
        '
        'tabTargetApp
        '
        Me.tabTargetApp.Controls.Add(Me.dgvTargetApp)
        Me.tabTargetApp.Controls.Add(Me.pnlTargetApp)
        Me.tabTargetApp.Location = New System.Drawing.Point(4, 22)
        Me.tabTargetApp.Name = "tabTargetApp"
        Me.tabTargetApp.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTargetApp.Size = New System.Drawing.Size(905, 209)
        Me.tabTargetApp.TabIndex = 2
        Me.tabTargetApp.Text = "Target Application Log"
        Me.tabTargetApp.UseVisualStyleBackColor = True
        '
        'dgvTargetApp
        '
        Me.dgvTargetApp.AllowUserToAddRows = False
        Me.dgvTargetApp.AllowUserToDeleteRows = False
        Me.dgvTargetApp.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        Me.dgvTargetApp.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTargetApp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvTargetApp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTargetApp.ContextMenuStrip = Me.cmsEventLogs
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTargetApp.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvTargetApp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTargetApp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvTargetApp.Location = New System.Drawing.Point(140, 3)
        Me.dgvTargetApp.Name = "dgvTargetApp"
        Me.dgvTargetApp.ReadOnly = True
        Me.dgvTargetApp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTargetApp.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvTargetApp.RowHeadersVisible = False
        Me.dgvTargetApp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTargetApp.Size = New System.Drawing.Size(762, 203)
        Me.dgvTargetApp.TabIndex = 3
        '
        'pnlTargetApp
        '
        Me.pnlTargetApp.ContextMenuStrip = Me.cmsEventLogs
        Me.pnlTargetApp.Controls.Add(Me.wbTargetApp)
        Me.pnlTargetApp.Controls.Add(Me.btnTargetAppCancel)
        Me.pnlTargetApp.Controls.Add(Me.lblTargetAppStatus)
        Me.pnlTargetApp.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTargetApp.Location = New System.Drawing.Point(3, 3)
        Me.pnlTargetApp.Name = "pnlTargetApp"
        Me.pnlTargetApp.Size = New System.Drawing.Size(137, 203)
        Me.pnlTargetApp.TabIndex = 2
        '
        'wbTargetApp
        '
        Me.wbTargetApp.ContextMenuStrip = Me.cmsEventLogs
        Me.wbTargetApp.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbTargetApp.IsWebBrowserContextMenuEnabled = False
        Me.wbTargetApp.Location = New System.Drawing.Point(0, 0)
        Me.wbTargetApp.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTargetApp.Name = "wbTargetApp"
        Me.wbTargetApp.Size = New System.Drawing.Size(137, 134)
        Me.wbTargetApp.TabIndex = 5
        '
        'btnTargetAppCancel
        '
        Me.btnTargetAppCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTargetAppCancel.Enabled = False
        Me.btnTargetAppCancel.Location = New System.Drawing.Point(30, 177)
        Me.btnTargetAppCancel.Name = "btnTargetAppCancel"
        Me.btnTargetAppCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnTargetAppCancel.TabIndex = 4
        Me.btnTargetAppCancel.Text = "Cancel"
        Me.btnTargetAppCancel.UseVisualStyleBackColor = True
        '
        'lblTargetAppStatus
        '
        Me.lblTargetAppStatus.AutoSize = True
        Me.lblTargetAppStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblTargetAppStatus.Name = "lblTargetAppStatus"
        Me.lblTargetAppStatus.Size = New System.Drawing.Size(52, 13)
        Me.lblTargetAppStatus.TabIndex = 1
        Me.lblTargetAppStatus.Text = "               "
        '
        'tabTargetSys
        '
        Me.tabTargetSys.Controls.Add(Me.dgvTargetSys)
        Me.tabTargetSys.Controls.Add(Me.pnlTargetSys)
        Me.tabTargetSys.Location = New System.Drawing.Point(4, 22)
        Me.tabTargetSys.Name = "tabTargetSys"
        Me.tabTargetSys.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTargetSys.Size = New System.Drawing.Size(905, 209)
        Me.tabTargetSys.TabIndex = 3
        Me.tabTargetSys.Text = "Target System Log"
        Me.tabTargetSys.UseVisualStyleBackColor = True
        '
        'dgvTargetSys
        '
        Me.dgvTargetSys.AllowUserToAddRows = False
        Me.dgvTargetSys.AllowUserToDeleteRows = False
        Me.dgvTargetSys.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.dgvTargetSys.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTargetSys.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvTargetSys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTargetSys.ContextMenuStrip = Me.cmsEventLogs
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTargetSys.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvTargetSys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTargetSys.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvTargetSys.Location = New System.Drawing.Point(140, 3)
        Me.dgvTargetSys.Name = "dgvTargetSys"
        Me.dgvTargetSys.ReadOnly = True
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTargetSys.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvTargetSys.RowHeadersVisible = False
        Me.dgvTargetSys.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTargetSys.Size = New System.Drawing.Size(762, 203)
        Me.dgvTargetSys.TabIndex = 3
        '
        'pnlTargetSys
        '
        Me.pnlTargetSys.ContextMenuStrip = Me.cmsEventLogs
        Me.pnlTargetSys.Controls.Add(Me.wbTargetSys)
        Me.pnlTargetSys.Controls.Add(Me.btnTargetSysCancel)
        Me.pnlTargetSys.Controls.Add(Me.lblTargetSysStatus)
        Me.pnlTargetSys.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTargetSys.Location = New System.Drawing.Point(3, 3)
        Me.pnlTargetSys.Name = "pnlTargetSys"
        Me.pnlTargetSys.Size = New System.Drawing.Size(137, 203)
        Me.pnlTargetSys.TabIndex = 2
        '
        'wbTargetSys
        '
        Me.wbTargetSys.ContextMenuStrip = Me.cmsEventLogs
        Me.wbTargetSys.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbTargetSys.IsWebBrowserContextMenuEnabled = False
        Me.wbTargetSys.Location = New System.Drawing.Point(0, 0)
        Me.wbTargetSys.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTargetSys.Name = "wbTargetSys"
        Me.wbTargetSys.Size = New System.Drawing.Size(137, 134)
        Me.wbTargetSys.TabIndex = 5
        '
        'btnTargetSysCancel
        '
        Me.btnTargetSysCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTargetSysCancel.Enabled = False
        Me.btnTargetSysCancel.Location = New System.Drawing.Point(30, 177)
        Me.btnTargetSysCancel.Name = "btnTargetSysCancel"
        Me.btnTargetSysCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnTargetSysCancel.TabIndex = 4
        Me.btnTargetSysCancel.Text = "Cancel"
        Me.btnTargetSysCancel.UseVisualStyleBackColor = True
        '
        'lblTargetSysStatus
        '
        Me.lblTargetSysStatus.AutoSize = True
        Me.lblTargetSysStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblTargetSysStatus.Name = "lblTargetSysStatus"
        Me.lblTargetSysStatus.Size = New System.Drawing.Size(52, 13)
        Me.lblTargetSysStatus.TabIndex = 1
        Me.lblTargetSysStatus.Text = "               "
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 581)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(917, 22)
        Me.StatusStrip.TabIndex = 2
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'StatusStripLabel
        '
        Me.StatusStripLabel.Name = "StatusStripLabel"
        Me.StatusStripLabel.Size = New System.Drawing.Size(0, 17)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Error16.png")
        Me.ImageList1.Images.SetKeyName(1, "Warning16.png")
        Me.ImageList1.Images.SetKeyName(2, "Info16.png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator1, Me.btnOptions, Me.btnRSViewer, Me.btnStsViewer, Me.btnEmail, Me.ToolStripSeparator2, Me.btnMaximizeSourceInfo, Me.btnSplitEvenly, Me.btnMaximizeTargetInfo, Me.ToolStripSeparator3, Me.btnMaximizeReportPanes, Me.btnSplitHorizontalEven, Me.btnMaximizeEventsPane, Me.ToolStripButton2, Me.ToolStripSeparator4, Me.btnClearSource, Me.btnClearTarget, Me.ToolStripSeparator5, Me.btnSwithSourceTarget})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(917, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.door_out
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Exit"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnOptions
        '
        Me.btnOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOptions.Image = My.Resources.Resources.Configure16
        Me.btnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(23, 22)
        Me.btnOptions.ToolTipText = "Options"
        '
        'btnRSViewer
        '
        Me.btnRSViewer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRSViewer.Image = My.Resources.Resources.cmrepset
        Me.btnRSViewer.ImageTransparentColor = System.Drawing.Color.Silver
        Me.btnRSViewer.Name = "btnRSViewer"
        Me.btnRSViewer.Size = New System.Drawing.Size(23, 22)
        Me.btnRSViewer.ToolTipText = "Launch RSViewer.exe"
        '
        'btnStsViewer
        '
        Me.btnStsViewer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStsViewer.Image = My.Resources.Resources.View16
        Me.btnStsViewer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStsViewer.Name = "btnStsViewer"
        Me.btnStsViewer.Size = New System.Drawing.Size(23, 22)
        Me.btnStsViewer.Text = "STSViewer"
        Me.btnStsViewer.ToolTipText = "Launch STSViewer.exe"
        '
        'btnEmail
        '
        Me.btnEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEmail.Image = My.Resources.Resources.mail_16
        Me.btnEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEmail.Text = "Mail report to case"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnMaximizeSourceInfo
        '
        Me.btnMaximizeSourceInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMaximizeSourceInfo.Image = My.Resources.Resources.MaximizeSource
        Me.btnMaximizeSourceInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMaximizeSourceInfo.Name = "btnMaximizeSourceInfo"
        Me.btnMaximizeSourceInfo.Size = New System.Drawing.Size(23, 22)
        Me.btnMaximizeSourceInfo.Text = "Maximize source report pane"
        '
        'btnSplitEvenly
        '
        Me.btnSplitEvenly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSplitEvenly.Image = My.Resources.Resources.SplitEvenly
        Me.btnSplitEvenly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSplitEvenly.Name = "btnSplitEvenly"
        Me.btnSplitEvenly.Size = New System.Drawing.Size(23, 22)
        Me.btnSplitEvenly.Text = "Split the source and target report panes evenly"
        '
        'btnMaximizeTargetInfo
        '
        Me.btnMaximizeTargetInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMaximizeTargetInfo.Image = My.Resources.Resources.MaximizeTarget
        Me.btnMaximizeTargetInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMaximizeTargetInfo.Name = "btnMaximizeTargetInfo"
        Me.btnMaximizeTargetInfo.Size = New System.Drawing.Size(23, 22)
        Me.btnMaximizeTargetInfo.Text = "Maximize target report pane"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnMaximizeReportPanes
        '
        Me.btnMaximizeReportPanes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMaximizeReportPanes.Image = My.Resources.Resources.MaximizeInfo
        Me.btnMaximizeReportPanes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMaximizeReportPanes.Name = "btnMaximizeReportPanes"
        Me.btnMaximizeReportPanes.Size = New System.Drawing.Size(23, 22)
        Me.btnMaximizeReportPanes.Text = "Maximize the report pane"
        '
        'btnSplitHorizontalEven
        '
        Me.btnSplitHorizontalEven.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSplitHorizontalEven.Image = My.Resources.Resources.SplitHorizontal
        Me.btnSplitHorizontalEven.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSplitHorizontalEven.Name = "btnSplitHorizontalEven"
        Me.btnSplitHorizontalEven.Size = New System.Drawing.Size(23, 22)
        Me.btnSplitHorizontalEven.Text = "Split report and event panes evenly"
        '
        'btnMaximizeEventsPane
        '
        Me.btnMaximizeEventsPane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMaximizeEventsPane.Image = My.Resources.Resources.MaximizeEvents
        Me.btnMaximizeEventsPane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMaximizeEventsPane.Name = "btnMaximizeEventsPane"
        Me.btnMaximizeEventsPane.Size = New System.Drawing.Size(23, 22)
        Me.btnMaximizeEventsPane.Text = "Maximize events pane"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.Resources.Help16
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Open DTInfo Analyst Documentation"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnClearSource
        '
        Me.btnClearSource.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClearSource.Image = CType(resources.GetObject("btnClearSource.Image"), System.Drawing.Image)
        Me.btnClearSource.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClearSource.Name = "btnClearSource"
        Me.btnClearSource.Size = New System.Drawing.Size(23, 22)
        Me.btnClearSource.Text = "Clear source data"
        '
        'btnClearTarget
        '
        Me.btnClearTarget.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClearTarget.Image = My.Resources.Resources.ClearTarget
        Me.btnClearTarget.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClearTarget.Name = "btnClearTarget"
        Me.btnClearTarget.Size = New System.Drawing.Size(23, 22)
        Me.btnClearTarget.Text = "Clear target data"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btnSwithSourceTarget
        '
        Me.btnSwithSourceTarget.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSwithSourceTarget.Image = My.Resources.Resources.SwitchSourceTarget
        Me.btnSwithSourceTarget.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSwithSourceTarget.Name = "btnSwithSourceTarget"
        Me.btnSwithSourceTarget.Size = New System.Drawing.Size(23, 22)
        Me.btnSwithSourceTarget.Text = "Switch source and target"
        '
        'cmsMain
        '
        Me.cmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSourceContextMenuToolStripMenuItem, Me.OpenTargetContextMenuToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.cmsMain.Name = "cmsMain"
        Me.cmsMain.Size = New System.Drawing.Size(252, 70)
        '
        'OpenSourceContextMenuToolStripMenuItem
        '
        Me.OpenSourceContextMenuToolStripMenuItem.Name = "OpenSourceContextMenuToolStripMenuItem"
        Me.OpenSourceContextMenuToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.OpenSourceContextMenuToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.OpenSourceContextMenuToolStripMenuItem.Text = "OpenSourceContextMenu"
        '
        'OpenTargetContextMenuToolStripMenuItem
        '
        Me.OpenTargetContextMenuToolStripMenuItem.Name = "OpenTargetContextMenuToolStripMenuItem"
        Me.OpenTargetContextMenuToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.OpenTargetContextMenuToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.OpenTargetContextMenuToolStripMenuItem.Text = "OpenTargetContextMenu"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(917, 603)
        Me.ContextMenuStrip = Me.cmsMain
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "frmMain"
        Me.Text = "DTInfo Analyst"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        Me.cmsSource.ResumeLayout(False)
        Me.cmsTarget.ResumeLayout(False)
        Me.tabEvents.ResumeLayout(False)
        Me.tabSourceApp.ResumeLayout(False)
        CType(Me.dgvSourceApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsEventLogs.ResumeLayout(False)
        Me.pnlSourceApp.ResumeLayout(False)
        Me.pnlSourceApp.PerformLayout()
        Me.tabSourceSys.ResumeLayout(False)
        CType(Me.dgvSourceSys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSourceSys.ResumeLayout(False)
        Me.pnlSourceSys.PerformLayout()
        Me.tabTargetApp.ResumeLayout(False)
        CType(Me.dgvTargetApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTargetApp.ResumeLayout(False)
        Me.pnlTargetApp.PerformLayout()
        Me.tabTargetSys.ResumeLayout(False)
        CType(Me.dgvTargetSys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTargetSys.ResumeLayout(False)
        Me.pnlTargetSys.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmsMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
