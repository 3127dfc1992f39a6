' Holds one grid line's on flag, name and type, and provides a user control that exposes label
' text, check state, foreground brush and visibility as bindable dependency properties. In
' GridLine, each property setter raises its own modified flag. IsModified combines the flags until
' ResetIsModified clears them. The name and type choice lists are shared by all GridLine
' instances. SetNamesList and SetTypeList must therefore run before any row's NamesList or
' TypeList is read, or those properties return Nothing. CheckParamV stores its values in WPF
' dependency properties and also offers an INotifyPropertyChanged event that callers raise by
' hand.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class GridLine
    Inherits VMBase

#Region "Members"
    ' * dati modificati
    Friend ReadOnly Property IsModified As Boolean
        Get
            ' True once any setter has run since construction or the last reset. The constructor
            ' writes the fields directly, so a newly built row reports False.
            Return (m_IsOnModified Or m_IsNameModified Or m_IsTypeModified)
        End Get
    End Property
    ''' <summary>
    ''' Clears only the flags and leaves the current values as they are, so later edits are detected
    ''' against this point.
    ''' </summary>
    Friend Sub ResetIsModified()
        m_IsOnModified = False
        m_IsNameModified = False
        m_IsTypeModified = False
    End Sub

    ' * gridline
    Private m_IsOnModified As Boolean = False
    Private m_On As Boolean
    ''' <summary>
    ''' Shared, so one call to SetNamesList replaces the list for every GridLine at once.
    ''' </summary>
    Private Shared m_NamesList As ObservableCollection(Of String)
    Private m_IsNameModified As Boolean = False
    Private m_Name As String
    Private Shared m_TypeList As ObservableCollection(Of String)
    Private m_IsTypeModified As Boolean = False
    Private m_Type As String
#End Region

#Region "Properties"
    ' * gridline
    Public Property [OnPar] As Boolean
        Get
            Return m_On
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is set even when Value equals the current value. Setting OnPar to True on a
            ' row that is already True still makes IsModified True. No change notification is
            ' raised here.
            m_On = Value
            m_IsOnModified = True
        End Set
    End Property
    Public ReadOnly Property NamesList() As ObservableCollection(Of String)
        Get
            Return m_NamesList
        End Get
    End Property
    Friend Shared Sub SetNamesList(ByVal NamesList As ObservableCollection(Of String))
        m_NamesList = NamesList
    End Sub
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
            m_IsNameModified = True
        End Set
    End Property
    Public ReadOnly Property TypeList() As ObservableCollection(Of String)
        Get
            Return m_TypeList
        End Get
    End Property
    Friend Shared Sub SetTypeList(ByVal TypeList As ObservableCollection(Of String))
        m_TypeList = TypeList
    End Sub
    Public Property [Type]() As String
        Get
            Return m_Type
        End Get
        Set(ByVal Value As String)
            m_Type = Value
            m_IsTypeModified = True
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The initial values bypass the property setters, so they do not count as modifications.
    ''' </summary>
    Public Sub New(ByVal bOnPar As Boolean, ByVal sName As String, ByVal sType As String)
        m_On = bOnPar
        m_Name = sName
        m_Type = sType
    End Sub
#End Region

End Class
Partial Public Class CheckParamV
    Inherits UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

    Dim m_ccc As String

    Public Property ccc As String
        Get
            Return m_ccc
        End Get
        Set(value As String)
            m_ccc = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared ReadOnly ParamTxBlProperty As DependencyProperty = _
        DependencyProperty.Register( _
        "ParamTxBl", _
        GetType(String), _
        GetType(CheckParamV))

    Public Property ParamTxBl() As String
        Get
            Return CStr(GetValue(ParamTxBlProperty))
        End Get
        Set(ByVal value As String)
            SetValue(ParamTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' BindsTwoWayByDefault makes a binding on ParamChBx that sets no Mode push user changes back
    ''' to its source.
    ''' </summary>
    Public Shared ReadOnly ParamChBxProperty As DependencyProperty =
        DependencyProperty.Register(
            "ParamChBx",
            GetType(Boolean),
            GetType(CheckParamV),
            New FrameworkPropertyMetadata With {.BindsTwoWayByDefault = True})

    Public Property ParamChBx() As Boolean
        Get
            Return CBool(GetValue(ParamChBxProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(ParamChBxProperty, value)
        End Set
    End Property

    Public Shared Function GetForegroundChxTxBl(element As CheckParamV) As Brush
        Return element.GetValue(ForegroundChxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundChxTxBl(element As CheckParamV, value As Brush)
        element.SetValue(ForegroundChxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Registered as attached with Inherits. A brush set on a CheckParamV, or through
    ''' SetForegroundChxTxBl, flows down to descendants that set no value of their own. When nothing
    ''' is set, the system window text brush is used.
    ''' </summary>
    Public Shared ReadOnly ForegroundChxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "ForegroundChxTxBl",
            GetType(Brush),
            GetType(CheckParamV),
            New FrameworkPropertyMetadata(
                SystemColors.WindowTextBrush,
                FrameworkPropertyMetadataOptions.Inherits))

    Public Property ForegroundChxTxBl() As Brush
        Get
            Return CType(GetValue(ForegroundChxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundChxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' No CLR wrapper exists for this property, so it is reached only through bindings or GetValue
    ''' and SetValue.
    ''' </summary>
    Public Shared ReadOnly ParamVisibilityProperty As DependencyProperty = _
        DependencyProperty.Register( _
        "ParamVisibility", _
        GetType(Visibility), _
        GetType(CheckParamV))

    ' Create a notification method to notify subscribers when the 
    ' property value changes. 
    Public Event PropertyChanged As PropertyChangedEventHandler _
       Implements INotifyPropertyChanged.PropertyChanged

    ' Call this method whenever you want to notify subscribers of 
    ' a change. 
    Public Sub NotifyPropertyChanged(ByVal propName As String)

        ' Fires only when NotifyPropertyChanged is called explicitly. None of the property setters
        ' in this file call it.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))

    End Sub

End Class
