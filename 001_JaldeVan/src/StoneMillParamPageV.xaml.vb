' Defines a WPF user control whose shared dependency properties hold appearance settings for the
' page and for the text blocks, combo boxes, check boxes, buttons and data grid styled inside it:
' brushes, thicknesses, sizes, alignment, header visibility and font weight. Each setting is
' registered once as an attached property owned by this class. Each is then reached three ways,
' through a static Get helper, a static Set helper and an instance property, and all three read
' and write the same per-instance value slot. The brush settings and the header visibility default
' to two-way binding and carry a change callback. The thickness, size, alignment and font-weight
' settings instead carry the Inherits option, so descendants see the page's value. The constructor
' only loads the markup; the properties exist from the first use of the type.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows.Automation

''' <summary>
''' Deriving from UserControl lets the page host markup content; every setting below is kept in the
''' value table of each page instance, so two pages can hold different values while sharing one
''' static registration.
''' </summary>
Public Class StoneMillParamPageV
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' InitializeComponent builds the child elements declared in the paired markup and must run
    ''' before any named child is used. The property defaults need no setup here because they come
    ''' from the static metadata registered below.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta da Progettazione finestre.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' RegisterAttached lets the same key be stored on any DependencyObject, though the typed
    ''' helpers below accept only pages. BrushConverter.ConvertFromString returns Object, hence the
    ''' CType to Brush. One default brush instance is handed to every page that has no local value,
    ''' so give a page a new brush rather than altering that shared one. BindsTwoWayByDefault makes
    ''' a binding on this property with no explicit Mode write edits back to its source.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "GeneralBackground", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' GetValue returns Object, and the return statement narrows it to Brush implicitly, which the
    ''' compiler accepts only while Option Strict is Off. The parameter type limits
    ''' attached-property use of this helper to page instances.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneMillParamPageV) As Brush
        Return element.GetValue(GeneralBackgroundProperty)
    End Function
    ''' <summary>
    ''' SetValue stores a local value, which outranks style setters and template values, and raises
    ''' the change callback when the effective value changes.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneMillParamPageV, value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper over the same slot as the static helpers. Markup and bindings call GetValue
    ''' and SetValue on the dependency property directly, so any logic added to this getter or
    ''' setter would be skipped on those paths.
    ''' </summary>
    Public Property GeneralBackground As Brush
        Get
            Return GetValue(GeneralBackgroundProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The cast assumes the sender is a page, which holds whenever the value was set through the
    ''' typed helpers or the instance property; e carries both OldValue and NewValue of the change.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Defaults to whatever brush SystemColors.WindowTextBrush returned when the type's shared
    ''' fields were initialised, so the starting text colour follows the desktop scheme rather than
    ''' a fixed hex value.
    ''' </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "GeneralForeground", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Reads the effective value: a local value if one was set, else a style or template value,
    ''' else the registered default. Inheritance from ancestors does not apply, because this
    ''' metadata lacks the Inherits option.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneMillParamPageV) As Brush
        Return element.GetValue(GeneralForegroundProperty)
    End Function
    ''' <summary>
    ''' Passing Nothing stores a local Nothing, which differs from clearing the property; the
    ''' registered default comes back only after ClearValue is called on the property.
    ''' </summary>
    Public Shared Sub SetGeneralForeground(element As StoneMillParamPageV, value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    Public Property GeneralForeground As Brush
        Get
            Return GetValue(GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The property system calls this after the new value is in place, so reading GeneralForeground
    ''' on the page inside the callback already yields e.NewValue.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Because bindings default to TwoWay here, binding this property to a read-only source
    ''' property needs Mode=OneWay written out; otherwise the binding cannot write back and fails.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "GeneralBorderBrush", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetGeneralBorderBrush(element As StoneMillParamPageV) As Brush
        Return element.GetValue(GeneralBorderBrushProperty)
    End Function
    Public Shared Sub SetGeneralBorderBrush(element As StoneMillParamPageV, value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub
    Public Property GeneralBorderBrush As Brush
        Get
            Return GetValue(GeneralBorderBrushProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Assigning the same brush object that is already stored raises no callback, since the old and
    ''' new effective values are equal.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Holds the hover-state border brush. This class never swaps it with GeneralBorderBrush
    ''' itself; whatever reads both values decides which one is shown.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BorderBrushIsMouseOver", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushIsMouseOverProperty)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub
    ''' <summary>
    ''' Like every brush property here, the wrapper narrows GetValue's Object result implicitly, so
    ''' a value of another type stored through DependencyObject.SetValue would be rejected by the
    ''' property's type check before it ever reaches this getter.
    ''' </summary>
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return GetValue(BorderBrushIsMouseOverProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Kept apart from the hover brush so that focus and hover can be drawn differently; with the
    ''' registered defaults the two hex values already differ.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BorderBrushIsFocused", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushIsFocused(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushIsFocusedProperty)
    End Function
    Public Shared Sub SetBorderBrushIsFocused(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub
    Public Property BorderBrushIsFocused As Brush
        Get
            Return GetValue(BorderBrushIsFocusedProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' BackgroundBrdEnable and BackgroundBrdDisable start from the same hex value. A consumer that
    ''' switches between them on IsEnabled therefore shows no visible change until at least one of
    ''' them is set.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackgroundBrdEnable", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdEnable(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundBrdEnableProperty)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    ''' <summary>
    ''' Nothing here links this value to IsEnabled; reading the matching enabled or disabled brush
    ''' is left to whatever consumes the pair.
    ''' </summary>
    Public Property BackgroundBrdEnable As Brush
        Get
            Return GetValue(BackgroundBrdEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Each registration builds its own BrushConverter and brush, so this default is a separate
    ''' object from BackgroundBrdEnable's default even though both come from the same text.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackgroundBrdDisable", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdDisable(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundBrdDisableProperty)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub
    Public Property BackgroundBrdDisable As Brush
        Get
            Return GetValue(BackgroundBrdDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Defaults to the system window brush captured at type initialisation. MyForegroundGrbColor
    ''' later uses the same source, so the two start out identical.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackgroundTxBlDisable", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundTxBlDisable(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    ''' <summary>
    ''' Read and written through the same dependency property as the static helpers, so a change
    ''' made by either path is seen by the other at once.
    ''' </summary>
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return GetValue(BackgroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare i colori del foreground di TextBlock abilitato'
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "ForegroundTxBlEnable", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Both the enabled and the disabled text foreground default to the system window-text brush,
    ''' so until one is changed, enabled and disabled text blocks look alike.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlEnableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub
    Public Property ForegroundTxBlEnable As Brush
        Get
            Return GetValue(ForegroundTxBlEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare i colori del foreground di TextBlock disabilitato'
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "ForegroundTxBlDisable", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The property carries no link to IsEnabled. Choosing between this brush and
    ''' ForegroundTxBlEnable is left to whoever reads both values.
    ''' </summary>
    Public Shared Function GetForegroundTxBlDisable(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub
    Public Property ForegroundTxBlDisable As Brush
        Get
            Return GetValue(ForegroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    ''' <summary>
    ''' Typed as Double rather than Thickness, so a single number stands for a uniform border
    ''' wherever a consumer turns it into one. The Inherits option lets descendant elements read the
    ''' page's value with GetValue and no binding. With no two-way flag and no callback, a binding
    ''' on it follows the ordinary default mode.
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "MyBorderGrbThickness", GetType(Double), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' When the page has no local value, this returns a value inherited from an ancestor that set
    ''' the property. It falls back to 1.0 only when no ancestor sets it either.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneMillParamPageV) As Double
        Return element.GetValue(MyBorderGrbThicknessProperty)
    End Function

    ''' <summary>
    ''' Accepts any Double, NaN and negatives included, because no validation callback was
    ''' registered; range checks, if wanted, belong to the code that uses the value.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneMillParamPageV, value As Double)
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub

    Public Property MyBorderGrbThickness As Double
        Get
            Return GetValue(MyBorderGrbThicknessProperty)
        End Get
        Set(value As Double)
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Although its name says foreground, its default is the system window brush, the same starting
    ''' value as BackgroundTxBlDisable.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "MyForegroundGrbColor", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetMyForegroundGrbColor(element As StoneMillParamPageV) As Brush
        Return element.GetValue(MyForegroundGrbColorProperty)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As StoneMillParamPageV, value As Brush)
        element.SetValue(MyForegroundGrbColorProperty, value)
    End Sub
    Public Property MyForegroundGrbColor As Brush
        Get
            Return GetValue(MyForegroundGrbColorProperty)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub


    'Cambiare il colore del background del combobox'
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackgroundCmBxTxBl", GetType(Brush), GetType(StoneMillParamPageV),
             New FrameworkPropertyMetadata(New LinearGradientBrush(ColorConverter.ConvertFromString("#E5E5E5"), ColorConverter.ConvertFromString("#F0F0F0"), New Point(0, 0.1), New Point(0.1, 0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is a LinearGradientBrush in box-relative coordinates whose axis runs from (0,
    ''' 0.1) to (0.1, 0). Blending happens only in a thin band along the top-left to bottom-right
    ''' diagonal, where x minus y lies between -0.1 and 0.1. The default Pad spread fills the
    ''' upper-right part with the second colour and the lower-left part with the first. For the
    ''' centre (0.5, 0.5), the offset is t = 5 × (0.5 − 0.5 + 0.1) = 0.5, exactly halfway between
    ''' them.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' The gradient default is one object shared by every page, so assigning a fresh brush is the
    ''' way to restyle a single page.
    ''' </summary>
    Public Property BackgroundCmBxTxBl As Brush
        Get
            Return GetValue(BackgroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del bordo inferiore del combobox'
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "ForegroundCmBxTxBl", GetType(Brush), GetType(StoneMillParamPageV),
             New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Defaults to the system window-text brush. The stored value is a plain Brush with no built-in
    ''' role; which part of the combo box it paints depends on the consumer that binds to it.
    ''' </summary>
    Public Shared Function GetForegroundCmBxTxBl(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundCmBxTxBl As Brush
        Get
            Return GetValue(ForegroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare lo spessore del bordo del combobox'
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' New Thickness(1.0) is the uniform form, giving 1 on the left, top, right and bottom edges.
    ''' Unlike the String-typed thicknesses further down, this one is a real Thickness and binds
    ''' straight to a BorderThickness with no conversion.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneMillParamPageV) As Thickness
        Return element.GetValue(BorderThicknessCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' Thickness is a structure, so SetValue stores a copy; changing a field of a local Thickness
    ''' afterwards does not reach the page until it is set again.
    ''' </summary>
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneMillParamPageV, value As Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub
    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            Return GetValue(BorderThicknessCmBxTxBlProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

    'Cambiare il colore del bordo del combobox'
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Starts from its own hex-parsed solid brush, separate from the button and data grid border
    ''' brushes, so combo box borders can be recoloured on their own.
    ''' </summary>
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return GetValue(BorderBrushCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare la posizione verticale del testo del combobox'
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' The value is stored as a String, not a VerticalAlignment. A binding into a VerticalAlignment
    ''' target relies on the enum's type converter, so "Center", "Top", "Bottom" or "Stretch"
    ''' convert, while any other word fails that conversion.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneMillParamPageV) As String
        Return element.GetValue(VerticalContentAlignmentCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' Because the type is String, any text is stored without checks; a bad value shows up only
    ''' where it gets converted.
    ''' </summary>
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneMillParamPageV, value As String)
        element.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            Return GetValue(VerticalContentAlignmentCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' "Auto" is the length text that LengthConverter turns into Double.NaN, which layout treats as
    ''' size-to-content. Numeric text such as "24" converts to 24 device-independent pixels.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "HeightCmBxTxBl", GetType(String), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetHeightCmBxTxBl(element As StoneMillParamPageV) As String
        Return element.GetValue(HeightCmBxTxBlProperty)
    End Function
    Public Shared Sub SetHeightCmBxTxBl(element As StoneMillParamPageV, value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub
    Public Property HeightCmBxTxBl As String
        Get
            Return GetValue(HeightCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same string scheme as HeightCmBxTxBl. LengthConverter also accepts unit suffixes,
    ''' so "1in" becomes 96 and "12pt" becomes 12 × 96 / 72 = 16.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "WidthCmBxTxBl", GetType(String), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetWidthCmBxTxBl(element As StoneMillParamPageV) As String
        Return element.GetValue(WidthCmBxTxBlProperty)
    End Function
    Public Shared Sub SetWidthCmBxTxBl(element As StoneMillParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Inherits applies to this string too, so a nested element that reads WidthCmBxTxBl sees the
    ''' nearest ancestor's text unless it holds a local value.
    ''' </summary>
    Public Property WidthCmBxTxBl As String
        Get
            Return GetValue(WidthCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Kept separate from ForegroundCmBxTxBl, so the typed text and the combo box's other
    ''' foreground can differ, though both start from the system window-text brush.
    ''' </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneMillParamPageV),
             New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundTextBoxCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            Return GetValue(ForegroundTextBoxCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il background di lista del combobox'
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneMillParamPageV),
            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Starts as a solid brush parsed from text; since it is not inherited, elements inside the
    ''' page reach it only through a binding or an explicit GetValue on the page.
    ''' </summary>
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundListCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return GetValue(BackgroundListCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del checkbox'
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "MyForegroundChColor", GetType(Brush), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(Brushes.White, AddressOf MyForegroundChColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Brushes.White is a predefined frozen brush, so unlike the converter-made defaults above it
    ''' cannot be changed in place; any attempt to modify it throws.
    ''' </summary>
    Public Shared Function GetMyForegroundChColor(element As StoneMillParamPageV) As Brush
        Return element.GetValue(MyForegroundChColorProperty)
    End Function
    Public Shared Sub SetMyForegroundChColor(element As StoneMillParamPageV, value As Brush)
        element.SetValue(MyForegroundChColorProperty, value)
    End Sub
    Public Property MyForegroundChColor As Brush
        Get
            Return GetValue(MyForegroundChColorProperty)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del background del Button'
    Public Shared ReadOnly BackgroundButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BackgroundButton", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#DDDDDD"), Brush), AddressOf BackgroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default brush is parsed once at type initialisation, so each page starts with the same
    ''' button background object until a local brush is assigned.
    ''' </summary>
    Public Shared Function GetBackgroundButton(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundButtonProperty)
    End Function
    Public Shared Sub SetBackgroundButton(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundButtonProperty, value)
    End Sub
    Public Property BackgroundButton As Brush
        Get
            Return GetValue(BackgroundButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del foreground del Button'
    Public Shared ReadOnly ForegroundButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "ForegroundButton", GetType(Brush), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Starts from the system window-text brush, like the text block and combo box foregrounds, so
    ''' all of them match until they are set separately.
    ''' </summary>
    Public Shared Function GetForegroundButton(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundButtonProperty)
    End Function
    Public Shared Sub SetForegroundButton(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundButtonProperty, value)
    End Sub
    Public Property ForegroundButton As Brush
        Get
            Return GetValue(ForegroundButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del bordo del Button'
    Public Shared ReadOnly BorderBrushButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderBrushButton", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#707070"), Brush), AddressOf BorderBrushButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' A brush of its own for button borders; changing it leaves the combo box and data grid border
    ''' brushes untouched.
    ''' </summary>
    Public Shared Function GetBorderBrushButton(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushButtonProperty)
    End Function
    Public Shared Sub SetBorderBrushButton(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushButtonProperty, value)
    End Sub
    Public Property BorderBrushButton As Brush
        Get
            Return GetValue(BorderBrushButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare lo spessore del bordo del Button'
    Public Shared ReadOnly BorderThicknessButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderThicknessButton", GetType(Thickness), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' A real Thickness with uniform 1 on all sides. Inherits passes the page's value down the
    ''' element tree, so a button nested inside reads the nearest ancestor's setting when it has no
    ''' local value.
    ''' </summary>
    Public Shared Function GetBorderThicknessButton(element As StoneMillParamPageV) As Thickness
        Return element.GetValue(BorderThicknessButtonProperty)
    End Function
    Public Shared Sub SetBorderThicknessButton(element As StoneMillParamPageV, value As Thickness)
        element.SetValue(BorderThicknessButtonProperty, value)
    End Sub
    Public Property BorderThicknessButton As Thickness
        Get
            Return GetValue(BorderThicknessButtonProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessButtonProperty, value)
        End Set
    End Property


    'Cambiare il colore del background del datagrid'
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BackgroundDataGrid", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Brushes.Transparent differs from Nothing: an element whose background is transparent still
    ''' takes part in hit testing, so clicks on its empty areas still reach it.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundDataGridProperty)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridProperty, value)
    End Sub
    Public Property BackgroundDataGrid As Brush
        Get
            Return GetValue(BackgroundDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del bordo del datagrid'
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderBrushDataGrid", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' With a transparent default, a consumer that binds this brush still lays out the border at
    ''' its thickness but shows no colour.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGrid(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridProperty, value)
    End Sub
    Public Property BorderBrushDataGrid As Brush
        Get
            Return GetValue(BorderBrushDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del background delle righe del datagrid'
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BackgroundDataGridRow", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.White, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Predefined frozen brush; row backgrounds start white, independent of the transparent grid
    ''' background behind them.
    ''' </summary>
    Public Shared Function GetBackgroundDataGridRow(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackgroundDataGridRowProperty)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridRowProperty, value)
    End Sub
    Public Property BackgroundDataGridRow As Brush
        Get
            Return GetValue(BackgroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del foreground delle righe del datagrid'
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "ForegroundDataGridRow", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Black, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Predefined black brush; it does not follow the system text colour, unlike the text block
    ''' foregrounds, so it keeps its value under any desktop scheme.
    ''' </summary>
    Public Shared Function GetForegroundDataGridRow(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundDataGridRowProperty)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundDataGridRowProperty, value)
    End Sub
    Public Property ForegroundDataGridRow As Brush
        Get
            Return GetValue(ForegroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare lo spessore del bordo delle righe del datagrid'
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderThicknessDataGridRow", GetType(String), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata("0 0 0 1", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Stored as text. When it is converted to a Thickness, the four numbers read left, top, right
    ''' and bottom, so "0 0 0 1" gives a 1-unit bottom edge and nothing on the other three.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneMillParamPageV) As String
        Return element.GetValue(BorderThicknessDataGridRowProperty)
    End Function

    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneMillParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Any string is stored as is; malformed text such as "0 0 1" with three numbers fails only
    ''' when a consumer converts it to a Thickness.
    ''' </summary>
    Public Property BorderThicknessDataGridRow As String
        Get
            Return GetValue(BorderThicknessDataGridRowProperty)
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property

    'Cambiare il colore del bordo delle righe del datagrid'
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
         "BorderBrushDataGridRow", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Starts black, the same as the cell and header border brushes, so all grid lines match until
    ''' one of them is changed.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridRow(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridRowProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridRowProperty, value)
    End Sub
    Public Property BorderBrushDataGridRow As Brush
        Get
            Return GetValue(BorderBrushDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare lo spessore del bordo delle celle del datagrid'
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderThicknessDataGridCell", GetType(String), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata("0 0 1 0", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' "0 0 1 0" converts to a 1-unit right edge only. Combined with the row default's bottom edge,
    ''' this draws one vertical line between cells and one horizontal line under each row, without
    ''' doubled lines.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneMillParamPageV) As String
        Return element.GetValue(BorderThicknessDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneMillParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub
    Public Property BorderThicknessDataGridCell As String
        Get
            Return GetValue(BorderThicknessDataGridCellProperty)
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property

    'Cambiare il colore del bordo delle celle del datagrid'
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
         "BorderBrushDataGridCell", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Cell borders use this brush apart from the row brush, so vertical and horizontal grid lines
    ''' can take different colours.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridCell(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridCellProperty, value)
    End Sub
    Public Property BorderBrushDataGridCell As Brush
        Get
            Return GetValue(BorderBrushDataGridCellProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare la visibilità delle intestazioni delle colonne del datagrid'
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' DataGridHeadersVisibility is a flags enumeration: Column shows only column headers, Row
    ''' shows only row headers, All combines both and None hides them. The default here is Column.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(element As StoneMillParamPageV) As DataGridHeadersVisibility
        Return element.GetValue(HeaderVisibilityProperty)
    End Function
    Public Shared Sub SetHeaderVisibility(element As StoneMillParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(HeaderVisibilityProperty, value)
    End Sub
    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            Return GetValue(HeaderVisibilityProperty)
        End Get
        Set(value As DataGridHeadersVisibility)
            SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The cast succeeds for any value set through the typed helpers; e.NewValue holds the
    ''' enumeration boxed as Object.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del background delle intestazioni del datagrid'
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
            "BackGroundHeader", GetType(Brush), GetType(StoneMillParamPageV),
             New FrameworkPropertyMetadata(Brushes.Gray, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Header cells start with the predefined gray brush, set apart from the white row background.
    ''' </summary>
    Public Shared Function GetBackGroundHeader(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BackGroundHeaderProperty)
    End Function
    Public Shared Sub SetBackGroundHeader(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BackGroundHeaderProperty, value)
    End Sub
    Public Property BackGroundHeader As Brush
        Get
            Return GetValue(BackGroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del foreground delle intestazioni del datagrid'
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "ForegroundHeader", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Black, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Predefined black default, separate from the row foreground, so header text can be recoloured
    ''' without affecting the rows.
    ''' </summary>
    Public Shared Function GetForegroundHeader(element As StoneMillParamPageV) As Brush
        Return element.GetValue(ForegroundHeaderProperty)
    End Function
    Public Shared Sub SetForegroundHeader(element As StoneMillParamPageV, value As Brush)
        element.SetValue(ForegroundHeaderProperty, value)
    End Sub
    Public Property ForegroundHeader As Brush
        Get
            Return GetValue(ForegroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare il colore del bordo delle intestazioni del datagrid'
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderBrushHeader", GetType(Brush), GetType(StoneMillParamPageV),
         New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Black by default, matching the row and cell borders.
    ''' </summary>
    Public Shared Function GetBorderBrushHeader(element As StoneMillParamPageV) As Brush
        Return element.GetValue(BorderBrushHeaderProperty)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As StoneMillParamPageV, value As Brush)
        element.SetValue(BorderBrushHeaderProperty, value)
    End Sub
    Public Property BorderBrushHeader As Brush
        Get
            Return GetValue(BorderBrushHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim page = CType(sender, StoneMillParamPageV)
    End Sub

    'Cambiare lo spessore del bordo delle intestazioni del datagrid'
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "BorderThicknessHeader", GetType(Double), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' A Double, not a Thickness. A consumer that needs per-edge values has to build a Thickness
    ''' from this single number, so all edges get the same width.
    ''' </summary>
    Public Shared Function GetBorderThicknessHeader(element As StoneMillParamPageV) As Double
        Return element.GetValue(BorderThicknessHeaderProperty)
    End Function

    Public Shared Sub SetBorderThicknessHeader(element As StoneMillParamPageV, value As Double)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub

    Public Property BorderThicknessHeader As Double
        Get
            Return GetValue(BorderThicknessHeaderProperty)
        End Get
        Set(value As Double)
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property

    'Cambiare lo spessore delle intestazioni del datagrid'
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached(
        "FontWeightHeader", GetType(FontWeight), GetType(StoneMillParamPageV),
        New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' FontWeight is a structure; FontWeights.Normal maps to OpenType weight 400 and Bold to 700.
    ''' Inherits lets header elements nested below the page pick the value up without their own
    ''' binding.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(element As StoneMillParamPageV) As FontWeight
        Return element.GetValue(FontWeightHeaderProperty)
    End Function
    Public Shared Sub SetFontWeightHeader(element As StoneMillParamPageV, value As FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' A local value set here outranks any weight inherited from an ancestor, and ClearValue brings
    ''' back the inherited value or the Normal default.
    ''' </summary>
    Public Property FontWeightHeader As FontWeight
        Get
            Return GetValue(FontWeightHeaderProperty)
        End Get
        Set(value As FontWeight)
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property

End Class
