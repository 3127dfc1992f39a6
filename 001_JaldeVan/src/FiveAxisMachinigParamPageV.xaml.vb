Imports System.Windows.Controls

Partial Public Class FiveAxisMachinigParamPageV
    Inherits UserControl

    ''' <summary>
    ''' Loads a layout grid showing the machining's parameters. This code-behind holds no logic.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
