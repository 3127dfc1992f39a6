#Region "Using directives"
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
#End Region

''' <summary>
''' Tree node model for binding; the setters raise a change notification through
''' NotifyPropertyChanged only when the value actually changes.
''' </summary>
Public Class InheritableTreeViewItem
    Inherits VMBase

    ''' <summary>
    ''' Writing the Friend fields directly skips the change notification, so bound views will
    ''' not update.
    ''' </summary>
    Friend m_Name As String
    ''' <summary> Elemento parent del TreeNode </summary>
    Friend m_Parent As InheritableTreeViewItem
    ''' <summary> TreeNode Seleziona </summary>
    ''' <remarks> Non uso l'ObservableObject </remarks>
    Friend m_IsSelected As Boolean
    ''' <summary> Se TreeNode espanso </summary>
    Private m_isExpanded As Boolean
    ''' <summary> Se TreeNode attivo </summary>
    Private m_IsActive As Boolean
    ''' <summary> Se TreeNode Abilitato </summary>
    Private m_IsEnabled As Boolean = True
    ''' <summary> Stringa con il nome dell'immagine </summary>
    Private m_sPictureString As String
    ''' <summary> Lista con i figli del TreeNode </summary>
    Private m_Items As ObservableCollection(Of InheritableTreeViewItem)

    ''' <summary> Nome </summary>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' raises no notification.
            If value <> m_Name Then
                m_Name = value
                NotifyPropertyChanged("Name")
            End If
        End Set
    End Property

    ''' <summary> NodoParent </summary>
    Public ReadOnly Property Parent() As InheritableTreeViewItem
        Get
            Return m_Parent
        End Get
    End Property

    ''' <summary> Se TreeNode selezionato </summary>
    Public Overridable Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            If value <> m_IsSelected Then
                m_IsSelected = value
                NotifyPropertyChanged("IsSelected")
            End If
        End Set
    End Property

    ''' <summary> Se TreeNode espanso </summary>
    Public Property IsExpanded() As Boolean
        Get
            Return m_isExpanded
        End Get
        Set(ByVal value As Boolean)
            If value <> m_isExpanded Then
                m_isExpanded = value
                NotifyPropertyChanged("IsExpanded")
            End If
        End Set
    End Property

    ''' <summary> Se TreeNode attivo </summary>
    Public Property IsActive() As Boolean
        Get
            Return m_IsActive
        End Get
        Set(ByVal value As Boolean)
            If value <> m_IsActive Then
                m_IsActive = value
                NotifyPropertyChanged("IsActive")
            End If
        End Set
    End Property


    ''' <summary> Se TreeNode Abilitato </summary>
    Public Property IsEnabled() As Boolean
        Get
            Return m_IsEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the other setters, this one notifies on every assignment, even when the
            ' value is the same.
            m_IsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    ''' <summary> Stringa con il nome dell'immagine </summary>
    Public Property PictureString() As String
        Get
            Return m_sPictureString
        End Get
        Set(ByVal value As String)
            If value <> m_sPictureString Then
                m_sPictureString = value
                NotifyPropertyChanged("PictureString")
            End If
        End Set
    End Property

    ''' <summary> Lista dei filgi del TreeNode </summary>
    Public Property Items() As ObservableCollection(Of InheritableTreeViewItem)
        Get
            Return m_Items
        End Get
        Set(ByVal value As ObservableCollection(Of InheritableTreeViewItem))
            ' Replacing the whole collection raises no notification; bindings keep showing the
            ' old collection.
            m_Items = value
        End Set
    End Property

    ''' <summary>
    ''' Parent stays Nothing here, so this overload is for root nodes.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        Me.Name = Name
        Items = New ObservableCollection(Of InheritableTreeViewItem)
    End Sub

    Public Sub New(ByVal Name As String, ByVal Parent As InheritableTreeViewItem)
        Me.Name = Name
        Items = New ObservableCollection(Of InheritableTreeViewItem)
        ' Parent can only be set at construction; the node is not added to the parent's Items,
        ' so the caller must add it.
        Me.m_Parent = Parent
    End Sub

End Class
