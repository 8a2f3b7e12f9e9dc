Imports AttachmentSavePro.AttachmentSaveProShared
Imports ElnetoShared.CYSUtil

''' <summary>
''' Rename Options of the rule editor: the pattern that names a saved file when the rule's
''' "Automatically rename" option is on. OK writes it to the rule; Cancel leaves the rule alone.
''' </summary>
Partial Friend Class frmRenameOptions

#Region " Private Properties "

    Private m_rule As CRule
    Private m_langStrings As Dictionary(Of String, String)

#End Region

#Region " Public Properties "

    Public Property Rule() As CRule
        Get

            Return m_rule

        End Get
        Set(ByVal value As CRule)

            m_rule = value

        End Set
    End Property

    Public Property LangStrings() As Dictionary(Of String, String)
        Get

            Return m_langStrings

        End Get
        Set(ByVal value As Dictionary(Of String, String))

            m_langStrings = value

        End Set
    End Property

#End Region

    Private Sub frmRenameOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo Bye

        YSUtil_SetTheme(Me)

        txtPattern.Text = m_rule.SaveOptionsRenamePattern

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.RenameOptions.Load")
        Err.Clear()

    End Sub

    Private Sub cmdDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDefault.Click

        txtPattern.Text = CRule.DefaultRenamePattern

    End Sub

    ''' <summary>
    ''' Writes the pattern to the rule and closes with DialogResult OK.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        On Error GoTo Bye

        m_rule.SaveOptionsRenamePattern = Trim(txtPattern.Text)
        DialogResult = System.Windows.Forms.DialogResult.OK

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.RenameOptions.OK")
        Err.Clear()

    End Sub

End Class
