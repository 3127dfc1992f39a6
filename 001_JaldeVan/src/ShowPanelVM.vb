' Exposes to the view the tooltip texts and checked states of the display toolbar: three rendering
' modes and a curve-direction toggle. Checking a rendering flag forwards the mode to
' refSceneHostVM.ShowMode and notifies the view. The curve-direction flag is pushed to
' OblanorSetShowCurveDirection whichever way it changes. SetShowMode lets model code drive the
' same path by setting the matching flag. The constructor registers the instance through
' SetRefShowPanelVM so that model code can reach it.
Imports OblanorUILib
Imports OblanorUILib.OblanorInterface
Imports System.Windows.Input

'Cette classe gère le processus front-end de la page de selection dette partie de la GUI.
Public Class ShowPanelVM
    Inherits VMBase

    '------------------------------------------------------
    ' VARIABLES
    '------------------------------------------------------     
    Dim m_cmdCurveDir As ICommand

    '------------------------------------------------------
    ' PROPRIETES
    '------------------------------------------------------     
    Public ReadOnly Property RenderingWFToolTip As String
        Get
            ' Tooltip text comes from OblanorMsg for a fixed message id and is looked up again on
            ' every read rather than cached.
            Return OblanorMsg(5251)
        End Get
    End Property

    Public ReadOnly Property RenderingHLToolTip As String
        Get
            Return OblanorMsg(5252)
        End Get
    End Property

    Public ReadOnly Property RenderingSHToolTip As String
        Get
            Return OblanorMsg(5253)
        End Get
    End Property

    Public ReadOnly Property CurveDirToolTip As String
        Get
            Return OblanorMsg(5266)
        End Get
    End Property

    '------------------------------------------------------
    ' PROPRIETES AVEC IsChecked
    '------------------------------------------------------
    Private m_WireframeIsChecked As Boolean
    Public Property WireframeIsChecked As Boolean
        Get
            Return m_WireframeIsChecked
        End Get
        Set(value As Boolean)
            ' Assigning the value already held returns here, so ShowMode is not called again and
            ' no notification is raised; for example, setting True twice calls ShowMode once.
            If value = m_WireframeIsChecked Then Return

            m_WireframeIsChecked = value
            ' Only a True value reaches the scene and the view; a False value is just stored, with
            ' no ShowMode call and no change notification.
            If (value) Then
                refSceneHostVM.ShowMode(SM.WIRE_FRAME)
                NotifyPropertyChanged("WireframeIsChecked")
            End If
        End Set
    End Property

    Private m_HiddenLineIsChecked As Boolean
    ''' <summary>
    ''' Same guard-then-apply pattern as WireframeIsChecked, applied to the hidden-line mode.
    ''' </summary>
    Public Property HiddenLineIsChecked As Boolean
        Get
            Return m_HiddenLineIsChecked
        End Get
        Set(value As Boolean)
            If value = m_HiddenLineIsChecked Then Return

            m_HiddenLineIsChecked = value
            If (value) Then
                refSceneHostVM.ShowMode(SM.HIDDEN_LINE)
                NotifyPropertyChanged("HiddenLineIsChecked")
            End If
        End Set
    End Property

    Private m_ShadingIsChecked As Boolean
    ''' <summary>
    ''' Same guard-then-apply pattern as WireframeIsChecked, applied to the shading mode.
    ''' </summary>
    Public Property ShadingIsChecked As Boolean
        Get
            Return m_ShadingIsChecked
        End Get
        Set(value As Boolean)
            If value = m_ShadingIsChecked Then Return

            m_ShadingIsChecked = value
            If (value) Then
                refSceneHostVM.ShowMode(SM.SHADING)
                NotifyPropertyChanged("ShadingIsChecked")
            End If
        End Set
    End Property

    Private m_CurveDirIsChecked As Boolean
    Public Property CurveDirIsChecked As Boolean
        Get
            Return m_CurveDirIsChecked
        End Get
        Set(value As Boolean)
            If value = m_CurveDirIsChecked Then Return

            m_CurveDirIsChecked = value
            ' Unlike the rendering flags, both True and False are forwarded, so the curve
            ' direction display is switched on and off, and the notification follows for either
            ' value.
            OblanorSetShowCurveDirection(value, True)
            NotifyPropertyChanged("CurveDirIsChecked")
        End Set
    End Property

    '------------------------------------------------------
    ' CONSTRUCTEUR
    '------------------------------------------------------
    ' Constructeur : Initialiser les valeurs par défaut de VM
    Public Sub New()
        ' Permettre au Model d'accèder à cette ViewModel
        SetRefShowPanelVM(Me)
    End Sub

    '------------------------------------------------------
    ' FONCTIONS PUBLIC
    '------------------------------------------------------         
    Public Sub SetShowMode(ByVal nShowModeType As SM)
        ' Goes through the property setters, so the scene call and notification happen exactly as
        ' they do from the view. A mode that is already checked hits the setter's early return and
        ' is not re-applied, and an SM value outside these three cases does nothing.
        Select Case nShowModeType
            Case SM.WIRE_FRAME
                WireframeIsChecked = True
                Return
            Case SM.HIDDEN_LINE
                HiddenLineIsChecked = True
                Return
            Case SM.SHADING
                ShadingIsChecked = True
                Return
        End Select
    End Sub


End Class
