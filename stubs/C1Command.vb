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
    ''' A TabControl. A SelectedIndex is brought into the range of the pages there are: the designers
    ''' set indexes past the last page.
    ''' </summary>
    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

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
                MyBase.SelectedIndex = Math.Max(0, Math.Min(value, TabCount - 1))
            End Set
        End Property

        ''' <summary>
        ''' Brings the selected tab into view. A TabControl already scrolls its tab strip to the tab
        ''' it selects, so there is nothing left to do.
        ''' </summary>
        Public Sub ScrollToSelectedTab()
        End Sub

        ''' <summary>The designers bracket their settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A TabPage of a C1DockingTab.</summary>
    Public Class C1DockingTabPage
        Inherits TabPage
    End Class

End Namespace
