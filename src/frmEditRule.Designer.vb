Partial Class frmEditRule
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRule))
        Me.vsIndexTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.cmdCancel = New C1.Win.C1Input.C1Button()
        Me.cmdOk = New C1.Win.C1Input.C1Button()
        Me.grpDates = New System.Windows.Forms.GroupBox()
        Me.txtDateLastUsed = New C1.Win.C1Input.C1TextBox()
        Me.txtDateLastModified = New C1.Win.C1Input.C1TextBox()
        Me.txtDateCreated = New C1.Win.C1Input.C1TextBox()
        Me.lblLastUsed = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblLastModified = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblDateCreated = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblRuleNameDescription = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtTag = New C1.Win.C1Input.C1TextBox()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.grpFilterRules = New System.Windows.Forms.GroupBox()
        Me.C1SuperLabel4 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.C1SuperLabel3 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboFilterEmailAgeUnderDays = New System.Windows.Forms.ComboBox()
        Me.chkFilterEmailAgeUnder = New System.Windows.Forms.CheckBox()
        Me.C1SuperLabel2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboFilterAttachmentSize = New System.Windows.Forms.ComboBox()
        Me.txtFilterFilename = New C1.Win.C1Input.C1TextBox()
        Me.chkFilterFilename = New System.Windows.Forms.CheckBox()
        Me.lblDays = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboFilterEmailAgeOverDays = New System.Windows.Forms.ComboBox()
        Me.chkFilterEmailAgeOver = New System.Windows.Forms.CheckBox()
        Me.Label4 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtFilterAttachmentSize = New C1.Win.C1Input.C1TextBox()
        Me.chkFilterAttachmentSize = New System.Windows.Forms.CheckBox()
        Me.txtFilterTo = New C1.Win.C1Input.C1TextBox()
        Me.txtFilterSenderAddress = New C1.Win.C1Input.C1TextBox()
        Me.txtFilterSender = New C1.Win.C1Input.C1TextBox()
        Me.txtFilterSubject = New C1.Win.C1Input.C1TextBox()
        Me.chkFilterTo = New System.Windows.Forms.CheckBox()
        Me.chkFilterSenderAddress = New System.Windows.Forms.CheckBox()
        Me.chkFilterSender = New System.Windows.Forms.CheckBox()
        Me.chkFilterSubject = New System.Windows.Forms.CheckBox()
        Me.optFilterOnlyThose = New System.Windows.Forms.RadioButton()
        Me.optFilterAllEmails = New System.Windows.Forms.RadioButton()
        Me.grpFoldersToMonitor = New System.Windows.Forms.GroupBox()
        Me.lstFolderName = New C1.Win.C1List.C1List()
        Me.cmdMultiFolder = New C1.Win.C1Input.C1Button()
        Me.cmdSingleFolder = New C1.Win.C1Input.C1Button()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkSaveOptionsSaveAttachmentsWanted = New System.Windows.Forms.CheckBox()
        Me.chkSaveOptionsSaveEmailsWanted = New System.Windows.Forms.CheckBox()
        Me.grpAttachmentSettings = New System.Windows.Forms.GroupBox()
        Me.chkSaveOptionsSaveOLEAttachments = New System.Windows.Forms.CheckBox()
        Me.optReadWriteStatusReadWrite = New System.Windows.Forms.RadioButton()
        Me.optReadWriteStatusReadOnly = New System.Windows.Forms.RadioButton()
        Me.optReadWriteStatusDontChange = New System.Windows.Forms.RadioButton()
        Me.Label2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtSpecificAttachmentsExclusionList = New C1.Win.C1Input.C1TextBox()
        Me.lblLinkLocation2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboSpecificAttachmentsLinkLocation = New System.Windows.Forms.ComboBox()
        Me.lblExclusionList = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblLinkLocation = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.chkSpecificAttachmentsRetainPaperclipWanted = New System.Windows.Forms.CheckBox()
        Me.chkSpecificAttachmentsAddURLWanted = New System.Windows.Forms.CheckBox()
        Me.chkSpecificAttachmentsRemoveAttachmentWanted = New System.Windows.Forms.CheckBox()
        Me.grpEmailSettings = New System.Windows.Forms.GroupBox()
        Me.Label3 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboSpecificEmailFormats1 = New System.Windows.Forms.ComboBox()
        Me.lblEmailFormats1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.frameSaveOptions = New System.Windows.Forms.GroupBox()
        Me.chkIncludeMailboxName = New System.Windows.Forms.CheckBox()
        Me.cmdSaveOptionsRootSaveFolder = New C1.Win.C1Input.C1Button()
        Me.txtSaveOptionsRootSaveFolder = New C1.Win.C1Input.C1TextBox()
        Me.C1SuperLabel5 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.C1SuperLabel1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.chkSaveOptionsPromptToSaveWanted = New System.Windows.Forms.CheckBox()
        Me.chkSaveOptionsMimicWanted = New System.Windows.Forms.CheckBox()
        Me.cmdRenameOptions = New C1.Win.C1Input.C1Button()
        Me.chkSaveOptionsAutomaticRenameWanted = New System.Windows.Forms.CheckBox()
        Me.C1DockingTabPage3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.grpActions = New System.Windows.Forms.GroupBox()
        Me.optActionsPostProcessMarkAsUnread = New System.Windows.Forms.RadioButton()
        Me.optActionsPostProcessMarkAsRead = New System.Windows.Forms.RadioButton()
        Me.lblActionsAfterProcessing = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.grpActionsExecuteProgram = New System.Windows.Forms.GroupBox()
        Me.cmdActionsExecuteBuiltInFolder = New C1.Win.C1Input.C1Button()
        Me.cmdActionsExecuteCustom = New C1.Win.C1Input.C1Button()
        Me.optActionsExecuteBuiltIn = New System.Windows.Forms.RadioButton()
        Me.optActionsExecuteCustom = New System.Windows.Forms.RadioButton()
        Me.txtActionsExecuteBuiltInFolder = New C1.Win.C1Input.C1TextBox()
        Me.cboActionsExecuteBuiltInCommand = New C1.Win.C1List.C1Combo()
        Me.txtActionsExecuteCustom = New C1.Win.C1Input.C1TextBox()
        Me.chkActionsExecuteProgramWanted = New System.Windows.Forms.CheckBox()
        Me.chkActionsDeleteWanted = New System.Windows.Forms.CheckBox()
        Me.cboActionsCategoryFailure = New C1.Win.C1List.C1Combo()
        Me.cmdActionsMoveToFolder = New C1.Win.C1Input.C1Button()
        Me.txtActionsMoveToFolder = New C1.Win.C1Input.C1TextBox()
        Me.chkActionsCategoryFailureWanted = New System.Windows.Forms.CheckBox()
        Me.chkActionsCategorySuccessfulWanted = New System.Windows.Forms.CheckBox()
        Me.lblCategoryFailureInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.chkActionsMoveToFolderWanted = New System.Windows.Forms.CheckBox()
        Me.lblCategoriesSuccessfulInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboActionsCategoriesSuccessful = New C1.Win.C1List.C1Combo()
        Me.lblActionsInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.vsIndexTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        CType(Me.cmdCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDates.SuspendLayout()
        CType(Me.txtDateLastUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateLastModified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateCreated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilterRules.SuspendLayout()
        CType(Me.txtFilterFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterAttachmentSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterSenderAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFoldersToMonitor.SuspendLayout()
        CType(Me.lstFolderName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMultiFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSingleFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.grpAttachmentSettings.SuspendLayout()
        CType(Me.txtSpecificAttachmentsExclusionList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEmailSettings.SuspendLayout()
        Me.frameSaveOptions.SuspendLayout()
        CType(Me.cmdSaveOptionsRootSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaveOptionsRootSaveFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdRenameOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage3.SuspendLayout()
        Me.grpActions.SuspendLayout()
        Me.grpActionsExecuteProgram.SuspendLayout()
        CType(Me.cmdActionsExecuteBuiltInFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdActionsExecuteCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActionsExecuteBuiltInFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboActionsExecuteBuiltInCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActionsExecuteCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboActionsCategoryFailure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdActionsMoveToFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActionsMoveToFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboActionsCategoriesSuccessful, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'vsIndexTab1
        '
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.vsIndexTab1.Controls.Add(Me.C1DockingTabPage3)
        Me.vsIndexTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vsIndexTab1.Location = New System.Drawing.Point(0, 0)
        Me.vsIndexTab1.Name = "vsIndexTab1"
        Me.vsIndexTab1.SelectedIndex = 2
        Me.vsIndexTab1.Size = New System.Drawing.Size(618, 600)
        Me.vsIndexTab1.TabIndex = 2
        Me.vsIndexTab1.TabsSpacing = 5
        Me.vsIndexTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.vsIndexTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.vsIndexTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdCancel)
        Me.C1DockingTabPage1.Controls.Add(Me.cmdOk)
        Me.C1DockingTabPage1.Controls.Add(Me.grpDates)
        Me.C1DockingTabPage1.Controls.Add(Me.lblRuleNameDescription)
        Me.C1DockingTabPage1.Controls.Add(Me.txtTag)
        Me.C1DockingTabPage1.Controls.Add(Me.chkEnabled)
        Me.C1DockingTabPage1.Controls.Add(Me.grpFilterRules)
        Me.C1DockingTabPage1.Controls.Add(Me.grpFoldersToMonitor)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(616, 575)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "&General"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(458, 537)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(129, 26)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(317, 537)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(129, 26)
        Me.cmdOk.TabIndex = 11
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        Me.cmdOk.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'grpDates
        '
        Me.grpDates.Controls.Add(Me.txtDateLastUsed)
        Me.grpDates.Controls.Add(Me.txtDateLastModified)
        Me.grpDates.Controls.Add(Me.txtDateCreated)
        Me.grpDates.Controls.Add(Me.lblLastUsed)
        Me.grpDates.Controls.Add(Me.lblLastModified)
        Me.grpDates.Controls.Add(Me.lblDateCreated)
        Me.grpDates.Location = New System.Drawing.Point(343, 11)
        Me.grpDates.Name = "grpDates"
        Me.grpDates.Size = New System.Drawing.Size(248, 100)
        Me.grpDates.TabIndex = 10
        Me.grpDates.TabStop = False
        Me.grpDates.Text = "Dates"
        Me.ToolTip1.SetToolTip(Me.grpDates, "Rule Date Infomation")
        '
        'txtDateLastUsed
        '
        Me.txtDateLastUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateLastUsed.Location = New System.Drawing.Point(83, 68)
        Me.txtDateLastUsed.Name = "txtDateLastUsed"
        Me.txtDateLastUsed.ReadOnly = True
        Me.txtDateLastUsed.Size = New System.Drawing.Size(152, 18)
        Me.txtDateLastUsed.TabIndex = 15
        Me.txtDateLastUsed.TabStop = False
        Me.txtDateLastUsed.Tag = Nothing
        Me.txtDateLastUsed.TextDetached = True
        '
        'txtDateLastModified
        '
        Me.txtDateLastModified.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateLastModified.Location = New System.Drawing.Point(83, 46)
        Me.txtDateLastModified.Name = "txtDateLastModified"
        Me.txtDateLastModified.ReadOnly = True
        Me.txtDateLastModified.Size = New System.Drawing.Size(152, 18)
        Me.txtDateLastModified.TabIndex = 14
        Me.txtDateLastModified.TabStop = False
        Me.txtDateLastModified.Tag = Nothing
        Me.txtDateLastModified.TextDetached = True
        '
        'txtDateCreated
        '
        Me.txtDateCreated.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateCreated.Location = New System.Drawing.Point(83, 24)
        Me.txtDateCreated.Name = "txtDateCreated"
        Me.txtDateCreated.ReadOnly = True
        Me.txtDateCreated.Size = New System.Drawing.Size(152, 18)
        Me.txtDateCreated.TabIndex = 13
        Me.txtDateCreated.TabStop = False
        Me.txtDateCreated.Tag = Nothing
        Me.txtDateCreated.TextDetached = True
        '
        'lblLastUsed
        '
        Me.lblLastUsed.AutoSize = True
        Me.lblLastUsed.Location = New System.Drawing.Point(12, 68)
        Me.lblLastUsed.Name = "lblLastUsed"
        Me.lblLastUsed.Size = New System.Drawing.Size(57, 19)
        Me.lblLastUsed.TabIndex = 12
        Me.lblLastUsed.TabStop = False
        Me.lblLastUsed.Text = "Last Used:"
        Me.lblLastUsed.UseMnemonic = True
        '
        'lblLastModified
        '
        Me.lblLastModified.AutoSize = True
        Me.lblLastModified.Location = New System.Drawing.Point(11, 46)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(72, 19)
        Me.lblLastModified.TabIndex = 11
        Me.lblLastModified.TabStop = False
        Me.lblLastModified.Text = "Last Modified:"
        Me.lblLastModified.UseMnemonic = True
        '
        'lblDateCreated
        '
        Me.lblDateCreated.AutoSize = True
        Me.lblDateCreated.Location = New System.Drawing.Point(11, 23)
        Me.lblDateCreated.Name = "lblDateCreated"
        Me.lblDateCreated.Size = New System.Drawing.Size(72, 19)
        Me.lblDateCreated.TabIndex = 10
        Me.lblDateCreated.TabStop = False
        Me.lblDateCreated.Text = "Date Created:"
        Me.lblDateCreated.UseMnemonic = True
        '
        'lblRuleNameDescription
        '
        Me.lblRuleNameDescription.AutoSize = True
        Me.lblRuleNameDescription.Location = New System.Drawing.Point(14, 31)
        Me.lblRuleNameDescription.Name = "lblRuleNameDescription"
        Me.lblRuleNameDescription.Size = New System.Drawing.Size(120, 19)
        Me.lblRuleNameDescription.TabIndex = 3
        Me.lblRuleNameDescription.TabStop = False
        Me.lblRuleNameDescription.Text = "Rule Name/Description:"
        Me.lblRuleNameDescription.UseMnemonic = True
        '
        'txtTag
        '
        Me.txtTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTag.Location = New System.Drawing.Point(15, 51)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(292, 18)
        Me.txtTag.TabIndex = 1
        Me.txtTag.Tag = Nothing
        Me.txtTag.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtTag, "Rule name")
        '
        'chkEnabled
        '
        Me.chkEnabled.AutoSize = True
        Me.chkEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnabled.Location = New System.Drawing.Point(17, 15)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabled.TabIndex = 0
        Me.chkEnabled.Text = "Enabled"
        Me.ToolTip1.SetToolTip(Me.chkEnabled, "Enable Rule")
        Me.chkEnabled.UseVisualStyleBackColor = True
        '
        'grpFilterRules
        '
        Me.grpFilterRules.AutoSize = True
        Me.grpFilterRules.Controls.Add(Me.C1SuperLabel4)
        Me.grpFilterRules.Controls.Add(Me.C1SuperLabel3)
        Me.grpFilterRules.Controls.Add(Me.cboFilterEmailAgeUnderDays)
        Me.grpFilterRules.Controls.Add(Me.chkFilterEmailAgeUnder)
        Me.grpFilterRules.Controls.Add(Me.C1SuperLabel2)
        Me.grpFilterRules.Controls.Add(Me.cboFilterAttachmentSize)
        Me.grpFilterRules.Controls.Add(Me.txtFilterFilename)
        Me.grpFilterRules.Controls.Add(Me.chkFilterFilename)
        Me.grpFilterRules.Controls.Add(Me.lblDays)
        Me.grpFilterRules.Controls.Add(Me.cboFilterEmailAgeOverDays)
        Me.grpFilterRules.Controls.Add(Me.chkFilterEmailAgeOver)
        Me.grpFilterRules.Controls.Add(Me.Label4)
        Me.grpFilterRules.Controls.Add(Me.txtFilterAttachmentSize)
        Me.grpFilterRules.Controls.Add(Me.chkFilterAttachmentSize)
        Me.grpFilterRules.Controls.Add(Me.txtFilterTo)
        Me.grpFilterRules.Controls.Add(Me.txtFilterSenderAddress)
        Me.grpFilterRules.Controls.Add(Me.txtFilterSender)
        Me.grpFilterRules.Controls.Add(Me.txtFilterSubject)
        Me.grpFilterRules.Controls.Add(Me.chkFilterTo)
        Me.grpFilterRules.Controls.Add(Me.chkFilterSenderAddress)
        Me.grpFilterRules.Controls.Add(Me.chkFilterSender)
        Me.grpFilterRules.Controls.Add(Me.chkFilterSubject)
        Me.grpFilterRules.Controls.Add(Me.optFilterOnlyThose)
        Me.grpFilterRules.Controls.Add(Me.optFilterAllEmails)
        Me.grpFilterRules.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFilterRules.Location = New System.Drawing.Point(10, 246)
        Me.grpFilterRules.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.grpFilterRules.Name = "grpFilterRules"
        Me.grpFilterRules.Padding = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.grpFilterRules.Size = New System.Drawing.Size(581, 292)
        Me.grpFilterRules.TabIndex = 5
        Me.grpFilterRules.TabStop = False
        Me.grpFilterRules.Text = "Filter Rules"
        Me.ToolTip1.SetToolTip(Me.grpFilterRules, "The ""Filtering Rules"" frame allows you to choose to Save All Emails," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or save only those tha" & _
        "t match the criteria you specify." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'C1SuperLabel4
        '
        Me.C1SuperLabel4.Location = New System.Drawing.Point(13, 244)
        Me.C1SuperLabel4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.C1SuperLabel4.Name = "C1SuperLabel4"
        Me.C1SuperLabel4.Size = New System.Drawing.Size(539, 35)
        Me.C1SuperLabel4.TabIndex = 37
        Me.C1SuperLabel4.TabStop = False
        Me.C1SuperLabel4.Text = "Note: Wildcard characters * and ? are accepted use quotes for exact match.<br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "These opti" & _
        "ons are ANDed together - to form an OR condition, create a separate rule."
        Me.C1SuperLabel4.UseMnemonic = True
        '
        'C1SuperLabel3
        '
        Me.C1SuperLabel3.AutoSize = True
        Me.C1SuperLabel3.Location = New System.Drawing.Point(171, 217)
        Me.C1SuperLabel3.Name = "C1SuperLabel3"
        Me.C1SuperLabel3.Size = New System.Drawing.Size(49, 19)
        Me.C1SuperLabel3.TabIndex = 36
        Me.C1SuperLabel3.Text = "Days Old"
        Me.C1SuperLabel3.UseMnemonic = True
        '
        'cboFilterEmailAgeUnderDays
        '
        Me.cboFilterEmailAgeUnderDays.FormattingEnabled = True
        Me.cboFilterEmailAgeUnderDays.Items.AddRange(New Object() {"7", "14", "30", "60", "90", "120", "180", "365"})
        Me.cboFilterEmailAgeUnderDays.Location = New System.Drawing.Point(126, 217)
        Me.cboFilterEmailAgeUnderDays.Name = "cboFilterEmailAgeUnderDays"
        Me.cboFilterEmailAgeUnderDays.Size = New System.Drawing.Size(41, 21)
        Me.cboFilterEmailAgeUnderDays.TabIndex = 35
        Me.cboFilterEmailAgeUnderDays.Text = "30"
        '
        'chkFilterEmailAgeUnder
        '
        Me.chkFilterEmailAgeUnder.AutoSize = True
        Me.chkFilterEmailAgeUnder.ForeColor = System.Drawing.Color.Black
        Me.chkFilterEmailAgeUnder.Location = New System.Drawing.Point(22, 219)
        Me.chkFilterEmailAgeUnder.Name = "chkFilterEmailAgeUnder"
        Me.chkFilterEmailAgeUnder.Size = New System.Drawing.Size(103, 17)
        Me.chkFilterEmailAgeUnder.TabIndex = 34
        Me.chkFilterEmailAgeUnder.Text = "If Email Is Under"
        Me.chkFilterEmailAgeUnder.UseVisualStyleBackColor = True
        '
        'C1SuperLabel2
        '
        Me.C1SuperLabel2.AutoSize = True
        Me.C1SuperLabel2.Location = New System.Drawing.Point(211, 168)
        Me.C1SuperLabel2.Name = "C1SuperLabel2"
        Me.C1SuperLabel2.Size = New System.Drawing.Size(31, 19)
        Me.C1SuperLabel2.TabIndex = 33
        Me.C1SuperLabel2.Text = "Than"
        Me.C1SuperLabel2.UseMnemonic = True
        '
        'cboFilterAttachmentSize
        '
        Me.cboFilterAttachmentSize.FormattingEnabled = True
        Me.cboFilterAttachmentSize.Items.AddRange(New Object() {"7", "14", "30", "60", "90", "120", "180", "365"})
        Me.cboFilterAttachmentSize.Location = New System.Drawing.Point(145, 168)
        Me.cboFilterAttachmentSize.Name = "cboFilterAttachmentSize"
        Me.cboFilterAttachmentSize.Size = New System.Drawing.Size(63, 21)
        Me.cboFilterAttachmentSize.TabIndex = 32
        Me.cboFilterAttachmentSize.Text = "Greater"
        '
        'txtFilterFilename
        '
        Me.txtFilterFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterFilename.Location = New System.Drawing.Point(179, 143)
        Me.txtFilterFilename.Name = "txtFilterFilename"
        Me.txtFilterFilename.Size = New System.Drawing.Size(393, 18)
        Me.txtFilterFilename.TabIndex = 31
        Me.txtFilterFilename.Tag = Nothing
        Me.txtFilterFilename.TextDetached = True
        '
        'chkFilterFilename
        '
        Me.chkFilterFilename.AutoSize = True
        Me.chkFilterFilename.ForeColor = System.Drawing.Color.Black
        Me.chkFilterFilename.Location = New System.Drawing.Point(22, 144)
        Me.chkFilterFilename.Name = "chkFilterFilename"
        Me.chkFilterFilename.Size = New System.Drawing.Size(124, 17)
        Me.chkFilterFilename.TabIndex = 30
        Me.chkFilterFilename.Text = "If Filename Contains:"
        Me.ToolTip1.SetToolTip(Me.chkFilterFilename, "Use File Filter which accept wildcard characters")
        Me.chkFilterFilename.UseVisualStyleBackColor = True
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.Location = New System.Drawing.Point(166, 192)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(49, 19)
        Me.lblDays.TabIndex = 29
        Me.lblDays.Text = "Days Old"
        Me.lblDays.UseMnemonic = True
        '
        'cboFilterEmailAgeOverDays
        '
        Me.cboFilterEmailAgeOverDays.FormattingEnabled = True
        Me.cboFilterEmailAgeOverDays.Items.AddRange(New Object() {"7", "14", "30", "60", "90", "120", "180", "365"})
        Me.cboFilterEmailAgeOverDays.Location = New System.Drawing.Point(121, 192)
        Me.cboFilterEmailAgeOverDays.Name = "cboFilterEmailAgeOverDays"
        Me.cboFilterEmailAgeOverDays.Size = New System.Drawing.Size(41, 21)
        Me.cboFilterEmailAgeOverDays.TabIndex = 28
        Me.cboFilterEmailAgeOverDays.Text = "30"
        '
        'chkFilterEmailAgeOver
        '
        Me.chkFilterEmailAgeOver.AutoSize = True
        Me.chkFilterEmailAgeOver.ForeColor = System.Drawing.Color.Black
        Me.chkFilterEmailAgeOver.Location = New System.Drawing.Point(22, 194)
        Me.chkFilterEmailAgeOver.Name = "chkFilterEmailAgeOver"
        Me.chkFilterEmailAgeOver.Size = New System.Drawing.Size(97, 17)
        Me.chkFilterEmailAgeOver.TabIndex = 27
        Me.chkFilterEmailAgeOver.Text = "If Email Is Over"
        Me.chkFilterEmailAgeOver.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(305, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 19)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "KB"
        Me.Label4.UseMnemonic = True
        '
        'txtFilterAttachmentSize
        '
        Me.txtFilterAttachmentSize.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtFilterAttachmentSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterAttachmentSize.Location = New System.Drawing.Point(246, 169)
        Me.txtFilterAttachmentSize.Name = "txtFilterAttachmentSize"
        Me.txtFilterAttachmentSize.Size = New System.Drawing.Size(56, 18)
        Me.txtFilterAttachmentSize.TabIndex = 24
        Me.txtFilterAttachmentSize.Tag = Nothing
        Me.txtFilterAttachmentSize.TextDetached = True
        '
        'chkFilterAttachmentSize
        '
        Me.chkFilterAttachmentSize.AutoSize = True
        Me.chkFilterAttachmentSize.ForeColor = System.Drawing.Color.Black
        Me.chkFilterAttachmentSize.Location = New System.Drawing.Point(22, 170)
        Me.chkFilterAttachmentSize.Name = "chkFilterAttachmentSize"
        Me.chkFilterAttachmentSize.Size = New System.Drawing.Size(123, 17)
        Me.chkFilterAttachmentSize.TabIndex = 25
        Me.chkFilterAttachmentSize.Text = "If Attachment Size Is"
        Me.ToolTip1.SetToolTip(Me.chkFilterAttachmentSize, "Use Attachment Size Filter.")
        Me.chkFilterAttachmentSize.UseVisualStyleBackColor = True
        '
        'txtFilterTo
        '
        Me.txtFilterTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterTo.Location = New System.Drawing.Point(179, 121)
        Me.txtFilterTo.Name = "txtFilterTo"
        Me.txtFilterTo.Size = New System.Drawing.Size(393, 18)
        Me.txtFilterTo.TabIndex = 9
        Me.txtFilterTo.Tag = Nothing
        Me.txtFilterTo.TextDetached = True
        '
        'txtFilterSenderAddress
        '
        Me.txtFilterSenderAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterSenderAddress.Location = New System.Drawing.Point(179, 99)
        Me.txtFilterSenderAddress.Name = "txtFilterSenderAddress"
        Me.txtFilterSenderAddress.Size = New System.Drawing.Size(393, 18)
        Me.txtFilterSenderAddress.TabIndex = 7
        Me.txtFilterSenderAddress.Tag = Nothing
        Me.txtFilterSenderAddress.TextDetached = True
        '
        'txtFilterSender
        '
        Me.txtFilterSender.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterSender.Location = New System.Drawing.Point(179, 77)
        Me.txtFilterSender.Name = "txtFilterSender"
        Me.txtFilterSender.Size = New System.Drawing.Size(393, 18)
        Me.txtFilterSender.TabIndex = 5
        Me.txtFilterSender.Tag = Nothing
        Me.txtFilterSender.TextDetached = True
        '
        'txtFilterSubject
        '
        Me.txtFilterSubject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilterSubject.Location = New System.Drawing.Point(179, 55)
        Me.txtFilterSubject.Name = "txtFilterSubject"
        Me.txtFilterSubject.Size = New System.Drawing.Size(393, 18)
        Me.txtFilterSubject.TabIndex = 3
        Me.txtFilterSubject.Tag = Nothing
        Me.txtFilterSubject.TextDetached = True
        '
        'chkFilterTo
        '
        Me.chkFilterTo.AutoSize = True
        Me.chkFilterTo.Location = New System.Drawing.Point(22, 120)
        Me.chkFilterTo.Name = "chkFilterTo"
        Me.chkFilterTo.Size = New System.Drawing.Size(99, 17)
        Me.chkFilterTo.TabIndex = 8
        Me.chkFilterTo.Text = "If 'To' Contains:"
        Me.ToolTip1.SetToolTip(Me.chkFilterTo, "Use To Filter which accept wildcard characters")
        Me.chkFilterTo.UseVisualStyleBackColor = True
        '
        'chkFilterSenderAddress
        '
        Me.chkFilterSenderAddress.AutoSize = True
        Me.chkFilterSenderAddress.Location = New System.Drawing.Point(22, 98)
        Me.chkFilterSenderAddress.Name = "chkFilterSenderAddress"
        Me.chkFilterSenderAddress.Size = New System.Drawing.Size(157, 17)
        Me.chkFilterSenderAddress.TabIndex = 6
        Me.chkFilterSenderAddress.Text = "If Sender Address Contains:"
        Me.ToolTip1.SetToolTip(Me.chkFilterSenderAddress, "Use Sender Address Filter which accept wildcard characters")
        Me.chkFilterSenderAddress.UseVisualStyleBackColor = True
        '
        'chkFilterSender
        '
        Me.chkFilterSender.AutoSize = True
        Me.chkFilterSender.Location = New System.Drawing.Point(22, 76)
        Me.chkFilterSender.Name = "chkFilterSender"
        Me.chkFilterSender.Size = New System.Drawing.Size(147, 17)
        Me.chkFilterSender.TabIndex = 4
        Me.chkFilterSender.Text = "If Sender Name Contains:"
        Me.ToolTip1.SetToolTip(Me.chkFilterSender, "Use Sender Name Filter which accept wildcard characters")
        Me.chkFilterSender.UseVisualStyleBackColor = True
        '
        'chkFilterSubject
        '
        Me.chkFilterSubject.AutoSize = True
        Me.chkFilterSubject.Location = New System.Drawing.Point(22, 54)
        Me.chkFilterSubject.Name = "chkFilterSubject"
        Me.chkFilterSubject.Size = New System.Drawing.Size(118, 17)
        Me.chkFilterSubject.TabIndex = 2
        Me.chkFilterSubject.Text = "If Subject Contains:"
        Me.ToolTip1.SetToolTip(Me.chkFilterSubject, "Use Subject Filter which accept wildcard characters")
        Me.chkFilterSubject.UseVisualStyleBackColor = True
        '
        'optFilterOnlyThose
        '
        Me.optFilterOnlyThose.AutoSize = True
        Me.optFilterOnlyThose.Location = New System.Drawing.Point(16, 34)
        Me.optFilterOnlyThose.Name = "optFilterOnlyThose"
        Me.optFilterOnlyThose.Size = New System.Drawing.Size(141, 17)
        Me.optFilterOnlyThose.TabIndex = 1
        Me.optFilterOnlyThose.TabStop = True
        Me.optFilterOnlyThose.Text = "Only those which match:"
        Me.ToolTip1.SetToolTip(Me.optFilterOnlyThose, "Process filter emails")
        Me.optFilterOnlyThose.UseVisualStyleBackColor = True
        '
        'optFilterAllEmails
        '
        Me.optFilterAllEmails.AutoSize = True
        Me.optFilterAllEmails.Location = New System.Drawing.Point(16, 16)
        Me.optFilterAllEmails.Name = "optFilterAllEmails"
        Me.optFilterAllEmails.Size = New System.Drawing.Size(115, 17)
        Me.optFilterAllEmails.TabIndex = 0
        Me.optFilterAllEmails.TabStop = True
        Me.optFilterAllEmails.Text = "All Incoming Emails"
        Me.ToolTip1.SetToolTip(Me.optFilterAllEmails, "Convert all incoming emails")
        Me.optFilterAllEmails.UseVisualStyleBackColor = True
        '
        'grpFoldersToMonitor
        '
        Me.grpFoldersToMonitor.AutoSize = True
        Me.grpFoldersToMonitor.Controls.Add(Me.lstFolderName)
        Me.grpFoldersToMonitor.Controls.Add(Me.cmdMultiFolder)
        Me.grpFoldersToMonitor.Controls.Add(Me.cmdSingleFolder)
        Me.grpFoldersToMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFoldersToMonitor.Location = New System.Drawing.Point(11, 113)
        Me.grpFoldersToMonitor.Name = "grpFoldersToMonitor"
        Me.grpFoldersToMonitor.Size = New System.Drawing.Size(580, 131)
        Me.grpFoldersToMonitor.TabIndex = 4
        Me.grpFoldersToMonitor.TabStop = False
        Me.grpFoldersToMonitor.Text = "Incoming Email Folders To Watch"
        Me.ToolTip1.SetToolTip(Me.grpFoldersToMonitor, "The Outlook folders that will be monitored for incoming emails" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " that will be " & _
        "converted automatically.")
        '
        'lstFolderName
        '
        Me.lstFolderName.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lstFolderName.Caption = "Outlook Folders"
        Me.lstFolderName.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lstFolderName.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.lstFolderName.Images.Add(CType(resources.GetObject("lstFolderName.Images"), System.Drawing.Image))
        Me.lstFolderName.Location = New System.Drawing.Point(12, 16)
        Me.lstFolderName.MatchEntryTimeout = CType(2000, Long)
        Me.lstFolderName.Name = "lstFolderName"
        Me.lstFolderName.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.lstFolderName.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.lstFolderName.PreviewInfo.ZoomFactor = 75.0R
        Me.lstFolderName.PrintInfo.PageSettings = CType(resources.GetObject("lstFolderName.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.lstFolderName.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lstFolderName.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lstFolderName.ShowHeaderCheckBox = False
        Me.lstFolderName.Size = New System.Drawing.Size(402, 93)
        Me.lstFolderName.TabIndex = 2
        Me.lstFolderName.TabStop = False
        Me.lstFolderName.Text = "C1List1"
        Me.lstFolderName.PropBag = resources.GetString("lstFolderName.PropBag")
        '
        'cmdMultiFolder
        '
        Me.cmdMultiFolder.Location = New System.Drawing.Point(424, 53)
        Me.cmdMultiFolder.Name = "cmdMultiFolder"
        Me.cmdMultiFolder.Size = New System.Drawing.Size(129, 26)
        Me.cmdMultiFolder.TabIndex = 1
        Me.cmdMultiFolder.Text = "Choose Multi Folder..."
        Me.ToolTip1.SetToolTip(Me.cmdMultiFolder, "Allows you to choose multiple outlook folders.")
        Me.cmdMultiFolder.UseVisualStyleBackColor = True
        Me.cmdMultiFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdSingleFolder
        '
        Me.cmdSingleFolder.Location = New System.Drawing.Point(424, 21)
        Me.cmdSingleFolder.Name = "cmdSingleFolder"
        Me.cmdSingleFolder.Size = New System.Drawing.Size(129, 26)
        Me.cmdSingleFolder.TabIndex = 0
        Me.cmdSingleFolder.Text = "Choose Folder..."
        Me.ToolTip1.SetToolTip(Me.cmdSingleFolder, "Allows you to choose one outlook folder.")
        Me.cmdSingleFolder.UseVisualStyleBackColor = True
        Me.cmdSingleFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.chkSaveOptionsSaveAttachmentsWanted)
        Me.C1DockingTabPage2.Controls.Add(Me.chkSaveOptionsSaveEmailsWanted)
        Me.C1DockingTabPage2.Controls.Add(Me.grpAttachmentSettings)
        Me.C1DockingTabPage2.Controls.Add(Me.grpEmailSettings)
        Me.C1DockingTabPage2.Controls.Add(Me.frameSaveOptions)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(616, 575)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "&Save Options"
        '
        'chkSaveOptionsSaveAttachmentsWanted
        '
        Me.chkSaveOptionsSaveAttachmentsWanted.AutoSize = True
        Me.chkSaveOptionsSaveAttachmentsWanted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveOptionsSaveAttachmentsWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsSaveAttachmentsWanted.Location = New System.Drawing.Point(12, 303)
        Me.chkSaveOptionsSaveAttachmentsWanted.Name = "chkSaveOptionsSaveAttachmentsWanted"
        Me.chkSaveOptionsSaveAttachmentsWanted.Size = New System.Drawing.Size(194, 17)
        Me.chkSaveOptionsSaveAttachmentsWanted.TabIndex = 13
        Me.chkSaveOptionsSaveAttachmentsWanted.Text = "Enable saving of attachments"
        Me.chkSaveOptionsSaveAttachmentsWanted.UseVisualStyleBackColor = True
        '
        'chkSaveOptionsSaveEmailsWanted
        '
        Me.chkSaveOptionsSaveEmailsWanted.AutoSize = True
        Me.chkSaveOptionsSaveEmailsWanted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveOptionsSaveEmailsWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsSaveEmailsWanted.Location = New System.Drawing.Point(13, 182)
        Me.chkSaveOptionsSaveEmailsWanted.Name = "chkSaveOptionsSaveEmailsWanted"
        Me.chkSaveOptionsSaveEmailsWanted.Size = New System.Drawing.Size(160, 17)
        Me.chkSaveOptionsSaveEmailsWanted.TabIndex = 12
        Me.chkSaveOptionsSaveEmailsWanted.Text = "Enable saving of emails"
        Me.chkSaveOptionsSaveEmailsWanted.UseVisualStyleBackColor = True
        '
        'grpAttachmentSettings
        '
        Me.grpAttachmentSettings.Controls.Add(Me.chkSaveOptionsSaveOLEAttachments)
        Me.grpAttachmentSettings.Controls.Add(Me.optReadWriteStatusReadWrite)
        Me.grpAttachmentSettings.Controls.Add(Me.optReadWriteStatusReadOnly)
        Me.grpAttachmentSettings.Controls.Add(Me.optReadWriteStatusDontChange)
        Me.grpAttachmentSettings.Controls.Add(Me.Label2)
        Me.grpAttachmentSettings.Controls.Add(Me.txtSpecificAttachmentsExclusionList)
        Me.grpAttachmentSettings.Controls.Add(Me.lblLinkLocation2)
        Me.grpAttachmentSettings.Controls.Add(Me.cboSpecificAttachmentsLinkLocation)
        Me.grpAttachmentSettings.Controls.Add(Me.lblExclusionList)
        Me.grpAttachmentSettings.Controls.Add(Me.lblLinkLocation)
        Me.grpAttachmentSettings.Controls.Add(Me.chkSpecificAttachmentsRetainPaperclipWanted)
        Me.grpAttachmentSettings.Controls.Add(Me.chkSpecificAttachmentsAddURLWanted)
        Me.grpAttachmentSettings.Controls.Add(Me.chkSpecificAttachmentsRemoveAttachmentWanted)
        Me.grpAttachmentSettings.Location = New System.Drawing.Point(13, 321)
        Me.grpAttachmentSettings.Name = "grpAttachmentSettings"
        Me.grpAttachmentSettings.Size = New System.Drawing.Size(588, 191)
        Me.grpAttachmentSettings.TabIndex = 15
        Me.grpAttachmentSettings.TabStop = False
        Me.grpAttachmentSettings.Text = "Attachment Specific Settings"
        '
        'chkSaveOptionsSaveOLEAttachments
        '
        Me.chkSaveOptionsSaveOLEAttachments.AutoSize = True
        Me.chkSaveOptionsSaveOLEAttachments.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsSaveOLEAttachments.Location = New System.Drawing.Point(11, 39)
        Me.chkSaveOptionsSaveOLEAttachments.Name = "chkSaveOptionsSaveOLEAttachments"
        Me.chkSaveOptionsSaveOLEAttachments.Size = New System.Drawing.Size(214, 17)
        Me.chkSaveOptionsSaveOLEAttachments.TabIndex = 15
        Me.chkSaveOptionsSaveOLEAttachments.Text = "Remove OLE attachment from the email"
        Me.chkSaveOptionsSaveOLEAttachments.UseVisualStyleBackColor = True
        '
        'optReadWriteStatusReadWrite
        '
        Me.optReadWriteStatusReadWrite.AutoSize = True
        Me.optReadWriteStatusReadWrite.ForeColor = System.Drawing.Color.Black
        Me.optReadWriteStatusReadWrite.Location = New System.Drawing.Point(346, 166)
        Me.optReadWriteStatusReadWrite.Name = "optReadWriteStatusReadWrite"
        Me.optReadWriteStatusReadWrite.Size = New System.Drawing.Size(170, 17)
        Me.optReadWriteStatusReadWrite.TabIndex = 14
        Me.optReadWriteStatusReadWrite.TabStop = True
        Me.optReadWriteStatusReadWrite.Text = "Make attachment(s) read/write"
        Me.optReadWriteStatusReadWrite.UseVisualStyleBackColor = True
        '
        'optReadWriteStatusReadOnly
        '
        Me.optReadWriteStatusReadOnly.AutoSize = True
        Me.optReadWriteStatusReadOnly.ForeColor = System.Drawing.Color.Black
        Me.optReadWriteStatusReadOnly.Location = New System.Drawing.Point(164, 166)
        Me.optReadWriteStatusReadOnly.Name = "optReadWriteStatusReadOnly"
        Me.optReadWriteStatusReadOnly.Size = New System.Drawing.Size(165, 17)
        Me.optReadWriteStatusReadOnly.TabIndex = 13
        Me.optReadWriteStatusReadOnly.TabStop = True
        Me.optReadWriteStatusReadOnly.Text = "Make attachment(s) read only"
        Me.optReadWriteStatusReadOnly.UseVisualStyleBackColor = True
        '
        'optReadWriteStatusDontChange
        '
        Me.optReadWriteStatusDontChange.AutoSize = True
        Me.optReadWriteStatusDontChange.ForeColor = System.Drawing.Color.Black
        Me.optReadWriteStatusDontChange.Location = New System.Drawing.Point(31, 166)
        Me.optReadWriteStatusDontChange.Name = "optReadWriteStatusDontChange"
        Me.optReadWriteStatusDontChange.Size = New System.Drawing.Size(120, 17)
        Me.optReadWriteStatusDontChange.TabIndex = 10
        Me.optReadWriteStatusDontChange.TabStop = True
        Me.optReadWriteStatusDontChange.Text = "Don't change status"
        Me.optReadWriteStatusDontChange.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(13, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(170, 21)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Attachment Read/Write Status:"
        Me.Label2.UseMnemonic = True
        '
        'txtSpecificAttachmentsExclusionList
        '
        Me.txtSpecificAttachmentsExclusionList.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtSpecificAttachmentsExclusionList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpecificAttachmentsExclusionList.Location = New System.Drawing.Point(155, 123)
        Me.txtSpecificAttachmentsExclusionList.Name = "txtSpecificAttachmentsExclusionList"
        Me.txtSpecificAttachmentsExclusionList.Size = New System.Drawing.Size(276, 18)
        Me.txtSpecificAttachmentsExclusionList.TabIndex = 9
        Me.txtSpecificAttachmentsExclusionList.Tag = Nothing
        Me.txtSpecificAttachmentsExclusionList.TextDetached = True
        '
        'lblLinkLocation2
        '
        Me.lblLinkLocation2.ForeColor = System.Drawing.Color.Black
        Me.lblLinkLocation2.Location = New System.Drawing.Point(179, 78)
        Me.lblLinkLocation2.Name = "lblLinkLocation2"
        Me.lblLinkLocation2.Size = New System.Drawing.Size(84, 20)
        Me.lblLinkLocation2.TabIndex = 4
        Me.lblLinkLocation2.Text = "of the message"
        Me.lblLinkLocation2.UseMnemonic = True
        '
        'cboSpecificAttachmentsLinkLocation
        '
        Me.cboSpecificAttachmentsLinkLocation.FormattingEnabled = True
        Me.cboSpecificAttachmentsLinkLocation.Location = New System.Drawing.Point(115, 78)
        Me.cboSpecificAttachmentsLinkLocation.Name = "cboSpecificAttachmentsLinkLocation"
        Me.cboSpecificAttachmentsLinkLocation.Size = New System.Drawing.Size(58, 21)
        Me.cboSpecificAttachmentsLinkLocation.TabIndex = 3
        Me.cboSpecificAttachmentsLinkLocation.Text = "Bottom"
        '
        'lblExclusionList
        '
        Me.lblExclusionList.ForeColor = System.Drawing.Color.Black
        Me.lblExclusionList.Location = New System.Drawing.Point(12, 124)
        Me.lblExclusionList.Name = "lblExclusionList"
        Me.lblExclusionList.Size = New System.Drawing.Size(150, 21)
        Me.lblExclusionList.TabIndex = 7
        Me.lblExclusionList.Text = "Files or file types to exclude:"
        Me.lblExclusionList.UseMnemonic = True
        '
        'lblLinkLocation
        '
        Me.lblLinkLocation.ForeColor = System.Drawing.Color.Black
        Me.lblLinkLocation.Location = New System.Drawing.Point(29, 78)
        Me.lblLinkLocation.Name = "lblLinkLocation"
        Me.lblLinkLocation.Size = New System.Drawing.Size(84, 18)
        Me.lblLinkLocation.TabIndex = 2
        Me.lblLinkLocation.Text = "Insert link at the"
        Me.lblLinkLocation.UseMnemonic = True
        '
        'chkSpecificAttachmentsRetainPaperclipWanted
        '
        Me.chkSpecificAttachmentsRetainPaperclipWanted.AutoSize = True
        Me.chkSpecificAttachmentsRetainPaperclipWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSpecificAttachmentsRetainPaperclipWanted.Location = New System.Drawing.Point(12, 99)
        Me.chkSpecificAttachmentsRetainPaperclipWanted.Name = "chkSpecificAttachmentsRetainPaperclipWanted"
        Me.chkSpecificAttachmentsRetainPaperclipWanted.Size = New System.Drawing.Size(126, 17)
        Me.chkSpecificAttachmentsRetainPaperclipWanted.TabIndex = 5
        Me.chkSpecificAttachmentsRetainPaperclipWanted.Text = "Retain paperclip icon"
        Me.chkSpecificAttachmentsRetainPaperclipWanted.UseVisualStyleBackColor = True
        '
        'chkSpecificAttachmentsAddURLWanted
        '
        Me.chkSpecificAttachmentsAddURLWanted.AutoSize = True
        Me.chkSpecificAttachmentsAddURLWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSpecificAttachmentsAddURLWanted.Location = New System.Drawing.Point(12, 58)
        Me.chkSpecificAttachmentsAddURLWanted.Name = "chkSpecificAttachmentsAddURLWanted"
        Me.chkSpecificAttachmentsAddURLWanted.Size = New System.Drawing.Size(207, 17)
        Me.chkSpecificAttachmentsAddURLWanted.TabIndex = 1
        Me.chkSpecificAttachmentsAddURLWanted.Text = "Include a link to the saved attachment"
        Me.chkSpecificAttachmentsAddURLWanted.UseVisualStyleBackColor = True
        '
        'chkSpecificAttachmentsRemoveAttachmentWanted
        '
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.AutoSize = True
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.Location = New System.Drawing.Point(11, 22)
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.Name = "chkSpecificAttachmentsRemoveAttachmentWanted"
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.Size = New System.Drawing.Size(206, 17)
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.TabIndex = 0
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.Text = "Remove file attachment from the email"
        Me.chkSpecificAttachmentsRemoveAttachmentWanted.UseVisualStyleBackColor = True
        '
        'grpEmailSettings
        '
        Me.grpEmailSettings.Controls.Add(Me.Label3)
        Me.grpEmailSettings.Controls.Add(Me.cboSpecificEmailFormats1)
        Me.grpEmailSettings.Controls.Add(Me.lblEmailFormats1)
        Me.grpEmailSettings.Location = New System.Drawing.Point(13, 201)
        Me.grpEmailSettings.Name = "grpEmailSettings"
        Me.grpEmailSettings.Size = New System.Drawing.Size(588, 91)
        Me.grpEmailSettings.TabIndex = 14
        Me.grpEmailSettings.TabStop = False
        Me.grpEmailSettings.Text = "Email Specific Settings"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(292, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(282, 55)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Note: If both emails and attachments are to be saved, then the emails are saved f" & _
    "irst (i.e., with their attachments)."
        Me.Label3.UseMnemonic = True
        '
        'cboSpecificEmailFormats1
        '
        Me.cboSpecificEmailFormats1.FormattingEnabled = True
        Me.cboSpecificEmailFormats1.Location = New System.Drawing.Point(125, 24)
        Me.cboSpecificEmailFormats1.Name = "cboSpecificEmailFormats1"
        Me.cboSpecificEmailFormats1.Size = New System.Drawing.Size(139, 21)
        Me.cboSpecificEmailFormats1.TabIndex = 0
        Me.cboSpecificEmailFormats1.Text = "Outlook Format (.msg)"
        '
        'lblEmailFormats1
        '
        Me.lblEmailFormats1.ForeColor = System.Drawing.Color.Black
        Me.lblEmailFormats1.Location = New System.Drawing.Point(12, 24)
        Me.lblEmailFormats1.Name = "lblEmailFormats1"
        Me.lblEmailFormats1.Size = New System.Drawing.Size(90, 18)
        Me.lblEmailFormats1.TabIndex = 0
        Me.lblEmailFormats1.Text = "Save emails as"
        Me.lblEmailFormats1.UseMnemonic = True
        '
        'frameSaveOptions
        '
        Me.frameSaveOptions.AutoSize = True
        Me.frameSaveOptions.Controls.Add(Me.chkIncludeMailboxName)
        Me.frameSaveOptions.Controls.Add(Me.cmdSaveOptionsRootSaveFolder)
        Me.frameSaveOptions.Controls.Add(Me.txtSaveOptionsRootSaveFolder)
        Me.frameSaveOptions.Controls.Add(Me.C1SuperLabel5)
        Me.frameSaveOptions.Controls.Add(Me.C1SuperLabel1)
        Me.frameSaveOptions.Controls.Add(Me.chkSaveOptionsPromptToSaveWanted)
        Me.frameSaveOptions.Controls.Add(Me.chkSaveOptionsMimicWanted)
        Me.frameSaveOptions.Controls.Add(Me.cmdRenameOptions)
        Me.frameSaveOptions.Controls.Add(Me.chkSaveOptionsAutomaticRenameWanted)
        Me.frameSaveOptions.ForeColor = System.Drawing.Color.Black
        Me.frameSaveOptions.Location = New System.Drawing.Point(13, 16)
        Me.frameSaveOptions.Name = "frameSaveOptions"
        Me.frameSaveOptions.Size = New System.Drawing.Size(588, 176)
        Me.frameSaveOptions.TabIndex = 11
        Me.frameSaveOptions.TabStop = False
        Me.frameSaveOptions.Text = "Save Options"
        '
        'chkIncludeMailboxName
        '
        Me.chkIncludeMailboxName.AutoSize = True
        Me.chkIncludeMailboxName.ForeColor = System.Drawing.Color.Black
        Me.chkIncludeMailboxName.Location = New System.Drawing.Point(27, 120)
        Me.chkIncludeMailboxName.Name = "chkIncludeMailboxName"
        Me.chkIncludeMailboxName.Size = New System.Drawing.Size(228, 17)
        Me.chkIncludeMailboxName.TabIndex = 19
        Me.chkIncludeMailboxName.Text = "Include the mailbox name in the folder path"
        Me.ToolTip1.SetToolTip(Me.chkIncludeMailboxName, "Include the mailbox name in the folder path")
        Me.chkIncludeMailboxName.UseVisualStyleBackColor = True
        '
        'cmdSaveOptionsRootSaveFolder
        '
        Me.cmdSaveOptionsRootSaveFolder.AutoSize = True
        Me.cmdSaveOptionsRootSaveFolder.Location = New System.Drawing.Point(472, 39)
        Me.cmdSaveOptionsRootSaveFolder.Name = "cmdSaveOptionsRootSaveFolder"
        Me.cmdSaveOptionsRootSaveFolder.Size = New System.Drawing.Size(105, 23)
        Me.cmdSaveOptionsRootSaveFolder.TabIndex = 17
        Me.cmdSaveOptionsRootSaveFolder.Text = "&Choose Folder..."
        Me.cmdSaveOptionsRootSaveFolder.UseVisualStyleBackColor = True
        Me.cmdSaveOptionsRootSaveFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'txtSaveOptionsRootSaveFolder
        '
        Me.txtSaveOptionsRootSaveFolder.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtSaveOptionsRootSaveFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSaveOptionsRootSaveFolder.Location = New System.Drawing.Point(120, 43)
        Me.txtSaveOptionsRootSaveFolder.Name = "txtSaveOptionsRootSaveFolder"
        Me.txtSaveOptionsRootSaveFolder.Size = New System.Drawing.Size(346, 18)
        Me.txtSaveOptionsRootSaveFolder.TabIndex = 16
        Me.txtSaveOptionsRootSaveFolder.Tag = Nothing
        Me.txtSaveOptionsRootSaveFolder.TextDetached = True
        '
        'C1SuperLabel5
        '
        Me.C1SuperLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1SuperLabel5.ForeColor = System.Drawing.Color.Black
        Me.C1SuperLabel5.Location = New System.Drawing.Point(8, 43)
        Me.C1SuperLabel5.Name = "C1SuperLabel5"
        Me.C1SuperLabel5.Size = New System.Drawing.Size(109, 21)
        Me.C1SuperLabel5.TabIndex = 15
        Me.C1SuperLabel5.Text = "Root save folder:"
        Me.C1SuperLabel5.UseMnemonic = True
        '
        'C1SuperLabel1
        '
        Me.C1SuperLabel1.Location = New System.Drawing.Point(8, 17)
        Me.C1SuperLabel1.Name = "C1SuperLabel1"
        Me.C1SuperLabel1.Size = New System.Drawing.Size(539, 20)
        Me.C1SuperLabel1.TabIndex = 14
        Me.C1SuperLabel1.TabStop = False
        Me.C1SuperLabel1.Text = "These options apply when saving either emails or attachments, or both."
        Me.C1SuperLabel1.UseMnemonic = True
        '
        'chkSaveOptionsPromptToSaveWanted
        '
        Me.chkSaveOptionsPromptToSaveWanted.AutoSize = True
        Me.chkSaveOptionsPromptToSaveWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsPromptToSaveWanted.Location = New System.Drawing.Point(10, 140)
        Me.chkSaveOptionsPromptToSaveWanted.Name = "chkSaveOptionsPromptToSaveWanted"
        Me.chkSaveOptionsPromptToSaveWanted.Size = New System.Drawing.Size(191, 17)
        Me.chkSaveOptionsPromptToSaveWanted.TabIndex = 3
        Me.chkSaveOptionsPromptToSaveWanted.Text = "Prompt for save location every time"
        Me.ToolTip1.SetToolTip(Me.chkSaveOptionsPromptToSaveWanted, "Prompt for save folder location when saving email attachments")
        Me.chkSaveOptionsPromptToSaveWanted.UseVisualStyleBackColor = True
        '
        'chkSaveOptionsMimicWanted
        '
        Me.chkSaveOptionsMimicWanted.AutoSize = True
        Me.chkSaveOptionsMimicWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsMimicWanted.Location = New System.Drawing.Point(10, 99)
        Me.chkSaveOptionsMimicWanted.Name = "chkSaveOptionsMimicWanted"
        Me.chkSaveOptionsMimicWanted.Size = New System.Drawing.Size(281, 17)
        Me.chkSaveOptionsMimicWanted.TabIndex = 2
        Me.chkSaveOptionsMimicWanted.Text = "Mimic Outlook folder structure in your Windows folders"
        Me.ToolTip1.SetToolTip(Me.chkSaveOptionsMimicWanted, "Mimic Outlook folder structure in your Windows folders")
        Me.chkSaveOptionsMimicWanted.UseVisualStyleBackColor = True
        '
        'cmdRenameOptions
        '
        Me.cmdRenameOptions.AutoSize = True
        Me.cmdRenameOptions.Location = New System.Drawing.Point(451, 96)
        Me.cmdRenameOptions.Name = "cmdRenameOptions"
        Me.cmdRenameOptions.Size = New System.Drawing.Size(127, 34)
        Me.cmdRenameOptions.TabIndex = 1
        Me.cmdRenameOptions.Text = "&Rename Options..."
        Me.cmdRenameOptions.UseVisualStyleBackColor = True
        Me.cmdRenameOptions.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'chkSaveOptionsAutomaticRenameWanted
        '
        Me.chkSaveOptionsAutomaticRenameWanted.AutoSize = True
        Me.chkSaveOptionsAutomaticRenameWanted.ForeColor = System.Drawing.Color.Black
        Me.chkSaveOptionsAutomaticRenameWanted.Location = New System.Drawing.Point(10, 75)
        Me.chkSaveOptionsAutomaticRenameWanted.Name = "chkSaveOptionsAutomaticRenameWanted"
        Me.chkSaveOptionsAutomaticRenameWanted.Size = New System.Drawing.Size(320, 17)
        Me.chkSaveOptionsAutomaticRenameWanted.TabIndex = 0
        Me.chkSaveOptionsAutomaticRenameWanted.Text = "Automatically rename emails and/or attachments when saving:"
        Me.ToolTip1.SetToolTip(Me.chkSaveOptionsAutomaticRenameWanted, "Automatically rename the attachment when saving:")
        Me.chkSaveOptionsAutomaticRenameWanted.UseVisualStyleBackColor = True
        '
        'C1DockingTabPage3
        '
        Me.C1DockingTabPage3.Controls.Add(Me.grpActions)
        Me.C1DockingTabPage3.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage3.Name = "C1DockingTabPage3"
        Me.C1DockingTabPage3.Size = New System.Drawing.Size(616, 575)
        Me.C1DockingTabPage3.TabIndex = 0
        Me.C1DockingTabPage3.Text = "&Actions"
        '
        'grpActions
        '
        Me.grpActions.Controls.Add(Me.optActionsPostProcessMarkAsUnread)
        Me.grpActions.Controls.Add(Me.optActionsPostProcessMarkAsRead)
        Me.grpActions.Controls.Add(Me.lblActionsAfterProcessing)
        Me.grpActions.Controls.Add(Me.grpActionsExecuteProgram)
        Me.grpActions.Controls.Add(Me.chkActionsExecuteProgramWanted)
        Me.grpActions.Controls.Add(Me.chkActionsDeleteWanted)
        Me.grpActions.Controls.Add(Me.cboActionsCategoryFailure)
        Me.grpActions.Controls.Add(Me.cmdActionsMoveToFolder)
        Me.grpActions.Controls.Add(Me.txtActionsMoveToFolder)
        Me.grpActions.Controls.Add(Me.chkActionsCategoryFailureWanted)
        Me.grpActions.Controls.Add(Me.chkActionsCategorySuccessfulWanted)
        Me.grpActions.Controls.Add(Me.lblCategoryFailureInstructions)
        Me.grpActions.Controls.Add(Me.chkActionsMoveToFolderWanted)
        Me.grpActions.Controls.Add(Me.lblCategoriesSuccessfulInstructions)
        Me.grpActions.Controls.Add(Me.cboActionsCategoriesSuccessful)
        Me.grpActions.Controls.Add(Me.lblActionsInstructions)
        Me.grpActions.Location = New System.Drawing.Point(18, 17)
        Me.grpActions.Name = "grpActions"
        Me.grpActions.Size = New System.Drawing.Size(580, 471)
        Me.grpActions.TabIndex = 2
        Me.grpActions.TabStop = False
        Me.grpActions.Text = "Actions"
        '
        'optActionsPostProcessMarkAsUnread
        '
        Me.optActionsPostProcessMarkAsUnread.AutoSize = True
        Me.optActionsPostProcessMarkAsUnread.ForeColor = System.Drawing.Color.Black
        Me.optActionsPostProcessMarkAsUnread.Location = New System.Drawing.Point(235, 380)
        Me.optActionsPostProcessMarkAsUnread.Name = "optActionsPostProcessMarkAsUnread"
        Me.optActionsPostProcessMarkAsUnread.Size = New System.Drawing.Size(127, 17)
        Me.optActionsPostProcessMarkAsUnread.TabIndex = 36
        Me.optActionsPostProcessMarkAsUnread.TabStop = True
        Me.optActionsPostProcessMarkAsUnread.Text = "Keep email as unread"
        Me.optActionsPostProcessMarkAsUnread.UseVisualStyleBackColor = True
        '
        'optActionsPostProcessMarkAsRead
        '
        Me.optActionsPostProcessMarkAsRead.AutoSize = True
        Me.optActionsPostProcessMarkAsRead.ForeColor = System.Drawing.Color.Black
        Me.optActionsPostProcessMarkAsRead.Location = New System.Drawing.Point(112, 380)
        Me.optActionsPostProcessMarkAsRead.Name = "optActionsPostProcessMarkAsRead"
        Me.optActionsPostProcessMarkAsRead.Size = New System.Drawing.Size(114, 17)
        Me.optActionsPostProcessMarkAsRead.TabIndex = 34
        Me.optActionsPostProcessMarkAsRead.TabStop = True
        Me.optActionsPostProcessMarkAsRead.Text = "Mark email as read"
        Me.optActionsPostProcessMarkAsRead.UseVisualStyleBackColor = True
        '
        'lblActionsAfterProcessing
        '
        Me.lblActionsAfterProcessing.ForeColor = System.Drawing.Color.Black
        Me.lblActionsAfterProcessing.Location = New System.Drawing.Point(13, 378)
        Me.lblActionsAfterProcessing.Name = "lblActionsAfterProcessing"
        Me.lblActionsAfterProcessing.Size = New System.Drawing.Size(86, 20)
        Me.lblActionsAfterProcessing.TabIndex = 35
        Me.lblActionsAfterProcessing.Text = "After processing:"
        Me.lblActionsAfterProcessing.UseMnemonic = True
        '
        'grpActionsExecuteProgram
        '
        Me.grpActionsExecuteProgram.Controls.Add(Me.cmdActionsExecuteBuiltInFolder)
        Me.grpActionsExecuteProgram.Controls.Add(Me.cmdActionsExecuteCustom)
        Me.grpActionsExecuteProgram.Controls.Add(Me.optActionsExecuteBuiltIn)
        Me.grpActionsExecuteProgram.Controls.Add(Me.optActionsExecuteCustom)
        Me.grpActionsExecuteProgram.Controls.Add(Me.txtActionsExecuteBuiltInFolder)
        Me.grpActionsExecuteProgram.Controls.Add(Me.cboActionsExecuteBuiltInCommand)
        Me.grpActionsExecuteProgram.Controls.Add(Me.txtActionsExecuteCustom)
        Me.grpActionsExecuteProgram.Location = New System.Drawing.Point(30, 290)
        Me.grpActionsExecuteProgram.Name = "grpActionsExecuteProgram"
        Me.grpActionsExecuteProgram.Size = New System.Drawing.Size(538, 69)
        Me.grpActionsExecuteProgram.TabIndex = 33
        Me.grpActionsExecuteProgram.TabStop = False
        Me.grpActionsExecuteProgram.Text = "Program To Execute"
        '
        'cmdActionsExecuteBuiltInFolder
        '
        Me.cmdActionsExecuteBuiltInFolder.Location = New System.Drawing.Point(499, 38)
        Me.cmdActionsExecuteBuiltInFolder.Name = "cmdActionsExecuteBuiltInFolder"
        Me.cmdActionsExecuteBuiltInFolder.Size = New System.Drawing.Size(27, 21)
        Me.cmdActionsExecuteBuiltInFolder.TabIndex = 30
        Me.cmdActionsExecuteBuiltInFolder.Text = "..."
        Me.cmdActionsExecuteBuiltInFolder.UseVisualStyleBackColor = True
        Me.cmdActionsExecuteBuiltInFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdActionsExecuteCustom
        '
        Me.cmdActionsExecuteCustom.Location = New System.Drawing.Point(427, 13)
        Me.cmdActionsExecuteCustom.Name = "cmdActionsExecuteCustom"
        Me.cmdActionsExecuteCustom.Size = New System.Drawing.Size(99, 21)
        Me.cmdActionsExecuteCustom.TabIndex = 29
        Me.cmdActionsExecuteCustom.Text = "Program..."
        Me.cmdActionsExecuteCustom.UseVisualStyleBackColor = True
        Me.cmdActionsExecuteCustom.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'optActionsExecuteBuiltIn
        '
        Me.optActionsExecuteBuiltIn.AutoSize = True
        Me.optActionsExecuteBuiltIn.Location = New System.Drawing.Point(10, 42)
        Me.optActionsExecuteBuiltIn.Name = "optActionsExecuteBuiltIn"
        Me.optActionsExecuteBuiltIn.Size = New System.Drawing.Size(60, 17)
        Me.optActionsExecuteBuiltIn.TabIndex = 26
        Me.optActionsExecuteBuiltIn.TabStop = True
        Me.optActionsExecuteBuiltIn.Text = "Built-In:"
        Me.optActionsExecuteBuiltIn.UseVisualStyleBackColor = True
        '
        'optActionsExecuteCustom
        '
        Me.optActionsExecuteCustom.AutoSize = True
        Me.optActionsExecuteCustom.Location = New System.Drawing.Point(10, 16)
        Me.optActionsExecuteCustom.Name = "optActionsExecuteCustom"
        Me.optActionsExecuteCustom.Size = New System.Drawing.Size(63, 17)
        Me.optActionsExecuteCustom.TabIndex = 2
        Me.optActionsExecuteCustom.TabStop = True
        Me.optActionsExecuteCustom.Text = "Custom:"
        Me.optActionsExecuteCustom.UseVisualStyleBackColor = True
        '
        'txtActionsExecuteBuiltInFolder
        '
        Me.txtActionsExecuteBuiltInFolder.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtActionsExecuteBuiltInFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtActionsExecuteBuiltInFolder.Location = New System.Drawing.Point(166, 40)
        Me.txtActionsExecuteBuiltInFolder.Name = "txtActionsExecuteBuiltInFolder"
        Me.txtActionsExecuteBuiltInFolder.ReadOnly = True
        Me.txtActionsExecuteBuiltInFolder.Size = New System.Drawing.Size(321, 18)
        Me.txtActionsExecuteBuiltInFolder.TabIndex = 28
        Me.txtActionsExecuteBuiltInFolder.Tag = Nothing
        Me.txtActionsExecuteBuiltInFolder.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtActionsExecuteBuiltInFolder, "Copy or move attachments to this file system path.")
        '
        'cboActionsExecuteBuiltInCommand
        '
        Me.cboActionsExecuteBuiltInCommand.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboActionsExecuteBuiltInCommand.AutoSelect = True
        Me.cboActionsExecuteBuiltInCommand.Caption = ""
        Me.cboActionsExecuteBuiltInCommand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboActionsExecuteBuiltInCommand.ColumnHeaders = False
        Me.cboActionsExecuteBuiltInCommand.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboActionsExecuteBuiltInCommand.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboActionsExecuteBuiltInCommand.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboActionsExecuteBuiltInCommand.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboActionsExecuteBuiltInCommand.Images.Add(CType(resources.GetObject("cboActionsExecuteBuiltInCommand.Images"), System.Drawing.Image))
        Me.cboActionsExecuteBuiltInCommand.LimitToList = True
        Me.cboActionsExecuteBuiltInCommand.Location = New System.Drawing.Point(80, 39)
        Me.cboActionsExecuteBuiltInCommand.MatchEntryTimeout = CType(2000, Long)
        Me.cboActionsExecuteBuiltInCommand.MaxDropDownItems = CType(5, Short)
        Me.cboActionsExecuteBuiltInCommand.MaxLength = 32767
        Me.cboActionsExecuteBuiltInCommand.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboActionsExecuteBuiltInCommand.Name = "cboActionsExecuteBuiltInCommand"
        Me.cboActionsExecuteBuiltInCommand.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboActionsExecuteBuiltInCommand.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboActionsExecuteBuiltInCommand.Size = New System.Drawing.Size(73, 21)
        Me.cboActionsExecuteBuiltInCommand.TabIndex = 25
        Me.cboActionsExecuteBuiltInCommand.Text = "Copy"
        Me.cboActionsExecuteBuiltInCommand.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboActionsExecuteBuiltInCommand.PropBag = resources.GetString("cboActionsExecuteBuiltInCommand.PropBag")
        '
        'txtActionsExecuteCustom
        '
        Me.txtActionsExecuteCustom.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtActionsExecuteCustom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtActionsExecuteCustom.Location = New System.Drawing.Point(80, 15)
        Me.txtActionsExecuteCustom.Name = "txtActionsExecuteCustom"
        Me.txtActionsExecuteCustom.Size = New System.Drawing.Size(331, 18)
        Me.txtActionsExecuteCustom.TabIndex = 15
        Me.txtActionsExecuteCustom.Tag = Nothing
        Me.txtActionsExecuteCustom.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtActionsExecuteCustom, "Path to the program to use after saving.")
        '
        'chkActionsExecuteProgramWanted
        '
        Me.chkActionsExecuteProgramWanted.AutoSize = True
        Me.chkActionsExecuteProgramWanted.ForeColor = System.Drawing.Color.Black
        Me.chkActionsExecuteProgramWanted.Location = New System.Drawing.Point(11, 269)
        Me.chkActionsExecuteProgramWanted.Name = "chkActionsExecuteProgramWanted"
        Me.chkActionsExecuteProgramWanted.Size = New System.Drawing.Size(227, 17)
        Me.chkActionsExecuteProgramWanted.TabIndex = 32
        Me.chkActionsExecuteProgramWanted.Text = "Execute a program after saving the item(s):"
        Me.chkActionsExecuteProgramWanted.UseVisualStyleBackColor = True
        '
        'chkActionsDeleteWanted
        '
        Me.chkActionsDeleteWanted.AutoSize = True
        Me.chkActionsDeleteWanted.Location = New System.Drawing.Point(14, 150)
        Me.chkActionsDeleteWanted.Name = "chkActionsDeleteWanted"
        Me.chkActionsDeleteWanted.Size = New System.Drawing.Size(222, 17)
        Me.chkActionsDeleteWanted.TabIndex = 19
        Me.chkActionsDeleteWanted.Text = "After successfully saving, delete the email"
        Me.chkActionsDeleteWanted.UseVisualStyleBackColor = True
        '
        'cboActionsCategoryFailure
        '
        Me.cboActionsCategoryFailure.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboActionsCategoryFailure.AutoSelect = True
        Me.cboActionsCategoryFailure.Caption = ""
        Me.cboActionsCategoryFailure.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboActionsCategoryFailure.ColumnHeaders = False
        Me.cboActionsCategoryFailure.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboActionsCategoryFailure.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboActionsCategoryFailure.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboActionsCategoryFailure.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboActionsCategoryFailure.ExtendRightColumn = True
        Me.cboActionsCategoryFailure.Images.Add(CType(resources.GetObject("cboActionsCategoryFailure.Images"), System.Drawing.Image))
        Me.cboActionsCategoryFailure.LimitToList = True
        Me.cboActionsCategoryFailure.Location = New System.Drawing.Point(180, 98)
        Me.cboActionsCategoryFailure.MatchEntryTimeout = CType(2000, Long)
        Me.cboActionsCategoryFailure.MaxDropDownItems = CType(5, Short)
        Me.cboActionsCategoryFailure.MaxLength = 32767
        Me.cboActionsCategoryFailure.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboActionsCategoryFailure.Name = "cboActionsCategoryFailure"
        Me.cboActionsCategoryFailure.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboActionsCategoryFailure.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboActionsCategoryFailure.Size = New System.Drawing.Size(145, 21)
        Me.cboActionsCategoryFailure.TabIndex = 18
        Me.cboActionsCategoryFailure.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboActionsCategoryFailure.PropBag = resources.GetString("cboActionsCategoryFailure.PropBag")
        '
        'cmdActionsMoveToFolder
        '
        Me.cmdActionsMoveToFolder.Location = New System.Drawing.Point(35, 231)
        Me.cmdActionsMoveToFolder.Name = "cmdActionsMoveToFolder"
        Me.cmdActionsMoveToFolder.Size = New System.Drawing.Size(115, 26)
        Me.cmdActionsMoveToFolder.TabIndex = 8
        Me.cmdActionsMoveToFolder.Text = "Choose Folder..."
        Me.cmdActionsMoveToFolder.UseVisualStyleBackColor = True
        Me.cmdActionsMoveToFolder.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'txtActionsMoveToFolder
        '
        Me.txtActionsMoveToFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtActionsMoveToFolder.Location = New System.Drawing.Point(34, 203)
        Me.txtActionsMoveToFolder.Name = "txtActionsMoveToFolder"
        Me.txtActionsMoveToFolder.ReadOnly = True
        Me.txtActionsMoveToFolder.Size = New System.Drawing.Size(499, 18)
        Me.txtActionsMoveToFolder.TabIndex = 7
        Me.txtActionsMoveToFolder.Tag = Nothing
        Me.txtActionsMoveToFolder.TextDetached = True
        Me.ToolTip1.SetToolTip(Me.txtActionsMoveToFolder, "Move to outlook folder.")
        '
        'chkActionsCategoryFailureWanted
        '
        Me.chkActionsCategoryFailureWanted.AutoSize = True
        Me.chkActionsCategoryFailureWanted.Location = New System.Drawing.Point(14, 98)
        Me.chkActionsCategoryFailureWanted.Name = "chkActionsCategoryFailureWanted"
        Me.chkActionsCategoryFailureWanted.Size = New System.Drawing.Size(156, 17)
        Me.chkActionsCategoryFailureWanted.TabIndex = 3
        Me.chkActionsCategoryFailureWanted.Text = "Give the email this category"
        Me.chkActionsCategoryFailureWanted.UseVisualStyleBackColor = True
        '
        'chkActionsCategorySuccessfulWanted
        '
        Me.chkActionsCategorySuccessfulWanted.AutoSize = True
        Me.chkActionsCategorySuccessfulWanted.Location = New System.Drawing.Point(14, 75)
        Me.chkActionsCategorySuccessfulWanted.Name = "chkActionsCategorySuccessfulWanted"
        Me.chkActionsCategorySuccessfulWanted.Size = New System.Drawing.Size(156, 17)
        Me.chkActionsCategorySuccessfulWanted.TabIndex = 1
        Me.chkActionsCategorySuccessfulWanted.Text = "Give the email this category"
        Me.chkActionsCategorySuccessfulWanted.UseVisualStyleBackColor = True
        '
        'lblCategoryFailureInstructions
        '
        Me.lblCategoryFailureInstructions.AutoSize = True
        Me.lblCategoryFailureInstructions.Location = New System.Drawing.Point(327, 97)
        Me.lblCategoryFailureInstructions.Name = "lblCategoryFailureInstructions"
        Me.lblCategoryFailureInstructions.Size = New System.Drawing.Size(99, 19)
        Me.lblCategoryFailureInstructions.TabIndex = 17
        Me.lblCategoryFailureInstructions.TabStop = False
        Me.lblCategoryFailureInstructions.Text = "when it fails to save"
        Me.lblCategoryFailureInstructions.UseMnemonic = True
        '
        'chkActionsMoveToFolderWanted
        '
        Me.chkActionsMoveToFolderWanted.AutoSize = True
        Me.chkActionsMoveToFolderWanted.Location = New System.Drawing.Point(14, 178)
        Me.chkActionsMoveToFolderWanted.Name = "chkActionsMoveToFolderWanted"
        Me.chkActionsMoveToFolderWanted.Size = New System.Drawing.Size(282, 17)
        Me.chkActionsMoveToFolderWanted.TabIndex = 6
        Me.chkActionsMoveToFolderWanted.Text = "After successfully saving, move the email to this folder:"
        Me.chkActionsMoveToFolderWanted.UseVisualStyleBackColor = True
        '
        'lblCategoriesSuccessfulInstructions
        '
        Me.lblCategoriesSuccessfulInstructions.AutoSize = True
        Me.lblCategoriesSuccessfulInstructions.Location = New System.Drawing.Point(327, 73)
        Me.lblCategoriesSuccessfulInstructions.Name = "lblCategoriesSuccessfulInstructions"
        Me.lblCategoriesSuccessfulInstructions.Size = New System.Drawing.Size(124, 19)
        Me.lblCategoriesSuccessfulInstructions.TabIndex = 12
        Me.lblCategoriesSuccessfulInstructions.TabStop = False
        Me.lblCategoriesSuccessfulInstructions.Text = "when successfully saved"
        Me.lblCategoriesSuccessfulInstructions.UseMnemonic = True
        '
        'cboActionsCategoriesSuccessful
        '
        Me.cboActionsCategoriesSuccessful.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboActionsCategoriesSuccessful.AutoSelect = True
        Me.cboActionsCategoriesSuccessful.Caption = ""
        Me.cboActionsCategoriesSuccessful.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboActionsCategoriesSuccessful.ColumnHeaders = False
        Me.cboActionsCategoriesSuccessful.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboActionsCategoriesSuccessful.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboActionsCategoriesSuccessful.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboActionsCategoriesSuccessful.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboActionsCategoriesSuccessful.ExtendRightColumn = True
        Me.cboActionsCategoriesSuccessful.Images.Add(CType(resources.GetObject("cboActionsCategoriesSuccessful.Images"), System.Drawing.Image))
        Me.cboActionsCategoriesSuccessful.LimitToList = True
        Me.cboActionsCategoriesSuccessful.Location = New System.Drawing.Point(180, 73)
        Me.cboActionsCategoriesSuccessful.MatchEntryTimeout = CType(2000, Long)
        Me.cboActionsCategoriesSuccessful.MaxDropDownItems = CType(5, Short)
        Me.cboActionsCategoriesSuccessful.MaxLength = 32767
        Me.cboActionsCategoriesSuccessful.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboActionsCategoriesSuccessful.Name = "cboActionsCategoriesSuccessful"
        Me.cboActionsCategoriesSuccessful.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboActionsCategoriesSuccessful.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboActionsCategoriesSuccessful.Size = New System.Drawing.Size(145, 21)
        Me.cboActionsCategoriesSuccessful.TabIndex = 2
        Me.cboActionsCategoriesSuccessful.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboActionsCategoriesSuccessful.PropBag = resources.GetString("cboActionsCategoriesSuccessful.PropBag")
        '
        'lblActionsInstructions
        '
        Me.lblActionsInstructions.Location = New System.Drawing.Point(14, 24)
        Me.lblActionsInstructions.Name = "lblActionsInstructions"
        Me.lblActionsInstructions.Size = New System.Drawing.Size(539, 20)
        Me.lblActionsInstructions.TabIndex = 0
        Me.lblActionsInstructions.TabStop = False
        Me.lblActionsInstructions.Text = "Besides saving, choose any other actions that the rule should execute:"
        Me.lblActionsInstructions.UseMnemonic = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmEditRule
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(618, 600)
        Me.Controls.Add(Me.vsIndexTab1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditRule"
        Me.Text = "Add/Edit Rule"
        CType(Me.vsIndexTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.vsIndexTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.C1DockingTabPage1.PerformLayout()
        CType(Me.cmdCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDates.ResumeLayout(False)
        Me.grpDates.PerformLayout()
        CType(Me.txtDateLastUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateLastModified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateCreated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilterRules.ResumeLayout(False)
        Me.grpFilterRules.PerformLayout()
        CType(Me.txtFilterFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterAttachmentSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterSenderAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterSubject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFoldersToMonitor.ResumeLayout(False)
        CType(Me.lstFolderName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMultiFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSingleFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.C1DockingTabPage2.PerformLayout()
        Me.grpAttachmentSettings.ResumeLayout(False)
        Me.grpAttachmentSettings.PerformLayout()
        CType(Me.txtSpecificAttachmentsExclusionList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEmailSettings.ResumeLayout(False)
        Me.frameSaveOptions.ResumeLayout(False)
        Me.frameSaveOptions.PerformLayout()
        CType(Me.cmdSaveOptionsRootSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaveOptionsRootSaveFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRenameOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage3.ResumeLayout(False)
        Me.grpActions.ResumeLayout(False)
        Me.grpActions.PerformLayout()
        Me.grpActionsExecuteProgram.ResumeLayout(False)
        Me.grpActionsExecuteProgram.PerformLayout()
        CType(Me.cmdActionsExecuteBuiltInFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdActionsExecuteCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActionsExecuteBuiltInFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActionsExecuteBuiltInCommand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActionsExecuteCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActionsCategoryFailure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdActionsMoveToFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActionsMoveToFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActionsCategoriesSuccessful, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
