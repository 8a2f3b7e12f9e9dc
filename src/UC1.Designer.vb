<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.vsIndexTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpBackupRestore = New System.Windows.Forms.GroupBox()
        Me.cmdRestore = New C1.Win.C1Input.C1Button()
        Me.cmdBackup = New C1.Win.C1Input.C1Button()
        Me.grpGeneralOptions = New System.Windows.Forms.GroupBox()
        Me.chkExceptionsSuppressSuccessPromptsWanted = New System.Windows.Forms.CheckBox()
        Me.chkExceptionSuppressWarningsWanted = New System.Windows.Forms.CheckBox()
        Me.grpRules = New System.Windows.Forms.GroupBox()
        Me.cmdShowRules = New C1.Win.C1Input.C1Button()
        Me.lblRulesInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.C1SuperLabel8 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdEditToolbarButtonSaveEmails = New C1.Win.C1Input.C1Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.C1SuperLabel7 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdEditToolbarButtonSaveAttachments = New C1.Win.C1Input.C1Button()
        Me.grpGeneralToolbarButtonOptions = New System.Windows.Forms.GroupBox()
        Me.chkPromptBeforeFolderSaveWanted = New System.Windows.Forms.CheckBox()
        Me.C1DockingTabPage5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.cmdFixNow = New C1.Win.C1Input.C1Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdUndo = New C1.Win.C1Input.C1Button()
        Me.lblUndo = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdUpdateNow = New C1.Win.C1Input.C1Button()
        Me.lblUpdateNow = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdProcessNow = New C1.Win.C1Input.C1Button()
        Me.Label7 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.vsIndexTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        Me.grpBackupRestore.SuspendLayout()
        CType(Me.cmdRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneralOptions.SuspendLayout()
        Me.grpRules.SuspendLayout()
        CType(Me.cmdShowRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.cmdEditToolbarButtonSaveEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.cmdEditToolbarButtonSaveAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneralToolbarButtonOptions.SuspendLayout()
        Me.C1DockingTabPage5.SuspendLayout()
        Me.Frame8.SuspendLayout()
        CType(Me.cmdFixNow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.cmdUndo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdUpdateNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProcessNow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage5)
        Me.vsIndexTab1.Location = New System.Drawing.Point(7, 6)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.SelectedIndex = 4
        Me.vsIndexTab1.Size = New System.Drawing.Size(466, 362)
        Me.vsIndexTab1.TabIndex = 1
        Me.vsIndexTab1.TabsSpacing = 5
        Me.vsIndexTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.vsIndexTab1.TabTextAlignment = System.Drawing.StringAlignment.Near
        Me.vsIndexTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
        Me.vsIndexTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Controls.Add(Me.grpBackupRestore)
        Me.C1DockingTabPage1.Controls.Add(Me.grpGeneralOptions)
        Me.C1DockingTabPage1.Controls.Add(Me.grpRules)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(464, 337)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "&Rules and Options"
        '
        'grpBackupRestore
        '
        Me.grpBackupRestore.Controls.Add(Me.cmdRestore)
        Me.grpBackupRestore.Controls.Add(Me.cmdBackup)
        Me.grpBackupRestore.Location = New System.Drawing.Point(10, 181)
        Me.grpBackupRestore.Name = "grpBackupRestore"
        Me.grpBackupRestore.Size = New System.Drawing.Size(444, 80)
        Me.grpBackupRestore.TabIndex = 14
        Me.grpBackupRestore.TabStop = False
        Me.grpBackupRestore.Text = "Backup/Restore Rules"
        '
        'cmdRestore
        '
        Me.cmdRestore.Location = New System.Drawing.Point(195, 31)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(121, 26)
        Me.cmdRestore.TabIndex = 9
        Me.cmdRestore.Text = "&Restore..."
        Me.ToolTip1.SetToolTip(Me.cmdRestore, "Use this to Restore users rule sets.")
        Me.cmdRestore.UseVisualStyleBackColor = True
        Me.cmdRestore.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(48, 31)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(121, 26)
        Me.cmdBackup.TabIndex = 8
        Me.cmdBackup.Text = "&Backup..."
        Me.ToolTip1.SetToolTip(Me.cmdBackup, "Use this to Backup users rule sets.")
        Me.cmdBackup.UseVisualStyleBackColor = True
        Me.cmdBackup.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'grpGeneralOptions
        '
        Me.grpGeneralOptions.Controls.Add(Me.chkExceptionsSuppressSuccessPromptsWanted)
        Me.grpGeneralOptions.Controls.Add(Me.chkExceptionSuppressWarningsWanted)
        Me.grpGeneralOptions.Location = New System.Drawing.Point(10, 88)
        Me.grpGeneralOptions.Name = "grpGeneralOptions"
        Me.grpGeneralOptions.Size = New System.Drawing.Size(444, 79)
        Me.grpGeneralOptions.TabIndex = 13
        Me.grpGeneralOptions.TabStop = False
        Me.grpGeneralOptions.Text = "General Options"
        '
        'chkExceptionsSuppressSuccessPromptsWanted
        '
        Me.chkExceptionsSuppressSuccessPromptsWanted.AutoSize = True
        Me.chkExceptionsSuppressSuccessPromptsWanted.ForeColor = System.Drawing.Color.Black
        Me.chkExceptionsSuppressSuccessPromptsWanted.Location = New System.Drawing.Point(14, 43)
        Me.chkExceptionsSuppressSuccessPromptsWanted.Name = "chkExceptionsSuppressSuccessPromptsWanted"
        Me.chkExceptionsSuppressSuccessPromptsWanted.Size = New System.Drawing.Size(218, 17)
        Me.chkExceptionsSuppressSuccessPromptsWanted.TabIndex = 16
        Me.chkExceptionsSuppressSuccessPromptsWanted.Text = "Suppress successful conversion prompts"
        Me.chkExceptionsSuppressSuccessPromptsWanted.UseVisualStyleBackColor = True
        '
        'chkExceptionSuppressWarningsWanted
        '
        Me.chkExceptionSuppressWarningsWanted.AutoSize = True
        Me.chkExceptionSuppressWarningsWanted.ForeColor = System.Drawing.Color.Black
        Me.chkExceptionSuppressWarningsWanted.Location = New System.Drawing.Point(14, 24)
        Me.chkExceptionSuppressWarningsWanted.Name = "chkExceptionSuppressWarningsWanted"
        Me.chkExceptionSuppressWarningsWanted.Size = New System.Drawing.Size(150, 17)
        Me.chkExceptionSuppressWarningsWanted.TabIndex = 15
        Me.chkExceptionSuppressWarningsWanted.Text = "Suppress warning prompts"
        Me.chkExceptionSuppressWarningsWanted.UseVisualStyleBackColor = True
        '
        'grpRules
        '
        Me.grpRules.Controls.Add(Me.cmdShowRules)
        Me.grpRules.Controls.Add(Me.lblRulesInstructions)
        Me.grpRules.Location = New System.Drawing.Point(10, 10)
        Me.grpRules.Name = "grpRules"
        Me.grpRules.Size = New System.Drawing.Size(444, 64)
        Me.grpRules.TabIndex = 12
        Me.grpRules.TabStop = False
        Me.grpRules.Text = "Rules"
        '
        'cmdShowRules
        '
        Me.cmdShowRules.Location = New System.Drawing.Point(238, 21)
        Me.cmdShowRules.Name = "cmdShowRules"
        Me.cmdShowRules.Size = New System.Drawing.Size(173, 26)
        Me.cmdShowRules.TabIndex = 8
        Me.cmdShowRules.Text = "Show &Rules..."
        Me.ToolTip1.SetToolTip(Me.cmdShowRules, "Display rules management dialog.")
        Me.cmdShowRules.UseVisualStyleBackColor = True
        Me.cmdShowRules.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lblRulesInstructions
        '
        Me.lblRulesInstructions.Location = New System.Drawing.Point(38, 18)
        Me.lblRulesInstructions.Name = "lblRulesInstructions"
        Me.lblRulesInstructions.Size = New System.Drawing.Size(167, 35)
        Me.lblRulesInstructions.TabIndex = 0
        Me.lblRulesInstructions.Text = "Create, edit, and delete your Attachment Save Pro rules:"
        Me.lblRulesInstructions.UseMnemonic = True
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.GroupBox4)
        Me.C1DockingTabPage2.Controls.Add(Me.GroupBox3)
        Me.C1DockingTabPage2.Controls.Add(Me.grpGeneralToolbarButtonOptions)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(464, 337)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "&Toolbar Button Options"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.C1SuperLabel8)
        Me.GroupBox4.Controls.Add(Me.cmdEditToolbarButtonSaveEmails)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 189)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(444, 95)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Save Email Toolbar Button Options"
        '
        'C1SuperLabel8
        '
        Me.C1SuperLabel8.Location = New System.Drawing.Point(19, 33)
        Me.C1SuperLabel8.Name = "C1SuperLabel8"
        Me.C1SuperLabel8.Size = New System.Drawing.Size(190, 42)
        Me.C1SuperLabel8.TabIndex = 10
        Me.C1SuperLabel8.Text = "Edit the rule associated with the save email(s) toolbar button:"
        Me.C1SuperLabel8.UseMnemonic = True
        '
        'cmdEditToolbarButtonSaveEmails
        '
        Me.cmdEditToolbarButtonSaveEmails.Location = New System.Drawing.Point(246, 37)
        Me.cmdEditToolbarButtonSaveEmails.Name = "cmdEditToolbarButtonSaveEmails"
        Me.cmdEditToolbarButtonSaveEmails.Size = New System.Drawing.Size(121, 26)
        Me.cmdEditToolbarButtonSaveEmails.TabIndex = 9
        Me.cmdEditToolbarButtonSaveEmails.Text = "&Edit..."
        Me.ToolTip1.SetToolTip(Me.cmdEditToolbarButtonSaveEmails, "Edit the rule for Save Email toolbar button")
        Me.cmdEditToolbarButtonSaveEmails.UseVisualStyleBackColor = True
        Me.cmdEditToolbarButtonSaveEmails.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.C1SuperLabel7)
        Me.GroupBox3.Controls.Add(Me.cmdEditToolbarButtonSaveAttachments)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 85)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(444, 95)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Save Attachment Toolbar Button Options"
        '
        'C1SuperLabel7
        '
        Me.C1SuperLabel7.Location = New System.Drawing.Point(19, 33)
        Me.C1SuperLabel7.Name = "C1SuperLabel7"
        Me.C1SuperLabel7.Size = New System.Drawing.Size(195, 35)
        Me.C1SuperLabel7.TabIndex = 10
        Me.C1SuperLabel7.Text = "Edit the rule associated with the save attachment(s) toolbar button:"
        Me.C1SuperLabel7.UseMnemonic = True
        '
        'cmdEditToolbarButtonSaveAttachments
        '
        Me.cmdEditToolbarButtonSaveAttachments.Location = New System.Drawing.Point(246, 37)
        Me.cmdEditToolbarButtonSaveAttachments.Name = "cmdEditToolbarButtonSaveAttachments"
        Me.cmdEditToolbarButtonSaveAttachments.Size = New System.Drawing.Size(121, 26)
        Me.cmdEditToolbarButtonSaveAttachments.TabIndex = 9
        Me.cmdEditToolbarButtonSaveAttachments.Text = "&Edit..."
        Me.ToolTip1.SetToolTip(Me.cmdEditToolbarButtonSaveAttachments, "Edit the rule for Save Attachment toolbar button")
        Me.cmdEditToolbarButtonSaveAttachments.UseVisualStyleBackColor = True
        Me.cmdEditToolbarButtonSaveAttachments.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'grpGeneralToolbarButtonOptions
        '
        Me.grpGeneralToolbarButtonOptions.Controls.Add(Me.chkPromptBeforeFolderSaveWanted)
        Me.grpGeneralToolbarButtonOptions.Location = New System.Drawing.Point(9, 9)
        Me.grpGeneralToolbarButtonOptions.Name = "grpGeneralToolbarButtonOptions"
        Me.grpGeneralToolbarButtonOptions.Size = New System.Drawing.Size(444, 67)
        Me.grpGeneralToolbarButtonOptions.TabIndex = 14
        Me.grpGeneralToolbarButtonOptions.TabStop = False
        Me.grpGeneralToolbarButtonOptions.Text = "General Toolbar Button Options"
        '
        'chkPromptBeforeFolderSaveWanted
        '
        Me.chkPromptBeforeFolderSaveWanted.AutoSize = True
        Me.chkPromptBeforeFolderSaveWanted.ForeColor = System.Drawing.Color.Black
        Me.chkPromptBeforeFolderSaveWanted.Location = New System.Drawing.Point(16, 29)
        Me.chkPromptBeforeFolderSaveWanted.Name = "chkPromptBeforeFolderSaveWanted"
        Me.chkPromptBeforeFolderSaveWanted.Size = New System.Drawing.Size(316, 17)
        Me.chkPromptBeforeFolderSaveWanted.TabIndex = 12
        Me.chkPromptBeforeFolderSaveWanted.Text = "Prompt for save location when saving with the toolbar buttons"
        Me.chkPromptBeforeFolderSaveWanted.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage5
        '
        Me.C1DockingTabPage5.Controls.Add(Me.Frame8)
        Me.C1DockingTabPage5.Controls.Add(Me.Frame1)
        Me.C1DockingTabPage5.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage5.Name = "C1DockingTabPage5"
        Me.C1DockingTabPage5.Size = New System.Drawing.Size(464, 337)
        Me.C1DockingTabPage5.TabIndex = 5
        Me.C1DockingTabPage5.Text = "&Batch Operations"
        '
        'Frame8
        '
        Me.Frame8.Controls.Add(Me.cmdFixNow)
        Me.Frame8.Location = New System.Drawing.Point(19, 252)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(238, 54)
        Me.Frame8.TabIndex = 3
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Fix Broken URLs"
        Me.Frame8.Visible = False
        '
        'cmdFixNow
        '
        Me.cmdFixNow.Location = New System.Drawing.Point(70, 20)
        Me.cmdFixNow.Name = "cmdFixNow"
        Me.cmdFixNow.Size = New System.Drawing.Size(96, 22)
        Me.cmdFixNow.TabIndex = 6
        Me.cmdFixNow.Text = "&Fix Now..."
        Me.cmdFixNow.UseVisualStyleBackColor = True
        Me.cmdFixNow.Visible = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.cmdUndo)
        Me.Frame1.Controls.Add(Me.lblUndo)
        Me.Frame1.Controls.Add(Me.cmdUpdateNow)
        Me.Frame1.Controls.Add(Me.lblUpdateNow)
        Me.Frame1.Controls.Add(Me.cmdProcessNow)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Location = New System.Drawing.Point(13, 30)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(438, 184)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Tools for Working with Emails and Attachment"
        '
        'cmdUndo
        '
        Me.cmdUndo.Location = New System.Drawing.Point(268, 122)
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Size = New System.Drawing.Size(96, 22)
        Me.cmdUndo.TabIndex = 5
        Me.cmdUndo.Text = "Undo &Now..."
        Me.cmdUndo.UseVisualStyleBackColor = True
        '
        'lblUndo
        '
        Me.lblUndo.ForeColor = System.Drawing.Color.Black
        Me.lblUndo.Location = New System.Drawing.Point(28, 122)
        Me.lblUndo.Name = "lblUndo"
        Me.lblUndo.Size = New System.Drawing.Size(206, 22)
        Me.lblUndo.TabIndex = 4
        Me.lblUndo.Text = "Undo  already process emails:"
        Me.lblUndo.UseMnemonic = True
        '
        'cmdUpdateNow
        '
        Me.cmdUpdateNow.Location = New System.Drawing.Point(268, 83)
        Me.cmdUpdateNow.Name = "cmdUpdateNow"
        Me.cmdUpdateNow.Size = New System.Drawing.Size(96, 22)
        Me.cmdUpdateNow.TabIndex = 3
        Me.cmdUpdateNow.Text = "&Update Now..."
        Me.cmdUpdateNow.UseVisualStyleBackColor = True
        '
        'lblUpdateNow
        '
        Me.lblUpdateNow.ForeColor = System.Drawing.Color.Black
        Me.lblUpdateNow.Location = New System.Drawing.Point(26, 83)
        Me.lblUpdateNow.Name = "lblUpdateNow"
        Me.lblUpdateNow.Size = New System.Drawing.Size(228, 22)
        Me.lblUpdateNow.TabIndex = 2
        Me.lblUpdateNow.Text = "Update URL links in already processed emails:"
        Me.lblUpdateNow.UseMnemonic = True
        '
        'cmdProcessNow
        '
        Me.cmdProcessNow.Location = New System.Drawing.Point(268, 44)
        Me.cmdProcessNow.Name = "cmdProcessNow"
        Me.cmdProcessNow.Size = New System.Drawing.Size(96, 22)
        Me.cmdProcessNow.TabIndex = 1
        Me.cmdProcessNow.Text = "&Process Now..."
        Me.cmdProcessNow.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(26, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(206, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Process already received emails:"
        Me.Label7.UseMnemonic = True
        '
        'UC1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Controls.Add(Me.vsIndexTab1)
        Me.Name = "UC1"
        Me.Size = New System.Drawing.Size(500, 400)
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.vsIndexTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.grpBackupRestore.ResumeLayout(False)
        CType(Me.cmdRestore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneralOptions.ResumeLayout(False)
        Me.grpGeneralOptions.PerformLayout()
        Me.grpRules.ResumeLayout(False)
        CType(Me.cmdShowRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.cmdEditToolbarButtonSaveEmails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.cmdEditToolbarButtonSaveAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneralToolbarButtonOptions.ResumeLayout(False)
        Me.grpGeneralToolbarButtonOptions.PerformLayout()
        Me.C1DockingTabPage5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        CType(Me.cmdFixNow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.cmdUndo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdUpdateNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProcessNow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents vsIndexTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage5 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents grpBackupRestore As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRestore As C1.Win.C1Input.C1Button
    Friend WithEvents cmdBackup As C1.Win.C1Input.C1Button
    Friend WithEvents grpGeneralOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpRules As System.Windows.Forms.GroupBox
    Friend WithEvents cmdShowRules As C1.Win.C1Input.C1Button
    Friend WithEvents lblRulesInstructions As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents C1SuperLabel8 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdEditToolbarButtonSaveEmails As C1.Win.C1Input.C1Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents C1SuperLabel7 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdEditToolbarButtonSaveAttachments As C1.Win.C1Input.C1Button
    Friend WithEvents grpGeneralToolbarButtonOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkPromptBeforeFolderSaveWanted As System.Windows.Forms.CheckBox
    Friend WithEvents chkExceptionsSuppressSuccessPromptsWanted As System.Windows.Forms.CheckBox
    Friend WithEvents chkExceptionSuppressWarningsWanted As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdFixNow As C1.Win.C1Input.C1Button
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdUndo As C1.Win.C1Input.C1Button
    Friend WithEvents lblUndo As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdUpdateNow As C1.Win.C1Input.C1Button
    Friend WithEvents lblUpdateNow As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdProcessNow As C1.Win.C1Input.C1Button
    Friend WithEvents Label7 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
