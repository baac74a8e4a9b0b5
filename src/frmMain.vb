' Declares the controls of the main window and how the form is disposed, as the designer half of a
' partial class whose event handling lives in other parts of the class. The controls come in
' mirrored source and target sets: a path text box with a select button, a context menu with
' matching items, and app and sys tab pages, each holding a grid, a panel, a status label and a
' cancel button. Every control field is WithEvents, so handlers elsewhere attach through Handles
' clauses and are rewired automatically if a field is reassigned. A raw SendMessage import sits
' beside a WM_COPYDATA constant for sending messages to other windows by handle.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports excel = Microsoft.Office.Interop.Excel
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net.Mail
Imports IWshRuntimeLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the designer registers disposable components in; it stays Nothing when no
    ''' component needs it, which is why Dispose checks for Nothing before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The two split containers divide the window into panes; the maximize and split-evenly toolbar
    ''' buttons declared below are the likely controls for changing their splitter positions.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnSelectSource As System.Windows.Forms.Button
    Friend WithEvents btnSelectTgt As System.Windows.Forms.Button
    ''' <summary>
    ''' Only one folder dialog is declared, so the source and target select buttons would have to
    ''' share it and read its SelectedPath straight after each ShowDialog.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' The source and target path boxes are the text fields that sit beside the select buttons.
    ''' </summary>
    Friend WithEvents txtSourcePath As System.Windows.Forms.TextBox
    Friend WithEvents txtTargetPath As System.Windows.Forms.TextBox
    Friend WithEvents cmsSource As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsTarget As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStripLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Holds four tab pages: source and target, each split into app and sys. Each page has its own
    ''' grid, panel, status label and cancel button, declared in the lines below.
    ''' </summary>
    Friend WithEvents tabEvents As System.Windows.Forms.TabControl
    Friend WithEvents tabSourceApp As System.Windows.Forms.TabPage
    Friend WithEvents tabSourceSys As System.Windows.Forms.TabPage
    Friend WithEvents tabTargetApp As System.Windows.Forms.TabPage
    Friend WithEvents tabTargetSys As System.Windows.Forms.TabPage
    Friend WithEvents dgvSourceApp As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSourceApp As System.Windows.Forms.Panel
    Friend WithEvents dgvSourceSys As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSourceSys As System.Windows.Forms.Panel
    Friend WithEvents dgvTargetApp As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTargetApp As System.Windows.Forms.Panel
    Friend WithEvents dgvTargetSys As System.Windows.Forms.DataGridView
    Friend WithEvents pnlTargetSys As System.Windows.Forms.Panel
    Friend WithEvents lblSourceSysStatus As System.Windows.Forms.Label
    Friend WithEvents lblSourceAppStatus As System.Windows.Forms.Label
    Friend WithEvents lblTargetAppStatus As System.Windows.Forms.Label
    Friend WithEvents lblTargetSysStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' An image list shared by the controls that reference it; as a component, it may be registered
    ''' in the components container.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents miTargetOpenClusterRpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetClusRptReformatted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetClusRptOriginal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceOpenClusterRpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceClusRptReformatted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceClusRptOriginal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceOpenSysInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOpenSysInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOptions As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Each of the four cancel buttons matches one tab page, so any work started for that page can
    ''' be stopped on its own.
    ''' </summary>
    Friend WithEvents btnSourceAppCancel As System.Windows.Forms.Button
    Friend WithEvents btnSourceSysCancel As System.Windows.Forms.Button
    Friend WithEvents btnTargetAppCancel As System.Windows.Forms.Button
    Friend WithEvents btnTargetSysCancel As System.Windows.Forms.Button
    Friend WithEvents miSourceDoubleTakeLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDoubleTakeLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceOpenDbltakedb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetOpenDblTakedb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRSViewer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnStsViewer As System.Windows.Forms.ToolStripButton
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFindEventInDtlogs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread and raises ProgressChanged and
    ''' RunWorkerCompleted on the UI thread. Grids and labels must only be changed from those two
    ''' events, never from DoWork.
    ''' </summary>
    Friend WithEvents bgwFindEventInDtLog As System.ComponentModel.BackgroundWorker
    Friend WithEvents miSourceStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceFixcsvFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceConvertStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetConvertStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetFixcsvFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourcePreenedDfoLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetPreenedDfoLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMaximizeSourceInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMaximizeTargetInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSplitEvenly As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnMaximizeReportPanes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSplitHorizontalEven As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMaximizeEventsPane As System.Windows.Forms.ToolStripButton
    Friend WithEvents miOpenEventsInNewWindow As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The second worker follows the same threading rules. A worker that is still busy raises an
    ''' exception if RunWorkerAsync is called on it again.
    ''' </summary>
    Friend WithEvents bgwLogScraper As System.ComponentModel.BackgroundWorker
    Friend WithEvents miCopySelectionToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents miSourceCopySelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetCopySelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miGetAllEventsWithin1Day As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The clear and switch buttons act on the paired source and target controls, so any new
    ''' per-side control needs matching handling in both.
    ''' </summary>
    Friend WithEvents btnClearSource As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClearTarget As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSwithSourceTarget As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents miSourceReparse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetReparse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceDeleteFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetDeleteFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSourceLogsCombined As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miTargetLogsCombined As System.Windows.Forms.ToolStripMenuItem

    'global variables
    Public strTargetTimezone


    'for applicable drop-down menu items under tools menu
    Public strTargetVersion


    'global path to Replay Applier script files

    'These global paths are for script files for Replay Analyst


    'seem to be initial text for wb controls

    Private Const WM_COPYDATA As Integer = &H4A
    ''' <summary>
    ''' Auto picks the ANSI or Unicode entry point to suit the platform. SendMessage blocks until
    ''' the receiving window has processed the message. With WM_COPYDATA, lParam must point to a
    ''' data block that stays valid and pinned for the whole call.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hwnd As IntPtr, ByVal Msg As Int32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Int32

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, and other managed objects
            ' must not be touched, so the components are released only on an explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases the window handle and disposes the child controls, so every
            ' control field above becomes unusable after this call.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
