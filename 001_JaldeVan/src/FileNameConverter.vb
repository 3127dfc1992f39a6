' Shows a path as its bare file name; ConvertBack rebuilds a full path from the edited name, using
' the directory and extension kept from the last Convert call.
Imports System.Globalization
Imports System.Windows.Data
Imports System.IO

Public Class FileNameConverter
    Implements IValueConverter

    Private TempPath As String

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        TempPath = value
        Return Path.GetFileNameWithoutExtension(TempPath)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Depends on TempPath from the preceding Convert. For example, "C:\a\b.txt" is shown as
        ' "b", and editing it to "c" returns "C:\a\c.txt".
        Return Path.GetDirectoryName(TempPath) & "\" & value & Path.GetExtension(TempPath)

    End Function

End Class
