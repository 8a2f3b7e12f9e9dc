<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridRules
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGridRules))
        Me.cmdChangePrinters = New C1.Win.C1Input.C1Button()
        Me.cmdMultiRuleEdit = New C1.Win.C1Input.C1Button()
        Me.cmdCopyAdd = New C1.Win.C1Input.C1Button()
        Me.lblStatus = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdDelete = New C1.Win.C1Input.C1Button()
        Me.cmdEdit = New C1.Win.C1Input.C1Button()
        Me.cmdAdd = New C1.Win.C1Input.C1Button()
        Me.grdRules = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdCancel = New C1.Win.C1Input.C1Button()
        Me.cmdOk = New C1.Win.C1Input.C1Button()
        CType(Me.grdRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdChangePrinters
        '
        Me.cmdChangePrinters.Location = New System.Drawing.Point(552, 428)
        Me.cmdChangePrinters.Name = "cmdChangePrinters"
        Me.cmdChangePrinters.Size = New System.Drawing.Size(103, 26)
        Me.cmdChangePrinters.TabIndex = 26
        Me.cmdChangePrinters.Text = "Change &Printers"
        Me.cmdChangePrinters.UseVisualStyleBackColor = True
        Me.cmdChangePrinters.Visible = False
        Me.cmdChangePrinters.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdChangePrinters.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdMultiRuleEdit
        '
        Me.cmdMultiRuleEdit.Location = New System.Drawing.Point(690, 428)
        Me.cmdMultiRuleEdit.Name = "cmdMultiRuleEdit"
        Me.cmdMultiRuleEdit.Size = New System.Drawing.Size(103, 26)
        Me.cmdMultiRuleEdit.TabIndex = 25
        Me.cmdMultiRuleEdit.Text = "&Multi Rule Edit"
        Me.cmdMultiRuleEdit.UseVisualStyleBackColor = True
        Me.cmdMultiRuleEdit.Visible = False
        Me.cmdMultiRuleEdit.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdMultiRuleEdit.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdCopyAdd
        '
        Me.cmdCopyAdd.Location = New System.Drawing.Point(421, 428)
        Me.cmdCopyAdd.Name = "cmdCopyAdd"
        Me.cmdCopyAdd.Size = New System.Drawing.Size(103, 26)
        Me.cmdCopyAdd.TabIndex = 24
        Me.cmdCopyAdd.Text = "Cop&y Add"
        Me.cmdCopyAdd.UseVisualStyleBackColor = True
        Me.cmdCopyAdd.Visible = False
        Me.cmdCopyAdd.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdCopyAdd.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(22, 490)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(633, 20)
        Me.lblStatus.TabIndex = 23
        Me.lblStatus.TabStop = False
        Me.lblStatus.Text = "Status: Ready"
        Me.lblStatus.UseMnemonic = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(290, 428)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(103, 26)
        Me.cmdDelete.TabIndex = 19
        Me.cmdDelete.Text = "&Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        Me.cmdDelete.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(156, 428)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(103, 26)
        Me.cmdEdit.TabIndex = 18
        Me.cmdEdit.Text = "&Edit"
        Me.cmdEdit.UseVisualStyleBackColor = True
        Me.cmdEdit.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdEdit.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(22, 428)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(103, 26)
        Me.cmdAdd.TabIndex = 17
        Me.cmdAdd.Text = "&Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        Me.cmdAdd.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.cmdAdd.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'grdRules
        '
        Me.grdRules.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.grdRules.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.grdRules.ExtendLastCol = True
        Me.grdRules.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.grdRules.Location = New System.Drawing.Point(17, 15)
        Me.grdRules.Name = "grdRules"
        Me.grdRules.Rows.DefaultSize = 19
        Me.grdRules.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.grdRules.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.grdRules.ShowCellLabels = True
        Me.grdRules.Size = New System.Drawing.Size(957, 401)
        Me.grdRules.TabIndex = 22
        Me.grdRules.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(816, 482)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(129, 26)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(675, 482)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(129, 26)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        Me.cmdOk.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'frmGridRules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(990, 525)
        Me.Controls.Add(Me.cmdChangePrinters)
        Me.Controls.Add(Me.cmdMultiRuleEdit)
        Me.Controls.Add(Me.cmdCopyAdd)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.grdRules)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmGridRules"
        Me.Text = "Attachment Save Pro Rules"
        CType(Me.grdRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdChangePrinters As C1.Win.C1Input.C1Button
    Friend WithEvents cmdMultiRuleEdit As C1.Win.C1Input.C1Button
    Friend WithEvents cmdCopyAdd As C1.Win.C1Input.C1Button
    Friend WithEvents lblStatus As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents cmdDelete As C1.Win.C1Input.C1Button
    Friend WithEvents cmdEdit As C1.Win.C1Input.C1Button
    Friend WithEvents cmdAdd As C1.Win.C1Input.C1Button
    Friend WithEvents grdRules As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdCancel As C1.Win.C1Input.C1Button
    Friend WithEvents cmdOk As C1.Win.C1Input.C1Button
End Class
