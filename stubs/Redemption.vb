' Stand-in for Redemption (the "SSOutlook.SSRDOSession" COM session): RDOSession, bound to the
' Outlook stand-in's NameSpace through MAPIOBJECT, looks folders up by EntryID; RDOFolder wraps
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

        ''' <summary>The Outlook NameSpace (an Outlook Application is taken as its namespace).</summary>
        Public Property MAPIOBJECT As Object
            Get
                Return m_ns
            End Get
            Set(value As Object)
                If TypeOf value Is Microsoft.Office.Interop.Outlook.Application Then
                    m_ns = DirectCast(value, Microsoft.Office.Interop.Outlook.Application).Session
                Else
                    m_ns = DirectCast(value, Microsoft.Office.Interop.Outlook.NameSpace)
                End If
            End Set
        End Property

        ''' <summary>The folder with that EntryID; throws, as Outlook does, when there is none.</summary>
        Public Function GetFolderFromID(entryId As String, Optional storeId As Object = Nothing) As RDOFolder
            If m_ns Is Nothing Then Throw New COMException("The session is not logged on (MAPIOBJECT was not set).")
            Return New RDOFolder(m_ns.GetFolderFromID(entryId, storeId))
        End Function
    End Class

    ''' <summary>A folder found by RDOSession.</summary>
    Public Class RDOFolder

        Private m_folder As Microsoft.Office.Interop.Outlook.MAPIFolder

        Friend Sub New(folder As Microsoft.Office.Interop.Outlook.MAPIFolder)
            m_folder = folder
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_folder.Name
            End Get
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return m_folder.EntryID
            End Get
        End Property

        Public ReadOnly Property StoreID As String
            Get
                Return m_folder.StoreID
            End Get
        End Property
    End Class

End Namespace
