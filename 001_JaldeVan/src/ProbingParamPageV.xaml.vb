Imports System.Windows.Controls

Partial Public Class ProbingParamPageV
    Inherits UserControl

    ''' <summary>
    ''' Loads a UserControl with no content. This code-behind holds no logic.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
