' Backs two toggles, path analysis and distance picking, that exclude each other: changing either
' one first forces the other off, then switches the matching mode in the scene host. Leaving
' distance mode also resets the scene status, clears the status bar message and calls an
' overridable hook.
Imports System
Imports OblanorUILib.OblanorInterface

Public Class InstrumentPanelVM
    Inherits VMBase

#Region "Members Properties"

    Private m_AnalyzeIsChecked As Boolean
    Private m_AnalyzeIsEnabled As Boolean
    Private m_GetDistIsChecked As Boolean

#End Region

#Region "Property"
    Public Property AnalyzeIsChecked() As Boolean
        Get
            Return m_AnalyzeIsChecked
        End Get
        Set(ByVal value As Boolean)
            If Not value = m_AnalyzeIsChecked Then
                ' The other flag is cleared before m_AnalyzeIsChecked is written. The nested
                ' setter then sets AnalyzeIsChecked to False while the field still holds False, so
                ' that nested call does nothing; writing the field first would let it undo this
                ' change.
                GetDistIsChecked = False                                                  ' set property of GetDistIsChecked
                m_AnalyzeIsChecked = value                                                ' set property of AnalyzeIsChecked
                If value = True Then
                    LibMap.refSceneHostVM.MainScene.SetStatusAnalyze()
                Else
                    LibMap.refSceneHostVM.MainScene.ResetStatusAnalyze()
                End If
                ' Both names are raised because the other flag may have been cleared above.
                NotifyPropertyChanged("GetDistIsChecked")
                NotifyPropertyChanged("AnalyzeIsChecked")
            End If
        End Set
    End Property

    Public Property AnalyzeIsEnabled() As Boolean
        Get
            Return m_AnalyzeIsEnabled
        End Get
        Set(ByVal value As Boolean)
            If Not value = m_AnalyzeIsEnabled Then
                m_AnalyzeIsEnabled = value
                NotifyPropertyChanged("AnalyzeIsEnabled")
            End If
        End Set
    End Property

    Public Property GetDistIsChecked() As Boolean
        Get
            Return m_GetDistIsChecked
        End Get
        Set(ByVal value As Boolean)
            If Not value = m_GetDistIsChecked Then
                ' For example, with analysis on, setting this to True first turns analysis off and
                ' resets its status, then starts distance picking.
                AnalyzeIsChecked = False
                m_GetDistIsChecked = value
                If value = True Then
                    LibMap.refSceneHostVM.GetDistanceON()
                Else
                    LibMap.refSceneHostVM.GetDistanceOFF()
                    LibMap.refSceneHostVM.MainScene.SetStatusNull()
                    LibMap.refStatusBarVM.ClearOutputMessage()
                    OnPostGetDistIsChecked()
                End If
                NotifyPropertyChanged("GetDistIsChecked")
                NotifyPropertyChanged("AnalyzeIsChecked")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called only when distance picking is switched off; the setter ignores the returned value.
    ''' </summary>
    Public Overridable Function OnPostGetDistIsChecked() As Boolean
        Return True
    End Function

    Public ReadOnly Property AnalyzeToolTip() As String
        Get
            Return OblanorMsg(5267)     ' "Analizza path"
        End Get
    End Property

    Public ReadOnly Property GetDistToolTip() As String
        Get
            Return OblanorMsg(5268)     ' "Prendi distanta"
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

End Class
