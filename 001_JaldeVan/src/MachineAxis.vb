' Links one machine axis to a text value that the user can edit. Setting Name loads the axis's
' invert flag and offset into fields. Setting Value, or running the command, does several steps in
' order: it turns the text into a number, takes away the offset, applies the inversion, moves the
' axis, reads back where the axis now is, turns that back into display text and redraws. SetValue
' changes the shown text without moving the axis. The read-only and enabled flags always hold
' opposite values.
Imports OblanorUILib
Imports System.ComponentModel

Public Class MachineAxis
    Implements INotifyPropertyChanged

    '----------------------------------
    Private m_IsReadOnlyAxesValue As Boolean
    Public Property IsReadOnlyAxesValue As Boolean
        Get
            Return m_IsReadOnlyAxesValue
        End Get
        Set(ByVal value As Boolean)
            If value <> m_IsReadOnlyAxesValue Then
                m_IsReadOnlyAxesValue = value
                NotifyPropertyChanged("IsReadOnlyAxesValue")
                ' IsEnabledAxesValue comes from the same field, so its bindings must also be told
                ' when the field changes.
                NotifyPropertyChanged("IsEnabledAxesValue")
            End If
        End Set
    End Property

    '----------------------------------
    Public ReadOnly Property IsEnabledAxesValue As Boolean
        Get
            Return Not m_IsReadOnlyAxesValue
        End Get
    End Property


    '------------------------------------
    Private m_cmdManualAxisModify As System.Windows.Input.ICommand

    '----------------------------------
    Private m_Name As String
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
            ' The invert flag and offset are cached here and nowhere else, so Name must be set
            ' before the first ManualAxisModify; otherwise no invert and a zero offset are used.
            UpdateInvert()
            UpdateOffset()
        End Set
    End Property

    '----------------------------------
    Private m_Token As String
    Public Property Token As String
        Get
            Return m_Token
        End Get
        Set(ByVal value As String)
            If value <> m_Token Then
                m_Token = value
                NotifyPropertyChanged("Token")
            End If
        End Set
    End Property

    ''' <summary>
    ''' True means the text is read and written as a length; False means it is read and written as a
    ''' plain number.
    ''' </summary>
    Private m_bLinear As Boolean = True
    Public WriteOnly Property Linear As Boolean
        Set(ByVal value As Boolean)
            m_bLinear = value
        End Set
    End Property
    
    '----------------------------------
    Private m_bInvert As Boolean = False
    Private Function UpdateInvert() As Boolean
        Return OblanorGetAxisInvert(m_Name, m_bInvert)
    End Function

    '----------------------------------
    Private m_dOffset As Double = 0
    Private Function UpdateOffset() As Boolean
        Return OblanorGetAxisOffset(m_Name, m_dOffset)
    End Function

    '----------------------------------
    Private m_Value As String
    Public Property Value As String
        Get
            Return m_Value
        End Get
        Set(ByVal value As String)
            ' A value that arrives through binding moves the axis straight away; SetValue is the
            ' way to show a position without moving it.
            m_Value = value
            ManualAxisModify(Nothing)
        End Set
    End Property

    Friend Sub SetValue(ByVal value As String)
        m_Value = value
        NotifyPropertyChanged("Value")
    End Sub

    '----------------------------------
    Public Sub New()
        ' Axes start read-only until a caller enables them.
        IsReadOnlyAxesValue = True
    End Sub

    '-------------------------------
    ' Commande pour ManualAxisModify
    '-------------------------------
    Public ReadOnly Property ManualAxisModifyCommand As System.Windows.Input.ICommand
        Get
            If m_cmdManualAxisModify Is Nothing Then
                m_cmdManualAxisModify = New Command(AddressOf ManualAxisModify)
            End If
            Return m_cmdManualAxisModify
        End Get
    End Property

    Public Sub ManualAxisModify(ByVal [param] As Object)
        Dim Val As Double
        If m_bLinear Then
            StringToLen(m_Value, Val)
        Else
            StringToDouble(m_Value, Val)
        End If
        ' Shown value = machine position, inverted if needed, plus offset; going the other way
        ' uses the reverse steps in reverse order. Example: offset 10, invert set, text "25" gives
        ' 15, then -15 is sent to the axis; reading back -15 gives 15 and then "25".
        Val -= m_dOffset
        If m_bInvert Then
            Val = -Val
        End If
        OblanorSetAxisPos(m_Name, Val)
        ' The text is rebuilt from the position the axis reports, not from what was typed.
        OblanorGetAxisPos(m_Name, Val)
        If m_bInvert Then
            Val = -Val
        End If
        Val += m_dOffset
        If m_bLinear Then
            SetValue(LenToString(Val, -3))
        Else
            SetValue(DoubleToString(Val, -3))
        End If
        ' Redraws the scene so it shows the new axis position.
        OblanorDraw()
    End Sub

    '----------------------------------
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub NotifyPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

End Class
