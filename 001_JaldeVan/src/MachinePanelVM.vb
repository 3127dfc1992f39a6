' View model exposing a list of Machine objects, a selected machine that changes only when
' OblanorSetCurrMachine accepts it, a brush for the setup button, and four commands. Each command
' is built on first read and forwards to an empty overridable method. Behaviour therefore comes
' from a subclass that overrides ToolDb, MachDb, SetUp or MachOptions. The constructor registers
' the instance with LibMap so other code can reach it.
Imports System.Collections.ObjectModel

#Region "ViewModels"
'----------------------------------------------------------------------------------------------------------------------------------------------------------
Public Class MachinePanelVM : Inherits VMBase

    ' MachineList
    Private m_MachineList As ObservableCollection(Of Machine)

    ''' <summary>
    ''' The setter raises no change notification, so views bound to the old collection keep it;
    ''' additions and removals reach them through the ObservableCollection's own events.
    ''' </summary>
    Public Overridable Property MachineList As ObservableCollection(Of Machine)
        Get
            Return m_MachineList
        End Get
        Set(value As ObservableCollection(Of Machine))
            m_MachineList = value
        End Set
    End Property

    ' SelectedMachine
    Private m_SelectedMachine As Machine
    Public Overridable Property SelectedMachine As Machine
        Get
            Return (m_SelectedMachine)
        End Get
        Set(value As Machine)
            ' Reselecting the same instance returns early, so OblanorSetCurrMachine is not called
            ' again.
            If value Is m_SelectedMachine Then Return
            ' A machine is selected only when OblanorSetCurrMachine returns True; clearing the selection
            ' to nothing is always accepted. On False the field keeps the previous machine and no
            ' notification is raised.
            If value IsNot Nothing AndAlso OblanorUILib.OblanorInterface.OblanorSetCurrMachine(value.Name) = False Then Return
            m_SelectedMachine = value
            NotifyPropertyChanged("SelectedMachine")

        End Set
    End Property

    ' SetUp_Background
    Private m_SetUp_Background As System.Windows.Media.Brush
    Public Property SetUp_Background As System.Windows.Media.Brush
        Get
            Return (m_SetUp_Background)
        End Get
        Set(value As System.Windows.Media.Brush)
            m_SetUp_Background = value
            ' Notifies on every set, even when the same brush is assigned again.
            NotifyPropertyChanged("SetUp_Background")
        End Set
    End Property

    Public Sub New()
        ' Starts empty rather than Nothing, so machines can be added without creating the
        ' collection first.
        m_MachineList = New ObservableCollection(Of Machine)

        ' Imposto il valore di default al background del bottone di setup Macchina
        m_SetUp_Background = CType(New System.Windows.Media.BrushConverter().ConvertFrom("#FFDDDDDD"), System.Windows.Media.SolidColorBrush)

        ' Me is handed to LibMap inside the base constructor; a derived class's constructor body
        ' has not run yet, so its fields still hold their defaults if LibMap uses the instance at
        ' once.
        LibMap.SetRefMachinePanelVM(Me)
    End Sub

#Region "Commands"
    ''' <summary>
    ''' Each stays Nothing until its property is first read; later reads return the same cached
    ''' instance.
    ''' </summary>
    Private m_cmdToolDb, m_cmdMachDb, m_cmdSetUp, m_cmdMachOptions As System.Windows.Input.ICommand
    '-----------------------------------------------------------------------------	
    Public ReadOnly Property ToolDbCommand As System.Windows.Input.ICommand
        Get
            ' AddressOf on an Overridable method dispatches virtually, so the command runs a
            ' subclass override of ToolDb rather than this empty body; the other three commands
            ' work the same way.
            If m_cmdToolDb Is Nothing Then m_cmdToolDb = New Command(AddressOf ToolDb)
            Return m_cmdToolDb
        End Get
    End Property
    ''' <summary>
    ''' Empty, like MachDb, SetUp and MachOptions; override them to give the commands behaviour.
    ''' </summary>
    Public Overridable Sub ToolDb(ByVal param As Object)
    End Sub
    '-----------------------------------------------------------------------------	
    Public ReadOnly Property MachDbCommand As System.Windows.Input.ICommand
        Get
            If m_cmdMachDb Is Nothing Then m_cmdMachDb = New Command(AddressOf MachDb)
            Return m_cmdMachDb
        End Get
    End Property
    Public Overridable Sub MachDb(ByVal param As Object)
    End Sub
    '-----------------------------------------------------------------------------	
    Public ReadOnly Property SetUpCommand As System.Windows.Input.ICommand
        Get
            If m_cmdSetUp Is Nothing Then m_cmdSetUp = New Command(AddressOf SetUp)
            Return m_cmdSetUp
        End Get
    End Property
    Public Overridable Sub SetUp(ByVal param As Object)
    End Sub
    '-----------------------------------------------------------------------------	
    Public ReadOnly Property MachOptionsCommand As System.Windows.Input.ICommand
        Get
            If m_cmdMachOptions Is Nothing Then m_cmdMachOptions = New Command(AddressOf MachOptions)
            Return m_cmdMachOptions
        End Get
    End Property
    Public Overridable Sub MachOptions(ByVal param As Object)
    End Sub
    '-----------------------------------------------------------------------------	
#End Region

End Class
'----------------------------------------------------------------------------------------------------------------------------------------------------------
#End Region
