Imports AttachmentSavePro.AttachmentSaveProShared
Imports ElnetoShared.CYSUtil

''' <summary>
''' Fix Now: in each processed mail of the chosen folders, a link whose file no longer exists is
''' pointed at the file of the same name found under the folder the user chooses (searched with
''' its subfolders). Links whose files exist, or that find no file, stay.
''' </summary>
Partial Friend Class frmFixNow

    Private Sub cmdSearchFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearchFolder.Click

        ChooseDiskFolder(txtSearchFolder, "Choose the folder to search for the missing files:")

    End Sub

    Protected Overrides Function PrepareRun() As Boolean

        If Not System.IO.Directory.Exists(Trim(txtSearchFolder.Text)) Then
            YSUtil_MsgBox("Please enter a folder that exists to search for the missing files.", , Text)
            Return False

        End If

        Return True

    End Function

    Protected Overrides Function ProcessMail(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem) As Boolean

        Dim newBody As String = RepointLinks(mail.Body, Trim(txtSearchFolder.Text))

        If newBody = mail.Body Then
            Return False

        End If

        mail.Body = newBody
        Return True

    End Function

    ''' <summary>
    ''' The body with each link to a missing file pointed at the file of the same name under
    ''' searchFolder. Links whose files exist, or whose name is not found, stay.
    ''' </summary>
    Friend Shared Function RepointLinks(ByVal body As String, ByVal searchFolder As String) As String

        Dim found As String

        For Each linkedPath As String In CSaveItem.LinksIn(body)
            If Not System.IO.File.Exists(linkedPath) Then
                found = FindFileUnder(searchFolder, FileNameOf(linkedPath))

                If found <> "" Then
                    body = body.Replace(CSaveItem.LinkFor(linkedPath), CSaveItem.LinkFor(found))

                End If

            End If

        Next

        Return body

    End Function

    ''' <summary>
    ''' The first file named fileName under folder or its subfolders (in name order); "" when there
    ''' is none or the folder cannot be read.
    ''' </summary>
    Private Shared Function FindFileUnder(ByVal folder As String, ByVal fileName As String) As String

        On Error GoTo Bye

        Dim matches() As String = System.IO.Directory.GetFiles(folder, fileName, System.IO.SearchOption.AllDirectories)

        If matches.Length = 0 Then
            Return ""

        End If

        Array.Sort(matches, StringComparer.OrdinalIgnoreCase)
        Return matches(0)

Bye:
        Err.Clear()

        Return ""

    End Function

End Class
