' Stand-in for the Outlook object model's folders (Microsoft.Office.Interop.Outlook): MAPIFolder,
' Folders, Items and the folder picker dialog of NameSpace.PickFolder, over the mailbox file of
' Outlook.vb.

Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' A folder of the mailbox. It keeps only its EntryID and finds its element in the file each time.
    ''' </summary>
    Public Class MAPIFolder

        Private m_ns As [NameSpace]
        Private m_entryId As String

        Friend Sub New(ns As [NameSpace], entryId As String)
            m_ns = ns
            m_entryId = entryId
        End Sub

        Friend ReadOnly Property Session As [NameSpace]
            Get
                Return m_ns
            End Get
        End Property

        Friend ReadOnly Property Element As XElement
            Get
                m_ns.Store.Refresh()
                Dim e As XElement = m_ns.Store.FindFolder(m_entryId)
                If e Is Nothing Then Throw [NameSpace].NotFound()
                Return e
            End Get
        End Property

        Public ReadOnly Property [Class] As OlObjectClass
            Get
                Return OlObjectClass.olFolder
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return CStr(Element.Attribute("name"))
            End Get
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return m_entryId
            End Get
        End Property

        Public ReadOnly Property StoreID As String
            Get
                m_ns.Store.Refresh()
                Return m_ns.Store.StoreID
            End Get
        End Property

        ''' <summary>"\\Store root\Folder\Subfolder".</summary>
        Public ReadOnly Property FolderPath As String
            Get
                Dim names As New List(Of String)
                Dim e As XElement = Element
                While e IsNot Nothing AndAlso e.Name = "folder"
                    names.Insert(0, CStr(e.Attribute("name")))
                    e = e.Parent
                End While
                Return "\\" & String.Join("\", names)
            End Get
        End Property

        ''' <summary>The parent folder; the NameSpace for a store's root folder.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Dim p As XElement = Element.Parent
                If p IsNot Nothing AndAlso p.Name = "folder" Then Return New MAPIFolder(m_ns, CStr(p.Attribute("entryId")))
                Return m_ns
            End Get
        End Property

        Public ReadOnly Property Folders As Folders
            Get
                Return New Folders(m_ns, Me)
            End Get
        End Property

        ''' <summary>A snapshot of the folder's mails, taken now.</summary>
        Public ReadOnly Property Items As Items
            Get
                ' Outlook's Items collection is live, so deleting mails while looping forward over
                ' it skips some; this list is copied once and keeps its length until Items is read
                ' again.
                Dim list As New List(Of MailItem)
                ' Only mail elements become items here, whereas the Items of an Outlook folder can
                ' also hold other item kinds such as meeting requests and reports.
                For Each m As XElement In Element.Elements("mail")
                    list.Add(New MailItem(m_ns, m_entryId, New XElement(m)))
                Next
                Return New Items(list)
            End Get
        End Property

    End Class

    ''' <summary>The subfolders of a folder (or the store folders of the namespace).</summary>
    Public Class Folders
        Implements IEnumerable

        ''' <summary>
        ''' Unlike Outlook's Folders, this class has no Count and no Add, so callers can only index
        ''' it or enumerate it.
        ''' </summary>
        Private m_ns As [NameSpace]
        Private m_owner As MAPIFolder

        Friend Sub New(ns As [NameSpace], owner As MAPIFolder)
            m_ns = ns
            m_owner = owner
        End Sub

        Private Function List() As List(Of MAPIFolder)
            Dim parentElement As XElement
            If m_owner Is Nothing Then
                m_ns.Store.Refresh()
                parentElement = m_ns.Store.Doc.Root
            Else
                parentElement = m_owner.Element
            End If
            Dim result As New List(Of MAPIFolder)
            For Each f As XElement In parentElement.Elements("folder")
                result.Add(New MAPIFolder(m_ns, CStr(f.Attribute("entryId"))))
            Next
            Return result
        End Function

        ''' <summary>1-based index or a folder name.</summary>
        Default Public ReadOnly Property Item(index As Object) As MAPIFolder
            Get
                Dim all As List(Of MAPIFolder) = List()
                If TypeOf index Is String Then
                    For Each f As MAPIFolder In all
                        If String.Equals(f.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return f
                    Next
                    Throw [NameSpace].NotFound()
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > all.Count Then Throw New IndexOutOfRangeException("Array index out of bounds.")
                Return all(i - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' The mails of a folder as they were when MAPIFolder.Items was read, with a cursor for
    ''' GetLast/GetPrevious (Nothing past either end).
    ''' </summary>
    Public Class Items
        Implements IEnumerable

        Private m_items As List(Of MailItem)
        Private m_cursor As Integer = -1

        Friend Sub New(items As List(Of MailItem))
            m_items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_items.Count
            End Get
        End Property

        ''' <summary>1-based.</summary>
        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > m_items.Count Then Throw New IndexOutOfRangeException("Array index out of bounds.")
                Return m_items(i - 1)
            End Get
        End Property

        Private Function At(i As Integer) As Object
            If i < 0 Then
                m_cursor = -1
                Return Nothing
            End If
            If i >= m_items.Count Then
                m_cursor = m_items.Count
                Return Nothing
            End If
            m_cursor = i
            Return m_items(i)
        End Function

        ''' <summary>
        ''' Outlook's Items also offers GetFirst and GetNext, along with Sort, Restrict and Find;
        ''' this class only walks backwards from the end.
        ''' </summary>
        Public Function GetLast() As Object
            Return At(m_items.Count - 1)
        End Function

        Public Function GetPrevious() As Object
            Return At(m_cursor - 1)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_items.GetEnumerator()
        End Function
    End Class

    ''' <summary>The small modal dialog of NameSpace.PickFolder: a list of folder paths with OK and Cancel.</summary>
    Friend Class PickFolderDialog
        Inherits Form

        Private WithEvents lstFolders As New ListBox()
        Private WithEvents cmdOK As New Button()
        Private cmdCancel As New Button()
        Private m_folders As List(Of MAPIFolder)

        ''' <summary>
        ''' Outlook's PickFolder shows a folder tree, while this dialog shows a flat list of full
        ''' folder paths in the order the caller passes them.
        ''' </summary>
        Public Sub New(folders As List(Of MAPIFolder))
            m_folders = folders
            Text = "Select Folder"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New System.Drawing.Size(360, 300)

            lstFolders.Name = "lstFolders"
            lstFolders.SetBounds(10, 10, 340, 245)
            For Each f As MAPIFolder In folders
                lstFolders.Items.Add(f.FolderPath)
            Next
            If lstFolders.Items.Count > 0 Then lstFolders.SelectedIndex = 0

            cmdOK.Name = "cmdOK"
            cmdOK.Text = "OK"
            cmdOK.SetBounds(194, 265, 75, 25)
            cmdCancel.Name = "cmdCancel"
            cmdCancel.Text = "Cancel"
            cmdCancel.DialogResult = DialogResult.Cancel
            cmdCancel.SetBounds(275, 265, 75, 25)

            Controls.Add(lstFolders)
            Controls.Add(cmdOK)
            Controls.Add(cmdCancel)
            AcceptButton = cmdOK
            CancelButton = cmdCancel
        End Sub

        ''' <summary>The folder chosen when the dialog closed with OK.</summary>
        Public Property SelectedFolder As MAPIFolder

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
            If lstFolders.SelectedIndex < 0 Then Return
            SelectedFolder = m_folders(lstFolders.SelectedIndex)
            DialogResult = DialogResult.OK
        End Sub

        Private Sub lstFolders_DoubleClick(sender As Object, e As EventArgs) Handles lstFolders.DoubleClick
            cmdOK_Click(sender, e)
        End Sub
    End Class

End Namespace
