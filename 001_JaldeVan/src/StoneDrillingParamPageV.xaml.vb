' Declares the appearance settings of the StoneDrillingParamPageV control as dependency
' properties: page colours, border and focus brushes, combo box, check box and DataGrid colours,
' thicknesses, size and alignment strings, and header options. Each setting has four parts: a
' shared field that registers it with RegisterAttached and gives its default, a static Get/Set
' pair typed to this control, and an instance property that wraps GetValue and SetValue. The brush
' settings and HeaderVisibility also have a change callback and bind two-way by default. The
' Thickness, Double, String and FontWeight settings use the Inherits option instead, so a value
' set on the control flows down to the elements inside it. Nothing depends on call order: the
' property system keeps a value per instance and returns the registered default until a local
' value, style or binding supplies one.
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls

Partial Public Class StoneDrillingParamPageV
    Inherits System.Windows.Controls.UserControl


    '   Definizione delle DependencyProperty ======================================================================
    ' -1 Controllo.
    ' -2 DataGrid Associazioni.

    '----------------------------------------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Static accessor in attached-property form: XAML attached syntax and code can read the value
    ''' through this method. Because the parameter is typed to StoneDrillingParamPageV, it accepts
    ''' only instances of this control, never an arbitrary DependencyObject. It returns the
    ''' effective value after precedence, so a value from a style or binding comes back the same way
    ''' as a local value.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.GeneralBackgroundProperty), Brush)
    End Function
    ''' <summary>
    ''' SetValue stores a local value, which outranks style setters and inherited values. Calling
    ''' ClearValue on the property restores the registered default. Passing an object that is not a
    ''' Brush makes SetValue throw ArgumentException, because the property system checks the value
    ''' against the type given at registration.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.GeneralBackgroundProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper over the same storage as the static pair. The XAML loader and bindings call
    ''' GetValue and SetValue directly and do not run this property's Get or Set. Any logic that
    ''' must run on every change therefore belongs in the change callback, not in this setter.
    ''' </summary>
    Public Property GeneralBackground() As Brush
        Get
            ' GetValue returns Object, and the getter relies on VB implicit narrowing to Brush.
            ' When nothing has set a value, the result is the default built once from "#FFFFFF"
            ' when the shared field was initialised. That default instance is shared by every
            ' control that has no value of its own, so give a control a new brush rather than
            ' changing the default in place.
            Return GetValue(StoneDrillingParamPageV.GeneralBackgroundProperty)
        End Get
        Set(value As Brush)
            ' Setting a value equal to the current one does not raise the change callback, because
            ' the property system compares the old and new values first.
            SetValue(StoneDrillingParamPageV.GeneralBackgroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The property system calls this after the effective value of GeneralBackground changes on an
    ''' instance, whatever the source: a local set, a binding update, a style or ClearValue.
    ''' e.OldValue and e.NewValue hold the two brushes. It is a Shared method, so any reaction must
    ''' go through the sender, not through instance fields.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Casting sender to the owning control works for every path shown here, because the static
        ' and instance accessors both accept only StoneDrillingParamPageV.
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)

    End Sub

    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Reads the foreground brush for the page. The default is the brush
    ''' SystemColors.WindowTextBrush returned when the shared field was initialised. That object
    ''' stays the default afterwards, so a later change of the system colours does not alter this
    ''' default.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.GeneralForegroundProperty), Brush)
    End Function
    Public Shared Sub SetGeneralForeground(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.GeneralForegroundProperty, value)
    End Sub
    ''' <summary>
    ''' The default has two-way binding (BindsTwoWayByDefault), so a binding that targets this
    ''' property without stating a Mode also writes changes back to its source.
    ''' </summary>
    Public Property GeneralForeground() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.GeneralForegroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Runs after GeneralForeground changes on an instance. The cast uses the same owner type as
    ''' the static accessors.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default comes from BrushConverter.ConvertFromString("#CFD1D4"). It is typed Object, but
    ''' it holds a Brush, which the registration accepts as the default for a Brush property. A
    ''' string the converter cannot parse would make the shared initialiser throw, and with it the
    ''' first use of the class.
    ''' </summary>
    Public Shared Function GetGeneralBorderBrush(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.GeneralBorderBrushProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBorderBrush(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.GeneralBorderBrushProperty, value)
    End Sub
    ''' <summary>
    ''' Instance view of GeneralBorderBrush. Reading it on a control where nothing was set returns
    ''' the single default brush made from "#CFD1D4".
    ''' </summary>
    Public Property GeneralBorderBrush() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.GeneralBorderBrushProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.GeneralBorderBrushProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after the general border brush changes. Like every callback in this class, it gets
    ''' the new and old values in e and the affected instance in sender.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    '   Definizione delle proprietà per i colori specifici del controllo (riutilizzabili) =========================
    ' -3 Controllo Button.
    ' -4 Controllo CheckBox.
    ' -5 Controllo ComboBox.

    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Brush for the mouse-over border state. Its default comes from "#7EB4EA", separate from the
    ''' focused-state default, so the two states can be set apart.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushIsMouseOverProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushIsMouseOverProperty, value)
    End Sub
    ''' <summary>
    ''' Two-way by default like the other brushes, so a bound source receives the value when the
    ''' control itself sets this property.
    ''' </summary>
    Public Property BorderBrushIsMouseOver() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushIsMouseOverProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Triggered when BorderBrushIsMouseOver changes on an instance. It is not triggered by mouse
    ''' movement, only by a change of the stored value.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Focused-state border brush with default "#569DE5". GetBorderBrushIsFocused and the
    ''' BorderBrushIsFocused property read the same per-instance slot, so setting either one changes
    ''' both.
    ''' </summary>
    Public Shared Function GetBorderBrushIsFocused(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushIsFocusedProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsFocused(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushIsFocusedProperty, value)
    End Sub
    Public Property BorderBrushIsFocused() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushIsFocusedProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushIsFocusedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Runs after a change of the focused-state border brush, with sender cast to the owning
    ''' control.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    ''' <summary>
    ''' BackgroundBrdEnable, BackgroundBrdDisable, BackgroundTxBlDisable, BackgroundListCmBxTxBl and
    ''' GeneralBackground all default to "#FFFFFF". Each registration builds its own converter and
    ''' brush, so they are separate objects with equal colour, and setting one property leaves the
    ''' others at their defaults.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdEnable(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundBrdEnableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundBrdEnableProperty, value)
    End Sub
    ''' <summary>
    ''' Reading this on a fresh instance returns this property's own "#FFFFFF" brush, not the
    ''' GeneralBackground brush, even though the colours match.
    ''' </summary>
    Public Property BackgroundBrdEnable() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundBrdEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundBrdEnableProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Runs after BackgroundBrdEnable changes. It is independent of the callback for
    ''' BackgroundBrdDisable, so an enabled/disabled pair is two separate settings with no link
    ''' between them.
    ''' </summary>
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    ''' <summary>
    ''' Counterpart of BackgroundBrdEnable for the disabled case. Nothing in this class switches
    ''' between the two; both values are simply stored per instance.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdDisable(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundBrdDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundBrdDisableProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper for the disabled border background. The same precedence rules apply: a
    ''' local value here outranks a style setter.
    ''' </summary>
    Public Property BackgroundBrdDisable() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundBrdDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundBrdDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Background brush stored under the name "BackgroundTxBlDisable". The registered name must be
    ''' unique for this owner type, so adding another registration with the same string throws
    ''' ArgumentException during shared initialisation.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundTxBlDisable(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundTxBlDisableProperty, value)
    End Sub
    ''' <summary>
    ''' Wrapper over BackgroundTxBlDisableProperty, reading and writing the same slot as the static
    ''' pair.
    ''' </summary>
    Public Property BackgroundTxBlDisable() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable both take SystemColors.WindowTextBrush as
    ''' default. Each is still its own property, so setting one has no effect on the other.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTxBlEnable(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundTxBlEnableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundTxBlEnableProperty, value)
    End Sub
    ''' <summary>
    ''' Returns the stored foreground brush, or the default system text brush when nothing was set.
    ''' </summary>
    Public Property ForegroundTxBlEnable() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundTxBlEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundTxBlEnableProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundTxBlEnable changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    ''' <summary>
    ''' Disabled-state text foreground. The default matches the enabled one, so the two states look
    ''' the same until one of them is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTxBlDisable(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundTxBlDisableProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to ForegroundTxBlDisable, sharing storage with its static accessors.
    ''' </summary>
    Public Property ForegroundTxBlDisable() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundTxBlDisableProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundTxBlDisable changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' MyBorderGrbThickness holds a single Double, not a Thickness, with default 1.0 and the
    ''' Inherits option. The default literal must stay a Double: writing 1 would pass an Integer,
    ''' and registration rejects a default whose type differs from the property type. There is no
    ''' validation or coercion callback, so negative or NaN values are stored as given.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneDrillingParamPageV) As Double
        Return CType(element.GetValue(StoneDrillingParamPageV.MyBorderGrbThicknessProperty), Double)
    End Function
    Public Shared Sub SetMyBorderGrbThickness(element As StoneDrillingParamPageV, value As Double)
        element.SetValue(StoneDrillingParamPageV.MyBorderGrbThicknessProperty, value)
    End Sub
    ''' <summary>
    ''' Because of Inherits, a value set here on the control also becomes the effective value of
    ''' this property on descendant elements that do not set their own. It has no change callback
    ''' and does not bind two-way by default.
    ''' </summary>
    Public Property MyBorderGrbThickness() As Double
        Get
            Return GetValue(StoneDrillingParamPageV.MyBorderGrbThicknessProperty)
        End Get
        Set(value As Double)
            SetValue(StoneDrillingParamPageV.MyBorderGrbThicknessProperty, value)
        End Set
    End Property
    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Unlike the other foreground defaults, this one uses SystemColors.WindowBrush, the window
    ''' background system brush, captured once when the shared field was initialised.
    ''' </summary>
    Public Shared Function GetMyForegroundGrbColor(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.MyForegroundGrbColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.MyForegroundGrbColorProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to MyForegroundGrbColor. The brush defaults in this class each come from
    ''' either a colour string or a SystemColors brush, and this one is the SystemColors case.
    ''' </summary>
    Public Property MyForegroundGrbColor() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.MyForegroundGrbColorProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.MyForegroundGrbColorProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after MyForegroundGrbColor changes on an instance.
    ''' </summary>
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' The default is a LinearGradientBrush from "#E5E5E5" at (0, 0.1) to "#F0F0F0" at (0.1, 0).
    ''' These points are relative to the bounds, and the default Pad spread is used. For a point (x,
    ''' y), the gradient position is (x − y + 0.1) × 5. For example, (0.5, 0.5) gives 0.5, a mid
    ''' blend; (1, 0) gives 5.5 and is clamped to the end colour; (0, 1) gives −4.5 and is clamped
    ''' to the start colour. The result is a narrow blend band along the top-left to bottom-right
    ''' diagonal, with one flat colour on each side.
    ''' </summary>
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Media.LinearGradientBrush(ColorConverter.ConvertFromString("#E5E5E5"), ColorConverter.ConvertFromString("#F0F0F0"), New Point(0.0, 0.1), New Point(0.1, 0.0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Returns whatever brush is effective, so once the gradient default has been replaced locally,
    ''' this returns the new brush, not a gradient.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper for the combo box text background. Assigning Nothing is accepted and stored
    ''' as a null brush, which is different from ClearValue restoring the gradient.
    ''' </summary>
    Public Property BackgroundCmBxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackgroundCmBxTxBl changes on an instance.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    ''' <summary>
    ''' Text foreground for the combo box area, with the system window text brush as default.
    ''' </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundCmBxTxBl(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to ForegroundCmBxTxBl, two-way by default like the other brushes.
    ''' </summary>
    Public Property ForegroundCmBxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundCmBxTxBl changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Thickness(1.0) sets all four sides to 1. Like the other non-brush settings, it uses Inherits
    ''' and has no callback, so a change updates the stored value and descendants but runs no code
    ''' in this class.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneDrillingParamPageV) As Thickness
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderThicknessCmBxTxBlProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneDrillingParamPageV, value As Thickness)
        element.SetValue(StoneDrillingParamPageV.BorderThicknessCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' The setter takes a Thickness structure. Setting a new Thickness replaces the stored copy, so
    ''' changing a variable afterwards does not affect the control.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl() As Thickness
        Get
            Return GetValue(StoneDrillingParamPageV.BorderThicknessCmBxTxBlProperty)
        End Get
        Set(value As Thickness)
            SetValue(StoneDrillingParamPageV.BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Combo box border brush, with default parsed from "#ACACAC" once when the shared field was
    ''' initialised.
    ''' </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#ACACAC"), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance view of BorderBrushCmBxTxBl.
    ''' </summary>
    Public Property BorderBrushCmBxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushCmBxTxBl changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    ''' <summary>
    ''' The alignment is stored as the String "Center", not as a VerticalAlignment value, and
    ''' nothing here converts it. Any text is accepted, and a reader receives exactly the string
    ''' that was set.
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty =
       DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneDrillingParamPageV) As String
        Return CType(element.GetValue(StoneDrillingParamPageV.VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneDrillingParamPageV, value As String)
        element.SetValue(StoneDrillingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Returns the string form of the alignment, inherited from an ancestor when not set on this
    ''' element.
    ''' </summary>
    Public Property VerticalContentAlignmentCmBxTxBl() As String
        Get
            Return GetValue(StoneDrillingParamPageV.VerticalContentAlignmentCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(StoneDrillingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' HeightCmBxTxBl and WidthCmBxTxBl are also strings, with default "Auto", not Double lengths.
    ''' Numeric text such as "24" is stored as the two-character string, with no parsing or range
    ''' check at this level.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty =
       DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetHeightCmBxTxBl(element As StoneDrillingParamPageV) As String
        Return CType(element.GetValue(StoneDrillingParamPageV.HeightCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetHeightCmBxTxBl(element As StoneDrillingParamPageV, value As String)
        element.SetValue(StoneDrillingParamPageV.HeightCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to the height string. Assigning Nothing stores a null string, while
    ''' ClearValue brings back "Auto".
    ''' </summary>
    Public Property HeightCmBxTxBl() As String
        Get
            Return GetValue(StoneDrillingParamPageV.HeightCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(StoneDrillingParamPageV.HeightCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Width counterpart of HeightCmBxTxBl, with the same String type, "Auto" default and Inherits
    ''' behaviour.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty =
       DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetWidthCmBxTxBl(element As StoneDrillingParamPageV) As String
        Return CType(element.GetValue(StoneDrillingParamPageV.WidthCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetWidthCmBxTxBl(element As StoneDrillingParamPageV, value As String)
        element.SetValue(StoneDrillingParamPageV.WidthCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to the width string, sharing storage with GetWidthCmBxTxBl and
    ''' SetWidthCmBxTxBl.
    ''' </summary>
    Public Property WidthCmBxTxBl() As String
        Get
            Return GetValue(StoneDrillingParamPageV.WidthCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(StoneDrillingParamPageV.WidthCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Foreground for the text box part of the combo box settings, kept separate from
    ''' ForegroundCmBxTxBl so the two can differ even though both default to WindowTextBrush.
    ''' </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper for ForegroundTextBoxCmBxTxBl.
    ''' </summary>
    Public Property ForegroundTextBoxCmBxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundTextBoxCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundTextBoxCmBxTxBl changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Background brush for the list part, defaulting to its own "#FFFFFF" brush, separate from the
    ''' other white defaults.
    ''' </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundListCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundListCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BackgroundListCmBxTxBl.
    ''' </summary>
    Public Property BackgroundListCmBxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundListCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackgroundListCmBxTxBl changes on an instance.
    ''' </summary>
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundChxTxBl", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf MyForegroundChColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The field is MyForegroundChColorProperty, but the name registered with the property system
    ''' is "ForegroundChxTxBl". Bindings and property paths use the registered name. The static
    ''' accessors keep the MyForegroundChColor name, and both forms reach the same stored value.
    ''' </summary>
    Public Shared Function GetMyForegroundChColor(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.MyForegroundChColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundChColor(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.MyForegroundChColorProperty, value)
    End Sub
    ''' <summary>
    ''' This instance property is named after the registered string "ForegroundChxTxBl", not after
    ''' the field, so code and bindings that use this name reach the same value as
    ''' GetMyForegroundChColor.
    ''' </summary>
    Public Property ForegroundChxTxBl() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.MyForegroundChColorProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.MyForegroundChColorProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after the ForegroundChxTxBl value changes, however it is set: through the wrapper,
    ''' the static accessor or a binding.
    ''' </summary>
    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub
    '-------------------------------------------------------------------------------------------

    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundIsChecked", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#DDDDDD"), AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Checked-state background, with default parsed from "#DDDDDD".
    ''' </summary>
    Public Shared Function GetBackgroundIsChecked(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundIsCheckedProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundIsChecked(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BackgroundIsChecked.
    ''' </summary>
    Public Property BackgroundIsChecked() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundIsCheckedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackgroundIsChecked changes on an instance.
    ''' </summary>
    Private Shared Sub BackgroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Checked-state foreground, defaulting to the system window text brush.
    ''' </summary>
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundIsChecked", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundIsChecked(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundIsCheckedProperty), Brush)
    End Function
    Public Shared Sub SetForegroundIsChecked(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to ForegroundIsChecked.
    ''' </summary>
    Public Property ForegroundIsChecked() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundIsCheckedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundIsChecked changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Checked-state border brush with default "#707070", paired with BorderThicknessIsChecked
    ''' below.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsChecked", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#707070"), AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushIsChecked(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushIsCheckedProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsChecked(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderBrushIsChecked.
    ''' </summary>
    Public Property BorderBrushIsChecked() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushIsCheckedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushIsChecked changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim M_Control As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Checked-state border thickness: uniform 1 by default, inherited down the tree, with no
    ''' callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BorderThicknessIsChecked", GetType(Thickness), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessIsChecked(element As StoneDrillingParamPageV) As Thickness
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderThicknessIsCheckedProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessIsChecked(element As StoneDrillingParamPageV, value As Thickness)
        element.SetValue(StoneDrillingParamPageV.BorderThicknessIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderThicknessIsChecked.
    ''' </summary>
    Public Property BorderThicknessIsChecked() As Thickness
        Get
            Return GetValue(StoneDrillingParamPageV.BorderThicknessIsCheckedProperty)
        End Get
        Set(value As Thickness)
            SetValue(StoneDrillingParamPageV.BorderThicknessIsCheckedProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Opacity for the checked state, default 0.3. No coercion is registered, so values outside 0
    ''' to 1 are stored unchanged; for example, 1.5 reads back as 1.5.
    ''' </summary>
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("OpacityIsChecked", GetType(Double), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(0.3, FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetOpacityIsChecked(element As StoneDrillingParamPageV) As Double
        Return CType(element.GetValue(StoneDrillingParamPageV.OpacityIsCheckedProperty), Double)
    End Function
    Public Shared Sub SetOpacityIsChecked(element As StoneDrillingParamPageV, value As Double)
        element.SetValue(StoneDrillingParamPageV.OpacityIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to OpacityIsChecked. The value is inherited by descendants that do not set
    ''' their own.
    ''' </summary>
    Public Property OpacityIsChecked() As Double
        Get
            Return GetValue(StoneDrillingParamPageV.OpacityIsCheckedProperty)
        End Get
        Set(value As Double)
            SetValue(StoneDrillingParamPageV.OpacityIsCheckedProperty, value)
        End Set
    End Property


    'DataGrid
    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' DataGrid background, defaulting to SystemColors.ControlBrush as it was when the shared field
    ''' was initialised.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundDataGridProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BackgroundDataGrid.
    ''' </summary>
    Public Property BackgroundDataGrid() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundDataGridProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackgroundDataGrid changes on an instance. The local name differs from the
    ''' earlier callbacks, but the cast is the same.
    ''' </summary>
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' "#688CAF" is the default colour string for BorderBrushDataGrid, BorderBrushDataGridRow and
    ''' BorderBrushHeader. Each property parses it separately, so the three can be changed apart
    ''' from one another.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushDataGrid(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushDataGridProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderBrushDataGrid.
    ''' </summary>
    Public Property BorderBrushDataGrid() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushDataGridProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushDataGrid changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    'DataGridRow
    '---------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Row background, defaulting to SystemColors.WindowBrush.
    ''' </summary>
    Public Shared Function GetBackgroundDataGridRow(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackgroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackgroundDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BackgroundDataGridRow.
    ''' </summary>
    Public Property BackgroundDataGridRow() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackgroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackgroundDataGridRowProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackgroundDataGridRow changes on an instance.
    ''' </summary>
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Row foreground uses SystemColors.ControlTextBrush, not the WindowTextBrush used by the text
    ''' and combo box foregrounds above.
    ''' </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundDataGridRow(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to ForegroundDataGridRow.
    ''' </summary>
    Public Property ForegroundDataGridRow() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundDataGridRowProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundDataGridRow changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Row border thickness, uniform 1 by default and inherited. A Thickness with different sides,
    ''' such as Thickness(0, 0, 0, 1), is stored as given.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(Thickness), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneDrillingParamPageV) As Thickness
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderThicknessDataGridRowProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneDrillingParamPageV, value As Thickness)
        element.SetValue(StoneDrillingParamPageV.BorderThicknessDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderThicknessDataGridRow.
    ''' </summary>
    Public Property BorderThicknessDataGridRow() As Thickness
        Get
            Return GetValue(StoneDrillingParamPageV.BorderThicknessDataGridRowProperty)
        End Get
        Set(value As Thickness)
            SetValue(StoneDrillingParamPageV.BorderThicknessDataGridRowProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Row border brush, with default from the shared "#688CAF" string but a separate brush object.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushDataGridRow(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderBrushDataGridRow.
    ''' </summary>
    Public Property BorderBrushDataGridRow() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushDataGridRowProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushDataGridRow changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    'DataGridCell
    '-----------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(Thickness), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Cell border thickness, uniform 1 by default. It is paired with a transparent default brush,
    ''' so the default 1-unit cell border is not visible until BorderBrushDataGridCell is set.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneDrillingParamPageV) As Thickness
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderThicknessDataGridCellProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneDrillingParamPageV, value As Thickness)
        element.SetValue(StoneDrillingParamPageV.BorderThicknessDataGridCellProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderThicknessDataGridCell.
    ''' </summary>
    Public Property BorderThicknessDataGridCell() As Thickness
        Get
            Return GetValue(StoneDrillingParamPageV.BorderThicknessDataGridCellProperty)
        End Get
        Set(value As Thickness)
            SetValue(StoneDrillingParamPageV.BorderThicknessDataGridCellProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Brushes.Transparent is a frozen brush shared across the process. Using it as the default
    ''' means every control without its own value returns that one instance.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushDataGridCell(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushDataGridCellProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushDataGridCellProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderBrushDataGridCell.
    ''' </summary>
    Public Property BorderBrushDataGridCell() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushDataGridCellProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushDataGridCellProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushDataGridCell changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub

    'Headers
    '-----------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Header visibility is a DataGridHeadersVisibility enum with default Column, so only column
    ''' headers are the default. The flags can be combined: All covers both Column and Row, and None
    ''' hides both.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(element As StoneDrillingParamPageV) As DataGridHeadersVisibility
        Return CType(element.GetValue(StoneDrillingParamPageV.HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function
    Public Shared Sub SetHeaderVisibility(element As StoneDrillingParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(StoneDrillingParamPageV.HeaderVisibilityProperty, value)
    End Sub
    ''' <summary>
    ''' Unlike the brush wrappers, this getter converts explicitly with CType, so the Object from
    ''' GetValue is unboxed to the enum without relying on implicit narrowing.
    ''' </summary>
    Public Property HeaderVisibility() As DataGridHeadersVisibility
        Get
            Return CType(GetValue(StoneDrillingParamPageV.HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set(value As DataGridHeadersVisibility)
            SetValue(StoneDrillingParamPageV.HeaderVisibilityProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after HeaderVisibility changes on an instance. It is the only non-brush setting here
    ''' with a callback and two-way binding by default.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Header background, defaulting to SystemColors.ControlBrush, like the DataGrid background.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackGroundHeader(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BackGroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBackGroundHeader(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BackGroundHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BackGroundHeader. The capital G in its name is part of both the
    ''' registered and the member names, so property paths must spell it the same way.
    ''' </summary>
    Public Property BackGroundHeader() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BackGroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BackGroundHeaderProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BackGroundHeader changes on an instance.
    ''' </summary>
    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Header foreground, defaulting to SystemColors.ControlTextBrush.
    ''' </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundHeader(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.ForegroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetForegroundHeader(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.ForegroundHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to ForegroundHeader.
    ''' </summary>
    Public Property ForegroundHeader() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.ForegroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.ForegroundHeaderProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after ForegroundHeader changes on an instance.
    ''' </summary>
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Header border brush, with its own brush parsed from "#688CAF".
    ''' </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushHeader(element As StoneDrillingParamPageV) As Brush
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderBrushHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As StoneDrillingParamPageV, value As Brush)
        element.SetValue(StoneDrillingParamPageV.BorderBrushHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderBrushHeader.
    ''' </summary>
    Public Property BorderBrushHeader() As Brush
        Get
            Return GetValue(StoneDrillingParamPageV.BorderBrushHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(StoneDrillingParamPageV.BorderBrushHeaderProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called after BorderBrushHeader changes on an instance.
    ''' </summary>
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneDrillingParamPageV = CType(sender, StoneDrillingParamPageV)
    End Sub


    ''' <summary>
    ''' Header border thickness defaults to Thickness(0.0), zero on every side. Unlike the row and
    ''' cell settings, headers draw no border width until a value is set here or inherited from an
    ''' ancestor.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Thickness), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(New Thickness(0.0), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessHeader(element As StoneDrillingParamPageV) As Thickness
        Return CType(element.GetValue(StoneDrillingParamPageV.BorderThicknessHeaderProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessHeader(element As StoneDrillingParamPageV, value As Thickness)
        element.SetValue(StoneDrillingParamPageV.BorderThicknessHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to BorderThicknessHeader.
    ''' </summary>
    Public Property BorderThicknessHeader() As Thickness
        Get
            Return GetValue(StoneDrillingParamPageV.BorderThicknessHeaderProperty)
        End Get
        Set(value As Thickness)
            SetValue(StoneDrillingParamPageV.BorderThicknessHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Header font weight, default FontWeights.Normal, typed as the FontWeight structure and
    ''' inherited by descendants.
    ''' </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(StoneDrillingParamPageV), New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetFontWeightHeader(element As StoneDrillingParamPageV) As FontWeight
        Return CType(element.GetValue(StoneDrillingParamPageV.FontWeightHeaderProperty), FontWeight)
    End Function
    Public Shared Sub SetFontWeightHeader(element As StoneDrillingParamPageV, value As FontWeight)
        element.SetValue(StoneDrillingParamPageV.FontWeightHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Instance access to FontWeightHeader. Setting FontWeights.Bold, for example, stores that
    ''' value here and passes it to descendants that do not set their own.
    ''' </summary>
    Public Property FontWeightHeader() As FontWeight
        Get
            Return GetValue(StoneDrillingParamPageV.FontWeightHeaderProperty)
        End Get
        Set(value As FontWeight)
            SetValue(StoneDrillingParamPageV.FontWeightHeaderProperty, value)
        End Set
    End Property

End Class
