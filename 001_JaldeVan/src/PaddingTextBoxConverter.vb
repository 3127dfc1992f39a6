#Region "Using directives"
Imports System.Globalization
Imports System.Windows.Data
#End Region

''' <summary>
''' Turns the page's vertical content alignment ("Top", "Center", "Bottom", …) into the padding of
''' its text boxes: 2 on the aligned side, none when centred or stretched.
''' </summary>
Public Class PaddingTextBoxConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Select Case CStr(If(TypeOf values(0) Is String, values(0), ""))
            Case "Top"
                Return New Thickness(0, 2, 0, 0)
            Case "Bottom"
                Return New Thickness(0, 0, 0, 2)
            Case Else
                Return New Thickness(0)
        End Select
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function

End Class
