Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

''' <summary>
''' Converters of the library's resource dictionary (Resources/JaldeVanDictionary.xaml).
''' A parameter the item holds as text (a length, a feed, a speed) goes to a text box unchanged and
''' to a Double property (a feed of FeedsSpeedToolDepth, a slider value) as its number; a Double
''' coming back to a text property is written with the invariant dot.
''' </summary>
Public Class StringToDoubleConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return ToType(value, targetType)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return ToType(value, targetType)
    End Function

    Private Shared Function ToType(value As Object, targetType As Type) As Object
        If targetType Is GetType(String) OrElse targetType Is GetType(Object) Then
            If TypeOf value Is Double Then Return StringConversion.DoubleToString(CDbl(value), 4)
            Return If(value Is Nothing, String.Empty, value.ToString())
        End If
        Dim dVal As Double
        If TypeOf value Is Double Then Return value
        If value IsNot Nothing AndAlso Double.TryParse(value.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, dVal) Then Return dVal
        Return DependencyProperty.UnsetValue
    End Function
End Class

''' <summary>
''' Shows a group of parameters only for a tool: with no parameter, when the bound value is not
''' empty; with a name as parameter, when the bound value contains that name.
''' </summary>
Public Class CategoryParamVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim sValue As String = If(value Is Nothing, String.Empty, value.ToString())
        Dim bVisible As Boolean = If(parameter Is Nothing, sValue <> String.Empty, sValue.IndexOf(parameter.ToString(), StringComparison.OrdinalIgnoreCase) >= 0)
        Return If(bVisible, Visibility.Visible, Visibility.Collapsed)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Binding.DoNothing
    End Function
End Class

''' <summary>
''' Border thickness of the parameter pages' grid styles: the first value, a text such as
''' "0 0 0 1" or a number, becomes a Thickness.
''' </summary>
Public Class ThicknessMultiConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        If values.Length = 0 OrElse values(0) Is Nothing OrElse values(0) Is DependencyProperty.UnsetValue Then Return New Thickness(0)
        Return New ThicknessConverter().ConvertFrom(Nothing, CultureInfo.InvariantCulture, values(0))
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return Nothing
    End Function
End Class

''' <summary>
''' The tree items name their icon by a path from the library's root ("/Resources/TreeView/Folder.png");
''' the image is read from this library's resources, whatever program hosts it.
''' </summary>
Public Class LibraryImageConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If String.IsNullOrEmpty(CStr(value)) Then Return Nothing
        Return New BitmapImage(New Uri("pack://application:,,,/JaldeVan;component" & CStr(value), UriKind.Absolute))
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Binding.DoNothing
    End Function
End Class
