<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUndo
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
        Me.lblUndoNote = New System.Windows.Forms.Label
        Me.fraOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Text = "Undo already processed emails: every linked file that still exists is attached to its email again and the link is taken out of the email."
        '
        'fraOptions
        '
        Me.fraOptions.Controls.Add(Me.lblUndoNote)
        Me.fraOptions.Text = "Note"
        '
        'lblUndoNote
        '
        Me.lblUndoNote.Location = New System.Drawing.Point(10, 20)
        Me.lblUndoNote.Name = "lblUndoNote"
        Me.lblUndoNote.Size = New System.Drawing.Size(433, 56)
        Me.lblUndoNote.TabIndex = 0
        Me.lblUndoNote.Text = "Links to files that no longer exist stay in the email. The saved files themselves are not deleted."
        '
        'cmdRun
        '
        Me.cmdRun.Text = "Undo Now"
        '
        'frmUndo
        '
        Me.Name = "frmUndo"
        Me.Text = "Attachment Save Pro Undo Now"
        Me.fraOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUndoNote As System.Windows.Forms.Label
#End Region
End Class
