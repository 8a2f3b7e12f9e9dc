' Stand-in for the Outlook object model's mails (Microsoft.Office.Interop.Outlook): MailItem,
' Attachments and Attachment, over the mailbox file of Outlook.vb. A MailItem works on its own copy
' of the mail; Save, Delete and Move write the change to the mailbox file.

Imports System.IO
Imports System.Text
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>A mail of the mailbox.</summary>
    Public Class MailItem

        Private m_ns As [NameSpace]
        Private m_folderId As String
        Private m_el As XElement

        Friend Sub New(ns As [NameSpace], folderId As String, element As XElement)
            m_ns = ns
            m_folderId = folderId
            m_el = element
        End Sub

        ''' <summary>This item's own copy of the mail element.</summary>
        Friend ReadOnly Property Element As XElement
            Get
                Return m_el
            End Get
        End Property

        Private Function GetText(name As String) As String
            Dim e As XElement = m_el.Element(name)
            If e Is Nothing Then Return ""
            Return e.Value
        End Function

        Private Sub SetText(name As String, value As String)
            Dim e As XElement = m_el.Element(name)
            If e Is Nothing Then
                e = New XElement(name)
                Dim firstAttachment As XElement = m_el.Element("attachment")
                If firstAttachment Is Nothing Then m_el.Add(e) Else firstAttachment.AddBeforeSelf(e)
            End If
            e.Value = If(value, "")
        End Sub

        Public ReadOnly Property [Class] As OlObjectClass
            Get
                Return OlObjectClass.olMail
            End Get
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return CStr(m_el.Attribute("entryId"))
            End Get
        End Property

        Public ReadOnly Property Subject As String
            Get
                Return GetText("subject")
            End Get
        End Property

        Public ReadOnly Property SenderName As String
            Get
                Return GetText("senderName")
            End Get
        End Property

        Public ReadOnly Property SenderEmailAddress As String
            Get
                Return GetText("senderEmailAddress")
            End Get
        End Property

        Public ReadOnly Property [To] As String
            Get
                Return GetText("to")
            End Get
        End Property

        Public ReadOnly Property CC As String
            Get
                Return GetText("cc")
            End Get
        End Property

        ''' <summary>From &lt;receivedTime&gt;: an ISO date-time, or daysAgo="N" time="hh:mm" (N days before today).</summary>
        Public ReadOnly Property ReceivedTime As Date
            Get
                Dim e As XElement = m_el.Element("receivedTime")
                If e Is Nothing Then Return #1/1/4501#
                If e.Attribute("daysAgo") IsNot Nothing Then
                    Dim result As Date = Date.Today.AddDays(-CDbl(e.Attribute("daysAgo").Value))
                    If e.Attribute("time") IsNot Nothing Then
                        result = result.Add(TimeSpan.Parse(e.Attribute("time").Value, Globalization.CultureInfo.InvariantCulture))
                    End If
                    Return result
                End If
                Return Date.Parse(e.Value, Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Property UnRead As Boolean
            Get
                Return String.Equals(GetText("unread").Trim(), "true", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(value As Boolean)
                SetText("unread", If(value, "true", "false"))
            End Set
        End Property

        ''' <summary>Category names separated by ", ".</summary>
        Public Property Categories As String
            Get
                Return GetText("categories")
            End Get
            Set(value As String)
                SetText("categories", value)
            End Set
        End Property

        Public Property Body As String
            Get
                Return GetText("body")
            End Get
            Set(value As String)
                SetText("body", value)
            End Set
        End Property

        Public ReadOnly Property Attachments As Attachments
            Get
                Return New Attachments(Me)
            End Get
        End Property

        ''' <summary>The folder the mail is in.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return New MAPIFolder(m_ns, m_folderId)
            End Get
        End Property

        ''' <summary>Writes this item's state to the mailbox file.</summary>
        Public Sub Save()
            Dim store As MailboxFile = m_ns.Store
            store.Refresh()
            Dim original As XElement = store.FindMail(EntryID)
            If original IsNot Nothing Then
                original.ReplaceWith(New XElement(m_el))
            Else
                AddToFolder(store, m_folderId, New XElement(m_el))
            End If
            store.Write()
        End Sub

        ''' <summary>Removes the mail from its folder and writes the mailbox file.</summary>
        Public Sub Delete()
            ' Outlook's MailItem.Delete moves a mail that is outside Deleted Items into that
            ' folder; this stub removes the element from the mailbox file outright, so nothing is
            ' left to restore.
            Dim store As MailboxFile = m_ns.Store
            store.Refresh()
            Dim original As XElement = store.FindMail(EntryID)
            If original Is Nothing Then Throw [NameSpace].NotFound()
            original.Remove()
            store.Write()
        End Sub

        ''' <summary>Moves the mail (with any unsaved changes) to destFolder; returns the moved mail.</summary>
        Public Function Move(destFolder As MAPIFolder) As Object
            If destFolder Is Nothing Then Throw New ArgumentNullException("destFolder")
            Dim destNs As [NameSpace] = destFolder.Session
            ' Check the destination first, so a failed move leaves the mail where it was.
            Dim destId As String = CStr(destFolder.Element.Attribute("entryId"))

            Dim store As MailboxFile = m_ns.Store
            store.Refresh()
            Dim original As XElement = store.FindMail(EntryID)
            If original IsNot Nothing Then
                original.Remove()
                store.Write()
            End If

            destNs.Store.Refresh()
            AddToFolder(destNs.Store, destId, New XElement(m_el))
            destNs.Store.Write()

            m_ns = destNs
            m_folderId = destId
            Return New MailItem(destNs, destId, New XElement(m_el))
        End Function

        Private Shared Sub AddToFolder(store As MailboxFile, folderId As String, mail As XElement)
            Dim folder As XElement = store.FindFolder(folderId)
            If folder Is Nothing Then Throw [NameSpace].NotFound()
            Dim lastMail As XElement = Nothing
            For Each m As XElement In folder.Elements("mail")
                lastMail = m
            Next
            If lastMail IsNot Nothing Then
                lastMail.AddAfterSelf(mail)
            Else
                folder.AddFirst(mail)
            End If
        End Sub

        ''' <summary>
        ''' Writes the mail to a file: text for olTXT, RTF for olRTF, HTML for olHTML, the stand-in's
        ''' XML form of the mail for olMSG, olTemplate and olDoc.
        ''' </summary>
        Public Sub SaveAs(path As String, Optional type As Object = OlSaveAsType.olMSG)
            ' Outlook writes a binary .msg, .oft or .doc file for olMSG, olTemplate and olDoc.
            ' Here all three fall to Case Else and produce the same XML document, and so does any
            ' other value such as olMHTML.
            Dim format As OlSaveAsType = OlSaveAsType.olMSG
            If type IsNot Nothing AndAlso Not TypeOf type Is System.Reflection.Missing Then format = CType(CInt(type), OlSaveAsType)
            Select Case format
                Case OlSaveAsType.olTXT
                    File.WriteAllText(path, AsText(), New UTF8Encoding(False))
                Case OlSaveAsType.olRTF
                    File.WriteAllText(path, AsRtf(), Encoding.ASCII)
                Case OlSaveAsType.olHTML
                    File.WriteAllText(path, AsHtml(), New UTF8Encoding(False))
                Case Else
                    Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XElement(m_el))
                    doc.Save(path)
            End Select
        End Sub

        Private Function HeaderLines() As List(Of KeyValuePair(Of String, String))
            Dim lines As New List(Of KeyValuePair(Of String, String))
            lines.Add(New KeyValuePair(Of String, String)("From", SenderName & " <" & SenderEmailAddress & ">"))
            lines.Add(New KeyValuePair(Of String, String)("Sent", ReceivedTime.ToString("yyyy-MM-dd HH:mm", Globalization.CultureInfo.InvariantCulture)))
            lines.Add(New KeyValuePair(Of String, String)("To", [To]))
            If CC <> "" Then lines.Add(New KeyValuePair(Of String, String)("Cc", CC))
            lines.Add(New KeyValuePair(Of String, String)("Subject", Subject))
            Dim names As New List(Of String)
            For Each a As Attachment In Attachments
                names.Add(a.FileName)
            Next
            If names.Count > 0 Then lines.Add(New KeyValuePair(Of String, String)("Attachments", String.Join("; ", names)))
            Return lines
        End Function

        Private Function AsText() As String
            Dim sb As New StringBuilder()
            For Each kv In HeaderLines()
                sb.Append(kv.Key).Append(":").Append(vbTab).Append(kv.Value).Append(vbCrLf)
            Next
            sb.Append(vbCrLf).Append(Body)
            Return sb.ToString()
        End Function

        Private Shared Function RtfEscape(s As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In If(s, "")
                Select Case c
                    Case "\"c, "{"c, "}"c
                        sb.Append("\").Append(c)
                    Case ChrW(10)
                        sb.Append("\par" & vbCrLf)
                    Case ChrW(13)
                    Case Else
                        If AscW(c) > 127 Then
                            sb.Append("\u").Append(CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0))).Append("?")
                        Else
                            sb.Append(c)
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Function AsRtf() As String
            Dim sb As New StringBuilder()
            sb.Append("{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\f0\fs22" & vbCrLf)
            For Each kv In HeaderLines()
                sb.Append("{\b ").Append(RtfEscape(kv.Key)).Append(":}\tab ").Append(RtfEscape(kv.Value)).Append("\par" & vbCrLf)
            Next
            sb.Append("\par" & vbCrLf).Append(RtfEscape(Body)).Append("}")
            Return sb.ToString()
        End Function

        Private Function AsHtml() As String
            Dim enc = Function(s As String) System.Net.WebUtility.HtmlEncode(If(s, ""))
            Dim sb As New StringBuilder()
            sb.Append("<html><head><meta charset=""utf-8""><title>").Append(enc(Subject)).Append("</title></head><body>" & vbCrLf)
            sb.Append("<table>" & vbCrLf)
            For Each kv In HeaderLines()
                sb.Append("<tr><th align=""left"">").Append(enc(kv.Key)).Append(":</th><td>").Append(enc(kv.Value)).Append("</td></tr>" & vbCrLf)
            Next
            sb.Append("</table><hr>" & vbCrLf)
            sb.Append("<pre>").Append(enc(Body)).Append("</pre>" & vbCrLf)
            sb.Append("</body></html>" & vbCrLf)
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>The attachments of a mail (changes are kept by the mail's Save).</summary>
    Public Class Attachments
        Implements IEnumerable

        Private m_mail As MailItem

        Friend Sub New(mail As MailItem)
            m_mail = mail
        End Sub

        Private Function List() As List(Of Attachment)
            Dim result As New List(Of Attachment)
            For Each a As XElement In m_mail.Element.Elements("attachment")
                result.Add(New Attachment(a))
            Next
            Return result
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        ''' <summary>1-based.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Attachment
            Get
                Dim all As List(Of Attachment) = List()
                If index < 1 OrElse index > all.Count Then Throw New IndexOutOfRangeException("Array index out of bounds.")
                Return all(index - 1)
            End Get
        End Property

        ''' <summary>Attaches a file (its bytes are read now).</summary>
        Public Function Add(source As Object, Optional type As Object = Nothing) As Attachment
            ' Outlook's Attachments.Add also takes Position and DisplayName and accepts an Outlook
            ' item as the source. This stub takes neither of those arguments, accepts only a file
            ' path, and names the attachment after that file.
            Dim attachType As OlAttachmentType = OlAttachmentType.olByValue
            If type IsNot Nothing AndAlso Not TypeOf type Is System.Reflection.Missing Then attachType = CType(CInt(type), OlAttachmentType)

            Dim e As New XElement("attachment", New XAttribute("fileName", Path.GetFileName(CStr(source))), New XAttribute("type", CInt(attachType)), Convert.ToBase64String(File.ReadAllBytes(CStr(source))))
            Dim existing As List(Of Attachment) = List()
            If existing.Count = 0 Then
                m_mail.Element.Add(e)
            Else
                existing(existing.Count - 1).Element.AddAfterSelf(e)
            End If
            Return New Attachment(e)
        End Function

        ''' <summary>Removes the attachment at that 1-based index.</summary>
        Public Sub Remove(index As Integer)
            Item(index).Delete()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    ''' <summary>An attachment of a mail.</summary>
    Public Class Attachment

        Private m_el As XElement

        Friend Sub New(element As XElement)
            m_el = element
        End Sub

        Friend ReadOnly Property Element As XElement
            Get
                Return m_el
            End Get
        End Property

        ''' <summary>The attachment's bytes: base64 content, or text when encoding="text"; repeat="N" repeats it.</summary>
        Friend Function Content() As Byte()
            Dim data As Byte()
            If String.Equals(CStr(m_el.Attribute("encoding")), "text", StringComparison.OrdinalIgnoreCase) Then
                data = Encoding.UTF8.GetBytes(m_el.Value)
            Else
                data = Convert.FromBase64String(m_el.Value.Trim())
            End If
            Dim times As Integer = 1
            If m_el.Attribute("repeat") IsNot Nothing Then times = Math.Max(1, CInt(m_el.Attribute("repeat").Value))
            If times = 1 Then Return data
            Dim result(data.Length * times - 1) As Byte
            For i As Integer = 0 To times - 1
                Buffer.BlockCopy(data, 0, result, i * data.Length, data.Length)
            Next
            Return result
        End Function

        Public ReadOnly Property FileName As String
            Get
                Return CStr(m_el.Attribute("fileName"))
            End Get
        End Property

        ''' <summary>The size in bytes.</summary>
        Public ReadOnly Property Size As Integer
            Get
                Return Content().Length
            End Get
        End Property

        Public ReadOnly Property Type As OlAttachmentType
            Get
                Dim t As String = CStr(m_el.Attribute("type"))
                If String.IsNullOrEmpty(t) Then Return OlAttachmentType.olByValue
                Return CType(CInt(t), OlAttachmentType)
            End Get
        End Property

        Public Sub SaveAsFile(path As String)
            File.WriteAllBytes(path, Content())
        End Sub

        ''' <summary>Removes the attachment from the mail (kept by the mail's Save).</summary>
        Public Sub Delete()
            If m_el.Parent IsNot Nothing Then m_el.Remove()
        End Sub
    End Class

End Namespace
