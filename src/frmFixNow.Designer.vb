<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFixNow
    Inherits frmBatchTool
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblSearchFolder = New System.Windows.Forms.Label
        Me.txtSearchFolder = New System.Windows.Forms.TextBox
        Me.cmdSearchFolder = New System.Windows.Forms.Button
        Me.fraOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Text = "Fix broken links in already processed emails: a link whose file no longer exists is pointed at the file of the same name found in the folder below or its subfolders."
        '
        'fraOptions
        '
        Me.fraOptions.Controls.Add(Me.lblSearchFolder)
        Me.fraOptions.Controls.Add(Me.txtSearchFolder)
        Me.fraOptions.Controls.Add(Me.cmdSearchFolder)
        Me.fraOptions.Text = "Folder on disk"
        '
        'lblSearchFolder
        '
        Me.lblSearchFolder.Location = New System.Drawing.Point(10, 22)
        Me.lblSearchFolder.Name = "lblSearchFolder"
        Me.lblSearchFolder.Size = New System.Drawing.Size(70, 16)
        Me.lblSearchFolder.TabIndex = 0
        Me.lblSearchFolder.Text = "Search in:"
        '
        'txtSearchFolder
        '
        Me.txtSearchFolder.Location = New System.Drawing.Point(84, 19)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(322, 20)
        Me.txtSearchFolder.TabIndex = 1
        '
        'cmdSearchFolder
        '
        Me.cmdSearchFolder.Location = New System.Drawing.Point(412, 18)
        Me.cmdSearchFolder.Name = "cmdSearchFolder"
        Me.cmdSearchFolder.Size = New System.Drawing.Size(32, 22)
        Me.cmdSearchFolder.TabIndex = 2
        Me.cmdSearchFolder.Text = "..."
        Me.cmdSearchFolder.UseVisualStyleBackColor = True
        '
        'cmdRun
        '
        Me.cmdRun.Text = "Fix Now"
        '
        'frmFixNow
        '
        Me.Name = "frmFixNow"
        Me.Text = "Attachment Save Pro Fix Broken URLs"
        Me.fraOptions.ResumeLayout(False)
        Me.fraOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSearchFolder As System.Windows.Forms.Label
    Friend WithEvents txtSearchFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearchFolder As System.Windows.Forms.Button
#End Region
End Class
