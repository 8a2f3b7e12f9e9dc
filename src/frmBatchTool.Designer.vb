<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchTool
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lstFolderName = New System.Windows.Forms.ListBox
        Me.cmdSingleFolder = New System.Windows.Forms.Button
        Me.cmdMultiFolder = New System.Windows.Forms.Button
        Me.fraOptions = New System.Windows.Forms.GroupBox
        Me.cmdRun = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lblFolder = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblDetails = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 9)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(453, 42)
        Me.lblDescription.TabIndex = 0
        '
        'lstFolderName
        '
        Me.lstFolderName.IntegralHeight = False
        Me.lstFolderName.Location = New System.Drawing.Point(12, 56)
        Me.lstFolderName.Name = "lstFolderName"
        Me.lstFolderName.Size = New System.Drawing.Size(288, 96)
        Me.lstFolderName.TabIndex = 1
        '
        'cmdSingleFolder
        '
        Me.cmdSingleFolder.Location = New System.Drawing.Point(312, 56)
        Me.cmdSingleFolder.Name = "cmdSingleFolder"
        Me.cmdSingleFolder.Size = New System.Drawing.Size(153, 24)
        Me.cmdSingleFolder.TabIndex = 2
        Me.cmdSingleFolder.Text = "Choose Folder..."
        Me.cmdSingleFolder.UseVisualStyleBackColor = True
        '
        'cmdMultiFolder
        '
        Me.cmdMultiFolder.Location = New System.Drawing.Point(312, 86)
        Me.cmdMultiFolder.Name = "cmdMultiFolder"
        Me.cmdMultiFolder.Size = New System.Drawing.Size(153, 24)
        Me.cmdMultiFolder.TabIndex = 3
        Me.cmdMultiFolder.Text = "Choose Multi Folder..."
        Me.cmdMultiFolder.UseVisualStyleBackColor = True
        '
        'fraOptions
        '
        Me.fraOptions.Location = New System.Drawing.Point(12, 160)
        Me.fraOptions.Name = "fraOptions"
        Me.fraOptions.Size = New System.Drawing.Size(453, 84)
        Me.fraOptions.TabIndex = 4
        Me.fraOptions.TabStop = False
        Me.fraOptions.Text = "Options"
        '
        'cmdRun
        '
        Me.cmdRun.Location = New System.Drawing.Point(12, 252)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(114, 24)
        Me.cmdRun.TabIndex = 5
        Me.cmdRun.Text = "Run"
        Me.cmdRun.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(132, 252)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(114, 24)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.lblFolder)
        Me.Frame1.Controls.Add(Me.ProgressBar1)
        Me.Frame1.Controls.Add(Me.lblDetails)
        Me.Frame1.Location = New System.Drawing.Point(12, 284)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(453, 76)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Progress"
        '
        'lblFolder
        '
        Me.lblFolder.Location = New System.Drawing.Point(10, 17)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(433, 14)
        Me.lblFolder.TabIndex = 0
        Me.lblFolder.Text = "Folder Progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 34)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(433, 16)
        Me.ProgressBar1.TabIndex = 1
        '
        'lblDetails
        '
        Me.lblDetails.AutoEllipsis = True
        Me.lblDetails.Location = New System.Drawing.Point(10, 54)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(433, 14)
        Me.lblDetails.TabIndex = 2
        Me.lblDetails.Text = "Details:"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(351, 370)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(114, 24)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmBatchTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(477, 404)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lstFolderName)
        Me.Controls.Add(Me.cmdSingleFolder)
        Me.Controls.Add(Me.cmdMultiFolder)
        Me.Controls.Add(Me.fraOptions)
        Me.Controls.Add(Me.cmdRun)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatchTool"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attachment Save Pro"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lstFolderName As System.Windows.Forms.ListBox
    Friend WithEvents cmdSingleFolder As System.Windows.Forms.Button
    Friend WithEvents cmdMultiFolder As System.Windows.Forms.Button
    Friend WithEvents fraOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
#End Region
End Class
