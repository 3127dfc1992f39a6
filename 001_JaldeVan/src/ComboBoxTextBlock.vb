Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Combo box of the parameter pages with its caption text.
''' </summary>
Public Class ComboBoxTextBlock
    Inherits ComboBox

    ''' <summary>
    ''' The name passed to Register must stay "TextBlockText" to match the wrapper, because XAML and
    ''' bindings reach the value through the dependency property rather than the wrapper. No
    ''' metadata is given, so an unset value reads as Nothing.
    ''' </summary>
    Public Shared ReadOnly TextBlockTextProperty As DependencyProperty = DependencyProperty.Register("TextBlockText", GetType(String), GetType(ComboBoxTextBlock))
    Public Property TextBlockText As String
        Get
            Return CStr(GetValue(TextBlockTextProperty))
        End Get
        Set(value As String)
            SetValue(TextBlockTextProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Registered with no metadata, so an unset alignment reads as the enum's zero value,
    ''' HorizontalAlignment.Left.
    ''' </summary>
    Public Shared ReadOnly HorizontalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.Register("HorizontalContentAlignmentCmBxTxBl", GetType(HorizontalAlignment), GetType(ComboBoxTextBlock))
    Public Property HorizontalContentAlignmentCmBxTxBl As HorizontalAlignment
        Get
            Return CType(GetValue(HorizontalContentAlignmentCmBxTxBlProperty), HorizontalAlignment)
        End Get
        Set(value As HorizontalAlignment)
            SetValue(HorizontalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property
End Class
