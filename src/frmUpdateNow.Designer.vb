<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateNow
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
        Me.lblOldFolder = New System.Windows.Forms.Label
        Me.txtOldFolder = New System.Windows.Forms.TextBox
        Me.cmdOldFolder = New System.Windows.Forms.Button
        Me.lblNewFolder = New System.Windows.Forms.Label
        Me.txtNewFolder = New System.Windows.Forms.TextBox
        Me.cmdNewFolder = New System.Windows.Forms.Button
        Me.fraOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Text = "Update the links in already processed emails after the saved files were moved: every link into the old folder is pointed at the same place in the new folder."
        '
        'fraOptions
        '
        Me.fraOptions.Controls.Add(Me.lblOldFolder)
        Me.fraOptions.Controls.Add(Me.txtOldFolder)
        Me.fraOptions.Controls.Add(Me.cmdOldFolder)
        Me.fraOptions.Controls.Add(Me.lblNewFolder)
        Me.fraOptions.Controls.Add(Me.txtNewFolder)
        Me.fraOptions.Controls.Add(Me.cmdNewFolder)
        Me.fraOptions.Text = "Folders on disk"
        '
        'lblOldFolder
        '
        Me.lblOldFolder.Location = New System.Drawing.Point(10, 22)
        Me.lblOldFolder.Name = "lblOldFolder"
        Me.lblOldFolder.Size = New System.Drawing.Size(70, 16)
        Me.lblOldFolder.TabIndex = 0
        Me.lblOldFolder.Text = "Old folder:"
        '
        'txtOldFolder
        '
        Me.txtOldFolder.Location = New System.Drawing.Point(84, 19)
        Me.txtOldFolder.Name = "txtOldFolder"
        Me.txtOldFolder.Size = New System.Drawing.Size(322, 20)
        Me.txtOldFolder.TabIndex = 1
        '
        'cmdOldFolder
        '
        Me.cmdOldFolder.Location = New System.Drawing.Point(412, 18)
        Me.cmdOldFolder.Name = "cmdOldFolder"
        Me.cmdOldFolder.Size = New System.Drawing.Size(32, 22)
        Me.cmdOldFolder.TabIndex = 2
        Me.cmdOldFolder.Text = "..."
        Me.cmdOldFolder.UseVisualStyleBackColor = True
        '
        'lblNewFolder
        '
        Me.lblNewFolder.Location = New System.Drawing.Point(10, 52)
        Me.lblNewFolder.Name = "lblNewFolder"
        Me.lblNewFolder.Size = New System.Drawing.Size(70, 16)
        Me.lblNewFolder.TabIndex = 3
        Me.lblNewFolder.Text = "New folder:"
        '
        'txtNewFolder
        '
        Me.txtNewFolder.Location = New System.Drawing.Point(84, 49)
        Me.txtNewFolder.Name = "txtNewFolder"
        Me.txtNewFolder.Size = New System.Drawing.Size(322, 20)
        Me.txtNewFolder.TabIndex = 4
        '
        'cmdNewFolder
        '
        Me.cmdNewFolder.Location = New System.Drawing.Point(412, 48)
        Me.cmdNewFolder.Name = "cmdNewFolder"
        Me.cmdNewFolder.Size = New System.Drawing.Size(32, 22)
        Me.cmdNewFolder.TabIndex = 5
        Me.cmdNewFolder.Text = "..."
        Me.cmdNewFolder.UseVisualStyleBackColor = True
        '
        'cmdRun
        '
        Me.cmdRun.Text = "Update Now"
        '
        'frmUpdateNow
        '
        Me.Name = "frmUpdateNow"
        Me.Text = "Attachment Save Pro Update Now"
        Me.fraOptions.ResumeLayout(False)
        Me.fraOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblOldFolder As System.Windows.Forms.Label
    Friend WithEvents txtOldFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdOldFolder As System.Windows.Forms.Button
    Friend WithEvents lblNewFolder As System.Windows.Forms.Label
    Friend WithEvents txtNewFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdNewFolder As System.Windows.Forms.Button
#End Region
End Class
