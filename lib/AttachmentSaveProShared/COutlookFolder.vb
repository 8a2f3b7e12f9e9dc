Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' One Outlook folder a rule watches, as stored with the rule: its name, ids and full path.
''' </summary>
Public Class COutlookFolder

    ''' <summary>The folder's display name, for instance "Inbox".</summary>
    Public Property Name As String = ""
    Public Property EntryId As String = ""
    Public Property StoreId As String = ""
    ''' <summary>The folder's FolderPath, for instance "\\Mailbox\Inbox\Invoices".</summary>
    Public Property FullPathName As String = ""

    ''' <summary>
    ''' Finds the Outlook folder this object names: by EntryId (with StoreId) when it has one,
    ''' otherwise by Name ("Inbox" is the default Inbox; other names are searched for in every store,
    ''' a name starting with "\\" is taken as a folder path). Fills in what this object lacks (the
    ''' ids, Name and FullPathName) and returns the folder, or Nothing when none is found.
    ''' </summary>
    Public Function FetchOutlookFolder(olApp As Microsoft.Office.Interop.Outlook.Application) As MAPIFolder
        Dim ns As [NameSpace]
        Dim folder As MAPIFolder = Nothing

        If olApp Is Nothing Then
            Return Nothing
        End If

        Try
            ns = olApp.GetNamespace("MAPI")

            If Not String.IsNullOrEmpty(EntryId) Then
                Try
                    If String.IsNullOrEmpty(StoreId) Then
                        folder = ns.GetFolderFromID(EntryId)
                    Else
                        folder = ns.GetFolderFromID(EntryId, StoreId)
                    End If
                Catch
                    ' GetFolderFromID throws when no folder has that id.
                    folder = Nothing
                End Try
            ElseIf Not String.IsNullOrEmpty(Name) Then
                If String.Equals(Name, "Inbox", StringComparison.OrdinalIgnoreCase) Then
                    folder = ns.GetDefaultFolder(OlDefaultFolders.olFolderInbox)
                Else
                    folder = SearchFolders(ns.Folders)
                End If
            End If

            If folder Is Nothing Then
                GlobalShared.WriteToLog("COutlookFolder.FetchOutlookFolder", "Folder not found: " & Name & " (EntryId " & EntryId & ")")
                Return Nothing
            End If

            If String.IsNullOrEmpty(EntryId) Then EntryId = folder.EntryID
            If String.IsNullOrEmpty(StoreId) Then StoreId = folder.StoreID
            If String.IsNullOrEmpty(Name) Then Name = folder.Name
            If String.IsNullOrEmpty(FullPathName) Then FullPathName = folder.FolderPath
            Return folder

        Catch ex As System.Exception
            GlobalShared.WriteToLog("COutlookFolder.FetchOutlookFolder", "Error: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Depth-first search of folders and their subfolders for the first whose Name (or, for a
    ''' name starting with "\\", whose FolderPath) equals this object's Name, ignoring case.
    ''' </summary>
    Private Function SearchFolders(folders As Folders) As MAPIFolder
        Dim byPath As Boolean = Name.StartsWith("\\")
        Dim found As MAPIFolder
        If folders Is Nothing Then
            Return Nothing
        End If
        For Each candidate As MAPIFolder In folders
            If byPath Then
                If String.Equals(candidate.FolderPath, Name, StringComparison.OrdinalIgnoreCase) Then
                    Return candidate
                End If
            ElseIf String.Equals(candidate.Name, Name, StringComparison.OrdinalIgnoreCase) Then
                Return candidate
            End If
            found = SearchFolders(candidate.Folders)
            If Not found Is Nothing Then
                Return found
            End If
        Next
        Return Nothing
    End Function

End Class
