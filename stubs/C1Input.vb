' Stand-in for ComponentOne C1.Win.C1Input (C1Button, C1TextBox): the plain Windows Forms Button and
' TextBox with the few extra properties the add-in's designers set. Written from the callers in src/.
Imports System.ComponentModel
Imports System.Drawing

Namespace C1.Win.C1Input

    ''' <summary>
    ''' The look the designers ask for. The stand-ins keep the value and draw as plain Windows Forms
    ''' controls.
    ''' </summary>
    Public Enum VisualStyle
        Office2007Blue
        Office2010Blue
    End Enum

    ''' <summary>
    ''' A Button, so it stays an IButtonControl and can be a form's AcceptButton or CancelButton.
    ''' </summary>
    Public Class C1Button
        Inherits Button
        Implements ISupportInitialize

        ''' <summary>Kept only; the button draws as a standard Button.</summary>
        Public Property VisualStyle As VisualStyle

        ''' <summary>Kept only; the button draws as a standard Button.</summary>
        Public Property VisualStyleBaseStyle As VisualStyle

        ''' <summary>The designers bracket their settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A TextBox. Its Text is the value the forms read and write; TextChanged is the TextBox's own.
    ''' </summary>
    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        ''' <summary>Kept only: a TextBox draws its border in the system colour.</summary>
        Public Property BorderColor As Color

        ''' <summary>Kept only: the stand-in has no separate typed value, Text is all there is.</summary>
        Public Property TextDetached As Boolean

        ''' <summary>The designers bracket their settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
