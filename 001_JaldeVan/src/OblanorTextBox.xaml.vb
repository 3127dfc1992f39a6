' A user control that shows its text read-only in a bordered TextBlock (Brd, TxBl) and swaps to an
' editable TextBox (TxBx) when clicked or explicitly focused. It swaps back when focus leaves or
' Enter/Escape is pressed. The Text dependency property is the hub: its callback writes into
' whichever child is on show, and every TxBx edit flows back into Text. ExplicitUpdateSource then
' decides whether the binding source is also pushed on each edit, on Enter/Escape and focus loss,
' or never by this class. Activate and Deactivate are the only members that flip visibility, copy
' text between the two children and attach or detach the focus and key handlers, with
' ActiveTextBox recording the mode and two suspend flags stopping the focus handlers from
' re-entering. Layout properties are forwarded to the children by their callbacks, while the brush
' properties and MyCharacterCasing are only stored.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading

Partial Public Class OblanorTextBox
    Inherits UserControl

#Region "Dichiarazioni"
    Public Delegate Sub OblanorTextBoxTextChanged(ByVal sender As Object, ByVal e As TextChangedEventArgs)
    ''' <summary>
    ''' Raised by OblanorTextBox_TextChanged_LM with TxBx's own sender and arguments, so subscribers
    ''' receive TxBx as sender, not this control.
    ''' </summary>
    Public Event TextChanged As OblanorTextBoxTextChanged
    '''Proprietà Esterne del TextBox (Text)
    Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(OblanorTextBox), New FrameworkPropertyMetadata(String.Empty, New PropertyChangedCallback(AddressOf Text_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Its value reaches TxBx only. A read-only control still swaps to TxBx on click, but the
    ''' preview key handler then skips its binding push and deactivation for Enter/Escape.
    ''' </summary>
    Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf IsReadOnly_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The callbacks on these layout properties run only when a value changes, so until one is set,
    ''' TxBx and TxBl keep their own alignment, wrapping and casing values.
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentProperty As DependencyProperty = DependencyProperty.Register("VerticalContentAlignment", GetType(VerticalAlignment), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf VerticalAlignment_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Shares its callback with TextAlignment, so whichever of the two was set last decides the
    ''' alignment of both TxBl and TxBx, even though the two stored values can differ.
    ''' </summary>
    Public Shared ReadOnly HorizontalContentAlignmentProperty As DependencyProperty = DependencyProperty.Register("HorizontalContentAlignment", GetType(TextAlignment), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf TextAlignment_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly TextAlignmentProperty As DependencyProperty = DependencyProperty.Register("TextAlignment", GetType(TextAlignment), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf TextAlignment_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly TextWrappingProperty As DependencyProperty = DependencyProperty.Register("TextWrapping", GetType(TextWrapping), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf TextWrapping_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Registered under the name CharacterCasing and, unlike the properties above, without two-way
    ''' binding by default.
    ''' </summary>
    Public Shared ReadOnly TextCharacterCasingProperty As DependencyProperty = DependencyProperty.Register("CharacterCasing", GetType(CharacterCasing), GetType(OblanorTextBox), New FrameworkPropertyMetadata(New PropertyChangedCallback(AddressOf TextCharacterCasing_PropertyChanged)))
    '''Proprietà Esterne del TextBox (Colori e BorderBrush)
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Each default brush is a single instance held in the property metadata and shared by every
    ''' OblanorTextBox that keeps the default.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The callbacks of these brush properties only cast the sender, so setting a brush changes
    ''' just the stored value and updates no child.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsMouseOver_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsFocused_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush), New PropertyChangedCallback(AddressOf GeneralBorderBrush_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The system window-text brush is read once, when these shared fields are initialised, and
    ''' that one instance becomes the default.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), New PropertyChangedCallback(AddressOf ForegroundTxBlEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), New PropertyChangedCallback(AddressOf ForegroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), New PropertyChangedCallback(AddressOf GeneralForeground_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(OblanorTextBox), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf GeneralBackground_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    '''Proprietà Esterne CharacterCasing
    Public Shared ReadOnly MyCharacterCasingProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyCharacterCasing", GetType(String), GetType(OblanorTextBox), New FrameworkPropertyMetadata("Normal", New PropertyChangedCallback(AddressOf MyCharacterCasing_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    '''Proprietà Esterne Binding
    Public Enum UpdateSourceType
        Null 'Setting when to explicitly update source to Null.
        PropertyChanged ' Explicitly update the source whenever Text property is changed in the Text Box
        EnterKeyPress 'Explicitly update source only when Enter key is Pressed
    End Enum
    ''' <summary>
    ''' With the default Null, no member here calls UpdateSource, so the source updates only by the
    ''' binding's own trigger. The other two modes add explicit pushes, which become the only source
    ''' updates when the binding uses UpdateSourceTrigger=Explicit.
    ''' </summary>
    Public Shared ReadOnly ExplicitUpdateSourceProperty As DependencyProperty = DependencyProperty.Register("ExplicitUpdateSource", GetType(UpdateSourceType), GetType(OblanorTextBox), New PropertyMetadata(UpdateSourceType.Null))
    ''' <summary>
    ''' Only a change to True triggers activation. Nothing resets it when the control deactivates,
    ''' so it must go back to False before another True can reactivate the control.
    ''' </summary>
    Public Shared ReadOnly IsExplicitFocusedProperty As DependencyProperty = DependencyProperty.Register("IsExplicitFocused", GetType(Boolean), GetType(OblanorTextBox), New UIPropertyMetadata(False, AddressOf OnIsFocusedPropertyChanged))

    ''' <summary>
    ''' True while TxBx is the visible editor. Only Activate and Deactivate write it, and the Text
    ''' callback reads it to pick which child receives a new value.
    ''' </summary>
    Private ActiveTextBox As Boolean = False
    ''' <summary>
    ''' Set for the span of the Enter/Escape handling so that HandleLostKeyboardFocus, fired by
    ''' Keyboard.ClearFocus, neither pushes the binding a second time nor deactivates.
    ''' </summary>
    Private m_bSuspendLostKeyboardFocus As Boolean = False
    ''' <summary>
    ''' Re-entry guard shared by HandleLostFocus and HandleLostKeyboardFocus: set while either one
    ''' is deactivating, so a focus event raised by hiding TxBx is ignored.
    ''' </summary>
    Private m_bSuspendLostFocus As Boolean = False

#End Region

#Region "Costruttore"
    Public Sub New()
        ' InitializeComponent loads the control's XAML and assigns the TxBx, TxBl and Brd fields
        ' that the other members use.
        Me.InitializeComponent()
    End Sub
#End Region

#Region "Proprietà Esterne del TextBox (Text)"
    '''Usata associata al TextBox
    Public Property Text() As String
        Get
            Return CStr(GetValue(TextProperty))
        End Get
        Set(ByVal value As String)
            ' Goes through SetValue, so Text_PropertyChanged runs only when the new string differs
            ' from the current one.
            SetValue(TextProperty, value)
        End Set
    End Property
    '''Richiamo all evento del TextBox in modo da esporre tale evento al di fuori dell'OblanorTextBox
    Protected Sub OblanorTextBox_TextChanged_LM(sender As Object, e As TextChangedEventArgs) Handles TxBx.TextChanged
        ' One of three handlers on TxBx.TextChanged; this one only forwards the event to
        ' subscribers of this control.
        RaiseEvent TextChanged(sender, e)
    End Sub
    '''Richiamo al numero delle linee di testo nel TextBox
    Public ReadOnly Property LineCount() As Integer
        Get
            ' Reads TxBx, so the count reflects the editor's text and wrapping even while TxBl is
            ' the child on show.
            Return TxBx.LineCount
        End Get
    End Property
    '''Indica se il TextBox è Sola Lettura
    Public Property IsReadOnly() As Boolean
        Get
            Return CBool(GetValue(IsReadOnlyProperty))
        End Get
        Set(ByVal value As Boolean)

            SetValue(IsReadOnlyProperty, value)
        End Set
    End Property
    '''Allineamento verticale del testo a seconda del TextBlock o TextBox
    Public Property VerticalContentAlignment() As VerticalAlignment
        Get
            Return CType(GetValue(VerticalContentAlignmentProperty), VerticalAlignment)
        End Get
        Set(ByVal value As VerticalAlignment)
            SetValue(VerticalContentAlignmentProperty, value)
        End Set
    End Property
    '''Allineamento Orizzontale del testo a seconda del TextBlock o TextBox
    Public Property HorizontalContentAlignment() As TextAlignment
        Get
            Return CType(GetValue(HorizontalContentAlignmentProperty), TextAlignment)
        End Get
        Set(ByVal value As TextAlignment)
            SetValue(HorizontalContentAlignmentProperty, value)
        End Set
    End Property
    '''Allineamento del TextBlock
    Public Property TextAlignment() As TextAlignment
        Get
            Return CType(GetValue(TextAlignmentProperty), TextAlignment)
        End Get
        Set(ByVal value As TextAlignment)
            SetValue(TextAlignmentProperty, value)
        End Set
    End Property
    '''Da mandare a capo il testo quando scritto
    Public Property TextWrapping() As TextWrapping
        Get
            Return CType(GetValue(TextWrappingProperty), TextWrapping)
        End Get
        Set(ByVal value As TextWrapping)
            SetValue(TextWrappingProperty, value)
        End Set
    End Property
    '''Stabilisce come verrà visualizzato il Testo della TextBox
    Public Property CharacterCasing() As CharacterCasing
        Get
            Return CType(GetValue(TextCharacterCasingProperty), CharacterCasing)
        End Get
        Set(ByVal value As CharacterCasing)
            SetValue(TextCharacterCasingProperty, value)
        End Set
    End Property

    '''callback per la proprietà Text
    Private Shared Sub Text_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        ' While editing, a new value goes into TxBx; otherwise it goes into TxBl, and TxBx picks
        ' it up from TxBl at the next Activate. Example: a source update setting Text to "abc" in
        ' display mode leaves TxBx holding its old string until the control is clicked.
        If _sender.ActiveTextBox Then
            _sender.TxBx.Text = CStr(e.NewValue)
        Else
            _sender.TxBl.Text = CStr(e.NewValue)
        End If
    End Sub
    '''Callback per la proprietà TextAlignment e HorizontalContentAlignment
    Private Shared Sub TextAlignment_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        _sender.TxBl.TextAlignment = CType(e.NewValue, TextAlignment)
        _sender.TxBx.TextAlignment = CType(e.NewValue, TextAlignment)
    End Sub
    '''Callback per la proprietà VerticalAlignment e VerticalContentAlignment
    Private Shared Sub VerticalAlignment_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        ' TxBl is itself placed within its slot, whereas TxBx aligns its content inside its own
        ' box.
        _sender.TxBl.VerticalAlignment = CType(e.NewValue, VerticalAlignment)
        _sender.TxBx.VerticalContentAlignment = CType(e.NewValue, VerticalAlignment)
        ' Center and Bottom give TxBx a padding of 1. Top and Stretch leave the padding as it is,
        ' so switching back from Center to Top keeps the padding of 1.
        If _sender.TxBx.VerticalContentAlignment = VerticalAlignment.Center Or _sender.TxBx.VerticalContentAlignment = VerticalAlignment.Bottom Then
            _sender.TxBx.Padding = New Thickness(1, 1, 1, 1)
        End If
    End Sub
    '''Callback per la proprietà IsReadOnly
    Private Shared Sub IsReadOnly_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        _sender.TxBx.IsReadOnly = CType(e.NewValue, Boolean)
    End Sub
    '''callback per la proprietà TextWrapping
    Private Shared Sub TextWrapping_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        ' Applied to both children, unlike IsReadOnly and CharacterCasing, which reach only TxBx.
        _sender.TxBx.TextWrapping = CType(e.NewValue, TextWrapping)
        _sender.TxBl.TextWrapping = CType(e.NewValue, TextWrapping)
    End Sub
    '''callback per la proprietà TextCharacterCasing
    Private Shared Sub TextCharacterCasing_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
        ' Only TxBx converts letters, and only those typed there; TxBl shows whatever string it is
        ' given.
        _sender.TxBx.CharacterCasing = CType(e.NewValue, CharacterCasing)
    End Sub

    '''Sub per modificare la variabile Text
    Private Sub TxBx_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxBx.TextChanged
        ' Copies each edit back into Text. While ActiveTextBox is True, the callback then writes
        ' the same string into TxBx. During Activate the flag is still False, so the copy from
        ' TxBl lands back in TxBl.
        Text = TxBx.Text
    End Sub
#End Region

#Region "Proprietà Esterne del TextBox (Colori e BorderBrush)"
    '''Proprietà Esterne del Background e BorderBrush quando Border e TextBlock sono visibili
    Public Shared Function GetBackgroundBrdEnable(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdEnableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    Public Property BackgroundBrdEnable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property


    '''Callback per la proprietà BackgroundBrdEnable
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne del Background e BorderBrush quando Border e sono nascosti e viene visualizzato solo il TextBlock
    Public Shared Function GetBackgroundBrdDisableProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdDisableProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub

    Public Property BackgroundBrdDisable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property

    '''Callback per la proprietà BackgroundBrdDisable
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne del Background e BorderBrush quando Border e è visualizzato, TextBlock invisibile e mouse è sopra il TextBox
    Public Shared Function GetBorderBrushIsMouseOverProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsMouseOverProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOverProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub
    Public Property BorderBrushIsMouseOver() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    '''Callback per la proprietà BorderBrushIsMouseOver
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne del BorderBrush quando il TextBox ha il focus
    Public Shared Function GetBorderBrushIsFocusedProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsFocusedProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsFocusedProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub
    Public Property BorderBrushIsFocused() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsFocusedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property
    '''Callback per la proprietà BorderBrushIsFocused
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne del BorderBrush della chiamata per tutti e tre i possibili casi
    Public Shared Function GetGeneralBorderBrush(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(GeneralBorderBrushProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBorderBrush(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub
    Public Property GeneralBorderBrush() As Brush
        Get
            Return DirectCast(GetValue(GeneralBorderBrushProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property
    '''Callback per la proprietà GeneralBorderBrush
    Private Shared Sub GeneralBorderBrush_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne TextBlock Background quando Border e TextBlock sono invisibili
    Public Shared Function GetBackgroundTxBlDisableProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(BackgroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundTxBlDisableProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    Public Property BackgroundTxBlDisable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    '''Callback per la proprietà BackgroundTxBlDisableProperty
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne TextBlock Foreground quando il controllo è abilitato
    Public Shared Function GetForegroundTxBlEnableProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlEnableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlEnableProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub
    Public Property ForegroundTxBlEnable() As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property
    '''Callback per la proprietà ForegroundTxBlEnableProperty
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne TextBlock Foreground quando il controllo è disabilitato
    Public Shared Function GetForegroundTxBlDisableProperty(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlDisableProperty(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub
    Public Property ForegroundTxBlDisable() As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    '''Callback per la proprietà ForegroundTxBlDisable
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne TextBlock Foreground (Colore testo)
    Public Shared Function GetGeneralForeground(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(GeneralForegroundProperty), Brush)
    End Function
    Public Shared Sub SetGeneralForeground(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    Public Property GeneralForeground() As Brush
        Get
            Return DirectCast(GetValue(GeneralForegroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property

    '''Callback per la proprietà GeneralForeground
    Private Shared Sub GeneralForeground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub

    '''Proprietà Esterne Background
    Public Shared Function GetGeneralBackgroun(ByVal element As OblanorTextBox) As Brush
        Return DirectCast(element.GetValue(GeneralBackgroundProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBackgroun(ByVal element As OblanorTextBox, ByVal value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    Public Property GeneralBackground() As Brush
        Get
            Return DirectCast(GetValue(GeneralBackgroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property

    '''Callback per la proprietà GeneralBackground
    Private Shared Sub GeneralBackground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub
#End Region

#Region "Proprietà Esterne CharacterCasing"
    '''Proprietà Esterne Tipografia delle lettere
    Public Shared Function GetMyCharacterCasing(ByVal element As OblanorTextBox) As String
        ' MyCharacterCasing is a free string, default "Normal", kept apart from the
        ' CharacterCasing enum property; nothing here converts it or passes it to TxBx.
        Return DirectCast(element.GetValue(MyCharacterCasingProperty), String)
    End Function
    Public Shared Sub SetMyCharacterCasing(ByVal element As OblanorTextBox, ByVal value As String)
        element.SetValue(MyCharacterCasingProperty, value)
    End Sub
    Public Property MyCharacterCasing() As String
        Get
            Return CStr(GetValue(MyCharacterCasingProperty))
        End Get
        Set(ByVal value As String)
            SetValue(MyCharacterCasingProperty, value)
        End Set
    End Property

    '''Callback per la proprietà MyCharacterCasing
    Private Shared Sub MyCharacterCasing_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim _sender As OblanorTextBox = CType(sender, OblanorTextBox)
    End Sub
#End Region

#Region "Proprietà Esterne Binding"
    '''Indica quando aggiornare la sorgente del Binding
    Public Property ExplicitUpdateSource() As UpdateSourceType
        Get
            Return DirectCast(GetValue(ExplicitUpdateSourceProperty), UpdateSourceType)
        End Get
        Set(ByVal value As UpdateSourceType)

            SetValue(ExplicitUpdateSourceProperty, value)
        End Set
    End Property
#End Region

#Region "Metodi per l'attivazione della TextBox"
    '''cambio focus quando premo un tasto
    Private Sub OblanorTextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Runs before TxBx sees the key, and Enter and Escape end editing the same way; Escape
        ' does not restore earlier text. Example in EnterKeyPress mode: the user types "12" and
        ' presses Enter. The source receives "12", ClearFocus raises LostKeyboardFocus, which the
        ' flag makes a no-op, and Deactivate copies "12" to TxBl.
        If (e.Key = Key.Enter) OrElse (e.Key = Key.Escape) Then
            ' Read-only controls skip this block; while active they are closed instead by
            ' HandleKeyInput on KeyDown.
            If Not Me.IsReadOnly Then
                m_bSuspendLostKeyboardFocus = True
                If ExplicitUpdateSource = UpdateSourceType.EnterKeyPress Then
                    GetBindingExpression(TextProperty).UpdateSource()
                End If
                ' Clearing keyboard focus raises LostKeyboardFocus while the suspend flag is still
                ' set, so the deactivation happens once, on the next line.
                Keyboard.ClearFocus()
                Deactivate()
                m_bSuspendLostKeyboardFocus = False
            End If
        End If
    End Sub

    '''Proprietà IsExplicitFocused
    Public Property IsExplicitFocused() As Boolean
        Get
            Return CBool(GetValue(IsExplicitFocusedProperty))
        End Get
        Set(ByVal value As Boolean)
            ' Focus is called only through this wrapper; bindings and XAML set the property
            ' through SetValue directly and reach the activation callback without this call.
            Me.Focus()
            SetValue(IsExplicitFocusedProperty, value)
        End Set
    End Property
    '''Callback per la proprietà IsExplicitFocused
    Private Shared Sub OnIsFocusedPropertyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Acts only on a change to True; a change to False does nothing, so this property never
        ' deactivates the control.
        If CBool(e.NewValue) Then
            Dim focusTextBox As OblanorTextBox = TryCast(d, OblanorTextBox)

            If Not IsNothing(focusTextBox) Then
                If Not focusTextBox.ActiveTextBox Then
                    focusTextBox.Activate()
                End If
            End If
        End If
    End Sub
#End Region

#Region "Metodi Personali"

    '''Aggiornamento della sorgente del Binding quando cambia il testo
    Private Sub OblanorTextBox_TextChanged(ByVal sender As Object, ByVal e As TextChangedEventArgs) Handles TxBx.TextChanged
        ' In PropertyChanged mode, every TxBx change pushes Text to the source at once, including
        ' the change made when Activate copies TxBl's text into TxBx.
        If ExplicitUpdateSource = UpdateSourceType.PropertyChanged Then
            GetBindingExpression(TextProperty).UpdateSource()
        End If
    End Sub

    ''' <summary>
    ''' Handles MouseDown for any button, not just the left one; only a press in display mode
    ''' switches to editing.
    ''' </summary>
    Public Sub Me_MouseLeftButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Me.MouseDown
        If Not ActiveTextBox Then
            Activate()
            ' The original press reached this control while TxBx was hidden, so a copy carrying
            ' the same device, timestamp and button is raised on TxBx so that the editor receives
            ' the press too.
            Dim args As MouseButtonEventArgs = New MouseButtonEventArgs(e.MouseDevice, e.Timestamp, e.ChangedButton, e.StylusDevice)
            args.RoutedEvent = e.RoutedEvent
            args.Source = TxBx
            ' The re-raised event bubbles back up to this control, but ActiveTextBox is now True,
            ' so the guard stops a second pass.
            TxBx.RaiseEvent(args)
        End If
    End Sub


#End Region

#Region "Metodi Personali 2"

    '''Quando si premono i tasti per Ritorno ad Inizio e per Esci, ma scompare il focus
    Public Sub HandleKeyInput(ByVal sender As Object, ByVal args As KeyEventArgs)
        ' Attached to KeyDown only while active. It is the path that closes editing on Enter or
        ' Escape for read-only controls, and it is a no-op if the preview handler has already
        ' deactivated.
        If ActiveTextBox And (args.Key = Key.Enter Or args.Key = Key.Escape) Then Deactivate()
    End Sub
    '''Quando si clicca al'esterno del TextBox
    Public Sub HandleLostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Deactivating hides TxBx, which can raise focus loss again; setting the flag first makes
        ' such nested calls return without acting.
        If ActiveTextBox And Not m_bSuspendLostFocus Then
            m_bSuspendLostFocus = True
            Deactivate()
            m_bSuspendLostFocus = False
        End If
    End Sub
    '''Quando il focus lascia il TextBox tramite Tab o Invio
    Public Sub HandleLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs)
        ' Skipped while the Enter/Escape path or another focus handler is already deactivating,
        ' which keeps a single commit and deactivation per exit.
        If ActiveTextBox AndAlso Me.m_bSuspendLostKeyboardFocus = False AndAlso m_bSuspendLostFocus = False Then
            m_bSuspendLostFocus = True
            ' Leaving by Tab or by moving focus elsewhere commits in EnterKeyPress mode just as
            ' Enter does, unless the control is read-only.
            If Not Me.IsReadOnly Then
                If ExplicitUpdateSource = UpdateSourceType.EnterKeyPress Then
                    GetBindingExpression(TextProperty).UpdateSource()
                End If
            End If
            Deactivate()
            m_bSuspendLostFocus = False
        End If
    End Sub
#End Region

#Region "Metodi Publici per il cambio di stato dal TextBlock al TextBox"
    '''Quando viene cliccato al TextBlock si passa al TextBox
    Public Sub Activate()
        ' Guarded so the three AddHandler calls happen at most once per activation. Each
        ' Deactivate removes one copy, and an unmatched second add would leave a handler attached
        ' in display mode.
        If (Not ActiveTextBox) Then
            ' Hidden, not Collapsed, so Brd and TxBl keep their layout space while TxBx is shown.
            Brd.Visibility = Windows.Visibility.Hidden
            TxBl.Visibility = Windows.Visibility.Hidden
            TxBx.Visibility = Windows.Visibility.Visible

            ' TxBx starts from what TxBl shows, which includes any Text updates received in
            ' display mode.
            TxBx.Text = TxBl.Text
            ' Focus is deferred to ApplicationIdle so it runs after the visibility change is
            ' processed; an element that is still hidden cannot take focus. CurrentDispatcher is
            ' the calling thread's dispatcher, the UI thread when called from these handlers.
            Dispatcher.CurrentDispatcher.BeginInvoke(DispatcherPriority.ApplicationIdle,
            New Action(Sub()
                           TxBx.Focus()
                           TxBx.InvalidateVisual()
                       End Sub
            ))
            ' These handlers live only while editing, so in display mode this class reacts only to
            ' PreviewKeyDown and MouseDown.
            AddHandler Me.LostFocus, AddressOf HandleLostFocus
            AddHandler Me.LostKeyboardFocus, AddressOf HandleLostKeyboardFocus
            AddHandler Me.KeyDown, AddressOf HandleKeyInput
            ' Set only after the text copy above, so that the TextChanged round-trip through Text
            ' writes into TxBl rather than TxBx.
            ActiveTextBox = True
        End If
    End Sub
    '''Quando si clicca all'esterno del TextBox si rivisualizza il TextBlock
    Public Sub Deactivate()
        If (ActiveTextBox) Then
            Brd.Visibility = Windows.Visibility.Visible
            TxBl.Visibility = Windows.Visibility.Visible
            ' Clears the selection left in TxBx before it is hidden.
            TxBx.SelectionLength = 0
            TxBx.Visibility = Windows.Visibility.Hidden
            ' While editing, Text changes went only to TxBx, so TxBl is stale until this copy
            ' refreshes it.
            TxBl.Text = TxBx.Text
            RemoveHandler Me.LostFocus, AddressOf HandleLostFocus
            RemoveHandler Me.LostKeyboardFocus, AddressOf HandleLostKeyboardFocus
            RemoveHandler Me.KeyDown, AddressOf HandleKeyInput
            ' Cleared last; the focus handlers check it together with the suspend flags, and the
            ' guard in Activate relies on it to add handlers again.
            ActiveTextBox = False
        End If

    End Sub
#End Region

End Class
