Imports System.Windows.Controls

Partial Public Class ProbingParamPageV
    Inherits UserControl

    ''' <summary>
    ''' Loads the machining's parameters and its probing distances. This code-behind holds no logic.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
