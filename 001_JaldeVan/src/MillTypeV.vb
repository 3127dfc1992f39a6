Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Group of the milling types of a parameter page.
''' </summary>
Public Class MillTypeV
    Inherits ContentControl
End Class
