Imports OblanorUILib

Public Class EstimationsVM
    Inherits VMBase

    Public ReadOnly Property Time As String
        Get
            ' Temps en s
            Dim nTime As Integer = 0
            OblanorGetInfo(OblanorGetCurrMachGroup, "Ttot", nTime)
            ' Heures
            Dim nHour As Integer = nTime \ 3600
            nTime -= nHour * 3600
            ' Minutes
            Dim nMin As Integer = nTime \ 60
            nTime -= nMin * 60
            ' Pour affichage héure:min:sec
            Time = nHour.ToString + ":" +
                   nMin.ToString("D2") + ":" +
                   nTime.ToString("D2")
        End Get
    End Property

    Public ReadOnly Property CutLen As String
        Get
            ' Longueur en mm 
            Dim Len As Double = 0.0
            OblanorGetInfo(OblanorGetCurrMachGroup, "Ltot", Len)
            Dim strLen As String = ""
            If OblanorUiUnitsAreMM() Then
                strLen = DoubleToString(Len / 1000.0, 1) + " m"
            Else
                ' One foot is 12 × 25.4 = 304.8 mm, so 3048 mm shows as 10.0 ft.
                strLen = DoubleToString(Len / (12.0 * 25.4), 1) + " ft"
            End If
            CutLen = strLen
        End Get
    End Property

    Public ReadOnly Property NetArea As String
        Get
            ' Aire en mm²
            Dim Area As Double = 0.0
            OblanorGetInfo(OblanorGetCurrMachGroup, "NetArea", Area)
            Dim strArea As String = ""
            If OblanorUiUnitsAreMM() Then
                strArea = DoubleToString(Area / (1000.0 * 1000.0), 1) + " m²"
            Else
                ' Square feet divide by 304.8² mm², so 929030.4 mm² shows as 10.0 ft².
                strArea = DoubleToString(Area / ((12.0 * 25.4) * (12.0 * 25.4)), 1) + " ft²"
            End If
            NetArea = strArea
        End Get
    End Property

    Public ReadOnly Property Usage As String
        Get
            ' Aire materiale utilizzata (m2)
            Dim Area As Double = 0.0
            OblanorGetInfo(OblanorGetCurrMachGroup, "RawArea", Area)
            ' Aire aree inviluppo pezzi
            Dim Area2 As Double = 0.0
            ' Usage is net area over raw area as a percent, e.g. 1.5 m² net on 2 m² raw gives 75.0
            ' %.
            OblanorGetInfo(OblanorGetCurrMachGroup(), "NetArea", Area2)
            ' Calcolo area effettiva (sfrido)
            Usage = DoubleToString((If(Area > 0.001, Area2 / Area, 1.0)) * 100.0, 1) + " %"
        End Get
    End Property

    '----------------
    ' Message
    '----------------
    Public ReadOnly Property EstimationMsg As String
        Get
            Return OblanorMsg(90569)
        End Get
    End Property

    Public ReadOnly Property TimeMsg As String
        Get
            Return OblanorMsg(90565)
        End Get
    End Property

    Public ReadOnly Property CutLenMsg As String
        Get
            Return OblanorMsg(90566)
        End Get
    End Property

    Public ReadOnly Property NetAreaMsg As String
        Get
            Return OblanorMsg(90567)
        End Get
    End Property

    Public ReadOnly Property UsageMsg As String
        Get
            Return OblanorMsg(90568)
        End Get
    End Property

    Public ReadOnly Property DetailsMsg As String
        Get
            Return OblanorMsg(90570)
        End Get
    End Property


    '-------------------------------
    ' Commande pour Details
    '-------------------------------
    Private m_cmdDetails As System.Windows.Input.ICommand

    ''' <summary>
    ''' sEstFile gets the estimation report of the current project, the project file with the
    ''' extension .html, and sInfo the current machine's ini, where the report window keeps its
    ''' place. A project with no file is saved first when bAskSave is True. False when there is
    ''' still no project file or the report does not exist.
    ''' </summary>
    Public Overridable Function GetEstimationFileName(ByVal bAskSave As Boolean, ByRef sEstFile As String, ByRef sInfo As String) As Boolean
        Dim MainController As Controller = LibMap.refSceneHostVM.MainController
        If String.IsNullOrWhiteSpace(MainController.GetCurrFile()) AndAlso bAskSave Then LibMap.refSceneHostVM.SaveProject()
        If String.IsNullOrWhiteSpace(MainController.GetCurrFile()) Then Return False
        sEstFile = IO.Path.ChangeExtension(MainController.GetCurrFile(), ".html")
        sInfo = CurrentMachine.sMachIniFile
        Return IO.File.Exists(sEstFile)
    End Function

    Public ReadOnly Property Details_Command As System.Windows.Input.ICommand
        Get
            If m_cmdDetails Is Nothing Then
                ' The command is built on first read and the same instance is returned afterwards.
                m_cmdDetails = New Command(AddressOf Details)
            End If
            Return m_cmdDetails
        End Get
    End Property

    ''' <summary>
    ''' Opens the estimations window on the report of the current project, if there is one.
    ''' </summary>
    Public Overridable Sub Details(ByVal [param] As Object)
        Dim sEstFile As String = String.Empty
        Dim sInfo As String = String.Empty
        If GetEstimationFileName(True, sEstFile, sInfo) Then
            Dim EstimationsDetailsWnd As New EstimationsDetailsWndV(Application.Current.MainWindow, New EstimationsDetailsWndVM(sEstFile, sInfo))
            EstimationsDetailsWnd.ShowDialog()
        End If
    End Sub


End Class
