' The host's part: opens the Outlook stand-in on a mailbox file, makes the engine and the host
' object, hands the host to the options page (UC1) and shows the page in a window with Apply and
' Close. Start: mono Host.exe [mailbox.xml]  (without an argument: OUTLOOK_STUB_MAILBOX, else the
' sample mailbox beside Stubs.dll).

Imports ElnetoInterfaceEngine

''' <summary>
''' The host object the page gets through SetHost. The page calls its members late bound.
''' </summary>
Public Class PropertyPageHost

    Private m_engine As IEngineAPI
    Private m_olApp As Microsoft.Office.Interop.Outlook.Application

    ''' <summary>Raised when the page reports a change (OnStatusChange).</summary>
    Public Event StatusChanged As EventHandler

    Public Sub New(engine As IEngineAPI, olApp As Microsoft.Office.Interop.Outlook.Application)
        m_engine = engine
        m_olApp = olApp
    End Sub

    Public ReadOnly Property Engine As IEngineAPI
        Get
            Return m_engine
        End Get
    End Property

    Public ReadOnly Property OutlookApplication As Microsoft.Office.Interop.Outlook.Application
        Get
            Return m_olApp
        End Get
    End Property

    ''' <summary>Called by the page when one of its values changed.</summary>
    Public Sub OnStatusChange()
        RaiseEvent StatusChanged(Me, EventArgs.Empty)
    End Sub
End Class

''' <summary>The window showing the page, with Apply and Close.</summary>
Public Class HostForm
    Inherits Form

    Private m_page As IModulePropAPI
    Private WithEvents m_host As PropertyPageHost
    Private WithEvents cmdApply As New Button()
    Private WithEvents cmdClose As New Button()

    Public Sub New(page As UserControl, host As PropertyPageHost)
        m_page = DirectCast(page, IModulePropAPI)
        m_host = host
        Text = "Attachment Save Pro - Options"
        StartPosition = FormStartPosition.CenterScreen

        Dim buttons As New FlowLayoutPanel()
        buttons.FlowDirection = FlowDirection.RightToLeft
        buttons.Dock = DockStyle.Bottom
        buttons.Height = 36
        buttons.Padding = New Padding(4)
        cmdClose.Name = "cmdClose"
        cmdClose.Text = "Close"
        cmdApply.Name = "cmdApply"
        cmdApply.Text = "Apply"
        cmdApply.Enabled = False
        buttons.Controls.Add(cmdClose)
        buttons.Controls.Add(cmdApply)

        page.Dock = DockStyle.Fill
        ClientSize = New System.Drawing.Size(page.Width, page.Height + buttons.Height)
        Controls.Add(page)
        Controls.Add(buttons)
        CancelButton = cmdClose
    End Sub

    Private Sub m_host_StatusChanged(sender As Object, e As EventArgs) Handles m_host.StatusChanged
        cmdApply.Enabled = True
    End Sub

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        m_page.Apply()
        cmdApply.Enabled = False
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class

Module Program

    <STAThread>
    Sub Main(args As String())
        Application.EnableVisualStyles()

        Dim olApp As Microsoft.Office.Interop.Outlook.Application
        Try
            If args.Length > 0 Then
                olApp = New Microsoft.Office.Interop.Outlook.Application(args(0))
            Else
                olApp = New Microsoft.Office.Interop.Outlook.Application()
            End If
        Catch ex As Exception
            Console.Error.WriteLine("Could not open the mailbox: " & ex.Message)
            Environment.ExitCode = 1
            Return
        End Try
        Dim engine As New CSIEngine(olApp)
        Dim host As New PropertyPageHost(engine, olApp)

        Dim page As New AttachmentSaveProProp.UC1()
        Dim hostObject As Object = host
        DirectCast(page, IModulePropAPI).SetHost(hostObject)

        Application.Run(New HostForm(page, host))
    End Sub

End Module
