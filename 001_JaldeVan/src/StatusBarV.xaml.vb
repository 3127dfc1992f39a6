Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup

Partial Public Class StatusBarV
    Inherits StatusBar
    Implements IComponentConnector
    ''' <summary>
    ''' Loads the XAML, which also assigns StopLoadingBtn through the connector.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
