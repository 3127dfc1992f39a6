''' <summary>
''' Modulo con main pubbliche alla libreria
''' </summary>
Public Module LibMap
    ''' <summary>
    ''' Shared references to the application's view models, one of each kind. Each getter
    ''' returns Nothing until its setter runs.
    ''' </summary>
    Private m_refStatusBarVM As StatusBarVM
    Public ReadOnly Property refStatusBarVM As StatusBarVM
        Get
            Return m_refStatusBarVM
        End Get
    End Property

    ''' <summary>
    ''' Declared WithEvents, so reassigning it moves any Handles-bound handlers in this module
    ''' from the old instance to the new one.
    ''' </summary>
    Private WithEvents m_refSceneHostVM As SceneHostVM
    Public ReadOnly Property refSceneHostVM As SceneHostVM
        Get
            Return m_refSceneHostVM
        End Get
    End Property

    Private m_refShowPanelVM As ShowPanelVM
    Public ReadOnly Property refShowPanelVM As ShowPanelVM
        Get
            Return m_refShowPanelVM
        End Get
    End Property

    Private m_refMachinePanelVM As MachinePanelVM
    Public ReadOnly Property refMachinePanelVM As MachinePanelVM
        Get
            Return m_refMachinePanelVM
        End Get
    End Property

    Private m_refMachGroupPanelVM As MachGroupPanelVM
    Public ReadOnly Property refMachGroupPanelVM As MachGroupPanelVM
        Get
            Return m_refMachGroupPanelVM
        End Get
    End Property

    Private m_refWaterjetDbWindowVM As WaterjetDbWindowVM
    Public ReadOnly Property refWaterjetDbWindowVM As WaterjetDbWindowVM
        Get
            Return m_refWaterjetDbWindowVM
        End Get
    End Property

    Private m_refMachiningDbWindowVM As MachiningDbWindowVM
    Public ReadOnly Property refMachiningDbWindowVM As MachiningDbWindowVM
        Get
            Return m_refMachiningDbWindowVM
        End Get
    End Property

    Private m_refToolDbWindowVM As ToolDbWindowVM
    Public ReadOnly Property refToolDbWindowVM As ToolDbWindowVM
        Get
            Return m_refToolDbWindowVM
        End Get
    End Property

    ''' <summary>
    ''' Associa il VM della status bar 
    ''' </summary>
    Public Function SetRefStatusBarVM(ByVal StatusBarVM As StatusBarVM) As Boolean
        ' Each setter replaces the earlier reference, and passing Nothing clears it. The
        ' result is True only when a reference is now stored.
        m_refStatusBarVM = StatusBarVM
        Return (Not IsNothing(m_refStatusBarVM))
    End Function

    ''' <summary>
    ''' Associa il VM dell'host dell'ambiente grafico 
    ''' </summary>
    Public Function SetRefSceneHostVM(ByVal SceneHostVM As SceneHostVM) As Boolean
        m_refSceneHostVM = SceneHostVM
        Return (Not IsNothing(m_refSceneHostVM))
    End Function

    ''' <summary>
    ''' Associa il VM del pannello "show" 
    ''' </summary>
    Public Function SetRefShowPanelVM(ByVal ShowPanelVM As ShowPanelVM) As Boolean
        m_refShowPanelVM = ShowPanelVM
        Return (Not IsNothing(m_refShowPanelVM))
    End Function

    ''' <summary>
    ''' Associa il VM del pannello "Machines" 
    ''' </summary>
    Friend Function SetRefMachinePanelVM(ByVal MachinePanelVM As MachinePanelVM) As Boolean
        ' Friend: only this library can set the machine panel reference, while others can only
        ' read it.
        m_refMachinePanelVM = MachinePanelVM
        Return (Not IsNothing(m_refMachinePanelVM))
    End Function

    ''' <summary>
    ''' Associa il VM del pannello "MachinesGroups" 
    ''' </summary>
    Public Function SetRefMachGroupPanelVM(ByVal MachGroupPanelVM As MachGroupPanelVM) As Boolean
        m_refMachGroupPanelVM = MachGroupPanelVM
        Return (Not IsNothing(m_refMachGroupPanelVM))
    End Function

    ''' <summary>
    ''' Associa il VM del database dei getti
    ''' </summary>
    Public Function SetRefWaterjetDbWindowVM(ByVal WaterjetDbWindowVM As WaterjetDbWindowVM) As Boolean
        m_refWaterjetDbWindowVM = WaterjetDbWindowVM
        Return (Not IsNothing(m_refWaterjetDbWindowVM))
    End Function

    ''' <summary>
    ''' Associa il VM del database delle lavorazioni
    ''' </summary>
    Public Function SetRefMachiningDbWindowVM(ByVal MachiningDbWindowVM As MachiningDbWindowVM) As Boolean
        m_refMachiningDbWindowVM = MachiningDbWindowVM
        Return (Not IsNothing(m_refMachiningDbWindowVM))
    End Function

    ''' <summary>
    ''' Associa il VM del database degli utensili
    ''' </summary>
    Public Function SetRefToolDbWindowVM(ByVal ToolDbWindowVM As ToolDbWindowVM) As Boolean
        m_refToolDbWindowVM = ToolDbWindowVM
        Return (Not IsNothing(m_refToolDbWindowVM))
    End Function

    ''' <summary>
    ''' Completa la fase di inizializzazione di Wpf + OBLANOR Framework
    ''' </summary>
    Public Function EndInit() As Boolean
        ' Succeeds as long as the scene host view model is set. The other references are not
        ' checked.
        Return (Not IsNothing(m_refSceneHostVM))
    End Function


End Module
