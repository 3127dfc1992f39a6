' Stands in for the CAD host's library (OblanorUILib): the host's database text box, a WPF
' TextBox whose text is bound through EditBox. TextBoxWhat names what is edited and DataType
' the kind of value, "between_<min>_<max>b" allowing at most <max> characters.
Imports System.Windows
Imports System.Windows.Controls

Public Class DbTextBox
    Inherits TextBox

    Public Shared ReadOnly EditBoxProperty As DependencyProperty = DependencyProperty.Register(
        "EditBox", GetType(String), GetType(DbTextBox),
        New FrameworkPropertyMetadata(String.Empty, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnEditBoxChanged))

    Public Shared ReadOnly TextBoxWhatProperty As DependencyProperty = DependencyProperty.Register(
        "TextBoxWhat", GetType(String), GetType(DbTextBox), New PropertyMetadata(String.Empty))

    Public Shared ReadOnly DataTypeProperty As DependencyProperty = DependencyProperty.Register(
        "DataType", GetType(String), GetType(DbTextBox), New PropertyMetadata(String.Empty, AddressOf OnDataTypeChanged))

    Public Property EditBox As String
        Get
            Return CStr(GetValue(EditBoxProperty))
        End Get
        Set(ByVal value As String)
            SetValue(EditBoxProperty, value)
        End Set
    End Property

    Public Property TextBoxWhat As String
        Get
            Return CStr(GetValue(TextBoxWhatProperty))
        End Get
        Set(ByVal value As String)
            SetValue(TextBoxWhatProperty, value)
        End Set
    End Property

    Public Property DataType As String
        Get
            Return CStr(GetValue(DataTypeProperty))
        End Get
        Set(ByVal value As String)
            SetValue(DataTypeProperty, value)
        End Set
    End Property

    Private Shared Sub OnEditBoxChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim box As DbTextBox = CType(d, DbTextBox)
        If box.Text <> CStr(e.NewValue) Then box.Text = CStr(e.NewValue)
    End Sub

    Private Shared Sub OnDataTypeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim parts() As String = If(CStr(e.NewValue), String.Empty).TrimEnd("b"c).Split("_"c)
        Dim nMax As Integer
        If parts.Length = 3 AndAlso parts(0) = "between" AndAlso Integer.TryParse(parts(2), nMax) Then CType(d, DbTextBox).MaxLength = nMax
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As TextChangedEventArgs)
        MyBase.OnTextChanged(e)
        If EditBox <> Text Then EditBox = Text
    End Sub

End Class
