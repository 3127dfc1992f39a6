#Region "Using directives"
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media
#End Region

''' <summary>
''' Takes the page's brush (first value) and the element's DataContext (second value): an element
''' with no data shows gray, the others the page's brush.
''' </summary>
Public Class MultiBindingGrayConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        If values.Length > 1 AndAlso (IsNothing(values(1)) OrElse values(1) Is DependencyProperty.UnsetValue) Then
            Return Brushes.Gray
        End If
        Return values(0)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function

End Class
