' Represents a machining family node in a tree view, holding its machining type and showing a red
' colour when any child machining has an invalid tool. Selecting the node calls two shared
' delegates that refresh the master page bindings and its toolbar. VerifyMachiningValidity
' recomputes the flag from the children and raises FamilyColor so that bound brushes update.
Imports System.Windows.Media
Imports OblanorUILib.OblanorInterface
Public Class FamilyMachiningTreeViewItem
    Inherits InheritableTreeViewItem

#Region " Delegates "
    ''' <summary>
    ''' Shared by every instance. Calling it while it is Nothing throws NullReferenceException, so
    ''' it must be assigned before the first selection.
    ''' </summary>
    Public Shared m_delIsEnabledBtns As Action(Of Boolean, Boolean, Boolean)  ' Delegate per comando di abilitazione/disabilitazione di bottoni di Add, Rem e Control
    Public Shared m_delNotifyPropertyChanged As Action(Of String)  'delegato per aggionare bindings del MasterPage
#End Region

#Region " Private Data Members "
    Dim m_MachiningType As MCH_MY
    Dim m_HaveInvalidMachining As Boolean
#End Region

#Region " Public Data Members "
    Public Overrides Property IsSelected As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change acts, and only selection notifies, enabling Add while disabling
            ' Rem and Control.
            If value <> m_IsSelected Then
                m_IsSelected = value
                If value Then
                    'richiede aggiornamento di TreeView 
                    m_delNotifyPropertyChanged("ParamPageV")
                    'Aggiorna stato della toolbar del Master
                    m_delIsEnabledBtns(True, False, False)
                End If
            End If
        End Set
    End Property
    Public Property MachiningType() As MCH_MY
        Get
            Return m_MachiningType
        End Get
        Set(value As MCH_MY)
            m_MachiningType = value
        End Set
    End Property
    Public ReadOnly Property Type As Integer
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property FamilyColor As Brush
        Get
            If m_HaveInvalidMachining Then
                Return Brushes.Red
            Else
                Return Brushes.Transparent
            End If
        End Get
    End Property
    Friend ReadOnly Property HaveInvalidMachining As Boolean
        Get
            Return m_HaveInvalidMachining
        End Get
    End Property
#End Region

#Region " Construction and Destruction "
    Public Sub New(Name As String, MachiningType As MCH_MY, Parent As InheritableTreeViewItem)
        MyBase.New(Name, Parent)

        Me.MachiningType = MachiningType
        Me.PictureString = "/Resources/TreeView/Folder.png"

        VerifyMachiningValidity()
    End Sub
#End Region

#Region " Public Function "
    Public Sub VerifyMachiningValidity()
        m_HaveInvalidMachining = False
        ' One child with m_IsValidTool False marks the family invalid. With no children the flag
        ' stays False. Each child must be a MachiningTreeViewItem, or DirectCast throws.
        For i As Integer = 0 To Items.Count - 1 Step 1
            If Not DirectCast(Items(i), MachiningTreeViewItem).m_IsValidTool Then
                m_HaveInvalidMachining = True
            End If
        Next
        ' Raised even when the flag is unchanged, so FamilyColor is re-read after every check.
        NotifyPropertyChanged("FamilyColor")
    End Sub
#End Region

End Class
