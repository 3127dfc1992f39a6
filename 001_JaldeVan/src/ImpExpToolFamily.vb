' Holds one group of tools for the import/export window: its display name, an integer family type,
' the list of tool items it owns, and a tree icon path. The window view model walks each family's
' tool list to enable the OK button and to collect the names of the chosen tools.
Imports OblanorUILib
Imports System.Collections.ObjectModel

Public Class ImpExpToolFamily
    Inherits VMBase

    Private m_Name As String
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Private m_FamilyType As Integer
    Public Property FamilyType() As Integer
        Get
            Return m_FamilyType
        End Get
        Set(ByVal value As Integer)
            m_FamilyType = value
        End Set
    End Property

    ''' <summary>
    ''' Created empty with each instance, so a new family can have items added to it before any list
    ''' is assigned.
    ''' </summary>
    Private m_ToolList As New ObservableCollection(Of ImpExpToolItem)
    Public Property ToolList() As ObservableCollection(Of ImpExpToolItem)
        Get
            Return m_ToolList
        End Get
        Set(ByVal value As ObservableCollection(Of ImpExpToolItem))
            m_ToolList = value
        End Set
    End Property

    Dim m_sPictureString As String
    Public Property PictureString() As String
        Get
            Return m_sPictureString
        End Get
        Set(ByVal value As String)
            If value <> m_sPictureString Then
                m_sPictureString = value
            End If
        End Set
    End Property

    Public Sub New(ByVal Name As String, ByVal FamilyType As Integer)
        m_Name = Name
        m_FamilyType = FamilyType
        ' Every family starts with the folder tree icon; the PictureString setter can replace it
        ' later.
        m_sPictureString = "/Resources/TreeView/Folder.png"
    End Sub

End Class
