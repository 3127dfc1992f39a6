' A WPF value converter that shows any path whose file name without extension parses as a GUID as
' the fixed automatic label, and passes other values through as text. Null stays null. ConvertBack
' returns the text unchanged, so the label does not map back to a path.
Imports System.Windows.Data
Imports OblanorUILib

Public Class ToolDrawUUIDConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If Not IsNothing(value) Then
            If IsUUID(System.IO.Path.GetFileNameWithoutExtension(value.ToString)) Then
                Return ToolDrawUUIDName
            Else
                Return value.ToString()
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value.ToString()
    End Function
End Class
