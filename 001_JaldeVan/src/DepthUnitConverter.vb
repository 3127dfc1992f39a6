#Region "Using directives"
Imports System.Globalization
Imports System.Windows.Data
#End Region

Public Class DepthUnitConverter
    Implements IValueConverter

    Friend Const INCHTOMM As String = "*25.4"
    Friend Const INCHSYMBOL As String = """"

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If Not IsNothing(value) Then
            ' CStr turns any non-null value into text first, so 10*25.4 is displayed as 10". A
            ' Nothing value passes through unchanged in both directions.
            value = CStr(value).Replace(INCHTOMM, INCHSYMBOL)
        End If
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If Not IsNothing(value) Then
            value = CStr(value).Replace(INCHSYMBOL, INCHTOMM)
        End If
        Return value
    End Function

End Class
