Imports OblanorUILib.OblanorInterface

''' <summary>
''' One combo entry: Id is the Oblanor group id, and Name and Machine are the names read for it.
''' Entries start disabled and valid; SetMachGroupState enables only valid ones.
''' </summary>
Public Class MachGroup
    Inherits VMBase

#Region "Members Properties"
    ' Instrument id
    Private m_Id As Integer

    ' MachGroupName
    Private m_Name As String

    ' machine
    Private m_Machine As String

    ' is enabled in ComboBox
    Private m_IsEnabled As Boolean = False

    ' is valid
    Private m_IsValid As Boolean = True

#End Region

#Region "Property"

    Public ReadOnly Property Id As Integer
        Get
            Return m_Id
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return m_Name
        End Get
    End Property

    ''' <summary>
    ''' Name changes only through here, and each change raises a notification.
    ''' </summary>
    Public Sub SetName(NewName As String)
        m_Name = NewName         ' Update reference
        NotifyPropertyChanged("Name")    ' Update bindings, no broadcast
    End Sub

    Public ReadOnly Property Machine As String
        Get
            Return m_Machine
        End Get
    End Property

    Public Property IsEnabled() As Boolean
        Get
            Return m_IsEnabled
        End Get
        Set(ByVal value As Boolean)
            m_IsEnabled = value
            NotifyPropertyChanged("IsEnabled")    ' Update bindings, no broadcast
        End Set
    End Property

    Public Property IsValid() As Boolean
        Get
            Return m_IsValid
        End Get
        Set(ByVal value As Boolean)
            m_IsValid = value
            NotifyPropertyChanged("IsValid")    ' Update bindings, no broadcast
        End Set
    End Property

    Public Overridable ReadOnly Property MachGroupToolTip As String
        Get
            Return "Name: " & m_Name & Environment.NewLine _
            & "Machine: " & m_Machine
        End Get
    End Property

#End Region

    Public Sub New(nId As Integer, sName As String, sMachine As String)
        m_Id = nId
        m_Name = sName
        m_Machine = sMachine
    End Sub
End Class
