' Backs the status bar: a loading progress value with its visibility and a stop control, a
' coloured output message that can clear itself after a delay, the measure unit, the cursor
' position and the snap point type with its background. Model code reaches the instance through
' SetRefStatusBarVM, called in the constructor. It updates the bar through the Set methods, which
' write the backing fields and raise change notifications, while several plain property setters
' store without notifying. A DispatcherTimer drives timed messages: the timed SetOutputMessage
' overload starts it, and its Tick handler calls ClearOutputMessage, which the cached clear
' command also runs.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Windows.Media

'Cette classe gère le processus front-end de la page de selection dette partie de la GUI.
Public Class StatusBarVM
    Inherits VMBase


    '------------------------------------------------------
    ' VARIABLES
    '------------------------------------------------------ 
    Dim WithEvents OutputMessageTimer As New System.Windows.Threading.DispatcherTimer

    '------------------------------------------------------
    ' PROPRIETES SENZA Set
    '------------------------------------------------------ 
    Private m_LoadingProgress As Integer
    ''' <summary>
    ''' The setter stores without notifying, so a bound view only sees progress changes made through
    ''' SetLoadingProgress.
    ''' </summary>
    Public Property LoadingProgress As Integer
        Get
            Return m_LoadingProgress
        End Get
        Set(value As Integer)
            m_LoadingProgress = value
        End Set
    End Property

    Private m_LoadingProgress_Visibility As Visibility = Visibility.Hidden
    ''' <summary>
    ''' Read-only for the view; only SetLoadingProgress_Visibility changes it, and it starts Hidden.
    ''' </summary>
    Public ReadOnly Property LoadingProgress_Visibility As Visibility
        Get
            Return m_LoadingProgress_Visibility
        End Get
    End Property

    ''' <summary>
    ''' Read only by SetLoadingProgress_Visibility, where it decides whether the stop control is
    ''' shown together with the progress. SetStopProgress_IsActive writes it without any
    ''' notification.
    ''' </summary>
    Private m_StopProgress_IsActive As Boolean = False
    ''' <summary>
    ''' Enabled state is kept apart from visibility: this flag, whose field is declared below,
    ''' decides whether the stop control can be used, while its visibility follows
    ''' m_StopProgress_IsActive.
    ''' </summary>
    Public Property StopProgress_IsEnabled As Boolean
        Get
            Return m_StopProgress_IsEnabled
        End Get
        Set(value As Boolean)
            m_StopProgress_IsEnabled = value
        End Set
    End Property
    Private m_StopProgress_IsEnabled As Boolean = False

    Private m_StopProgress_Visibility As Visibility = Visibility.Hidden
    Public ReadOnly Property StopProgress_Visibility As Visibility
        Get
            Return m_StopProgress_Visibility
        End Get
    End Property

    '------------------------------------------------------
    ' PROPRIETES AVEC SET
    '------------------------------------------------------ 
    Private m_OutputMessage As String
    Public Property OutputMessage As String
        Get
            Return m_OutputMessage
        End Get
        Set(value As String)
            m_OutputMessage = value
            NotifyPropertyChanged("OutputMessage")
        End Set
    End Property

    Private m_OutputMessage_Foreground As System.Windows.Media.Brush = Brushes.Black
    Public Property OutputMessage_Foreground As System.Windows.Media.Brush
        Get
            Return m_OutputMessage_Foreground
        End Get
        Set(value As System.Windows.Media.Brush)
            m_OutputMessage_Foreground = value
            NotifyPropertyChanged("OutputMessage_Foreground")
        End Set
    End Property

    Private m_MeasureUnit As String
    Public Property MeasureUnit As String
        Get
            Return m_MeasureUnit
        End Get
        Set(value As String)
            m_MeasureUnit = value
        End Set
    End Property

    Private m_CurrPos As String
    Public Property CurrPos As String
        Get
            Return m_CurrPos
        End Get
        Set(value As String)
            m_CurrPos = value

        End Set
    End Property

    Private m_SnapPointType As String
    Public Property SnapPointType As String
        Get
            Return m_SnapPointType
        End Get
        Set(value As String)
            m_SnapPointType = value
        End Set
    End Property

    Private m_SnapPointType_Background As System.Windows.Media.SolidColorBrush
    Public Property SnapPointType_Background As SolidColorBrush
        Get
            Return m_SnapPointType_Background
        End Get
        Set(value As SolidColorBrush)
            m_SnapPointType_Background = value
        End Set
    End Property

    '------------------------------------------------------
    ' CONSTRUCTEUR
    '------------------------------------------------------
    ' Constructeur : Initialiser les valeurs par défaut de VM
    Public Sub New()
        ' Permettre au Model d'accèder à cette ViewModel
        SetRefStatusBarVM(Me)
    End Sub
    '------------------------------------------------------
    ' FONCTIONS PUBLIC
    '------------------------------------------------------ 
    Public Sub SetLoadingProgress(ByVal sProgress As Integer)
        m_LoadingProgress = sProgress
        NotifyPropertyChanged("LoadingProgress")
    End Sub

    Public Sub SetLoadingProgress_Visibility(ByVal IsVisible As Boolean)
        ' Showing the progress shows the stop control only if it was marked active beforehand. For
        ' example, SetStopProgress_IsActive(True) followed by SetLoadingProgress_Visibility(True)
        ' makes both Visible, while the reverse order leaves the stop control Hidden until the
        ' next show. Hiding hides both.
        If IsVisible Then
            If m_StopProgress_IsActive Then
                m_StopProgress_Visibility = System.Windows.Visibility.Visible
            Else
                m_StopProgress_Visibility = Visibility.Hidden
            End If
            m_LoadingProgress_Visibility = System.Windows.Visibility.Visible
        Else
            m_LoadingProgress_Visibility = Visibility.Hidden
            m_StopProgress_Visibility = Visibility.Hidden
        End If

        ' Both names are notified on every call, since either branch can change both fields.
        NotifyPropertyChanged("LoadingProgress_Visibility")
        NotifyPropertyChanged("StopProgress_Visibility")
    End Sub

    Public Sub SetStopProgress_IsEnabled(ByVal IsEnabled As Boolean)
        m_StopProgress_IsEnabled = IsEnabled
        NotifyPropertyChanged("StopProgress_IsEnabled")
    End Sub

    Public Sub SetStopProgress_IsActive(ByVal IsActive As Boolean)
        m_StopProgress_IsActive = IsActive
    End Sub

    ''' <summary>
    ''' The colour is set before the text so the new message appears with its own brush. This
    ''' overload leaves a running timer alone, so a timed clear that is still pending will also
    ''' erase this message.
    ''' </summary>
    Public Sub SetOutputMessage(ByVal sMessage As String, Optional ByVal nMsgType As MSG_TYPE = MSG_TYPE.INFO)
        SetMsgColor(nMsgType)
        m_OutputMessage = sMessage
        NotifyPropertyChanged("OutputMessage")
    End Sub

    Public Sub SetOutputMessage(ByVal sMessage As String, ByVal nTime As Integer, Optional ByVal nMsgType As MSG_TYPE = MSG_TYPE.INFO)
        SetMsgColor(nMsgType)
        m_OutputMessage = sMessage
        NotifyPropertyChanged("OutputMessage")

        ' nTime is in seconds; for example, nTime = 5 gives a 5 s interval, after which Tick
        ' clears the message and stops the timer, so it fires once.
        OutputMessageTimer.Interval = TimeSpan.FromSeconds(nTime)
        OutputMessageTimer.IsEnabled = True
        OutputMessageTimer.Start()
    End Sub

    Public Overridable Sub ClearOutputMessage()
        ' Resets the brush to black and empties the text, then stops a pending timer so no tick is
        ' left to fire after the clear.
        m_OutputMessage_Foreground = Brushes.Black
        NotifyPropertyChanged("OutputMessage_Foreground")
        m_OutputMessage = String.Empty
        NotifyPropertyChanged("OutputMessage")
        If OutputMessageTimer.IsEnabled Then
            OutputMessageTimer.Stop()
            OutputMessageTimer.IsEnabled = False
        End If
    End Sub
    Private m_cmdClearOutputMessage As ICommand

    Public Overridable ReadOnly Property ClearOutputMessage_Command As ICommand
        Get
            ' Created on first read and then reused; the command parameter is ignored, and because
            ' ClearOutputMessage is Overridable, a derived class's override is what runs.
            If m_cmdClearOutputMessage Is Nothing Then m_cmdClearOutputMessage = New Command(Sub(a) ClearOutputMessage())
            Return m_cmdClearOutputMessage
        End Get
    End Property

    Public Sub SetMeasureUnit(ByVal nMeasureUnit As Integer)
        ' Only 0 maps to inches; any other value, for example 1 or -1, gives millimetres.
        If nMeasureUnit = 0 Then        'eUnitTypeInch
            m_MeasureUnit = "in"
        Else    'eUnitTypeMm
            m_MeasureUnit = "mm"
        End If
        NotifyPropertyChanged("MeasureUnit")
    End Sub

    Public Sub SetCurrPos(ByVal sCurrPos As String)
        m_CurrPos = sCurrPos
        NotifyPropertyChanged("CurrPos")
    End Sub
    Public Sub SetMsgColor(ByVal nMsgType As MSG_TYPE)
        ' A type outside these three cases keeps the previous brush, but the notification below is
        ' still raised.
        Select Case nMsgType
            Case MSG_TYPE.INFO
                m_OutputMessage_Foreground = Brushes.Black
            Case MSG_TYPE.WARNING
                m_OutputMessage_Foreground = Brushes.SaddleBrown
            Case MSG_TYPE.ERROR_
                m_OutputMessage_Foreground = Brushes.Red
        End Select
        NotifyPropertyChanged("OutputMessage_Foreground")
    End Sub

    Public Sub SetSnapPointType(ByVal sSnapPntType As String, Optional SnapPntTypeBackground As System.Windows.Media.Brush = Nothing)
        m_SnapPointType = sSnapPntType
        NotifyPropertyChanged("SnapPointType")
        ' Passing Nothing keeps the previous background, so the text can change alone. A brush
        ' that is passed must be a SolidColorBrush, otherwise CType throws an
        ' InvalidCastException.
        If (Not IsNothing(SnapPntTypeBackground)) Then
            m_SnapPointType_Background = CType(SnapPntTypeBackground, SolidColorBrush)
            NotifyPropertyChanged("SnapPointType_Background")
        End If
    End Sub
    '------------------------------------------------------
    ' FONCTIONS PRIVATE
    '------------------------------------------------------ 
    Private Sub OutputMessageTimer_Tick(source As Object, e As EventArgs) Handles OutputMessageTimer.Tick
        ' Clearing on the tick makes a timed message disappear by itself, and stopping and
        ' disabling here keep the timer one-shot.
        ClearOutputMessage()
        OutputMessageTimer.Stop()
        OutputMessageTimer.IsEnabled = False
    End Sub

End Class
