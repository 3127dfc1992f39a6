' Tree view node for a tool family, holding its family type. Selecting a node that was not already
' selected empties the tool-database scene, then switches back to the project scene context. It
' then calls the shared callbacks to refresh the parameter page, clear the tool error and set
' button states. Those shared delegates must be assigned before any node is selected.
Imports OblanorUILib.OblanorInterface
Public Class FamilyToolTreeViewItem
    Inherits InheritableTreeViewItem

    Public Overrides Property IsSelected As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            If value <> m_IsSelected Then
                m_IsSelected = value
                If value Then
                    ' svuoto la scena corrente
                    If (OblanorSetCurrentContext(ToolDbWindowVM.m_ToolDbSceneContext)) Then
                        OblanorNewFile()
                        OblanorSetView(VT.PAS_PPP, False)
                        OblanorZoom(ZM.NOT_Z, True)
                        OblanorSetCurrentContext(ToolDbWindowVM.m_ProjectSceneContext)
                    End If
                    If value Then
                        m_delNotifyPropertyChanged.Invoke("ParamPageV")
                        m_delErrorOnTool.Invoke(False)
                        m_delIsEnabledBtns.Invoke(True, False, False)
                    End If
                End If
                ' Raised on both selection and deselection, but only when the value actually
                ' changes.
                NotifyPropertyChanged("IsSelected")
            End If

        End Set
    End Property

    Public Property ToolType As MCH_TF
        Get
            Return m_ToolType
        End Get
        Set(value As MCH_TF)
            m_ToolType = value
        End Set
    End Property
    ''' <summary>
    ''' Always 0 for family nodes.
    ''' </summary>
    Public ReadOnly Property Type As Integer
        Get
            Return 0
        End Get
    End Property

    Public Sub New(Name As String, ToolFamily As MCH_TF)
        MyBase.New(Name)
        PictureString = "/Resources/TreeView/Folder.png"
        m_ToolType = ToolFamily
    End Sub


    ''' <summary>
    ''' Shared by every instance and never assigned here, so the owning view model must set them.
    ''' </summary>
    Public Shared m_delNotifyPropertyChanged As Action(Of String)
    Friend Shared m_delIsEnabledBtns As Action(Of Boolean, Boolean, Boolean)
    Friend Shared m_delErrorOnTool As Action(Of Boolean) ' delegato che notifica se c'è un errore nella tool
    Private x As Integer = 1024
    Private m_ToolType As MCH_TF
End Class
