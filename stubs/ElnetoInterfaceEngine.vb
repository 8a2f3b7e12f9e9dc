' Stand-in for the host program's engine API (ElnetoInterfaceEngine): the interfaces through which
' the host drives an options page (IModulePropAPI) and the page reaches the host's engine
' (IEngineAPI), plus CSIEngine, a plain engine that holds the Outlook stand-in and prints the
' messages sent to other modules.

Namespace ElnetoInterfaceEngine

    ''' <summary>
    ''' What the host calls on an options page it shows.
    ''' </summary>
    Public Interface IModulePropAPI
        ''' <summary>Hands the page the host object (late bound: Engine, OutlookApplication, OnStatusChange()).</summary>
        Sub SetHost(ByRef theHost As Object)
        ''' <summary>True when the page holds changes not yet applied.</summary>
        ReadOnly Property Dirty As Boolean
        ''' <summary>Turns the page's controls on or off.</summary>
        WriteOnly Property Enabled As Boolean
        ''' <summary>Saves the page's values.</summary>
        Sub Apply()
        ''' <summary>Reads the saved values into the page.</summary>
        Sub LoadValues()
        ''' <summary>A message from the host; the page's answer is returned.</summary>
        Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String
    End Interface

    ''' <summary>
    ''' What a page may call on the host's engine.
    ''' </summary>
    Public Interface IEngineAPI
        ''' <summary>The Outlook application the engine runs in.</summary>
        Property olApp As Microsoft.Office.Interop.Outlook.Application
        ''' <summary>Sends a message to another module of the host.</summary>
        Sub YSSendMessageToModule(moduleName As String, message As String)
    End Interface

    ''' <summary>
    ''' The engine stand-in: olApp is the Outlook application it was made with, and messages to
    ''' modules are written to standard output.
    ''' </summary>
    Public Class CSIEngine
        Implements IEngineAPI

        Private m_olApp As Microsoft.Office.Interop.Outlook.Application

        Public Sub New(olApp As Microsoft.Office.Interop.Outlook.Application)
            m_olApp = olApp
        End Sub

        Public Property olApp As Microsoft.Office.Interop.Outlook.Application Implements IEngineAPI.olApp
            Get
                Return m_olApp
            End Get
            Set(value As Microsoft.Office.Interop.Outlook.Application)
                m_olApp = value
            End Set
        End Property

        ''' <summary>Writes "[moduleName] message" to standard output.</summary>
        Public Sub YSSendMessageToModule(moduleName As String, message As String) Implements IEngineAPI.YSSendMessageToModule
            Console.Out.WriteLine("[" & moduleName & "] " & message)
            Console.Out.Flush()
        End Sub
    End Class

End Namespace
