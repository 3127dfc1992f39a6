' Declares style settings for the StoneMillingParamPageV page as attached dependency properties.
' Each setting is a brush, thickness, number, string, font weight or header-visibility value with
' its own default. Each setting has three ways in, all sharing one value slot: the registered
' DependencyProperty field, a pair of shared Get/Set accessors typed to the page, and an instance
' property. Every Brush property and the header-visibility property bind two-way by default and
' run a change callback that casts the sender to the page. The thickness, number, string and
' font-weight properties inherit down the element tree and have no callback.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.ComponentModel

Partial Public Class StoneMillingParamPageV

    ''' <summary>
    ''' InitializeComponent loads the page's markup. Shared field initializers finish before any
    ''' instance is built, so every property below is already registered when markup sets or binds
    ''' it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Registers GeneralBackground as an attached Brush property. BrushConverter parses the hex
    ''' string once, while the shared fields initialize, and CType narrows the returned Object to
    ''' Brush. That single brush object is the default every page reports until it gets a value of
    ''' its own. BindsTwoWayByDefault makes a Binding with no Mode set write edits back to its
    ''' source.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf GeneralBackground_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Shared accessors in the Get/Set form that XAML expects for attached properties. Because the
    ''' parameter is typed to the page, they only read or write pages, not other elements. Passing
    ''' Nothing fails with NullReferenceException at the GetValue call.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneMillingParamPageV) As Brush
        ' GetValue returns the effective value by precedence: a local value, then values from
        ' styles or other sources, then the registered default. DirectCast only checks the
        ' reference, so the stored brush object itself is returned.
        Return DirectCast(element.GetValue(GeneralBackgroundProperty), Brush)
    End Function

    ''' <summary>
    ''' Setting Nothing stores a null local value; it does not bring back the default. Only
    ''' ClearValue on the property removes the local value so the default shows again.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over the same slot as the shared accessors, so a value set through either
    ''' one is read back by the other. Markup and bindings call GetValue and SetValue directly, so
    ''' code added to this getter or setter would not run for those values.
    ''' </summary>
    Public Property GeneralBackground() As Brush
        Get
            Return DirectCast(GetValue(GeneralBackgroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This callback runs after each change of the effective value, including changes from bindings
    ''' and styles. It does not run for the initial default, and it does not run when the same brush
    ''' object is set again. myControl is the control whose value changed; the cast throws if the property
    ''' was set on an object of another type.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the callback's only statement. e carries OldValue and NewValue, but neither
        ' is read, so a change here has no side effect beyond the type check.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf GeneralForeground_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is whatever brush SystemColors.WindowTextBrush returns when the shared fields
    ''' initialize. It is read once and not looked up again for later pages.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(GeneralForegroundProperty), Brush)
    End Function

    Public Shared Sub SetGeneralForeground(element As StoneMillingParamPageV, value As Brush)
        ' Pages that never call this setter keep reporting the shared default brush object
        ' captured at registration.
        element.SetValue(GeneralForegroundProperty, value)
    End Sub

    ''' <summary>
    ''' Reads and writes GeneralForegroundProperty, the same slot as GetGeneralForeground and
    ''' SetGeneralForeground.
    ''' </summary>
    Public Property GeneralForeground() As Brush
        Get
            Return DirectCast(GetValue(GeneralForegroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Runs only when the effective value changes. Assigning the same brush object again, or a
    ''' value equal to the current one, does not call it.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush), New PropertyChangedCallback(AddressOf GeneralBorderBrush_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Parses its own hex string with a fresh BrushConverter. Each registration in this class
    ''' builds a separate default brush this way, even where two strings match.
    ''' </summary>
    Public Shared Function GetGeneralBorderBrush(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(GeneralBorderBrushProperty), Brush)
    End Function

    Public Shared Sub SetGeneralBorderBrush(element As StoneMillingParamPageV, value As Brush)
        ' SetValue rejects a value that is not a Brush with ArgumentException. Because the
        ' parameter is typed Brush, only Nothing or a real brush can arrive through this accessor.
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub

    ''' <summary>
    ''' Shares its slot with the attached form, so markup that sets the attached property on a page
    ''' shows up here too.
    ''' </summary>
    Public Property GeneralBorderBrush() As Brush
        Get
            Return DirectCast(GetValue(GeneralBorderBrushProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property

    Private Shared Sub GeneralBorderBrush_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Same single-cast callback pattern. The sender is the page whose value changed, not the
        ' element that set the binding.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsMouseOver_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Default brush parsed from a hex string at registration. Like the other Brush properties it
    ''' binds two-way by default, so an unqualified Binding pushes changes back.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsMouseOverProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub

    ''' <summary>
    ''' The getter casts with DirectCast, so a null local value comes back as Nothing rather than
    ''' the default brush.
    ''' </summary>
    Public Property BorderBrushIsMouseOver() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Fires after bindings, styles or direct calls change the effective value. The first read
        ' of the default does not count as a change.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsFocused_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Registered the same way as BorderBrushIsMouseOver, with a different hex default. The two
    ''' slots are independent; setting one leaves the other at its own value.
    ''' </summary>
    Public Shared Function GetBorderBrushIsFocused(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsFocusedProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushIsFocused(element As StoneMillingParamPageV, value As Brush)
        ' Writes a local value, which outranks style setters on the same page for this property.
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

    Private Shared Sub BorderBrushIsFocused_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast throws InvalidCastException if this attached property is set on any element
        ' other than this page type.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' BackgroundBrdEnable, BackgroundBrdDisable and BackgroundTxBlDisable parse the same hex
    ''' string. Each registration calls the converter separately, so each default is its own brush
    ''' object, and changing one page's value leaves the other two untouched.
    ''' </summary>
    Public Shared Function GetBackgroundBrdEnable(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdEnableProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundBrdEnable(element As StoneMillingParamPageV, value As Brush)
        ' Setting this value does not touch BackgroundBrdDisable. The class keeps no link between
        ' the paired Enable and Disable settings.
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub

    Public Property BackgroundBrdEnable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Writes the same slot as SetBackgroundBrdEnable.
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the type check happens here, so setting the value does not update any other
        ' property.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Second of the three properties that share a default hex string but keep separate slots and
    ''' separate brush objects.
    ''' </summary>
    Public Shared Function GetBackgroundBrdDisable(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdDisableProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundBrdDisable(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Wrapper over BackgroundBrdDisableProperty. Reading it before any set returns the brush
    ''' parsed at registration.
    ''' </summary>
    Public Property BackgroundBrdDisable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The callback only receives changes for this one property; it is not shared with
        ' BackgroundBrdEnable.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Third of the settings with the same default string. It is registered under its own name, so
    ''' bindings must use BackgroundTxBlDisable exactly.
    ''' </summary>
    Public Shared Function GetBackgroundTxBlDisable(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundTxBlDisableProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundTxBlDisable(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub

    Public Property BackgroundTxBlDisable() As Brush
        Get
            Return DirectCast(GetValue(BackgroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' A two-way binding on this property writes back through SetValue, not through this
            ' setter.
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Same cast-only callback; a failed cast here surfaces as an exception from the SetValue
        ' call that caused the change.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTxBlEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable both start from the system window-text brush
    ''' read at registration. They hold separate values once either is set.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlEnableProperty), Brush)
    End Function

    Public Shared Sub SetForegroundTxBlEnable(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub

    Public Property ForegroundTxBlEnable() As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Sets a local value on this page only. Registered without Inherits, the value does
            ' not flow down to child elements.
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Runs on the page's thread as part of the SetValue call that changed the value.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Same registration as ForegroundTxBlEnable apart from its name and callback.
    ''' </summary>
    Public Shared Function GetForegroundTxBlDisable(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlDisableProperty), Brush)
    End Function

    Public Shared Sub SetForegroundTxBlDisable(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub

    Public Property ForegroundTxBlDisable() As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Writes ForegroundTxBlDisableProperty; the Enable counterpart stays as it was.
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback, matching every other Brush property in this class.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyBorderGrbThickness",
GetType(Double), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(1, Double), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Registered with Inherits and no callback. Its default is built with CType(1, Double) because
    ''' registration throws when the default's type does not match the property type; a bare 1 is an
    ''' Integer. Inherits means a descendant element's GetValue for this property returns the page's
    ''' value unless that descendant sets its own.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneMillingParamPageV) As Double
        ' DirectCast unboxes the stored Double. It works because SetValue only accepts Double for
        ' this property, so the slot never holds another numeric type.
        Return DirectCast(element.GetValue(MyBorderGrbThicknessProperty), Double)
    End Function

    ''' <summary>
    ''' Not two-way by default: a Binding here only writes back if its Mode is set to TwoWay
    ''' explicitly.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneMillingParamPageV, value As Double)
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub

    Public Property MyBorderGrbThickness() As Double
        Get
            Return DirectCast(GetValue(MyBorderGrbThicknessProperty), Double)
        End Get
        Set(ByVal value As Double)
            ' A new value is pushed to inheriting descendants through the element tree. No
            ' callback on the page reacts to it.
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundGrbColor",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, New PropertyChangedCallback(AddressOf MyForegroundGrbColor_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system window brush captured once at registration, unlike the foreground
    ''' settings above, which start from the window-text brush.
    ''' </summary>
    Public Shared Function GetMyForegroundGrbColor(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(MyForegroundGrbColorProperty), Brush)
    End Function

    Public Shared Sub SetMyForegroundGrbColor(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(MyForegroundGrbColorProperty, value)
    End Sub

    Public Property MyForegroundGrbColor() As Brush
        Get
            Return DirectCast(GetValue(MyForegroundGrbColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Writes the page's local value. This Brush property is not inheritable, so child
            ' elements do not pick it up automatically.
            SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property

    Private Shared Sub MyForegroundGrbColor_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback; OldValue and NewValue are available in e but not used.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundCmBxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New LinearGradientBrush(CType(ColorConverter.ConvertFromString("#E5E5E5"), Color), CType(ColorConverter.ConvertFromString("#F0F0F0"), Color), New Point(0, 0.1), New Point(0.1, 0)), New PropertyChangedCallback(AddressOf BackgroundCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Default is a two-stop LinearGradientBrush from (0, 0.1) to (0.1, 0) in the unit box. A point
    ''' (x, y) lands at t = (x - y + 0.1) / 0.2, so the centre (0.5, 0.5) gives t = 0.5, a blend of
    ''' both colours. The top-right corner (1, 0) gives 5.5 and is padded with the second colour;
    ''' the bottom-left corner (0, 1) gives -4.5 and takes the first. The blend therefore runs in a
    ''' narrow band along the top-left to bottom-right diagonal.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundCmBxTxBlProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneMillingParamPageV, value As Brush)
        ' Replacing the gradient with any other Brush, such as a solid one, is allowed. The
        ' property type is Brush, not LinearGradientBrush.
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub

    Public Property BackgroundCmBxTxBl() As Brush
        Get
            ' Returns the shared gradient object when nothing was set. Every page without a local
            ' value reads the same instance.
            Return DirectCast(GetValue(BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Fires when a new brush is assigned, not when an existing brush object is changed in
        ' place.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundCmBxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Starts from the system window-text brush, like the other foreground settings. Its slot is
    ''' independent of ForegroundTextBoxCmBxTxBl.
    ''' </summary>
    Public Shared Function GetForegroundCmBxTxBl(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundCmBxTxBlProperty), Brush)
    End Function

    Public Shared Sub SetForegroundCmBxTxBl(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub

    Public Property ForegroundCmBxTxBl() As Brush
        Get
            Return DirectCast(GetValue(ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Two-way by default, so a Binding with no Mode will also copy this value back to its
            ' source when it changes here.
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl",
GetType(Thickness), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Thickness(1) is 1 on all four sides. Thickness is a structure, so the getter returns an
    ''' unboxed copy: editing its Left or Top changes nothing stored. A new value must go back
    ''' through the setter.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneMillingParamPageV) As Thickness
        ' CType on a boxed Thickness unboxes it; the slot only ever holds a Thickness, because
        ' SetValue rejects other types.
        Return CType(element.GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
    End Function

    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneMillingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub

    Public Property BorderThicknessCmBxTxBl() As Thickness
        Get
            Return CType(GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' Registered with Inherits, so the new thickness also reaches descendants that read
            ' this property and do not set their own.
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush), New PropertyChangedCallback(AddressOf BorderBrushCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Hex-parsed default brush, separate from the BorderThicknessCmBxTxBl thickness above. Colour
    ''' and width are set independently.
    ''' </summary>
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushCmBxTxBlProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub

    Public Property BorderBrushCmBxTxBl() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback. Because the property is not inheritable, changes here affect only
        ' what reads this page's value.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl",
GetType(String), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Stored as a plain String with default "Center", not as an alignment enum. Nothing here
    ''' parses or checks it, so any text, including a misspelling, is accepted and inherited by
    ''' descendants unchanged.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneMillingParamPageV) As String
        Return DirectCast(element.GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function

    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneMillingParamPageV, value As String)
        ' A value of Nothing is a valid String here and is stored as a null local value that
        ' descendants then inherit.
        element.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub

    Public Property VerticalContentAlignmentCmBxTxBl() As String
        Get
            Return DirectCast(GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeightCmBxTxBl",
GetType(String), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Default "Auto" is kept as text, not as a number. HeightCmBxTxBl and WidthCmBxTxBl are
    ''' registered separately, so each keeps its own value even though their defaults match.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(element As StoneMillingParamPageV) As String
        Return DirectCast(element.GetValue(HeightCmBxTxBlProperty), String)
    End Function

    Public Shared Sub SetHeightCmBxTxBl(element As StoneMillingParamPageV, value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub

    Public Property HeightCmBxTxBl() As String
        Get
            Return DirectCast(GetValue(HeightCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            ' Writes the string as given. There is no coercion, so "Auto" and "auto" are different
            ' stored values.
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("WidthCmBxTxBl",
GetType(String), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Same String pattern as HeightCmBxTxBl: default "Auto", inherited, no callback and no check
    ''' on the text.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(element As StoneMillingParamPageV) As String
        Return DirectCast(element.GetValue(WidthCmBxTxBlProperty), String)
    End Function

    Public Shared Sub SetWidthCmBxTxBl(element As StoneMillingParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub

    Public Property WidthCmBxTxBl() As String
        Get
            Return DirectCast(GetValue(WidthCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            ' Setting this on the page lets descendant elements read it back through GetValue on
            ' WidthCmBxTxBlProperty.
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Another foreground brush defaulting to the system window-text brush at registration, kept
    ''' separate from ForegroundCmBxTxBl.
    ''' </summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function

    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub

    Public Property ForegroundTextBoxCmBxTxBl() As Brush
        Get
            Return DirectCast(GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Writes ForegroundTextBoxCmBxTxBlProperty only; ForegroundCmBxTxBl keeps its own
            ' value.
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback, reached for binding updates as well as direct sets.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundListCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Hex-parsed default brush, created separately from the other defaults that share its string.
    ''' </summary>
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundListCmBxTxBlProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub

    Public Property BackgroundListCmBxTxBl() As Brush
        Get
            Return DirectCast(GetValue(BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' A local value set here outranks style setters for this property on the same page.
            SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' No other property changes when this callback runs.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundChxTxBl",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf MyForegroundChColor_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The field and shared accessors carry the MyForegroundChColor name, but the property is
    ''' registered as "ForegroundChxTxBl". Bindings, styles and markup must use the registered name.
    ''' The XAML attached form looks for GetForegroundChxTxBl and SetForegroundChxTxBl, which this
    ''' class does not declare.
    ''' </summary>
    Public Shared Function GetMyForegroundChColor(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(MyForegroundChColorProperty), Brush)
    End Function

    Public Shared Sub SetMyForegroundChColor(element As StoneMillingParamPageV, value As Brush)
        ' Writes the slot registered as "ForegroundChxTxBl", the same one the ForegroundChxTxBl
        ' instance property uses.
        element.SetValue(MyForegroundChColorProperty, value)
    End Sub

    ''' <summary>
    ''' Unlike its field and accessors, this wrapper matches the registered name, so markup on a
    ''' page instance resolves the property through it.
    ''' </summary>
    Public Property ForegroundChxTxBl() As Brush
        Get
            Return DirectCast(GetValue(MyForegroundChColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property

    Private Shared Sub MyForegroundChColor_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The callback keeps the field's naming, but it is the one attached to the
        ' "ForegroundChxTxBl" registration.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundIsChecked",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#DDDDDD"), Brush), New PropertyChangedCallback(AddressOf BackgroundIsChecked_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Hex-parsed default brush. It is separate from ForegroundIsChecked and BorderBrushIsChecked,
    ''' which each have their own defaults and slots.
    ''' </summary>
    Public Shared Function GetBackgroundIsChecked(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundIsCheckedProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundIsChecked(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundIsCheckedProperty, value)
    End Sub

    Public Property BackgroundIsChecked() As Brush
        Get
            Return DirectCast(GetValue(BackgroundIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Setting this does not change OpacityIsChecked or any other IsChecked setting.
            SetValue(BackgroundIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback; e is not read.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundIsChecked",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundIsChecked_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Starts from the system window-text brush captured at registration.
    ''' </summary>
    Public Shared Function GetForegroundIsChecked(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundIsCheckedProperty), Brush)
    End Function

    Public Shared Sub SetForegroundIsChecked(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundIsCheckedProperty, value)
    End Sub

    Public Property ForegroundIsChecked() As Brush
        Get
            Return DirectCast(GetValue(ForegroundIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Two-way by default, like every Brush setting in this class.
            SetValue(ForegroundIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Runs only when the new brush differs from the current effective one.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsChecked",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#707070"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsChecked_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Hex-parsed default brush used until a value is set. The border width is a separate Thickness
    ''' setting, BorderThicknessIsChecked.
    ''' </summary>
    Public Shared Function GetBorderBrushIsChecked(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsCheckedProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushIsChecked(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsCheckedProperty, value)
    End Sub

    Public Property BorderBrushIsChecked() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Same callback body as the others: one cast and nothing after it.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessIsChecked",
GetType(Thickness), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Uniform Thickness(1) default, inherited down the tree and with no callback. The getter
    ''' returns a copy, so only SetBorderThicknessIsChecked or the instance setter changes the
    ''' stored value.
    ''' </summary>
    Public Shared Function GetBorderThicknessIsChecked(element As StoneMillingParamPageV) As Thickness
        Return CType(element.GetValue(BorderThicknessIsCheckedProperty), Thickness)
    End Function

    Public Shared Sub SetBorderThicknessIsChecked(element As StoneMillingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessIsCheckedProperty, value)
    End Sub

    Public Property BorderThicknessIsChecked() As Thickness
        Get
            Return CType(GetValue(BorderThicknessIsCheckedProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' Inheriting descendants see the new value after this call, unless they hold a local
            ' value of their own.
            SetValue(BorderThicknessIsCheckedProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("OpacityIsChecked",
GetType(Double), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(0.3, Double), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Default built with CType(0.3, Double) so the boxed default matches the property type. There
    ''' is no validation or coercion callback, so values below 0 or above 1 are stored as given.
    ''' </summary>
    Public Shared Function GetOpacityIsChecked(element As StoneMillingParamPageV) As Double
        Return DirectCast(element.GetValue(OpacityIsCheckedProperty), Double)
    End Function

    Public Shared Sub SetOpacityIsChecked(element As StoneMillingParamPageV, value As Double)
        ' SetValue only accepts a Double here; an Integer passed through the untyped
        ' SetValue(Property, Object) overload would be rejected with ArgumentException.
        element.SetValue(OpacityIsCheckedProperty, value)
    End Sub

    Public Property OpacityIsChecked() As Double
        Get
            Return DirectCast(GetValue(OpacityIsCheckedProperty), Double)
        End Get
        Set(ByVal value As Double)
            ' Inherited like the other numeric setting, MyBorderGrbThickness, so the value also
            ' reaches descendants.
            SetValue(OpacityIsCheckedProperty, value)
        End Set
    End Property

    '.............................................................................

    '.............................................................................

    'DataGrid

    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGrid",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlBrush, New PropertyChangedCallback(AddressOf BackgroundDataGrid_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system control brush, read once when the shared fields initialize.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundDataGridProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundDataGrid(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridProperty, value)
    End Sub

    Public Property BackgroundDataGrid() As Brush
        Get
            Return DirectCast(GetValue(BackgroundDataGridProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Writes the page's local value; a two-way binding targeting it also writes back to
            ' its source.
            SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundDataGrid_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback shared in shape by every Brush setting here.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGrid",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), New PropertyChangedCallback(AddressOf BorderBrushDataGrid_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Hex-parsed default. BorderBrushDataGridRow and BorderBrushHeader parse the same string but
    ''' each holds its own brush object and slot.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGrid(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushDataGrid(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridProperty, value)
    End Sub

    Public Property BorderBrushDataGrid() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushDataGridProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Changing this value leaves BorderBrushDataGridRow and BorderBrushHeader as they
            ' were; nothing copies between them.
            SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGrid_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGridRow",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, New PropertyChangedCallback(AddressOf BackgroundDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system window brush, whereas BackgroundDataGrid starts from the system
    ''' control brush.
    ''' </summary>
    Public Shared Function GetBackgroundDataGridRow(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundDataGridRowProperty), Brush)
    End Function

    Public Shared Sub SetBackgroundDataGridRow(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridRowProperty, value)
    End Sub

    Public Property BackgroundDataGridRow() As Brush
        Get
            Return DirectCast(GetValue(BackgroundDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Local value on the page only; this Brush setting is not inherited by child elements.
            SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundDataGridRow",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, New PropertyChangedCallback(AddressOf ForegroundDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system control-text brush, not the window-text brush used by the foreground
    ''' settings earlier in the class.
    ''' </summary>
    Public Shared Function GetForegroundDataGridRow(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundDataGridRowProperty), Brush)
    End Function

    Public Shared Sub SetForegroundDataGridRow(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundDataGridRowProperty, value)
    End Sub

    Public Property ForegroundDataGridRow() As Brush
        Get
            Return DirectCast(GetValue(ForegroundDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Two-way by default; set the binding's Mode explicitly for one-way use.
            SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridRow",
GetType(Thickness), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Uniform Thickness(1), inherited and without a callback, matching the other row and cell
    ''' thickness settings.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneMillingParamPageV) As Thickness
        Return CType(element.GetValue(BorderThicknessDataGridRowProperty), Thickness)
    End Function

    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneMillingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub

    Public Property BorderThicknessDataGridRow() As Thickness
        Get
            Return CType(GetValue(BorderThicknessDataGridRowProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' The stored Thickness replaces the old one as a whole; no single side can be changed
            ' in place.
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridRow",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), New PropertyChangedCallback(AddressOf BorderBrushDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Registered like BorderBrushDataGrid with the same hex string, but held in its own slot with
    ''' its own brush object.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridRow(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridRowProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushDataGridRow(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridRowProperty, value)
    End Sub

    Public Property BorderBrushDataGridRow() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback; no other row setting changes with it.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    ''' <summary>
    ''' Registered with Inherits and a uniform Thickness(1) default, so descendants that read
    ''' BorderThicknessDataGridCellProperty see the page's value unless they set their own.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridCell",
GetType(Thickness), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessDataGridCell(element As StoneMillingParamPageV) As Thickness
        Return CType(element.GetValue(BorderThicknessDataGridCellProperty), Thickness)
    End Function

    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneMillingParamPageV, value As Thickness)
        ' Sets the cell thickness on the page; inheriting descendants pick it up through the
        ' element tree.
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub

    Public Property BorderThicknessDataGridCell() As Thickness
        Get
            Return CType(GetValue(BorderThicknessDataGridCellProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridCell",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(Brushes.Transparent, New PropertyChangedCallback(AddressOf BorderBrushDataGridCell_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to Brushes.Transparent, the only Brush setting here whose default comes from the
    ''' Brushes class rather than a parsed string or SystemColors.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridCell(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridCellProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushDataGridCell(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridCellProperty, value)
    End Sub

    Public Property BorderBrushDataGridCell() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushDataGridCellProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' A two-way binding on this property writes back to its source without a Mode being
            ' given.
            SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Same cast-only callback as the other Brush settings.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeaderVisibility",
GetType(DataGridHeadersVisibility), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, New PropertyChangedCallback(AddressOf HeaderVisibility_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Holds a DataGridHeadersVisibility enum value with default Column. It is two-way by default
    ''' and has a callback, which sets it apart from the other non-Brush settings, which inherit
    ''' instead.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(element As StoneMillingParamPageV) As DataGridHeadersVisibility
        ' DirectCast unboxes to the exact enum type. The slot only holds
        ' DataGridHeadersVisibility, because SetValue rejects other types.
        Return DirectCast(element.GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function

    Public Shared Sub SetHeaderVisibility(element As StoneMillingParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(HeaderVisibilityProperty, value)
    End Sub

    Public Property HeaderVisibility() As DataGridHeadersVisibility
        Get
            ' CType here and DirectCast in the shared getter both unbox the same stored enum
            ' value, so both return the same result.
            Return CType(GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set(ByVal value As DataGridHeadersVisibility)
            SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property

    Private Shared Sub HeaderVisibility_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only action, so changing the header setting has no effect here beyond
        ' the type check.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackGroundHeader",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlBrush, New PropertyChangedCallback(AddressOf BackGroundHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system control brush, like BackgroundDataGrid, but kept in its own slot.
    ''' </summary>
    Public Shared Function GetBackGroundHeader(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BackGroundHeaderProperty), Brush)
    End Function

    Public Shared Sub SetBackGroundHeader(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BackGroundHeaderProperty, value)
    End Sub

    Public Property BackGroundHeader() As Brush
        Get
            Return DirectCast(GetValue(BackGroundHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Cast-only callback for the header background.
    ''' </summary>
    Private Shared Sub BackGroundHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundHeader",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, New PropertyChangedCallback(AddressOf ForegroundHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Defaults to the system control-text brush captured once at registration.
    ''' </summary>
    Public Shared Function GetForegroundHeader(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundHeaderProperty), Brush)
    End Function

    Public Shared Sub SetForegroundHeader(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(ForegroundHeaderProperty, value)
    End Sub

    Public Property ForegroundHeader() As Brush
        Get
            Return DirectCast(GetValue(ForegroundHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Cast-only callback; nothing else reacts to the header foreground here.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushHeader",
GetType(Brush), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), New PropertyChangedCallback(AddressOf BorderBrushHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Third setting built from the same hex string as the grid and row borders. Its parsed brush
    ''' is still a separate object.
    ''' </summary>
    Public Shared Function GetBorderBrushHeader(element As StoneMillingParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushHeaderProperty), Brush)
    End Function

    Public Shared Sub SetBorderBrushHeader(element As StoneMillingParamPageV, value As Brush)
        element.SetValue(BorderBrushHeaderProperty, value)
    End Sub

    Public Property BorderBrushHeader() As Brush
        Get
            Return DirectCast(GetValue(BorderBrushHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Same cast-only body as the other Brush callbacks.
        Dim myControl As StoneMillingParamPageV = DirectCast(sender, StoneMillingParamPageV)
    End Sub

    '.............................................................................

    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessHeader",
GetType(Thickness), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(New Thickness(0), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Defaults to Thickness(0), zero on every side, unlike the other thickness settings here,
    ''' which default to 1. Like them, it is inherited and has no callback.
    ''' </summary>
    Public Shared Function GetBorderThicknessHeader(element As StoneMillingParamPageV) As Thickness
        Return CType(element.GetValue(BorderThicknessHeaderProperty), Thickness)
    End Function

    Public Shared Sub SetBorderThicknessHeader(element As StoneMillingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub

    Public Property BorderThicknessHeader() As Thickness
        Get
            Return CType(GetValue(BorderThicknessHeaderProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' A non-zero Thickness set here is inherited by descendants that read
            ' BorderThicknessHeaderProperty.
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property

    '.............................................................................

    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("FontWeightHeader",
GetType(FontWeight), GetType(StoneMillingParamPageV), New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' FontWeight is a structure. FontWeights.Normal is boxed once as the inherited default, and
    ''' CType returns an unboxed copy on every read.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(element As StoneMillingParamPageV) As FontWeight
        Return CType(element.GetValue(FontWeightHeaderProperty), FontWeight)
    End Function

    Public Shared Sub SetFontWeightHeader(element As StoneMillingParamPageV, value As FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub

    Public Property FontWeightHeader() As FontWeight
        Get
            ' DirectCast unboxes the stored FontWeight. SetValue only accepts FontWeight for this
            ' property, so the cast never meets another type.
            Return DirectCast(GetValue(FontWeightHeaderProperty), FontWeight)
        End Get
        Set(ByVal value As FontWeight)
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property

    '.............................................................................

End Class
