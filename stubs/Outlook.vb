' Stand-in for the Outlook object model (Microsoft.Office.Interop.Outlook): Application, NameSpace,
' Categories and the enums, over a mailbox kept in an XML file (see SampleMailbox.xml). The
' mailbox file is the one the environment variable OUTLOOK_STUB_MAILBOX names, else
' SampleMailbox.xml beside Stubs.dll. Folders and mails are in OutlookFolders.vb and OutlookMail.vb.
'
' Mailbox file:
'   <mailbox storeId="...">
'     <categories><category name="Red Category"/>...</categories>
'     <folder name="Personal Folders" entryId="...">          (the store's root folder)
'       <folder name="Inbox" entryId="..." default="Inbox">     (default="Inbox" / "SentMail")
'         <mail entryId="...">
'           <subject/> <senderName/> <senderEmailAddress/> <to/> <cc/>
'           <receivedTime>2026-01-31T09:15:00</receivedTime>  or  <receivedTime daysAgo="3" time="09:15"/>
'           <unread>true</unread> <categories>Red Category, Saved</categories> <body/>
'           <attachment fileName="a.pdf" type="1">base64</attachment>
'             (optional: encoding="text" for plain text content, repeat="N" repeats the content N times)
'         </mail>
'         <folder .../>
' Folders and mails without entryId (and a mailbox without storeId) get new ids when the file is
' opened, and those are written to the file so they stay the same from run to run.

Imports System.IO
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlObjectClass
        olNamespace = 1
        olFolder = 2
        olMail = 43
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
    End Enum

    Public Enum OlSaveAsType
        olTXT = 0
        olRTF = 1
        olTemplate = 2
        olMSG = 3
        olDoc = 4
        olHTML = 5
    End Enum

    Public Enum OlAttachmentType
        olByValue = 1
        olByReference = 4
        olEmbeddeditem = 5
        olOLE = 6
    End Enum

    ''' <summary>
    ''' The Outlook application: opens the mailbox file and hands out its MAPI namespace.
    ''' </summary>
    Public Class Application

        ''' <summary>The environment variable that names the mailbox file.</summary>
        Public Const MailboxEnvironmentVariable As String = "OUTLOOK_STUB_MAILBOX"

        Private m_namespace As [NameSpace]

        ''' <summary>Opens the mailbox named by OUTLOOK_STUB_MAILBOX, else SampleMailbox.xml beside Stubs.dll.</summary>
        Public Sub New()
            Me.New(DefaultMailboxPath())
        End Sub

        ''' <summary>Opens the given mailbox file.</summary>
        Public Sub New(mailboxPath As String)
            m_namespace = New [NameSpace](New MailboxFile(mailboxPath))
        End Sub

        Friend Shared Function DefaultMailboxPath() As String
            Dim fromEnv As String = Environment.GetEnvironmentVariable(MailboxEnvironmentVariable)
            If Not String.IsNullOrEmpty(fromEnv) Then Return fromEnv
            Return Path.Combine(Path.GetDirectoryName(GetType(Application).Assembly.Location), "SampleMailbox.xml")
        End Function

        ''' <summary>The namespace ("MAPI" is the only kind there is).</summary>
        Public Function GetNamespace(type As String) As [NameSpace]
            Return m_namespace
        End Function

        Public ReadOnly Property Version As String
            Get
                Return "16.0.0.0"
            End Get
        End Property
    End Class

    ''' <summary>The class COM callers create; the same as Application.</summary>
    Public Class ApplicationClass
        Inherits Application

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>
    ''' The MAPI namespace of the mailbox file: its store folders, default folders, categories.
    ''' </summary>
    Public Class [NameSpace]

        Friend ReadOnly Store As MailboxFile

        Friend Sub New(store As MailboxFile)
            Me.Store = store
        End Sub

        Public ReadOnly Property [Class] As OlObjectClass
            Get
                Return OlObjectClass.olNamespace
            End Get
        End Property

        ''' <summary>The store's top-level folder(s).</summary>
        Public ReadOnly Property Folders As Folders
            Get
                Return New Folders(Me, Nothing)
            End Get
        End Property

        ''' <summary>The namespace itself (what a Redemption session is bound to).</summary>
        Public ReadOnly Property MAPIOBJECT As Object
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Categories As Categories
            Get
                Store.Refresh()
                Dim names As New List(Of String)
                Dim list As XElement = Store.Doc.Root.Element("categories")
                If list IsNot Nothing Then
                    For Each c As XElement In list.Elements("category")
                        names.Add(CStr(c.Attribute("name")))
                    Next
                End If
                Return New Categories(names)
            End Get
        End Property

        Public Function GetDefaultFolder(folderType As OlDefaultFolders) As MAPIFolder
            Store.Refresh()
            Dim wanted As String = If(folderType = OlDefaultFolders.olFolderInbox, "Inbox", "SentMail")
            Dim fallbackName As String = If(folderType = OlDefaultFolders.olFolderInbox, "Inbox", "Sent Items")
            Dim found As XElement = Nothing
            For Each f As XElement In Store.Doc.Root.Descendants("folder")
                If String.Equals(CStr(f.Attribute("default")), wanted, StringComparison.OrdinalIgnoreCase) Then
                    found = f
                    Exit For
                End If
            Next
            If found Is Nothing Then
                For Each root As XElement In Store.Doc.Root.Elements("folder")
                    For Each f As XElement In root.Elements("folder")
                        If String.Equals(CStr(f.Attribute("name")), fallbackName, StringComparison.OrdinalIgnoreCase) Then
                            found = f
                            Exit For
                        End If
                    Next
                    If found IsNot Nothing Then Exit For
                Next
            End If
            If found Is Nothing Then Throw NotFound()
            Return New MAPIFolder(Me, CStr(found.Attribute("entryId")))
        End Function

        ''' <summary>The folder with that EntryID; throws when there is none (or the store ID is another store's).</summary>
        Public Function GetFolderFromID(entryID As String, Optional storeID As Object = Nothing) As MAPIFolder
            Store.Refresh()
            Dim storeText As String = If(storeID Is Nothing OrElse TypeOf storeID Is System.Reflection.Missing, "", CStr(storeID))
            If storeText <> "" AndAlso Not String.Equals(storeText, Store.StoreID, StringComparison.OrdinalIgnoreCase) Then
                Throw NotFound()
            End If
            If Store.FindFolder(entryID) Is Nothing Then Throw NotFound()
            Return New MAPIFolder(Me, Store.FindFolder(entryID).Attribute("entryId").Value)
        End Function

        ''' <summary>Shows a dialog of the folders' paths; the chosen folder, Nothing on Cancel.</summary>
        Public Function PickFolder() As MAPIFolder
            Dim all As New List(Of MAPIFolder)
            For Each f As MAPIFolder In Folders
                AddWithSubfolders(f, all)
            Next
            Using dlg As New PickFolderDialog(all)
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedFolder
            End Using
            Return Nothing
        End Function

        Private Shared Sub AddWithSubfolders(folder As MAPIFolder, all As List(Of MAPIFolder))
            all.Add(folder)
            For Each child As MAPIFolder In folder.Folders
                AddWithSubfolders(child, all)
            Next
        End Sub

        Friend Shared Function NotFound() As Exception
            Return New System.Runtime.InteropServices.COMException("The operation failed. An object could not be found.", &H8004010F)
        End Function
    End Class

    ''' <summary>The mailbox's category names.</summary>
    Public Class Categories
        Implements IEnumerable

        Private m_items As New List(Of Category)

        Friend Sub New(names As IEnumerable(Of String))
            For Each n As String In names
                m_items.Add(New Category(n))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_items.Count
            End Get
        End Property

        ''' <summary>1-based index or a category name.</summary>
        Default Public ReadOnly Property Item(index As Object) As Category
            Get
                If TypeOf index Is String Then
                    For Each c As Category In m_items
                        If String.Equals(c.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    Throw [NameSpace].NotFound()
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > m_items.Count Then Throw New IndexOutOfRangeException("Array index out of bounds.")
                Return m_items(i - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_items.GetEnumerator()
        End Function
    End Class

    Public Class Category
        Private m_name As String

        Friend Sub New(name As String)
            m_name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_name
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The mailbox XML file: loaded when opened, loaded again when someone else changed it, and
    ''' written after each change.
    ''' </summary>
    Friend Class MailboxFile
        Public ReadOnly FilePath As String
        Public Doc As XDocument
        Private m_stamp As String = ""

        Public Sub New(path As String)
            FilePath = System.IO.Path.GetFullPath(path)
            If Not File.Exists(FilePath) Then
                Throw New FileNotFoundException("Outlook stand-in: mailbox file not found: " & FilePath, FilePath)
            End If
            Load()
        End Sub

        Public ReadOnly Property StoreID As String
            Get
                Return CStr(Doc.Root.Attribute("storeId"))
            End Get
        End Property

        Private Function CurrentStamp() As String
            Dim info As New FileInfo(FilePath)
            If Not info.Exists Then Return ""
            Return info.LastWriteTimeUtc.Ticks.ToString() & ":" & info.Length.ToString()
        End Function

        Private Sub Load()
            Doc = XDocument.Load(FilePath, LoadOptions.None)
            m_stamp = CurrentStamp()
            Dim changed As Boolean = False
            If Doc.Root.Attribute("storeId") Is Nothing Then
                Doc.Root.SetAttributeValue("storeId", NewId())
                changed = True
            End If
            For Each e As XElement In Doc.Root.Descendants()
                If (e.Name = "folder" OrElse e.Name = "mail") AndAlso String.IsNullOrEmpty(CStr(e.Attribute("entryId"))) Then
                    e.SetAttributeValue("entryId", NewId())
                    changed = True
                End If
            Next
            If changed Then
                Try
                    Write()
                Catch ex As Exception
                    ' A read-only file keeps the ids for this run only.
                End Try
            End If
        End Sub

        ''' <summary>Loads the file again when it changed since this object last read or wrote it.</summary>
        Public Sub Refresh()
            If CurrentStamp() <> m_stamp Then Load()
        End Sub

        Public Sub Write()
            Doc.Save(FilePath)
            m_stamp = CurrentStamp()
        End Sub

        Public Shared Function NewId() As String
            Return "00000000" & Guid.NewGuid().ToString("N").ToUpperInvariant()
        End Function

        Private Function FindById(kind As String, entryId As String) As XElement
            If String.IsNullOrEmpty(entryId) Then Return Nothing
            For Each e As XElement In Doc.Root.Descendants(kind)
                If String.Equals(CStr(e.Attribute("entryId")), entryId, StringComparison.OrdinalIgnoreCase) Then Return e
            Next
            Return Nothing
        End Function

        Public Function FindFolder(entryId As String) As XElement
            Return FindById("folder", entryId)
        End Function

        Public Function FindMail(entryId As String) As XElement
            Return FindById("mail", entryId)
        End Function
    End Class

End Namespace
