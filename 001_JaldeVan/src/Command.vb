' Adapts a caller-supplied action, plus an optional predicate that gates it, to WPF's ICommand so
' that bound controls can invoke and enable it.
Imports System.Windows.Input

Public Class Command
    Implements ICommand
 
    Private ReadOnly _execute As Action(Of Object)
    Private ReadOnly _canExecute As Predicate(Of Object)
 
    Public Sub New(ByVal execute As Action(Of Object))
        Me.New(execute, Nothing)
    End Sub
    Public Sub New(ByVal execute As Action(Of Object), ByVal canExecute As Predicate(Of Object))
        If execute Is Nothing Then Throw New ArgumentNullException("execute")
 
        _execute = execute
        _canExecute = canExecute
    End Sub
 
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no predicate supplied the command is always executable; otherwise the predicate
        ' decides for the given parameter.
        Return _canExecute Is Nothing OrElse _canExecute(parameter)
    End Function
    ''' <summary>
    ''' Subscriptions go straight to CommandManager.RequerySuggested, so listeners hear whenever WPF
    ''' suggests a requery; the empty RaiseEvent block means this class never raises the event
    ''' itself.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(ByVal value As EventHandler)
            AddHandler CommandManager.RequerySuggested, value
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
        End RaiseEvent
    End Event
 
    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        _execute(parameter)
    End Sub
 
End Class
