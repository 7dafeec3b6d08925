' Stand-in for the shared types of Infragistics' Infragistics.Win namespace (appearance, value list items
' and the enums the add-in's designer names): only the members the add-in calls.

Namespace Infragistics.Win

    Public Enum ToolTipImage
        Info
    End Enum

    Public Enum DefaultableBoolean
        [Default]
    End Enum

    Public Enum HAlign
        Center
    End Enum

    Public Enum VAlign
        Middle
    End Enum

    Public Enum TextRenderingMode
        GDIPlus
    End Enum

    Public Enum DropDownStyle
        DropDown
    End Enum

    Public Class FontData
        ''' <summary>0 keeps the control's own font size.</summary>
        Public Property SizeInPoints As Single
    End Class

    ''' <summary>Display settings handed to a control. A label or editor button applies the font size,
    ''' the text alignment and the fore color; the image alignments are only kept.</summary>
    Public Class Appearance

        Private ReadOnly _fontData As New FontData()

        Public ReadOnly Property FontData As FontData
            Get
                Return Me._fontData
            End Get
        End Property

        Public Property ForeColor As System.Drawing.Color
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        ''' <summary>"Left", "Center" or "Right"; anything else keeps the control's alignment.</summary>
        Public Property TextHAlignAsString As String
        ''' <summary>"Top", "Middle" or "Bottom"; anything else keeps the control's alignment.</summary>
        Public Property TextVAlignAsString As String

        Friend Function GetFont(font As System.Drawing.Font) As System.Drawing.Font
            If Me._fontData.SizeInPoints <= 0 Then Return font
            Return New System.Drawing.Font(font.FontFamily, Me._fontData.SizeInPoints, font.Style)
        End Function

        Friend Function GetTextAlign(align As System.Drawing.ContentAlignment) As System.Drawing.ContentAlignment
            ' ContentAlignment is a row factor (top 1, middle 16, bottom 256) times a column
            ' factor (left 1, center 2, right 4).
            Dim value As Integer = CInt(align)
            Dim row As Integer = If(value >= 256, 256, If(value >= 16, 16, 1))
            Dim column As Integer = value \ row
            Select Case Me.TextHAlignAsString
                Case "Left" : column = 1
                Case "Center" : column = 2
                Case "Right" : column = 4
            End Select
            Select Case Me.TextVAlignAsString
                Case "Top" : row = 1
                Case "Middle" : row = 16
                Case "Bottom" : row = 256
            End Select
            Return CType(row * column, System.Drawing.ContentAlignment)
        End Function

        Friend Function GetForeColor(color As System.Drawing.Color) As System.Drawing.Color
            Return If(Me.ForeColor.IsEmpty, color, Me.ForeColor)
        End Function

    End Class

    ''' <summary>An entry of a combo editor's list; the combo shows DisplayText.</summary>
    Public Class ValueListItem

        Private ReadOnly _dataValue As Object
        Private ReadOnly _displayText As String

        Friend Sub New(dataValue As Object, displayText As String)
            Me._dataValue = dataValue
            Me._displayText = displayText
        End Sub

        Public ReadOnly Property DataValue As Object
            Get
                Return Me._dataValue
            End Get
        End Property

        Public ReadOnly Property DisplayText As String
            Get
                Return Me._displayText
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Me._displayText
        End Function

    End Class

    ''' <summary>The items of a combo editor, kept in the list of the underlying ComboBox.</summary>
    Public Class ValueListItemsCollection

        Private ReadOnly _owner As UltraWinEditors.UltraComboEditor

        Friend Sub New(owner As UltraWinEditors.UltraComboEditor)
            Me._owner = owner
        End Sub

        Public Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            Me._owner.BaseItems.Add(item)
            Return item
        End Function

        Default Public ReadOnly Property Item(index As Integer) As ValueListItem
            Get
                Return DirectCast(Me._owner.BaseItems(index), ValueListItem)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Me._owner.BaseItems.Count
            End Get
        End Property

        ''' <summary>Empties the list without raising the combo's SelectionChanged.</summary>
        Public Sub Clear()
            Me._owner.ClearItems()
        End Sub

    End Class

End Namespace
