Imports System.Windows

''' <summary>
''' Attached property that carries the icon of the chosen free drilling type (basic, deep,
''' chip-breaking) on the FreeDrillV element.
''' </summary>
Public Class IconWrapperForFreeDrillParameters

    Public Shared ReadOnly IconFreeDrillProperty As DependencyProperty = DependencyProperty.RegisterAttached("IconFreeDrill", GetType(Object), GetType(IconWrapperForFreeDrillParameters), New FrameworkPropertyMetadata(Nothing) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetIconFreeDrill(element As DependencyObject) As Object
        Return element.GetValue(IconFreeDrillProperty)
    End Function

    Public Shared Sub SetIconFreeDrill(element As DependencyObject, value As Object)
        element.SetValue(IconFreeDrillProperty, value)
    End Sub

End Class
