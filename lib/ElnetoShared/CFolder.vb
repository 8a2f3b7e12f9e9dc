''' <summary>
''' One Outlook folder as the folder pickers hand it back: its name and the two ids that find it
''' again through NameSpace.GetFolderFromID. Dictionaries of CFolder are keyed EntryId &amp; ":" &amp; StoreId.
''' </summary>
Public Class CFolder

    ''' <summary>The folder's name, as Outlook shows it (MAPIFolder.Name).</summary>
    Public Property Name As String = ""

    ''' <summary>The folder's MAPIFolder.EntryID.</summary>
    Public Property EntryId As String = ""

    ''' <summary>The MAPIFolder.StoreID of the store that holds the folder.</summary>
    Public Property StoreId As String = ""

End Class
