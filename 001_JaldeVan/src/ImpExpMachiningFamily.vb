' Groups import/export machining items under a family name and an integer family type, holding
' them in an observable collection so bound views see items being added or removed. Each family
' starts with a folder icon path as its picture.
Imports System.Collections.ObjectModel

Public Class ImpExpMachiningFamily
    Inherits VMBase

#Region " Members "

    Private m_Name As String
    Private m_FamilyType As Integer
    Private m_MachiningList As New ObservableCollection(Of ImpExpMachiningItem)
    Private m_sPictureString As String

#End Region

#Region " Properties "

    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property FamilyType As Integer
        Get
            Return m_FamilyType
        End Get
        Set(ByVal value As Integer)
            m_FamilyType = value
        End Set
    End Property

    Public Property MachiningList As ObservableCollection(Of ImpExpMachiningItem)
        Get
            Return m_MachiningList
        End Get
        Set(value As ObservableCollection(Of ImpExpMachiningItem))
            m_MachiningList = value
        End Set
    End Property

    Public Property PictureString As String
        Get
            Return m_sPictureString
        End Get
        Set(value As String)
            ' Stores only a changed value and raises no change notification, so a view bound to
            ' PictureString does not refresh when it is reassigned.
            If value <> m_sPictureString Then
                m_sPictureString = value
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New(ByVal Name As String, ByVal FamilyType As Integer)
        m_Name = Name
        m_FamilyType = FamilyType
        ' Default picture for every new family, which callers may replace through PictureString.
        m_sPictureString = "/Resources/TreeView/Folder.png"
    End Sub

#End Region

End Class
