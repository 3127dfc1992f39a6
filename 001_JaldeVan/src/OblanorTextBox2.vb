' Composite WPF control that hosts a templated TextBox (PART_TextBox) and mirrors its own Text
' dependency property into it and back. Text flows in through Text_PropertyChanged and out through
' the TextChanged handler. ExplicitUpdateSource decides when the binding source is written:
' Return, Escape and loss of keyboard focus call UpdateSource, or UpdateTarget when
' ResetValueOnLostFocus is set. The inner box exists only after OnApplyTemplate, so callbacks skip
' it until then, and a focus request made earlier is held in a flag and applied there. Members
' that delegate straight to the inner box, such as CaretIndex and the selection properties, need
' the template to be applied first.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' Elaborated OblanorTextBox
''' </summary>
<System.Windows.TemplatePart(Name:="PART_TextBox", Type:=GetType(System.Windows.Controls.TextBox))> _
Public Class OblanorTextBox2
    Inherits System.Windows.Controls.Control

    ''' <summary>
    ''' Chooses when this control itself writes Text to its binding source: Null never does, leaving
    ''' timing to the binding's own UpdateSourceTrigger; PropertyChanged does on every edit;
    ''' EnterKeyPress does on Return or Escape; EnterKeyPressOrLostFocus does on those keys and
    ''' again when the inner box loses keyboard focus.
    ''' </summary>
    Public Enum UpdateSourceType
        Null
        PropertyChanged
        EnterKeyPress
        EnterKeyPressOrLostFocus
    End Enum

#Region "My Textbox"
    '---------------------------------------------
    Private WithEvents m_MyTextBox As System.Windows.Controls.TextBox
    '---------------------------------------------
    Public ReadOnly Property MyTextBox As System.Windows.Controls.TextBox
        Get
            ' Nothing until OnApplyTemplate finds PART_TextBox, so callers must check it before
            ' use.
            Return m_MyTextBox
        End Get
    End Property
    '---------------------------------------------
#End Region

#Region "Dependency Properties"
    '---------------------------------------------
    Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(AddressOf Text_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Unlike Text and IsReadOnly, this and the other pass-through properties below carry no change
    ''' callback, so nothing in this class copies them onto the inner TextBox.
    ''' </summary>
    Public Shared ReadOnly AcceptsReturnProperty As DependencyProperty = DependencyProperty.Register("AcceptsReturn", GetType(Boolean), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(False))
    Public Shared ReadOnly AcceptsTabProperty As DependencyProperty = DependencyProperty.Register("AcceptsTab", GetType(Boolean), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(False))
    Public Shared ReadOnly CaretBrushProperty As DependencyProperty = DependencyProperty.Register("CaretBrush", GetType(System.Windows.Media.Brush), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(Media.Brushes.Black))
    Public Shared ReadOnly CharacterCasingProperty As DependencyProperty = DependencyProperty.Register("CharacterCasing", GetType(System.Windows.Controls.CharacterCasing), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(CharacterCasing.Normal))
    Public Shared ReadOnly HorizontalScrollBarVisibilityProperty As DependencyProperty = DependencyProperty.Register("HorizontalScrollBarVisibility", GetType(System.Windows.Controls.ScrollBarVisibility), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(System.Windows.Controls.ScrollBarVisibility.Hidden))
    Public Shared ReadOnly IsReadOnlyProperty As DependencyProperty = DependencyProperty.Register("IsReadOnly", GetType(Boolean), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(False, AddressOf IsReadOnly_PropertyChanged))
    Public Shared ReadOnly IsReadOnlyCaretVisibleProperty As DependencyProperty = DependencyProperty.Register("IsReadOnlyCaretVisible", GetType(Boolean), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(False))
    Public Shared ReadOnly IsUndoEnabledProperty As DependencyProperty = DependencyProperty.Register("IsUndoEnabled", GetType(Boolean), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(True))
    ''' <summary>
    ''' No default is given, so MaxLength starts at 0, the Int32 default.
    ''' </summary>
    Public Shared ReadOnly MaxLengthProperty As DependencyProperty = DependencyProperty.Register("MaxLength", GetType(Int32), GetType(OblanorTextBox2), New FrameworkPropertyMetadata())
    ''' <summary>
    ''' The default of Int32.MaxValue puts no practical cap on the number of lines.
    ''' </summary>
    Public Shared ReadOnly MaxLinesProperty As DependencyProperty = DependencyProperty.Register("MaxLines", GetType(Int32), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(Int32.MaxValue))
    Public Shared ReadOnly MinLinesProperty As DependencyProperty = DependencyProperty.Register("MinLines", GetType(Int32), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(1))
    Public Shared ReadOnly PaddingProperty As DependencyProperty = DependencyProperty.Register("Padding", GetType(Thickness), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(New Thickness()))
    Public Shared ReadOnly RenderSizeProperty As DependencyProperty = DependencyProperty.Register("RenderSize", GetType(Size), GetType(OblanorTextBox2), New FrameworkPropertyMetadata())
    Public Shared ReadOnly SelectionBrushProperty As DependencyProperty = DependencyProperty.Register("SelectionBrush", GetType(Media.Brush), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(New System.Windows.Media.BrushConverter().ConvertFromString("#0078D7")))
    Public Shared ReadOnly SelectionOpacityProperty As DependencyProperty = DependencyProperty.Register("SelectionOpacity", GetType(Double), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(0.4))
    Public Shared ReadOnly TextAlignmentProperty As DependencyProperty = DependencyProperty.Register("TextAlignment", GetType(TextAlignment), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(TextAlignment.Left))
    Public Shared ReadOnly TextDecorationsProperty As DependencyProperty = DependencyProperty.Register("TextDecorations", GetType(TextDecorationCollection), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(Nothing))
    Public Shared ReadOnly TextWrappingProperty As DependencyProperty = DependencyProperty.Register("TextWrapping", GetType(TextWrapping), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(TextWrapping.NoWrap))
    ''' <summary>
    ''' The default of -1 is the value TextBox treats as an unlimited undo stack.
    ''' </summary>
    Public Shared ReadOnly UndoLimitProperty As DependencyProperty = DependencyProperty.Register("UndoLimit", GetType(Int32), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(-1))
    Public Shared ReadOnly VerticalScrollBarVisibilityProperty As DependencyProperty = DependencyProperty.Register("VerticalScrollBarVisibility", GetType(System.Windows.Controls.ScrollBarVisibility), GetType(OblanorTextBox2), New FrameworkPropertyMetadata(System.Windows.Controls.ScrollBarVisibility.Hidden))
    ''' <summary>
    ''' Defaults to Null, so unless it is set the control never calls UpdateSource itself.
    ''' </summary>
    Public Shared ReadOnly ExplicitUpdateSourceProperty As DependencyProperty = DependencyProperty.Register("ExplicitUpdateSource", GetType(UpdateSourceType), GetType(OblanorTextBox2), New PropertyMetadata(UpdateSourceType.Null))
    ''' <summary>
    ''' When True and the mode is not EnterKeyPressOrLostFocus, losing keyboard focus calls
    ''' UpdateTarget, so uncommitted text is replaced by the source value.
    ''' </summary>
    Public Shared ReadOnly ResetValueOnLostFocusProperty As DependencyProperty = DependencyProperty.Register("ResetValueOnLostFocus", GetType(Boolean), GetType(OblanorTextBox2), New PropertyMetadata(False))
    '---------------------------------------------
    Private m_bActivateDuringCreation_IsExplicitFocused As Boolean = False
    ''' <summary>
    ''' A True value requested before the template exists is remembered in
    ''' m_bActivateDuringCreation_IsExplicitFocused, declared just above, and applied in
    ''' OnApplyTemplate. WPF calls the change callback only when the value actually changes, so
    ''' setting True while it is already True does not focus the box again; it must go back to False
    ''' first.
    ''' </summary>
    Public Shared ReadOnly IsExplicitFocusedProperty As DependencyProperty = DependencyProperty.Register("IsExplicitFocused", GetType(Boolean), GetType(OblanorTextBox2), New UIPropertyMetadata(False, AddressOf OnIsFocusedPropertyChanged))
    '---------------------------------------------
#End Region

    ''' <summary>
    ''' Points DefaultStyleKey at this type, so WPF applies the style, and with it the template
    ''' containing PART_TextBox, that is defined for OblanorTextBox2 instead of the one for Control.
    ''' </summary>
    Shared Sub New()
        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorTextBox2), New FrameworkPropertyMetadata(GetType(OblanorTextBox2)))
    End Sub

    Public Overrides Sub OnApplyTemplate()
        MyBase.OnApplyTemplate()

        ' Because m_MyTextBox is declared WithEvents, this assignment detaches the Handles methods
        ' below from any earlier inner box and attaches them to the new one.
        m_MyTextBox = TryCast(Me.GetTemplateChild("PART_TextBox"), System.Windows.Controls.TextBox)
        ' Text set before this point only reached the property, because Text_PropertyChanged skips
        ' a missing inner box; copying it here brings the new box up to date. When the text
        ' differs, this raises TextChanged, whose handler writes the same string back to Text.
        m_MyTextBox.Text = Text

        ' Applies a focus request that OnIsFocusedPropertyChanged recorded while the inner box did
        ' not exist yet.
        If (m_bActivateDuringCreation_IsExplicitFocused) Then
            m_MyTextBox.Focus()
        End If
    End Sub

#Region "DependencyProperty Changed"
    '---------------------------------------------
    Private Shared Sub IsReadOnly_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim obj As OblanorTextBox2 = sender
        ' Forwards the new read-only state only once the inner box exists.
        If Not IsNothing(obj.MyTextBox) Then obj.MyTextBox.IsReadOnly = e.NewValue
    End Sub
    '---------------------------------------------
    Private Shared Sub Text_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim obj As OblanorTextBox2 = sender
        ' Pushes a new Text value, whether it comes from code or from the binding source, into the
        ' inner box; it is skipped before OnApplyTemplate, which copies Text itself.
        If Not IsNothing(obj.m_MyTextBox) Then obj.m_MyTextBox.Text = e.NewValue
    End Sub
    '---------------------------------------------
    Private Shared Sub OnIsFocusedPropertyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only a change to True acts; turning the property False neither removes focus nor clears
        ' the pending flag.
        If e.NewValue Then
            Dim control As OblanorTextBox2 = TryCast(d, OblanorTextBox2)
            ' Before the template is applied the inner box is Nothing, so the request is deferred
            ' to OnApplyTemplate.
            If IsNothing(control) OrElse IsNothing(control.m_MyTextBox) Then
                control.m_bActivateDuringCreation_IsExplicitFocused = True
            ElseIf Not IsNothing(control) AndAlso Not IsNothing(control.m_MyTextBox) AndAlso Not control.IsReadOnly Then
                control.m_MyTextBox.Focus()
            End If
        End If

    End Sub
    '---------------------------------------------
#End Region

#Region "Events from my TextBox"
    '---------------------------------------------
    Public Sub MyTextBox_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles m_MyTextBox.LostKeyboardFocus
        ' Read-only controls neither commit nor revert here; only the selection reset below runs
        ' for them.
        If Not IsReadOnly Then
            ' In this mode, leaving the box commits the typed text. After Return, which has
            ' already committed and then cleared focus, this commits the same value a second time.
            If ExplicitUpdateSource = UpdateSourceType.EnterKeyPressOrLostFocus Then
                GetBindingExpression(OblanorTextBox2.TextProperty).UpdateSource()
            ElseIf ResetValueOnLostFocus Then
                ' Example with EnterKeyPress and ResetValueOnLostFocus True: the user types 12
                ' over a source value of 10 and clicks elsewhere. No Return was pressed, so
                ' UpdateTarget reloads 10 into Text and Text_PropertyChanged puts it back in the
                ' box. With ResetValueOnLostFocus False, 12 stays on screen while the source keeps
                ' 10.
                GetBindingExpression(OblanorTextBox2.TextProperty).UpdateTarget()
            End If
        End If
        ' Runs for every mode, read-only or not: it collapses the selection and puts the caret at
        ' the start, so the box keeps no highlighted range after focus leaves.
        m_MyTextBox.SelectionStart = 0
        m_MyTextBox.SelectionLength = 0

    End Sub
    '---------------------------------------------
    Public Sub MyTextBox_LostFocus(sender As Object, e As RoutedEventArgs) Handles m_MyTextBox.LostFocus
        ' Repeats the collapse for loss of logical focus, which WPF raises separately from loss of
        ' keyboard focus.
        m_MyTextBox.SelectionStart = 0
        m_MyTextBox.SelectionLength = 0
    End Sub
    '---------------------------------------------
    Private Sub OblanorTextBox2_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Handled on the outer control in the tunnelling preview phase, so this runs before the
        ' inner TextBox sees the key. e.Handled is left False, so the inner box still receives the
        ' key. Escape is treated like Return: in the Enter modes it commits rather than reverts.
        If e.Key = Key.Return OrElse e.Key = Key.Escape Then
            If Not IsReadOnly Then
                If ExplicitUpdateSource = UpdateSourceType.EnterKeyPress OrElse ExplicitUpdateSource = UpdateSourceType.EnterKeyPressOrLostFocus Then
                    GetBindingExpression(OblanorTextBox2.TextProperty).UpdateSource()
                End If
                ' Clearing keyboard focus raises LostKeyboardFocus on the inner box, so
                ' MyTextBox_LostKeyboardFocus runs next. There it may commit again or, with
                ' ResetValueOnLostFocus, reload the source value that was just written.
                Keyboard.ClearFocus()
            End If
        End If
    End Sub
    '---------------------------------------------
    Private Sub MyTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles m_MyTextBox.TextChanged
        ' Mirrors every edit from the inner box into Text, whatever the mode.
        Text = m_MyTextBox.Text
        ' In PropertyChanged mode each keystroke also writes the binding source; for example,
        ' typing 1 then 2 writes 1 and then 12.
        If ExplicitUpdateSource = UpdateSourceType.PropertyChanged Then
            GetBindingExpression(OblanorTextBox2.TextProperty).UpdateSource()
        End If
    End Sub
    '---------------------------------------------
#End Region

#Region "Delegating Properties"
    '---------------------------------------------
    Public Property Text As String
        Get
            ' Wrapper for TextProperty, which is registered to bind two-way by default, so a plain
            ' binding on Text both reads and writes the source.
            Return GetValue(OblanorTextBox2.TextProperty)
        End Get
        Set(value As String)
            SetValue(OblanorTextBox2.TextProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property AcceptsReturn As Boolean
        Get
            Return GetValue(OblanorTextBox2.AcceptsReturnProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.AcceptsReturnProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property AcceptsTab As Boolean
        Get
            Return GetValue(OblanorTextBox2.AcceptsTabProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.AcceptsTabProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property CaretBrush As Media.Brush
        Get
            Return GetValue(OblanorTextBox2.CaretBrushProperty)
        End Get
        Set(value As Media.Brush)
            SetValue(OblanorTextBox2.CaretBrushProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property CaretIndex As Int32
        Get
            ' Reads and writes the inner box directly, with no dependency property, so it cannot
            ' be bound and needs OnApplyTemplate to have run. The same holds for SelectedText,
            ' SelectionLength and SelectionStart below.
            Return m_MyTextBox.CaretIndex
        End Get
        Set(value As Int32)
            m_MyTextBox.CaretIndex = value
        End Set
    End Property
    '---------------------------------------------
    Public Property SelectedText As String
        Get
            Return m_MyTextBox.SelectedText
        End Get
        Set(value As String)
            m_MyTextBox.SelectedText = value
        End Set
    End Property
    '---------------------------------------------
    Public Property SelectionLength As Int32
        Get
            Return m_MyTextBox.SelectionLength
        End Get
        Set(value As Int32)
            m_MyTextBox.SelectionLength = value
        End Set
    End Property
    '---------------------------------------------
    Public Property SelectionStart As Int32
        Get
            Return m_MyTextBox.SelectionStart
        End Get
        Set(value As Int32)
            m_MyTextBox.SelectionStart = value
        End Set
    End Property
    '---------------------------------------------
    Public Property CharacterCasing As System.Windows.Controls.CharacterCasing
        Get
            Return GetValue(OblanorTextBox2.CharacterCasingProperty)
        End Get
        Set(value As System.Windows.Controls.CharacterCasing)
            SetValue(OblanorTextBox2.CharacterCasingProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property HorizontalScrollBarVisibility As System.Windows.Controls.ScrollBarVisibility
        Get
            Return GetValue(OblanorTextBox2.HorizontalScrollBarVisibilityProperty)
        End Get
        Set(value As System.Windows.Controls.ScrollBarVisibility)
            SetValue(OblanorTextBox2.HorizontalScrollBarVisibilityProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property IsReadOnly As Boolean
        Get
            ' Checked by the focus, key and lost-focus handlers to skip focusing, committing and
            ' reverting; changes reach the inner box through IsReadOnly_PropertyChanged.
            Return GetValue(OblanorTextBox2.IsReadOnlyProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.IsReadOnlyProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property IsReadOnlyCaretVisible As Boolean
        Get
            Return GetValue(OblanorTextBox2.IsReadOnlyCaretVisibleProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.IsReadOnlyCaretVisibleProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property IsUndoEnabled As Boolean
        Get
            Return GetValue(OblanorTextBox2.IsUndoEnabledProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.IsUndoEnabledProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property MaxLength As Int32
        Get
            Return GetValue(OblanorTextBox2.MaxLengthProperty)
        End Get
        Set(value As Int32)
            SetValue(OblanorTextBox2.MaxLengthProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property MaxLines As Int32
        Get
            Return GetValue(OblanorTextBox2.MaxLinesProperty)
        End Get
        Set(value As Int32)
            SetValue(OblanorTextBox2.MaxLinesProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property MinLines As Int32
        Get
            Return GetValue(OblanorTextBox2.MinLinesProperty)
        End Get
        Set(value As Int32)
            SetValue(OblanorTextBox2.MinLinesProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property Padding As Int32
        Get
            ' Exposes the Thickness as one integer: the getter returns only the Left side, rounded
            ' by CInt, so Thickness(2,4,6,8) reads as 2.
            Return CInt(CType(GetValue(OblanorTextBox2.PaddingProperty), Thickness).Left)
        End Get
        Set(value As Int32)
            ' Sets all four sides to the same value, so Padding = 5 stores Thickness(5,5,5,5).
            SetValue(OblanorTextBox2.PaddingProperty, New Thickness(value))
        End Set
    End Property
    '---------------------------------------------
    Public Property SelectionBrush As Media.Brush
        Get
            Return GetValue(OblanorTextBox2.SelectionBrushProperty)
        End Get
        Set(value As Media.Brush)
            SetValue(OblanorTextBox2.SelectionBrushProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property SelectionOpacity As Double
        Get
            Return GetValue(OblanorTextBox2.SelectionOpacityProperty)
        End Get
        Set(value As Double)
            SetValue(OblanorTextBox2.SelectionOpacityProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property TextAlignment As System.Windows.TextAlignment
        Get
            Return GetValue(OblanorTextBox2.TextAlignmentProperty)
        End Get
        Set(value As System.Windows.TextAlignment)
            SetValue(OblanorTextBox2.TextAlignmentProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property TextDecorations As TextDecorationCollection
        Get
            Return GetValue(OblanorTextBox2.TextDecorationsProperty)
        End Get
        Set(value As TextDecorationCollection)
            SetValue(OblanorTextBox2.TextDecorationsProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property TextWrapping As System.Windows.TextWrapping
        Get
            Return GetValue(OblanorTextBox2.TextWrappingProperty)
        End Get
        Set(value As System.Windows.TextWrapping)
            SetValue(OblanorTextBox2.TextWrappingProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property UndoLimit As Int32
        Get
            Return GetValue(OblanorTextBox2.UndoLimitProperty)
        End Get
        Set(value As Int32)
            SetValue(OblanorTextBox2.UndoLimitProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property VerticalScrollBarVisibility As System.Windows.Controls.ScrollBarVisibility
        Get
            Return GetValue(OblanorTextBox2.VerticalScrollBarVisibilityProperty)
        End Get
        Set(value As System.Windows.Controls.ScrollBarVisibility)
            SetValue(OblanorTextBox2.VerticalScrollBarVisibilityProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property ExplicitUpdateSource As UpdateSourceType
        Get
            Return GetValue(OblanorTextBox2.ExplicitUpdateSourceProperty)
        End Get
        Set(value As UpdateSourceType)
            SetValue(OblanorTextBox2.ExplicitUpdateSourceProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property ResetValueOnLostFocus As Boolean
        Get
            Return GetValue(OblanorTextBox2.ResetValueOnLostFocusProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.ResetValueOnLostFocusProperty, value)
        End Set
    End Property
    '---------------------------------------------
    Public Property IsExplicitFocused As Boolean
        Get
            Return GetValue(OblanorTextBox2.IsExplicitFocusedProperty)
        End Get
        Set(value As Boolean)
            SetValue(OblanorTextBox2.IsExplicitFocusedProperty, value)
        End Set
    End Property
    '---------------------------------------------
#End Region

End Class
