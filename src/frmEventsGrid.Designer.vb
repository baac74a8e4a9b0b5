<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventsGrid
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventsGrid))
        Me.dgvEvents = New System.Windows.Forms.DataGridView
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FindInDtlogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.bgwFindEventInDtLog = New System.ComponentModel.BackgroundWorker
        Me.bgwLoad3DaysEvents = New System.ComponentModel.BackgroundWorker
        CType(Me.dgvEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvEvents
        '
        Me.dgvEvents.AllowUserToAddRows = False
        Me.dgvEvents.AllowUserToDeleteRows = False
        Me.dgvEvents.AllowUserToResizeRows = False
        Me.dgvEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEvents.ContextMenuStrip = Me.cms
        Me.dgvEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEvents.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvEvents.Location = New System.Drawing.Point(0, 0)
        Me.dgvEvents.Name = "dgvEvents"
        Me.dgvEvents.ReadOnly = True
        Me.dgvEvents.RowHeadersVisible = False
        Me.dgvEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEvents.Size = New System.Drawing.Size(937, 288)
        Me.dgvEvents.TabIndex = 0
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindInDtlogsToolStripMenuItem, Me.CopyToClipboardToolStripMenuItem})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(170, 48)
        '
        'FindInDtlogsToolStripMenuItem
        '
        Me.FindInDtlogsToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.Search16
        Me.FindInDtlogsToolStripMenuItem.Name = "FindInDtlogsToolStripMenuItem"
        Me.FindInDtlogsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.FindInDtlogsToolStripMenuItem.Text = "Find in dtlogs"
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Image = Global.WindowsApplication1.My.Resources.Resources.copy_clipboard_16
        Me.CopyToClipboardToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy to clipboard"
        '
        'bgwFindEventInDtLog
        '
        '
        'bgwLoad3DaysEvents
        '
        Me.bgwLoad3DaysEvents.WorkerReportsProgress = True
        Me.bgwLoad3DaysEvents.WorkerSupportsCancellation = True
        '
        'frmEventsGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 288)
        Me.Controls.Add(Me.dgvEvents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEventsGrid"
        CType(Me.dgvEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents dgvEvents As System.Windows.Forms.DataGridView
    Friend WithEvents bgwFindEventInDtLog As System.ComponentModel.BackgroundWorker
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FindInDtlogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwLoad3DaysEvents As System.ComponentModel.BackgroundWorker

End Class
