Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Group of the drilling types of a parameter page.
''' </summary>
Public Class DrillTypeV
    Inherits ContentControl
End Class
