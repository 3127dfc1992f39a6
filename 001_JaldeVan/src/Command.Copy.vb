Imports System.Windows.Input


''' <summary> 
''' A command whose sole purpose is to  
''' relay its functionality to other 
''' objects by invoking delegates. The 
''' default return value for the CanExecute 
''' method is 'true'. 
''' </summary> 
Public Class Command
  Implements ICommand

  ' <summary> 
  ' Creates a new command that can always execute. 
  ' </summary> 
  ' <param name="execute">The execution logic.</param> 
  Public Sub New(ByVal execute As Action(Of Object))
    Me.New(execute, Nothing)

  End Sub
  ' <summary> 
  ' Creates a new command. 
  ' </summary> 
  ' <param name="execute">The execution logic.</param> 
  ' <param name="canExecute">The execution status logic.</param> 
  Public Sub New(ByVal execute As Action(Of Object), ByVal canExecute As Predicate(Of Object))
    ' Rejecting a null action here means Execute never fails on a missing delegate.
    If execute Is Nothing Then
      Throw New ArgumentNullException("execute")
    End If
    _execute = execute
    _canExecute = canExecute
  End Sub

  ''' <summary>
  ''' The debugger steps over this method.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Public Function CanExecute(ByVal parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
    ' A missing predicate means the command is always enabled.
    Return _canExecute Is Nothing OrElse _canExecute(parameter)
  End Function


  ''' <summary>
  ''' Subscribers are handed straight to CommandManager.RequerySuggested, so WPF re-asks CanExecute
  ''' on its own schedule. Raising this event does nothing; to force a re-check, call
  ''' CommandManager.InvalidateRequerySuggested.
  ''' </summary>
  Public Custom Event CanExecuteChanged As EventHandler Implements System.Windows.Input.ICommand.CanExecuteChanged
    AddHandler(ByVal value As System.EventHandler)
      AddHandler CommandManager.RequerySuggested, value
    End AddHandler

    RemoveHandler(ByVal value As System.EventHandler)
      RemoveHandler CommandManager.RequerySuggested, value
    End RemoveHandler

    RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    End RaiseEvent
  End Event

  Public Sub Execute(ByVal parameter As Object) Implements System.Windows.Input.ICommand.Execute
    _execute(parameter)
  End Sub

  Private ReadOnly _execute As Action(Of Object)
  Private ReadOnly _canExecute As Predicate(Of Object)
End Class
