' Stand-in for Redemption (the "SSOutlook.SSRDOSession" COM session): RDOSession, bound to the
' Outlook stand-in's NameSpace through MAPIOBJECT, looks folders up by EntryID; RDOFolder stands for
' the folder it found. VB's CreateObject("SSOutlook.SSRDOSession", "") finds RDOSession by its
' ProgId in the loaded Stubs assembly.

Imports System.Runtime.InteropServices

Namespace Redemption

    ''' <summary>A session over the MAPI session of the Outlook namespace handed in as MAPIOBJECT.</summary>
    <ComVisible(True), ProgId("SSOutlook.SSRDOSession")>
    Public Class RDOSession

        Private m_ns As Microsoft.Office.Interop.Outlook.NameSpace

        Public Sub New()
        End Sub

        ''' <summary>The Outlook NameSpace whose MAPI session this session shares.</summary>
        Public WriteOnly Property MAPIOBJECT As Object
            Set(value As Object)
                m_ns = DirectCast(value, Microsoft.Office.Interop.Outlook.NameSpace)
            End Set
        End Property

        ''' <summary>The folder with that EntryID; throws, as Outlook does, when there is none.</summary>
        Public Function GetFolderFromID(entryId As String, Optional storeId As Object = Nothing) As RDOFolder
            If m_ns Is Nothing Then Throw New COMException("The session is not logged on (MAPIOBJECT was not set).")
            m_ns.GetFolderFromID(entryId, storeId)
            Return New RDOFolder
        End Function
    End Class

    ''' <summary>A folder found by RDOSession (the add-in only tests whether one was found).</summary>
    Public Class RDOFolder
    End Class

End Namespace
