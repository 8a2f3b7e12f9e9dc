Option Strict Off
Option Explicit On

''' <summary>
''' The folders a rule watches, in the order they were added.
''' </summary>
Public Class COutlookFolders

    Private ReadOnly m_folders As New List(Of COutlookFolder)

    Public ReadOnly Property Count As Integer
        Get
            Return m_folders.Count
        End Get
    End Property

    ''' <summary>The folder at index (0-based).</summary>
    Default Public ReadOnly Property Item(index As Integer) As COutlookFolder
        Get
            Return m_folders(index)
        End Get
    End Property

    Public Sub Add(folder As COutlookFolder)
        m_folders.Add(folder)
    End Sub

End Class
