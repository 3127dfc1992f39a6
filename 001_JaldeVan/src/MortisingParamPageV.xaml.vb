Imports System.Windows.Controls

Partial Public Class MortisingParamPageV
    Inherits UserControl

    ''' <summary>
    ''' Loads an empty parameter layout grid. This code-behind holds no logic.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
