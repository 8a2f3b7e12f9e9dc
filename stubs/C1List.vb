' Stand-in for ComponentOne C1.Win.C1List (C1List, C1Combo): a plain Windows Forms ListBox and ComboBox
' filled row by row with AddItem, plus the settings the add-in's designers make. Written from the
' callers in src/.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing

Namespace C1.Win.C1List

    ''' <summary>How the rows are filled. The stand-ins only know AddItem (rows added by code).</summary>
    Public Enum DataModeEnum
        AddItem
    End Enum

    ''' <summary>Line drawn between rows. Kept only.</summary>
    Public Enum LineStyleEnum
        None
    End Enum

    ''' <summary>The look the designers ask for. Kept only.</summary>
    Public Enum VisualStyle
        Office2007Blue
    End Enum

    ''' <summary>Print preview window settings (designer only). Kept only.</summary>
    Public Class ListPreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    ''' <summary>Print settings (designer only). PageSettings may be Nothing.</summary>
    Public Class ListPrintInfo
        Public Property PageSettings As PageSettings
    End Class

    ''' <summary>The line between rows (designer only). Kept only.</summary>
    Public Class ListRowDivider
        Public Property Style As LineStyleEnum
    End Class

    ''' <summary>
    ''' A ListBox with one column: each AddItem is one row, shown as its text. Adding or clearing rows
    ''' raises TextChanged, which is how the forms hear that the list changed.
    ''' </summary>
    Public Class C1List
        Inherits ListBox
        Implements ISupportInitialize

        Private ReadOnly m_images As New List(Of Image)
        Private ReadOnly m_previewInfo As New ListPreviewInfo
        Private ReadOnly m_printInfo As New ListPrintInfo
        Private ReadOnly m_rowDivider As New ListRowDivider

        ''' <summary>Adds a row showing text, and reports the change through TextChanged.</summary>
        Public Sub AddItem(text As String)
            Items.Add(text)
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Removes every row, and reports the change through TextChanged.</summary>
        Public Sub ClearItems()
            Items.Clear()
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>The text of row (0-based). The list has one column, so col only names it.</summary>
        Public Overloads Function GetItemText(row As Integer, col As Integer) As String
            Return CStr(Items(row))
        End Function

        ''' <summary>Whether a header shows above the column. Kept only: a ListBox has no header.</summary>
        Public Property ColumnHeaders As Boolean

        ''' <summary>Whether the last column fills the width. The one column always does.</summary>
        Public Property ExtendRightColumn As Boolean

        Public Property DataMode As DataModeEnum

        ''' <summary>Separator of the columns in an AddItem text. Kept only (one column).</summary>
        Public Property AddItemSeparator As Char

        ''' <summary>Caption bar text. Kept only: a ListBox has no caption bar.</summary>
        Public Property Caption As String

        Public Property DeadAreaBackColor As Color
        Public Property PropBag As String
        Public Property RowSubDividerColor As Color
        Public Property ShowHeaderCheckBox As Boolean
        Public Property MatchEntryTimeout As Long

        ''' <summary>Images for the rows (designer only; an entry may be Nothing). Kept only.</summary>
        Public ReadOnly Property Images As List(Of Image)
            Get
                Return m_images
            End Get
        End Property

        Public ReadOnly Property PreviewInfo As ListPreviewInfo
            Get
                Return m_previewInfo
            End Get
        End Property

        Public ReadOnly Property PrintInfo As ListPrintInfo
            Get
                Return m_printInfo
            End Get
        End Property

        Public ReadOnly Property RowDivider As ListRowDivider
            Get
                Return m_rowDivider
            End Get
        End Property

        ''' <summary>The designers bracket their settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A ComboBox filled with AddItem. Text and TextChanged are the ComboBox's own; the editor
    ''' colours and mouse cursor are the ComboBox's colours and cursor.
    ''' </summary>
    Public Class C1Combo
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly m_images As New List(Of Image)
        Private ReadOnly m_rowDivider As New ListRowDivider

        ''' <summary>Adds a row to the drop-down list.</summary>
        Public Sub AddItem(text As String)
            Items.Add(text)
        End Sub

        ''' <summary>Removes every row of the drop-down list.</summary>
        Public Sub ClearItems()
            Items.Clear()
        End Sub

        Public Property DataMode As DataModeEnum

        ''' <summary>Whether the last column fills the drop-down's width. The one column always does.</summary>
        Public Property ExtendRightColumn As Boolean

        ''' <summary>Separator of the columns in an AddItem text. Kept only (one column).</summary>
        Public Property AddItemSeparator As Char

        ''' <summary>Kept only: the drop-down has no caption bar.</summary>
        Public Property Caption As String

        ''' <summary>Kept only: the drop-down has no column header.</summary>
        Public Property ColumnHeaders As Boolean

        ''' <summary>Kept only: the text is taken as typed.</summary>
        Public Property CharacterCasing As CharacterCasing

        ''' <summary>Kept only: typing is not completed from the list.</summary>
        Public Property AutoSelect As Boolean

        ''' <summary>Kept only: any text may be typed.</summary>
        Public Property LimitToList As Boolean

        Public Property DeadAreaBackColor As Color
        Public Property PropBag As String
        Public Property RowSubDividerColor As Color
        Public Property MatchEntryTimeout As Long
        Public Property VisualStyle As VisualStyle

        ''' <summary>Background of the text part: the ComboBox's BackColor.</summary>
        Public Property EditorBackColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        ''' <summary>Text colour of the text part: the ComboBox's ForeColor.</summary>
        Public Property EditorForeColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        ''' <summary>The mouse cursor over the control: the ComboBox's Cursor.</summary>
        Public Property MouseCursor As Cursor
            Get
                Return Cursor
            End Get
            Set(value As Cursor)
                Cursor = value
            End Set
        End Property

        ''' <summary>Images for the rows (designer only; an entry may be Nothing). Kept only.</summary>
        Public ReadOnly Property Images As List(Of Image)
            Get
                Return m_images
            End Get
        End Property

        Public ReadOnly Property RowDivider As ListRowDivider
            Get
                Return m_rowDivider
            End Get
        End Property

        ''' <summary>The designers bracket their settings with BeginInit/EndInit; nothing waits for it.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
