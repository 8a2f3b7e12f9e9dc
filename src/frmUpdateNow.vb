Imports AttachmentSavePro.AttachmentSaveProShared
Imports ElnetoShared.CYSUtil

''' <summary>
''' Update Now: in each processed mail of the chosen folders, every link into the old folder is
''' rewritten into the new one (for saved files the user moved). Links elsewhere stay.
''' </summary>
Partial Friend Class frmUpdateNow

    Private Sub cmdOldFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOldFolder.Click

        ChooseDiskFolder(txtOldFolder, "Choose the folder the saved files were in:")

    End Sub

    Private Sub cmdNewFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewFolder.Click

        ChooseDiskFolder(txtNewFolder, "Choose the folder the saved files are in now:")

    End Sub

    Protected Overrides Function PrepareRun() As Boolean

        If Trim(txtOldFolder.Text) = "" Or Trim(txtNewFolder.Text) = "" Then
            YSUtil_MsgBox("Please enter both the old and the new folder.", , Text)
            Return False

        End If

        If String.Equals(TrimFolder(txtOldFolder.Text), TrimFolder(txtNewFolder.Text), StringComparison.OrdinalIgnoreCase) Then
            YSUtil_MsgBox("The old and the new folder are the same.", , Text)
            Return False

        End If

        Return True

    End Function

    Protected Overrides Function ProcessMail(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem) As Boolean

        Dim newBody As String = MoveLinks(mail.Body, txtOldFolder.Text, txtNewFolder.Text)

        If newBody = mail.Body Then
            Return False

        End If

        mail.Body = newBody
        Return True

    End Function

    ''' <summary>
    ''' The body with every link to a file under oldFolder (at any depth) pointed at the same
    ''' place under newFolder. Other links and the rest of the body are left as they are.
    ''' </summary>
    Friend Shared Function MoveLinks(ByVal body As String, ByVal oldFolder As String, ByVal newFolder As String) As String

        Dim oldRoot As String = TrimFolder(oldFolder)
        Dim newRoot As String = TrimFolder(newFolder)

        If oldRoot = "" Or newRoot = "" Then
            Return body

        End If

        For Each linkedPath As String In CSaveItem.LinksIn(body)
            If IsUnder(linkedPath, oldRoot) Then
                body = body.Replace(CSaveItem.LinkFor(linkedPath), CSaveItem.LinkFor(newRoot & linkedPath.Substring(oldRoot.Length)))

            End If

        Next

        Return body

    End Function

    ''' <summary>
    ''' True when path lies under folder (given without a trailing separator). Case is ignored, as
    ''' on Windows; either separator counts.
    ''' </summary>
    Private Shared Function IsUnder(ByVal path As String, ByVal folder As String) As Boolean

        Return path.Length > folder.Length AndAlso
            path.StartsWith(folder, StringComparison.OrdinalIgnoreCase) AndAlso
            (path(folder.Length) = "\"c Or path(folder.Length) = "/"c)

    End Function

    Private Shared Function TrimFolder(ByVal folder As String) As String

        Return Trim(folder).TrimEnd("\"c, "/"c)

    End Function

End Class
