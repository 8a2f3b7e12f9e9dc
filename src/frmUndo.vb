Imports AttachmentSavePro.AttachmentSaveProShared

''' <summary>
''' Undo Now: in each processed mail of the chosen folders, every linked file that still exists is
''' attached again and its link taken out of the body. A link whose file is gone stays.
''' </summary>
Partial Friend Class frmUndo

    Protected Overrides Function ProcessMail(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem) As Boolean

        Dim files As New List(Of String)
        Dim newBody As String = TakeOutLinks(mail.Body, files)

        If files.Count = 0 Then
            Return False

        End If

        For Each linkedFile As String In files
            ' A file the mail still carries (the rule kept its attachments) is not added twice.
            If Not HasAttachment(mail, FileNameOf(linkedFile)) Then
                mail.Attachments.Add(linkedFile)

            End If

        Next

        mail.Body = newBody
        Return True

    End Function

    ''' <summary>
    ''' The body without the links whose files still exist; those files are added to files (each
    ''' once). Links to files that are gone stay in the body.
    ''' </summary>
    Friend Shared Function TakeOutLinks(ByVal body As String, ByVal files As List(Of String)) As String

        For Each linkedPath As String In CSaveItem.LinksIn(body)
            If System.IO.File.Exists(linkedPath) And Not files.Contains(linkedPath) Then
                ' A link stands on a line of its own: the line goes with it.
                Dim link As String = CSaveItem.LinkFor(linkedPath)
                body = body.Replace(link & vbCrLf, "").Replace(link & vbLf, "").Replace(link, "")
                files.Add(linkedPath)

            End If

        Next

        Return body

    End Function

    Private Shared Function HasAttachment(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem, ByVal fileName As String) As Boolean

        For Each attachment As Microsoft.Office.Interop.Outlook.Attachment In mail.Attachments
            If String.Equals(attachment.FileName, fileName, StringComparison.OrdinalIgnoreCase) Then
                Return True

            End If

        Next

        Return False

    End Function

End Class
