Imports System.Windows
Imports System.Windows.Media

''' <summary>
''' Base window of the library's dialogs: it takes its owner on construction and carries the icon
''' and the information text that the views bind.
''' </summary>
Public Class OblanorCustomWindow
    Inherits Window

    Public Sub New()
    End Sub

    Public Sub New(ByVal Owner As Window)
        Me.Owner = Owner
    End Sub

    Public Shared ReadOnly IconImgProperty As DependencyProperty = DependencyProperty.Register("IconImg", GetType(ImageSource), GetType(OblanorCustomWindow), New PropertyMetadata(Nothing))

    Public Property IconImg As ImageSource
        Get
            Return CType(GetValue(IconImgProperty), ImageSource)
        End Get

        Set(value As ImageSource)
            SetValue(IconImgProperty, value)
        End Set
    End Property

    Public Shared ReadOnly TextInfoProperty As DependencyProperty = DependencyProperty.Register("TextInfo", GetType(String), GetType(OblanorCustomWindow), New PropertyMetadata(""))

    Public Property TextInfo As String
        Get
            Return CStr(GetValue(TextInfoProperty))
        End Get

        Set(value As String)
            SetValue(TextInfoProperty, value)
        End Set
    End Property
End Class
