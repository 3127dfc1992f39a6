' Backs a color picker dialog. It holds lists of theme, basic, hex and custom colors, a current
' color, and that same color as red, green, blue and hex text. Picking an item through a selection
' property, or typing a valid channel or hex value, leads into SetCurrColorFill. SetCurrColorFill
' stores the color and refreshes each channel and the hex field through Friend setters that only
' raise notifications. Custom colors move to and from integer ARGB form through SetCustomColors
' and GetCustomColors, and both of these drop alpha.
Imports System.ComponentModel
Imports System.Windows.Media
Imports System.Windows.Input
Imports OblanorUILib.OblanorInterface
Imports System.Globalization
Imports OblanorUILib

Partial Public Class OblanorColorPickerVM
    Inherits VMBase

#Region "Events"

    Public Event OnCloseWindow As OnCloseWindowEventHandler

#End Region

#Region "Property"
    '#####################################################################################
    'titolo
    Public ReadOnly Property sTitle() As String
        Get
            ' Dialog title text, looked up through OblanorMsg by message number.
            Return OblanorMsg(15059)
        End Get
    End Property
    '#####################################################################################
    Public Property HexList() As List(Of HexItem)
        Get
            Return m_HexList
        End Get
        Set(ByVal value As List(Of HexItem))
            m_HexList = value
        End Set
    End Property
    '#####################################################################################
    Public Property BasicColorsTheme() As List(Of OblanorColorPicker)
        Get
            Return m_BasicColorsTheme
        End Get
        Set(ByVal value As List(Of OblanorColorPicker))
            m_BasicColorsTheme = value
        End Set
    End Property
    '#####################################################################################
    Public Property BasicColors() As List(Of OblanorColorPicker)
        Get
            Return m_BasicColors
        End Get
        Set(ByVal value As List(Of OblanorColorPicker))
            m_BasicColors = value
        End Set
    End Property
    '#####################################################################################
    Public Property CustomColors() As List(Of OblanorColorPicker)
        Get
            Return m_CustomColors
        End Get
        Set(ByVal value As List(Of OblanorColorPicker))
            m_CustomColors = value
        End Set
    End Property

    ''' <summary>
    ''' Takes colors as ARGB integers and uses only their RGB bytes. Each value is inserted at its
    ''' own index and the last entry is removed, so the list keeps its length. The old entries shift
    ''' right and the tail falls off. For example, with 16 entries and 3 values, slots 0 to 2 become
    ''' the new colors and old entries 0 to 12 move to 3 to 15. The list must not be empty, and the
    ''' array should not be longer than the list.
    ''' </summary>
    Public Sub SetCustomColors(ByVal value() As Integer)
        Dim colorInt As System.Drawing.Color
        Dim Col As Color

        For i = 0 To value.Length - 1
            colorInt = System.Drawing.Color.FromArgb(value(i))
            Col = Color.FromRgb(colorInt.R, colorInt.G, colorInt.B)
            m_CustomColors.Insert(i, New OblanorColorPicker(New SolidColorBrush(Col)))
            m_CustomColors.RemoveAt(m_CustomColors.Count - 1)
        Next

        ' Going through the SelCustomColor setter makes the first custom color the current one and
        ' runs UpdateChangeColor. It also raises its own notification.
        SelCustomColor = m_CustomColors(0)
        NotifyPropertyChanged("SelCustomColor")
    End Sub

    Public Function GetCustomColors() As Integer()
        Dim numArray(0 To m_CustomColors.Count - 1) As Integer
        Dim col As System.Drawing.Color
        Dim argb As Integer

        For i = 0 To m_CustomColors.Count - 1
            ' A brush's text form is #AARRGGBB. Removing three characters drops the # and the
            ' alpha pair, and the rest is parsed as hex into 0x00RRGGBB. For example, #FFFF8000
            ' becomes FF8000, which is 16744448. The returned integers therefore carry zero alpha,
            ' which SetCustomColors ignores in any case.
            col = System.Drawing.Color.FromArgb(Integer.Parse(m_CustomColors(i).Fill.ToString().Remove(0, 3), NumberStyles.HexNumber))
            argb = col.ToArgb()
            numArray(i) = argb
        Next

        GetCustomColors = numArray
    End Function

    Private m_CurrColor As Color
    Public ReadOnly Property CurrColor() As SolidColorBrush
        Get
            ' Each read returns a new brush built from the stored color, so the binding always
            ' gets a brush that matches m_CurrColor.
            Return New SolidColorBrush(m_CurrColor)
        End Get
    End Property
    '#####################################################################################
    Private m_SelColorTheme As OblanorColorPicker
    ''' <summary>
    ''' Like the other selection setters, this one needs a non-Nothing item because it reads the
    ''' item's brush. It copies that color into the current color and the channel fields, then calls
    ''' UpdateChangeColor.
    ''' </summary>
    Public Property SelColorTheme() As OblanorColorPicker
        Get
            Return m_SelColorTheme
        End Get
        Set(ByVal value As OblanorColorPicker)
            m_SelColorTheme = value
            SetCurrColorFill(value.Fill.Color)
            NotifyPropertyChanged("SelColorTheme")

            UpdateChangeColor()
        End Set
    End Property
    '#####################################################################################
    Private m_sHexSelColor As HexItem
    ''' <summary>
    ''' Takes the current color from the hex item's background brush instead of a Fill brush.
    ''' </summary>
    Public Property sHexSelColor() As HexItem
        Get
            Return m_sHexSelColor
        End Get
        Set(ByVal value As HexItem)
            m_sHexSelColor = value
            SetCurrColorFill(value.Background.Color)
            NotifyPropertyChanged("sHexSelColor")

            UpdateChangeColor()
        End Set
    End Property
    '#####################################################################################
    Private m_SelColor As OblanorColorPicker
    ''' <summary>
    ''' This selection setter also replaces m_Fill with the item's brush. The other selection
    ''' setters leave m_Fill unchanged.
    ''' </summary>
    Public Property SelColor() As OblanorColorPicker
        Get
            Return m_SelColor
        End Get
        Set(ByVal value As OblanorColorPicker)
            m_SelColor = value
            m_Fill = value.Fill
            SetCurrColorFill(value.Fill.Color)
            NotifyPropertyChanged("SelColor")

            UpdateChangeColor()
        End Set
    End Property
    '#####################################################################################
    Private m_CustomColor As OblanorColorPicker

    Public Property SelCustomColor() As OblanorColorPicker
        Get
            Return m_CustomColor
        End Get
        Set(ByVal value As OblanorColorPicker)
            m_CustomColor = value
            SetCurrColorFill(value.Fill.Color)
            NotifyPropertyChanged("SelCustomColor")

            UpdateChangeColor()
        End Set
    End Property
    '#####################################################################################
    Private m_Fill As SolidColorBrush
    Public ReadOnly Property Fill() As SolidColorBrush
        Get
            Return m_Fill
        End Get

    End Property
    ''' <summary>
    ''' Central point where a new color is applied. It uses the Friend setters, which only store and
    ''' notify. The public Red, Green, Blue and Hexadecimal setters call back into this method, so
    ''' using them here would loop.
    ''' </summary>
    Friend Sub SetCurrColorFill(ByVal value As Color)
        m_CurrColor = value
        SetRed(m_CurrColor.R)
        SetGreen(m_CurrColor.G)
        SetBlu(m_CurrColor.B)
        ' Color.ToString gives #AARRGGBB, but the Hexadecimal getter does not return this stored
        ' text. It rebuilds the value from the channels.
        SetHexadecimal(m_CurrColor.ToString)

        NotifyPropertyChanged("CurrColor")
    End Sub
    '#####################################################################################
    Private m_Hexadecimal As String
    Public Property Hexadecimal() As String

        Get
            Dim col As System.Drawing.Color
            Dim argb As Integer
            Dim hexa As String

            ' Built from the channel fields, so the text always matches Red, Green and Blue. For
            ' example, 255, 128 and 0 give ToArgb 0xFFFF8000. X6 formats this as FFFF8000 because
            ' the value has eight significant digits. Removing two characters drops the FF alpha,
            ' which leaves #FF8000.
            col = System.Drawing.Color.FromArgb(CInt(m_Red), CInt(m_Green), CInt(m_Blue))
            argb = col.ToArgb()
            hexa = argb.ToString("X6")
            hexa = hexa.Remove(0, 2)

            Return "#" & hexa

        End Get

        Set(ByVal value As String)
            m_Hexadecimal = value

            ' WPF's ColorConverter accepts forms such as #RRGGBB, #AARRGGBB and known color names.
            ' An alpha typed here is kept in the brush but does not appear in the getter's text.
            Dim SelColor = ColorConverter.ConvertFromString(m_Hexadecimal)
            Dim newColor = CType(SelColor, Color)

            m_Fill = New SolidColorBrush(newColor)
            SetCurrColorFill(newColor)
            NotifyPropertyChanged("Fill")
            NotifyPropertyChanged("Hexadecimal")
        End Set

    End Property
    '#####################################################################################
    Friend Sub SetHexadecimal(ByVal value As String)
        m_Hexadecimal = value
        NotifyPropertyChanged("Hexadecimal")
    End Sub
    '#####################################################################################
    Private m_Red As Double
    Public Property Red() As String

        Get
            Return StringConversion.DoubleToString(m_Red, 0)
        End Get

        Set(ByVal value As String)
            Dim dRed As Double
            ' Only numbers from 0 to 255 are accepted. Because And is used instead of AndAlso, the
            ' range tests run even when parsing fails.
            If StringConversion.StringToDouble(value, dRed) = True And dRed >= 0 And dRed <= 255 Then
                m_Red = dRed
                UpdateColor(m_Red)
                ' The fractional value stays in m_Red as typed, and CByte rounds it for the brush.
                ' For example, 12.6 becomes 13.
                m_Fill = New SolidColorBrush(Color.FromRgb(CByte(m_Red), CByte(m_Green), CByte(m_Blue)))
                SetCurrColorFill(m_Fill.Color)
                NotifyPropertyChanged("Fill")
                NotifyPropertyChanged("Red")
            Else
                ' Raising the notification without changing anything makes the bound text reread
                ' the stored value, so the rejected input is replaced.
                NotifyPropertyChanged("Red")
            End If

        End Set

    End Property

    ''' <summary>
    ''' Stores and notifies only. It does not rebuild the brush or call UpdateColor, which is what
    ''' SetCurrColorFill needs.
    ''' </summary>
    Friend Sub SetRed(ByVal value As Double)
        m_Red = value
        NotifyPropertyChanged("Red")
    End Sub
    '#####################################################################################
    Private m_Green As Double
    Public Property Green() As String

        Get
            Return StringConversion.DoubleToString(m_Green, 0)
        End Get

        Set(ByVal value As String)

            Dim dGreen As Double
            If StringConversion.StringToDouble(value, dGreen) = True And dGreen >= 0 And dGreen <= 255 Then
                ' Accepted input follows the Red setter's path. Here UpdateColor runs before the
                ' stored channel changes, and only Fill is notified.
                UpdateColor(CType(value, Double))
                m_Green = CType(value, Double)
                m_Fill = New SolidColorBrush(Color.FromRgb(CByte(m_Red), CByte(m_Green), CByte(m_Blue)))
                SetCurrColorFill(m_Fill.Color)
                NotifyPropertyChanged("Fill")
            Else
                ' Rejected input is reverted in the same way as in the Red setter.
                NotifyPropertyChanged("Green")
            End If

        End Set

    End Property
    Friend Sub SetGreen(ByVal value As Double)
        m_Green = value
        NotifyPropertyChanged("Green")
    End Sub
    '#####################################################################################
    Private m_Blue As Double
    Public Property Blue() As String
        Get
            Return StringConversion.DoubleToString(m_Blue, 0)
        End Get

        Set(ByVal value As String)

            Dim dBlue As Double
            ' Uses the same 0 to 255 check and the same update order as the Green setter.
            If StringConversion.StringToDouble(value, dBlue) = True And dBlue >= 0 And dBlue <= 255 Then
                UpdateColor(CType(value, Double))
                m_Blue = CType(value, Double)
                m_Fill = New SolidColorBrush(Color.FromRgb(CByte(m_Red), CByte(m_Green), CByte(m_Blue)))
                SetCurrColorFill(m_Fill.Color)
                NotifyPropertyChanged("Fill")
            Else
                NotifyPropertyChanged("Blue")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Store-and-notify counterpart for blue, called from SetCurrColorFill.
    ''' </summary>
    Friend Sub SetBlu(ByVal value As Double)
        m_Blue = value
        NotifyPropertyChanged("Blue")
    End Sub
    '#####################################################################################
    'Testi dei commandButton
    Public ReadOnly Property Red_Msg() As String
        Get
            ' Label texts for the channel and hex fields, each looked up through OblanorMsg by
            ' message number.
            Return OblanorMsg(15050)
        End Get
    End Property
    Public ReadOnly Property Green_Msg() As String
        Get
            Return OblanorMsg(15051)
        End Get
    End Property
    Public ReadOnly Property Blu_Msg() As String
        Get
            Return OblanorMsg(15052)
        End Get
    End Property
    Public ReadOnly Property Hexadecimal_Msg() As String
        Get
            Return OblanorMsg(15053)
        End Get
    End Property

    'Testi stituli tab
    Public ReadOnly Property AddCColor_Msg() As String
        Get
            ' Tab caption texts, fetched the same way as the labels.
            Return OblanorMsg(15054)
        End Get
    End Property
    Public ReadOnly Property BasicColor_Msg() As String
        Get
            Return OblanorMsg(15055)
        End Get
    End Property
    Public ReadOnly Property CustomColor_Msg() As String
        Get
            Return OblanorMsg(15056)
        End Get
    End Property
    Public ReadOnly Property ColorPicker_Msg() As String
        Get
            Return OblanorMsg(15057)
        End Get
    End Property
    Public ReadOnly Property ColorPickerTheme_Msg() As String
        Get
            Return OblanorMsg(15058)
        End Get
    End Property
#End Region

#Region "Commands"
    ''' <summary>
    ''' Backing fields for the dialog's commands.
    ''' </summary>
    Private m_cmdCancel As ICommand
    Private m_cmdOk As ICommand
    Private m_cmdSaveColor As ICommand

#End Region

End Class
