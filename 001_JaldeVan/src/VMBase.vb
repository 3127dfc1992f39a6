' Base class for view models: it raises PropertyChanged so bound views refresh, and the property
' name comes from the calling member when it is omitted.
Imports System.ComponentModel

''' <summary>
''' Classe base per i ViewModel
''' </summary>
Public Class VMBase
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New()
    End Sub

    Public Sub NotifyPropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional ByVal propName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

End Class
