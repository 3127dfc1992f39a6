' Two WPF value converters turn an integer code from a binding into a Visibility for a parameter
' field. Each one picks a PelneRexParamVisibility function by exact match on the code. It passes
' the converter parameter to that function as an Integer and returns its result. Code 0 and any
' unlisted code give Visibility.Hidden, and ConvertBack throws, so the bindings can only run one
' way.
Imports System.Windows

#Region "Tool converter class"
''' <summary>
''' Maps tool codes, where some pairs differ only in the lowest bit, to PelneRexParamVisibility
''' functions that take the converter parameter as a field index.
''' </summary>
Public Class ToolParamVisibilityConverter
    Implements System.Windows.Data.IValueConverter

    Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' CInt turns a null value into 0, which hides the field. A numeric string parameter from
        ' XAML, such as "3", is parsed to 3.
        Select Case CInt(value)
            Case 0
                Return Visibility.Hidden

            ' 256 and 257 are two drill variants: 256 goes to Drill_Std and 257 goes to
            ' Drill_Long.
            Case 256
                Return PelneRexParamVisibility.Drill_Std(CInt(parameter))

            Case 257
                Return PelneRexParamVisibility.Drill_Long(CInt(parameter))

            Case 512
                Return PelneRexParamVisibility.Saw_Std(CInt(parameter))

            Case 513
                Return PelneRexParamVisibility.Saw_Flat(CInt(parameter))

            Case 1024
                Return PelneRexParamVisibility.Mill_Std(CInt(parameter))

            Case 1025
                Return PelneRexParamVisibility.Mill_NoTip(CInt(parameter))

            Case 2048
                Return PelneRexParamVisibility.Mortise_Std(CInt(parameter))

            Case 4096
                Return PelneRexParamVisibility.Chisel_Std(CInt(parameter))

            Case 16384
                Return PelneRexParamVisibility.Compo(CInt(parameter))

            Case 8192
                Return PelneRexParamVisibility.Waterjet(CInt(parameter))

            ' Any code not listed, including a sum of codes such as 768, falls here and hides the
            ' field.
            Case Else
                Return Visibility.Hidden
        End Select
    End Function

    ''' <summary>
    ''' Throws whenever WPF calls it, so these bindings must not use two-way mode.
    ''' </summary>
    Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
#End Region

#Region "Machining conglomerate converter class"
''' <summary>
''' Maps machining codes, each a power of two, to PelneRexParamVisibility functions, using the same
''' field-index parameter.
''' </summary>
Public Class MachiningParamVisibilityConverter
    Implements System.Windows.Data.IValueConverter

    Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Matching is exact, so a combined code such as 512 + 1024 = 1536 reaches Case Else and is
        ' hidden. Unlisted powers such as 262144 are hidden the same way.
        Select Case CInt(value)
            Case 0
                Return Visibility.Hidden

            Case 512
                Return PelneRexParamVisibility.Drilling(CInt(parameter))

            Case 1024
                Return PelneRexParamVisibility.Sawing(CInt(parameter))

            Case 2048
                Return PelneRexParamVisibility.Milling(CInt(parameter))

            Case 4096
                Return PelneRexParamVisibility.Pocketing(CInt(parameter))

            Case 8192
                Return PelneRexParamVisibility.Mortising(CInt(parameter))

            Case 16384
                Return PelneRexParamVisibility.Sawroughing(CInt(parameter))

            Case 32768
                Return PelneRexParamVisibility.Sawfinishing(CInt(parameter))

            Case 65536
                Return PelneRexParamVisibility.GenMachining(CInt(parameter))

            Case 131072
                Return PelneRexParamVisibility.Chiseling(CInt(parameter))

            Case 1048576
                Return PelneRexParamVisibility.Waterjetting(CInt(parameter))

            Case 2097152
                Return PelneRexParamVisibility.FiveAxMachining(CInt(parameter))

            Case Else
                Return Visibility.Hidden
        End Select
    End Function

    ''' <summary>
    ''' Throws like the tool converter's ConvertBack, so the field cannot write back to the source.
    ''' </summary>
    Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
#End Region
