' Stand-in for ComponentOne C1.Win.C1Command (C1DockingTab, C1DockingTabPage): a plain Windows Forms
' TabControl and TabPage with the settings the add-in's designers make. Written from the callers in src/.
Imports System.ComponentModel
Imports System.Drawing

Namespace C1.Win.C1Command

    ''' <summary>Shape of the tabs. Kept only; the stand-in draws TabControl tabs.</summary>
    Public Enum TabStyleEnum
        Office2007
    End Enum

    ''' <summary>The look the designers ask for. Kept only.</summary>
    Public Enum VisualStyle
        Custom
        Office2010Blue
    End Enum

    ''' <summary>
    ''' A TabControl. A SelectedIndex set while the designer initializes, or before there are pages,
    ''' is remembered and applied at EndInit (or at the next layout with pages), brought into the range
    ''' of the pages there are: the designers set indexes past the last page.
    ''' </summary>
    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Private m_initializing As Boolean
        Private m_pendingIndex As Integer?

        ''' <summary>Space between the tabs. Kept only.</summary>
        Public Property TabsSpacing As Integer

        ''' <summary>Kept only.</summary>
        Public Property TabStyle As TabStyleEnum

        ''' <summary>Alignment of the tab captions. Kept only.</summary>
        Public Property TabTextAlignment As StringAlignment

        ''' <summary>Kept only.</summary>
        Public Property VisualStyle As VisualStyle

        ''' <summary>Kept only.</summary>
        Public Property VisualStyleBase As VisualStyle

        ''' <summary>
        ''' The selected page. An index past the last page selects the last page; one below 0 the first.
        ''' </summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(value As Integer)
                m_pendingIndex = value
                ApplyPendingIndex()
            End Set
        End Property

        ''' <summary>
        ''' Brings the selected tab into view. A TabControl already scrolls its tab strip to the tab
        ''' it selects, so there is nothing left to do.
        ''' </summary>
        Public Sub ScrollToSelectedTab()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_initializing = False
            ApplyPendingIndex()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ApplyPendingIndex()
        End Sub

        Private Sub ApplyPendingIndex()
            If m_initializing OrElse Not m_pendingIndex.HasValue OrElse TabCount = 0 Then Exit Sub
            Dim index As Integer = Math.Max(0, Math.Min(m_pendingIndex.Value, TabCount - 1))
            m_pendingIndex = Nothing
            MyBase.SelectedIndex = index
        End Sub
    End Class

    ''' <summary>A TabPage of a C1DockingTab.</summary>
    Public Class C1DockingTabPage
        Inherits TabPage
    End Class

End Namespace
