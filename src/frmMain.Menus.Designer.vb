Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents miTargetLatestLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetAllLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceLatestLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceAllLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceOpenDTCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOpenDTCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceOpenDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOpenDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceClusterLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceGUIDsReplaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceClusterLogOriginal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetClusterLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetGUIDsReplaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOriginalClusterLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDTAMLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDtamLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDtamVerboseLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDfoLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceExchfailoverLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDtamVerbosePrevLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDtamLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDtamLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDtamVerboseLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDtamVerbosePrevLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDfoLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetExchfailoverLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsEventLogs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents miOpenAllInEventLogExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSourceOpenEventLogsInELE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOpenEventLogsInELE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenSourceContextMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenTargetContextMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceCopyReportToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetCopyReportToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wbSourceApp As System.Windows.Forms.WebBrowser
    Friend WithEvents wbTargetApp As System.Windows.Forms.WebBrowser
    Friend WithEvents wbSourceSys As System.Windows.Forms.WebBrowser
    Friend WithEvents wbTargetSys As System.Windows.Forms.WebBrowser

End Class
