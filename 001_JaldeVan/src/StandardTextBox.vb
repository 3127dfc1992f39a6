Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Text box of the parameter pages; its caption is in Tag.
''' </summary>
Public Class StandardTextBox
    Inherits TextBox
End Class
