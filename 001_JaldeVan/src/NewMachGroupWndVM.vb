' View model for a dialog that asks for a machine group's name, a machine, or both. The
' constructor chosen decides which inputs the dialog shows, by setting the two visibility
' properties. IsValid then checks only the inputs that are visible. Only SelectedMachine raises a
' change notification through VMBase. The other setters store their value silently, so they are
' meant to be set before the view binds.
Imports System.Windows
Imports System.Windows.Input
Imports OblanorUILib

#Region "NewMachGroupWndVM"
Public Class NewMachGroupWndVM
    Inherits VMBase

    '--------------------------- members -------------------------------
    ' attributes
    Private m_Name As String = Nothing
    ''' <summary>
    ''' Besides hiding or showing the name field, this value tells IsValid whether a name is
    ''' required.
    ''' </summary>
    Private m_NameVisibility As Visibility = Visibility.Collapsed

    Private m_MachineList As List(Of Machine) = Nothing
    Private m_SelectedMachine As Machine = Nothing
    ''' <summary>
    ''' Besides hiding or showing the machine selector, this value tells IsValid whether a machine
    ''' must be chosen.
    ''' </summary>
    Private m_MachineVisibility As Visibility = Visibility.Collapsed

    Private m_IsClosable As Boolean = True

    Private m_cmdOk As ICommand
    Private m_cmdCancel As ICommand


    '--------------------------- properties ----------------------------
    ' attributes

    'nome del gruppo
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property NameVisibility() As Visibility
        Get
            Return m_NameVisibility
        End Get
        Set(ByVal value As Visibility)
            m_NameVisibility = value
        End Set
    End Property

    '      macchina del gruppo
    Public Property MachineList() As List(Of Machine)
        Get
            Return m_MachineList
        End Get
        Set(ByVal value As List(Of Machine))
            m_MachineList = value
        End Set
    End Property

    Public Property SelectedMachine() As Machine
        Get
            Return m_SelectedMachine
        End Get
        Set(ByVal value As Machine)
            ' Comparison is by reference, so assigning the same instance again raises no
            ' notification.
            If value IsNot m_SelectedMachine Then
                m_SelectedMachine = value
                NotifyPropertyChanged("SelectedMachine")
            End If
        End Set
    End Property

    Public Property MachineVisibility() As Visibility
        Get
            Return m_MachineVisibility
        End Get
        Set(ByVal value As Visibility)
            m_MachineVisibility = value
        End Set
    End Property

    Public Property IsClosable() As Boolean
        Get
            Return m_IsClosable
        End Get
        Set(ByVal value As Boolean)
            m_IsClosable = value
        End Set
    End Property

    ' property localized fields
    Public ReadOnly Property TitleMsg() As String
        Get
            ' Dialog text comes from the localized message table, looked up by message number.
            Return OblanorInterface.OblanorMsg(30901)
        End Get
    End Property
    Public ReadOnly Property NameMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(30902)
        End Get
    End Property
    Public ReadOnly Property MachineMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(30903)
        End Get
    End Property


    '--------------------------- constructors --------------------------

    Public Sub New(ByVal sName As String)
        MyBase.New()
        NameVisibility = Visibility.Visible
        MachineVisibility = Visibility.Collapsed
        m_Name = sName
    End Sub
    ''' <summary>
    ''' Machine-only form. If SearchMachine returns False, the first machine in the list is
    ''' selected. In that case the list must hold at least one item, or the indexing throws.
    ''' </summary>
    Public Sub New(ByVal sSelectedMachine As String, ByVal MachineList As List(Of Machine))
        MyBase.New()
        NameVisibility = Visibility.Collapsed
        MachineVisibility = Visibility.Visible
        m_MachineList = MachineList
        If Not Machine.SearchMachine(sSelectedMachine, m_MachineList, m_SelectedMachine) Then
            m_SelectedMachine = m_MachineList(0)
        End If
    End Sub
    ''' <summary>
    ''' Name and machine form. It combines the other two constructors and uses the same fallback to
    ''' the first machine.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal sSelectedMachine As String, ByVal MachineList As List(Of Machine))
        MyBase.New()
        NameVisibility = Visibility.Visible
        MachineVisibility = Visibility.Visible
        m_Name = sName
        m_MachineList = MachineList
        If Not Machine.SearchMachine(sSelectedMachine, m_MachineList, m_SelectedMachine) Then
            m_SelectedMachine = m_MachineList(0)
        End If
    End Sub

    ''' <summary>
    ''' Hidden fields always pass. For example, a visible name of "  " fails. With the name
    ''' collapsed and the machine visible, SelectedMachine = Nothing fails.
    ''' </summary>
    Friend Function IsValid() As Boolean

        Dim bIsValid As Boolean

        ' nome del gruppo se visibile non deve essere vuoto
        If (m_NameVisibility = Visibility.Visible) Then bIsValid = Not String.IsNullOrWhiteSpace(m_Name) Else bIsValid = True
        ' se macchina visibile non deve essere vuota
        If (m_MachineVisibility = Visibility.Visible) Then bIsValid = bIsValid AndAlso Not IsNothing(m_SelectedMachine)
        Return bIsValid
    End Function

End Class
#End Region
