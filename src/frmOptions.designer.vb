<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.tbExtractDir = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbExtractionOptions = New System.Windows.Forms.GroupBox()
        Me.rbExtractDefault = New System.Windows.Forms.RadioButton()
        Me.rbExtractionDirectory = New System.Windows.Forms.RadioButton()
        Me.cbUseEventExplorer = New System.Windows.Forms.CheckBox()
        Me.gbEventLogOptions = New System.Windows.Forms.GroupBox()
        Me.cbAdjustEventTimestamps = New System.Windows.Forms.CheckBox()
        Me.cbMonthsOfEvents = New System.Windows.Forms.ComboBox()
        Me.lblNumberOfMonths = New System.Windows.Forms.Label()
        Me.lblELEPath = New System.Windows.Forms.Label()
        Me.pbELEPathWarning = New System.Windows.Forms.PictureBox()
        Me.cbUseBuiltInEventViewer = New System.Windows.Forms.CheckBox()
        Me.btnChangeELEPath = New System.Windows.Forms.Button()
        Me.ofdGetFilePath = New System.Windows.Forms.OpenFileDialog()
        Me.btnRegisterExtensions = New System.Windows.Forms.Button()
        Me.gbExtractionOptions.SuspendLayout()
        Me.gbEventLogOptions.SuspendLayout()
        CType(Me.pbELEPathWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbExtractDir
        '
        Me.tbExtractDir.BackColor = System.Drawing.SystemColors.Window
        Me.tbExtractDir.Location = New System.Drawing.Point(144, 49)
        Me.tbExtractDir.Name = "tbExtractDir"
        Me.tbExtractDir.Size = New System.Drawing.Size(242, 20)
        Me.tbExtractDir.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(245, 253)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(326, 253)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbExtractionOptions
        '
        Me.gbExtractionOptions.Controls.Add(Me.rbExtractDefault)
        Me.gbExtractionOptions.Controls.Add(Me.rbExtractionDirectory)
        Me.gbExtractionOptions.Controls.Add(Me.tbExtractDir)
        Me.gbExtractionOptions.Location = New System.Drawing.Point(12, 12)
        Me.gbExtractionOptions.Name = "gbExtractionOptions"
        Me.gbExtractionOptions.Size = New System.Drawing.Size(404, 80)
        Me.gbExtractionOptions.TabIndex = 1
        Me.gbExtractionOptions.TabStop = False
        Me.gbExtractionOptions.Text = "Zip Extraction"
        '
        'rbExtractDefault
        '
        Me.rbExtractDefault.AutoSize = True
        Me.rbExtractDefault.Location = New System.Drawing.Point(21, 25)
        Me.rbExtractDefault.Name = "rbExtractDefault"
        Me.rbExtractDefault.Size = New System.Drawing.Size(232, 17)
        Me.rbExtractDefault.TabIndex = 0
        Me.rbExtractDefault.TabStop = True
        Me.rbExtractDefault.Text = "&Use default (subdirectory where .zip resides)"
        Me.rbExtractDefault.UseVisualStyleBackColor = True
        '
        'rbExtractionDirectory
        '
        Me.rbExtractionDirectory.AutoSize = True
        Me.rbExtractionDirectory.Location = New System.Drawing.Point(21, 49)
        Me.rbExtractionDirectory.Name = "rbExtractionDirectory"
        Me.rbExtractionDirectory.Size = New System.Drawing.Size(117, 17)
        Me.rbExtractionDirectory.TabIndex = 1
        Me.rbExtractionDirectory.TabStop = True
        Me.rbExtractionDirectory.Text = "Extraction &Directory"
        Me.rbExtractionDirectory.UseVisualStyleBackColor = True
        '
        'cbUseEventExplorer
        '
        Me.cbUseEventExplorer.AutoSize = True
        Me.cbUseEventExplorer.Location = New System.Drawing.Point(21, 19)
        Me.cbUseEventExplorer.Name = "cbUseEventExplorer"
        Me.cbUseEventExplorer.Size = New System.Drawing.Size(138, 17)
        Me.cbUseEventExplorer.TabIndex = 1
        Me.cbUseEventExplorer.Text = "Use &Event Log Explorer"
        Me.cbUseEventExplorer.UseVisualStyleBackColor = True
        '
        'gbEventLogOptions
        '
        Me.gbEventLogOptions.Controls.Add(Me.cbAdjustEventTimestamps)
        Me.gbEventLogOptions.Controls.Add(Me.cbMonthsOfEvents)
        Me.gbEventLogOptions.Controls.Add(Me.lblNumberOfMonths)
        Me.gbEventLogOptions.Controls.Add(Me.lblELEPath)
        Me.gbEventLogOptions.Controls.Add(Me.pbELEPathWarning)
        Me.gbEventLogOptions.Controls.Add(Me.cbUseBuiltInEventViewer)
        Me.gbEventLogOptions.Controls.Add(Me.btnChangeELEPath)
        Me.gbEventLogOptions.Controls.Add(Me.cbUseEventExplorer)
        Me.gbEventLogOptions.Location = New System.Drawing.Point(13, 98)
        Me.gbEventLogOptions.Name = "gbEventLogOptions"
        Me.gbEventLogOptions.Size = New System.Drawing.Size(403, 149)
        Me.gbEventLogOptions.TabIndex = 2
        Me.gbEventLogOptions.TabStop = False
        Me.gbEventLogOptions.Text = "Event Log Options"
        '
        'cbAdjustEventTimestamps
        '
        Me.cbAdjustEventTimestamps.AutoSize = True
        Me.cbAdjustEventTimestamps.Location = New System.Drawing.Point(21, 122)
        Me.cbAdjustEventTimestamps.Name = "cbAdjustEventTimestamps"
        Me.cbAdjustEventTimestamps.Size = New System.Drawing.Size(204, 17)
        Me.cbAdjustEventTimestamps.TabIndex = 5
        Me.cbAdjustEventTimestamps.Text = "Automatically ad&just event timestamps"
        Me.cbAdjustEventTimestamps.UseVisualStyleBackColor = True
        '
        'cbMonthsOfEvents
        '
        Me.cbMonthsOfEvents.FormattingEnabled = True
        Me.cbMonthsOfEvents.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11"})
        Me.cbMonthsOfEvents.Location = New System.Drawing.Point(186, 95)
        Me.cbMonthsOfEvents.Name = "cbMonthsOfEvents"
        Me.cbMonthsOfEvents.Size = New System.Drawing.Size(48, 21)
        Me.cbMonthsOfEvents.TabIndex = 4
        '
        'lblNumberOfMonths
        '
        Me.lblNumberOfMonths.AutoSize = True
        Me.lblNumberOfMonths.Location = New System.Drawing.Point(37, 98)
        Me.lblNumberOfMonths.Name = "lblNumberOfMonths"
        Me.lblNumberOfMonths.Size = New System.Drawing.Size(143, 13)
        Me.lblNumberOfMonths.TabIndex = 0
        Me.lblNumberOfMonths.Text = "&Number of Months to Display"
        '
        'lblELEPath
        '
        Me.lblELEPath.BackColor = System.Drawing.SystemColors.Control
        Me.lblELEPath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblELEPath.Location = New System.Drawing.Point(40, 42)
        Me.lblELEPath.MaximumSize = New System.Drawing.Size(330, 20)
        Me.lblELEPath.Name = "lblELEPath"
        Me.lblELEPath.Size = New System.Drawing.Size(330, 20)
        Me.lblELEPath.TabIndex = 0
        Me.lblELEPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbELEPathWarning
        '
        Me.pbELEPathWarning.Image = My.Resources.Resources.Warning16
        Me.pbELEPathWarning.InitialImage = Nothing
        Me.pbELEPathWarning.Location = New System.Drawing.Point(232, 16)
        Me.pbELEPathWarning.Name = "pbELEPathWarning"
        Me.pbELEPathWarning.Size = New System.Drawing.Size(20, 20)
        Me.pbELEPathWarning.TabIndex = 9
        Me.pbELEPathWarning.TabStop = False
        Me.pbELEPathWarning.Visible = False
        '
        'cbUseBuiltInEventViewer
        '
        Me.cbUseBuiltInEventViewer.AutoSize = True
        Me.cbUseBuiltInEventViewer.Location = New System.Drawing.Point(21, 71)
        Me.cbUseBuiltInEventViewer.Name = "cbUseBuiltInEventViewer"
        Me.cbUseBuiltInEventViewer.Size = New System.Drawing.Size(224, 17)
        Me.cbUseBuiltInEventViewer.TabIndex = 3
        Me.cbUseBuiltInEventViewer.Text = "&Automatically load events in built-in viewer"
        Me.cbUseBuiltInEventViewer.UseVisualStyleBackColor = True
        '
        'btnChangeELEPath
        '
        Me.btnChangeELEPath.Location = New System.Drawing.Point(262, 15)
        Me.btnChangeELEPath.Name = "btnChangeELEPath"
        Me.btnChangeELEPath.Size = New System.Drawing.Size(109, 23)
        Me.btnChangeELEPath.TabIndex = 2
        Me.btnChangeELEPath.Text = "&Change Location..."
        Me.btnChangeELEPath.UseVisualStyleBackColor = True
        '
        'ofdGetFilePath
        '
        Me.ofdGetFilePath.Filter = "Exe Files|*.exe"
        '
        'btnRegisterExtensions
        '
        Me.btnRegisterExtensions.Location = New System.Drawing.Point(19, 253)
        Me.btnRegisterExtensions.Name = "btnRegisterExtensions"
        Me.btnRegisterExtensions.Size = New System.Drawing.Size(141, 25)
        Me.btnRegisterExtensions.TabIndex = 6
        Me.btnRegisterExtensions.Text = "Register Folder Extensions"
        Me.btnRegisterExtensions.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(427, 287)
        Me.Controls.Add(Me.btnRegisterExtensions)
        Me.Controls.Add(Me.gbEventLogOptions)
        Me.Controls.Add(Me.gbExtractionOptions)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmOptions"
        Me.gbExtractionOptions.ResumeLayout(False)
        Me.gbExtractionOptions.PerformLayout()
        Me.gbEventLogOptions.ResumeLayout(False)
        Me.gbEventLogOptions.PerformLayout()
        CType(Me.pbELEPathWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbExtractDir As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbExtractionOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rbExtractDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rbExtractionDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents cbUseEventExplorer As System.Windows.Forms.CheckBox
    Friend WithEvents gbEventLogOptions As System.Windows.Forms.GroupBox
    Friend WithEvents btnChangeELEPath As System.Windows.Forms.Button
    Friend WithEvents ofdGetFilePath As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbUseBuiltInEventViewer As System.Windows.Forms.CheckBox
    Friend WithEvents pbELEPathWarning As System.Windows.Forms.PictureBox
    Friend WithEvents lblELEPath As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfMonths As System.Windows.Forms.Label
    Friend WithEvents cbMonthsOfEvents As System.Windows.Forms.ComboBox
    Friend WithEvents cbAdjustEventTimestamps As System.Windows.Forms.CheckBox
    Friend WithEvents btnRegisterExtensions As System.Windows.Forms.Button
End Class
