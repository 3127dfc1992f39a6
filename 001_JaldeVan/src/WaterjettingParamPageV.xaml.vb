Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media


Partial Public Class WaterjettingParamPageV

#Region " Dependency Properties"


    ''' <summary>
    ''' Every setting in this class is registered as an attached property owned by this page. The
    ''' shared Get and Set accessors accept only a WaterjettingParamPageV, so attribute syntax
    ''' applies to the page itself. Code that reads a value from another element must call GetValue
    ''' with the property field directly. A default brush built here is created once, when the type
    ''' is initialised. That single instance is the default for every page that has not set its own
    ''' value.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralBackground",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                          AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the value that wins WPF value precedence, falling back to the metadata default.
    ''' Nothing is inherited from ancestors, because the metadata lacks the Inherits flag.
    ''' </summary>
    Public Shared Function GetGeneralBackground(ByVal element As WaterjettingParamPageV) As Brush
        ' GetValue returns Object, and this Return converts it to Brush implicitly, which compiles
        ' only with Option Strict Off. The property is registered as Brush, so SetValue rejects
        ' any other type with ArgumentException, and this conversion only ever sees a Brush or
        ' Nothing. Passing Nothing as element raises NullReferenceException before any lookup.
        Return element.GetValue(WaterjettingParamPageV.GeneralBackgroundProperty)
    End Function

    ''' <summary>
    ''' No validation callback is registered, so any Brush, including Nothing, is stored as given.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' SetValue stores a local value, which outranks style setters, triggers and the metadata
        ' default. If a two-way binding is attached, the binding stays and the new brush is pushed
        ' to its source; a one-way binding would be replaced by the local value. Calling this from
        ' a thread other than the page's dispatcher thread raises InvalidOperationException.
        element.SetValue(WaterjettingParamPageV.GeneralBackgroundProperty, value)
    End Sub

    ''' <summary>
    ''' The metadata sets BindsTwoWayByDefault. A Binding on this property with no Mode therefore
    ''' writes changes back to its source. If the source property has no public setter, WPF raises
    ''' InvalidOperationException unless Mode=OneWay is given. The same applies to every brush
    ''' property here that has a change callback, and to HeaderVisibility.
    ''' </summary>
    Public Property GeneralBackground() As Brush
        Get
            ' CType is a checked cast from Object. When nothing has been set, this returns the
            ' #FFFFFF default from the registration; when a caller stored Nothing, it returns
            ' Nothing rather than the default.
            Return CType(GetValue(WaterjettingParamPageV.GeneralBackgroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The XAML loader and bindings call SetValue on the property directly and bypass this
            ' wrapper. Any logic added to this setter would not run for values set that way; put
            ' such logic in the change callback instead.
            SetValue(WaterjettingParamPageV.GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This callback runs only on the object whose value changed. The property is not marked
    ''' Inherits, so elements inside the page never receive the value and never raise this callback.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' DirectCast throws InvalidCastException if this property ever changes on a
        ' DependencyObject that is not a WaterjettingParamPageV, for example through SetValue on a
        ' child element. The same holds for every change callback in this class.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralForeground",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is SystemColors.WindowTextBrush, the brush instance obtained when the type is
    ''' initialised. The registration otherwise follows GeneralBackground: two-way by default, not
    ''' inherited, and accessors limited to this page type.
    ''' </summary>
    Public Shared Function GetGeneralForeground(ByVal element As WaterjettingParamPageV) As Brush
        ' This uses the same implicit Object-to-Brush conversion as GetGeneralBackground. With no
        ' local, styled or bound value, the result is the WindowTextBrush instance taken when the
        ' property was registered.
        Return element.GetValue(WaterjettingParamPageV.GeneralForegroundProperty)
    End Function

    ''' <summary>
    ''' Writes the page's local value. Storing Nothing is not the same as ClearValue. After
    ''' ClearValue the getter returns the default brush again, but after storing Nothing it returns
    ''' Nothing.
    ''' </summary>
    Public Shared Sub SetGeneralForeground(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' The property field comes from this class and the target is the page passed in, so the
        ' value lands on that page only. Other pages keep their own values or the shared default.
        element.SetValue(WaterjettingParamPageV.GeneralForegroundProperty, value)
    End Sub

    ''' <summary>
    ''' This instance wrapper reads and writes the same field as GetGeneralForeground and
    ''' SetGeneralForeground. page.GeneralForeground and GetGeneralForeground(page) therefore return
    ''' the same object.
    ''' </summary>
    Public Property GeneralForeground() As Brush
        Get
            ' Returns the effective value after WPF precedence. For example, a style setter on the
            ' page wins over the default, and a local SetValue wins over the style.
            Return CType(GetValue(WaterjettingParamPageV.GeneralForegroundProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' This goes through SetValue, so the change callback below runs whenever the new brush
            ' is a different object from the current effective value.
            SetValue(WaterjettingParamPageV.GeneralForegroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this after the new foreground is stored and only when the effective value changes.
    ''' Assigning the same brush instance again does not raise it.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Apart from this cast the body has no statements, so a change of foreground triggers no
        ' further work in this class. e.OldValue and e.NewValue hold the previous and new Brush,
        ' and either may be Nothing.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("GeneralBorderBrush",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush),
                                                                          AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default border is #CFD1D4. It is independent of BorderBrushIsMouseOver and
    ''' BorderBrushIsFocused, and setting one of the three leaves the others at their own values.
    ''' </summary>
    Public Shared Function GetGeneralBorderBrush(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the border brush that wins precedence on this page. The mouse-over and focused
        ' brushes are separate entries and are never consulted here.
        Return element.GetValue(WaterjettingParamPageV.GeneralBorderBrushProperty)
    End Function

    ''' <summary>
    ''' Storing a brush here leaves BorderBrushIsMouseOver and BorderBrushIsFocused unchanged. Each
    ''' of the three has its own slot in the page's property store.
    ''' </summary>
    Public Shared Sub SetGeneralBorderBrush(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' A SetValue with an equal value, meaning the same brush object, raises no change callback
        ' and no binding update.
        element.SetValue(WaterjettingParamPageV.GeneralBorderBrushProperty, value)
    End Sub

    ''' <summary>
    ''' Wrapper for code and XAML that address the page instance. XAML attribute syntax on the page
    ''' element assigns through the property system rather than through this Set block.
    ''' </summary>
    Public Property GeneralBorderBrush() As Brush
        Get
            ' Falls back to the #CFD1D4 brush converted once at registration. That single instance
            ' is returned on every page without its own value.
            Return CType(GetValue(WaterjettingParamPageV.GeneralBorderBrushProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(WaterjettingParamPageV.GeneralBorderBrushProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called with the page as sender whenever the effective border brush changes, including
    ''' changes caused by a style or a binding.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast result is held only in this local. Reacting to a new border brush would mean
        ' reading e.NewValue here.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------------------------

    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsMouseOver",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush),
                                                                          AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #7EB4EA. This value is stored only; nothing in this class reacts to the
    ''' mouse, so whatever reads it decides when it applies.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns #7EB4EA unless set. The getter does not look at IsMouseOver; it only returns
        ' what is stored.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushIsMouseOverProperty)
    End Function

    ''' <summary>
    ''' Setting the mouse-over brush has no immediate visual effect from this class, because no code
    ''' here reads it back.
    ''' </summary>
    Public Shared Sub SetBorderBrushIsMouseOver(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' With the default two-way binding, a Binding placed on this property in XAML and given no
        ' Mode stays attached after this call and receives the new brush.
        element.SetValue(WaterjettingParamPageV.BorderBrushIsMouseOverProperty, value)
    End Sub

    ''' <summary>
    ''' Instance access to the same value as the shared Get and Set pair, so both paths share
    ''' precedence and change notification.
    ''' </summary>
    Public Property BorderBrushIsMouseOver() As Brush
        Get
            ' The checked CType turns the stored Object back into Brush. Nothing passes through
            ' unchanged.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue validates the type against Brush; a Brush subclass such as a gradient is
            ' accepted as well.
            SetValue(WaterjettingParamPageV.BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This runs for every effective change of the mouse-over brush on a page, including the first
    ''' style-driven assignment after load.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast executes. The old and new brushes are available on e but are not read.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '----------------------------------------------------------------------------------------

    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsFocused",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush),
                                                                          AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #569DE5. Like the mouse-over brush, it is only stored, and focus tracking
    ''' happens wherever the value is read.
    ''' </summary>
    Public Shared Function GetBorderBrushIsFocused(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns #569DE5 by default. Like the other getters it does not depend on keyboard focus;
        ' it only reads the stored value.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushIsFocusedProperty)
    End Function

    ''' <summary>
    ''' A value set here is independent of GeneralBorderBrush. Changing the focused colour leaves
    ''' the normal border untouched.
    ''' </summary>
    Public Shared Sub SetBorderBrushIsFocused(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Writes the local value on the given page only. Other instances keep their own or the
        ' shared default brush.
        element.SetValue(WaterjettingParamPageV.BorderBrushIsFocusedProperty, value)
    End Sub

    ''' <summary>
    ''' Wraps the same field as GetBorderBrushIsFocused. Either path can be used, with identical
    ''' results.
    ''' </summary>
    Public Property BorderBrushIsFocused() As Brush
        Get
            ' When unset, this returns the single #569DE5 instance shared by every page.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushIsFocusedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Goes through the property system, so bindings and the change callback see the new
            ' brush.
            SetValue(WaterjettingParamPageV.BorderBrushIsFocusedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page whose focused brush changed; nothing propagates to child elements because
    ''' the metadata is not inherited.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The body stops after the cast, so a new focused brush is only stored.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundBrdEnable",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                          AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' BackgroundBrdEnable and BackgroundBrdDisable both default to #FFFFFF, each as a separate
    ''' brush instance. Setting one does not change the other.
    ''' </summary>
    Public Shared Function GetBackgroundBrdEnable(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the #FFFFFF default when unset. That instance differs from the
        ' BackgroundBrdDisable default even though both are white.
        Return element.GetValue(WaterjettingParamPageV.BackgroundBrdEnableProperty)
    End Function

    ''' <summary>
    ''' Storing the enabled-state background does not touch the disabled-state value; the two are
    ''' looked up independently.
    ''' </summary>
    Public Shared Sub SetBackgroundBrdEnable(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' A local value set here can later be removed with
        ' ClearValue(BackgroundBrdEnableProperty), which brings back the white default.
        element.SetValue(WaterjettingParamPageV.BackgroundBrdEnableProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over the same field as the shared accessors.
    ''' </summary>
    Public Property BackgroundBrdEnable() As Brush
        Get
            ' The checked cast returns the stored Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundBrdEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue triggers the change callback when the new brush is a different object from
            ' the current one.
            SetValue(WaterjettingParamPageV.BackgroundBrdEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only on the page itself, after the enabled background changes.
    ''' </summary>
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Nothing beyond the cast runs, so the change has no side effect in this class.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundBrdDisable",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                          AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the disabled-state background; its white default is a separate instance from the
    ''' enabled-state default.
    ''' </summary>
    Public Shared Function GetBackgroundBrdDisable(ByVal element As WaterjettingParamPageV) As Brush
        ' The implicit Object-to-Brush conversion on return relies on the registration type, which
        ' keeps the stored value a Brush or Nothing.
        Return element.GetValue(WaterjettingParamPageV.BackgroundBrdDisableProperty)
    End Function

    ''' <summary>
    ''' Sets only the disabled-state background. BackgroundBrdEnable keeps whatever value it had.
    ''' </summary>
    Public Shared Sub SetBackgroundBrdDisable(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Like the other brush setters, this must run on the page's dispatcher thread.
        element.SetValue(WaterjettingParamPageV.BackgroundBrdDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Both this wrapper and the shared pair read and write BackgroundBrdDisableProperty, so they
    ''' never disagree.
    ''' </summary>
    Public Property BackgroundBrdDisable() As Brush
        Get
            ' Falls back to the white default instance when no value is set.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundBrdDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' A two-way binding on this property stays in place after this call and receives the
            ' new brush.
            SetValue(WaterjettingParamPageV.BackgroundBrdDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the disabled-state background changes.
    ''' </summary>
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement, so the new value is only stored.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundTxBlDisable",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                          AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #FFFFFF, built as its own instance, separate from the other white defaults.
    ''' </summary>
    Public Shared Function GetBackgroundTxBlDisable(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the TextBlock disabled background, white by default, from its own slot in the
        ' page's store.
        Return element.GetValue(WaterjettingParamPageV.BackgroundTxBlDisableProperty)
    End Function

    ''' <summary>
    ''' Setting this leaves the container backgrounds, BackgroundBrdEnable and BackgroundBrdDisable,
    ''' unchanged.
    ''' </summary>
    Public Shared Sub SetBackgroundTxBlDisable(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Writes a local value that outranks style setters on the page.
        element.SetValue(WaterjettingParamPageV.BackgroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the same property as the shared accessors.
    ''' </summary>
    Public Property BackgroundTxBlDisable() As Brush
        Get
            ' Returns the stored Brush, or the white default when unset.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Routes through SetValue, so bindings and the callback see the change.
            SetValue(WaterjettingParamPageV.BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised only when the effective value actually changes on the page.
    ''' </summary>
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs; the change is not acted on in this class.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTxBlEnable",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable both default to SystemColors.WindowTextBrush.
    ''' They look the same until one of them is set.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(ByVal element As WaterjettingParamPageV) As Brush
        ' With nothing set, this returns the WindowTextBrush captured at registration.
        ' ForegroundTxBlDisable returns that same object until one of them is changed.
        Return element.GetValue(WaterjettingParamPageV.ForegroundTxBlEnableProperty)
    End Function

    ''' <summary>
    ''' Setting the enabled text brush leaves ForegroundTxBlDisable at its own value, so the two can
    ''' diverge from here on.
    ''' </summary>
    Public Shared Sub SetForegroundTxBlEnable(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' The write targets only the page passed in.
        element.SetValue(WaterjettingParamPageV.ForegroundTxBlEnableProperty, value)
    End Sub

    ''' <summary>
    ''' Same field as GetForegroundTxBlEnable and SetForegroundTxBlEnable.
    ''' </summary>
    Public Property ForegroundTxBlEnable() As Brush
        Get
            ' The checked cast returns a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundTxBlEnableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue raises the change callback when the brush object differs from the current
            ' effective value.
            SetValue(WaterjettingParamPageV.ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the enabled text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement; e.NewValue is not read.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTxBlDisable",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the disabled text brush, which starts as the same WindowTextBrush object as the
    ''' enabled one.
    ''' </summary>
    Public Shared Function GetForegroundTxBlDisable(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object returned by GetValue is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.ForegroundTxBlDisableProperty)
    End Function

    ''' <summary>
    ''' Storing a value here breaks the shared default with ForegroundTxBlEnable for this page only.
    ''' </summary>
    Public Shared Sub SetForegroundTxBlDisable(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Must run on the page's dispatcher thread, like every SetValue call in this class.
        element.SetValue(WaterjettingParamPageV.ForegroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the disabled text brush.
    ''' </summary>
    Public Property ForegroundTxBlDisable() As Brush
        Get
            ' Falls back to the captured WindowTextBrush when unset.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundTxBlDisableProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings on this property default to two-way, so this write also reaches a bound
            ' source.
            SetValue(WaterjettingParamPageV.ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Runs on the page after the disabled text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast executes here.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub


#Region "GeneralMicrodec"

    ''' <summary>
    ''' This property is marked Inherits. A value set on the page flows down to every element inside
    ''' it, including AssociationDataGrid. Any of those elements can read it with
    ''' GetValue(MyBorderGrbThicknessProperty). It has no change callback and binds one-way by
    ''' default. The other Inherits-flagged properties in this class share these rules.
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("MyBorderGrbThickness",
                                             GetType(Double),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The value is a plain Double with no validation or coercion, so negative, NaN or infinite
    ''' values are stored as given.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(ByVal element As WaterjettingParamPageV) As Double
        ' VB is case-insensitive, so Element here is the element parameter. The Object from
        ' GetValue is unboxed to Double on return; with the default in effect the result is 1.0.
        Return Element.GetValue(WaterjettingParamPageV.MyBorderGrbThicknessProperty)
    End Function

    ''' <summary>
    ''' Setting the thickness on the page changes what every descendant without its own value reads,
    ''' because the property is inherited.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(ByVal element As WaterjettingParamPageV, ByVal value As Double)
        ' The call site also spells the parameter as Element, which VB resolves to element.
        ' SetValue boxes the Double. A descendant that has its own local value keeps it.
        Element.SetValue(WaterjettingParamPageV.MyBorderGrbThicknessProperty, value)
    End Sub

    ''' <summary>
    ''' The default 1.0 is a Double literal, which matches the registered type; a default of the
    ''' wrong type makes registration throw ArgumentException.
    ''' </summary>
    Public Property MyBorderGrbThickness() As Double
        Get
            ' No CType here: the Object is converted to Double implicitly, which compiles only
            ' with Option Strict Off. The value is always a Double, because SetValue checks the
            ' type.
            Return GetValue(WaterjettingParamPageV.MyBorderGrbThicknessProperty)
        End Get
        Set(ByVal value As Double)
            ' Writes on the page itself. Through inheritance, the new thickness appears on
            ' descendants that have no value of their own.
            SetValue(WaterjettingParamPageV.MyBorderGrbThicknessProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The default is SystemColors.WindowBrush. The property has a change callback and binds
    ''' two-way by default, but it is not inherited, unlike MyBorderGrbThickness in the same region.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("MyForegroundGrbColor",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowBrush,
                                                                          AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns SystemColors.WindowBrush unless set. Although this property shares a region with the
    ''' inherited thickness, a child reading this property gets its own default, not the page's
    ''' value.
    ''' </summary>
    Public Shared Function GetMyForegroundGrbColor(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object from GetValue is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.MyForegroundGrbColorProperty)
    End Function

    ''' <summary>
    ''' Sets the value on the page only; with no Inherits flag it does not flow to child elements.
    ''' </summary>
    Public Shared Sub SetMyForegroundGrbColor(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' A two-way binding on this property survives this call and receives the brush.
        element.SetValue(WaterjettingParamPageV.MyForegroundGrbColorProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over MyForegroundGrbColorProperty.
    ''' </summary>
    Public Property MyForegroundGrbColor() As Brush
        Get
            ' The checked cast returns the stored Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.MyForegroundGrbColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue triggers the change callback when the brush object differs.
            SetValue(WaterjettingParamPageV.MyForegroundGrbColorProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised with the page as sender after the effective brush changes.
    ''' </summary>
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs, so the change is stored and nothing else happens in this class.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
#End Region

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundCmBxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(New LinearGradientBrush(CType(ColorConverter.ConvertFromString("#E5E5E5"), Color),
                                                                                                  CType(ColorConverter.ConvertFromString("#F0F0F0"), Color),
                                                                                                  New Point(0, 0.1), New Point(0.1, 0)),
                                                                          AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default set on BackgroundCmBxTxBlProperty is a LinearGradientBrush from #E5E5E5 at (0,
    ''' 0.1) to #F0F0F0 at (0.1, 0). Its points are relative to the painted area and its ends are
    ''' padded. For a point (x, y) the blend factor is 5 * (x - y + 0.1). So only the diagonal band
    ''' where x - y lies between -0.1 and 0.1 shows a blend. Below and left of that band is solid
    ''' #E5E5E5, and above and right is solid #F0F0F0. For example, the centre (0.5, 0.5) gives 0.5,
    ''' a half blend, while (0.9, 0.1) gives 4.5 and is padded to #F0F0F0.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the gradient default unless set. Every page without its own value gets the same
        ' LinearGradientBrush object.
        Return element.GetValue(WaterjettingParamPageV.BackgroundCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Any Brush can replace the gradient, for example a SolidColorBrush; the type check accepts
    ''' every Brush subclass.
    ''' </summary>
    Public Shared Sub SetBackgroundCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Writes the local value on the page passed in.
        element.SetValue(WaterjettingParamPageV.BackgroundCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the combo box TextBlock background.
    ''' </summary>
    Public Property BackgroundCmBxTxBl() As Brush
        Get
            ' Falls back to the shared LinearGradientBrush default when unset.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way here, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BackgroundCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after its combo box TextBlock background changes.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement; the new gradient or brush is not examined.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundCmBxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is SystemColors.WindowTextBrush, and ForegroundTextBoxCmBxTxBl starts from the
    ''' same brush. The two are stored separately, so changing one leaves the other as it was.
    ''' </summary>
    Public Shared Function GetForegroundCmBxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the WindowTextBrush captured at registration until a value is set.
        Return element.GetValue(WaterjettingParamPageV.ForegroundCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Setting this leaves ForegroundTextBoxCmBxTxBl unchanged, even though both started from the
    ''' same brush.
    ''' </summary>
    Public Shared Sub SetForegroundCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' The value is stored on this page only.
        element.SetValue(WaterjettingParamPageV.ForegroundCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over ForegroundCmBxTxBlProperty.
    ''' </summary>
    Public Property ForegroundCmBxTxBl() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Routes through the property system, so the callback and bindings see the change.
            SetValue(WaterjettingParamPageV.ForegroundCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after its combo box text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs here.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------

    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl",
                                             GetType(Thickness),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Thickness(1) means one unit on each of the four sides. The value is inherited by the page's
    ''' descendants.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(ByVal element As WaterjettingParamPageV) As Thickness
        ' The boxed Thickness is unboxed on return. With the default, Left, Top, Right and Bottom
        ' are all 1.
        Return element.GetValue(WaterjettingParamPageV.BorderThicknessCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' A value such as New Thickness(2, 0, 2, 0) means left 2, top 0, right 2, bottom 0.
    ''' Descendants without their own value inherit it.
    ''' </summary>
    Public Shared Sub SetBorderThicknessCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Thickness)
        ' Thickness is a structure, so the page stores its own boxed copy, and later changes to
        ' the caller's variable do not reach it.
        element.SetValue(WaterjettingParamPageV.BorderThicknessCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited combo box border thickness.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl() As Thickness
        Get
            ' CType unboxes the stored Thickness; the result is never Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' There is no change callback for this property, so setting it only updates the stored
            ' and inherited value.
            SetValue(WaterjettingParamPageV.BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush),
                                                                          AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #ACACAC, converted once at type initialisation.
    ''' </summary>
    Public Shared Function GetBorderBrushCmBxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the #ACACAC default instance when no value is set.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Sets only the combo box border brush; the thickness above is a separate, inherited value.
    ''' </summary>
    Public Shared Sub SetBorderBrushCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' The local value applies to this page only.
        element.SetValue(WaterjettingParamPageV.BorderBrushCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushCmBxTxBlProperty.
    ''' </summary>
    Public Property BorderBrushCmBxTxBl() As Brush
        Get
            ' The checked cast returns a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue raises the callback when the brush object differs.
            SetValue(WaterjettingParamPageV.BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after its combo box border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl",
                                            GetType(String),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))


    ''' <summary>
    ''' The alignment is stored as a String rather than a VerticalAlignment. Any text is accepted,
    ''' and nothing in this class checks that it names a VerticalAlignment member.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(ByVal element As WaterjettingParamPageV) As String
        ' The Object is converted to String on return; unset, the result is "Center". Nothing can
        ' also be stored and is returned as Nothing.
        Return element.GetValue(WaterjettingParamPageV.VerticalContentAlignmentCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Any text is stored as given, for example "Bottom" or "middle", and flows to descendants
    ''' through inheritance.
    ''' </summary>
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As String)
        ' Element is the element parameter, because VB is case-insensitive.
        Element.SetValue(WaterjettingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over the inherited alignment text.
    ''' </summary>
    Public Property VerticalContentAlignmentCmBxTxBl() As String
        Get
            ' CType to String returns the text unchanged; no parsing into VerticalAlignment
            ' happens here.
            Return CType(GetValue(WaterjettingParamPageV.VerticalContentAlignmentCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            ' No change callback is registered, so only the stored and inherited value changes.
            SetValue(WaterjettingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("HeightCmBxTxBl",
                                             GetType(String),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The size is stored as text with the default "Auto". As with the alignment, any string is
    ''' accepted and passed down to descendants unchanged.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(ByVal element As WaterjettingParamPageV) As String
        ' Returns "Auto" unless set. The text is returned as stored, with no conversion to a
        ' length.
        Return element.GetValue(WaterjettingParamPageV.HeightCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' A value such as "24" stays a String; descendants without their own value inherit that text.
    ''' </summary>
    Public Shared Sub SetHeightCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As String)
        ' Writes the page's local value, which outranks the "Auto" default.
        element.SetValue(WaterjettingParamPageV.HeightCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited height text.
    ''' </summary>
    Public Property HeightCmBxTxBl() As String
        Get
            ' The cast returns the stored String or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.HeightCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            ' No callback runs; the value is only stored and inherited.
            SetValue(WaterjettingParamPageV.HeightCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Registers the width counterpart of HeightCmBxTxBl on this page type, with "Auto" as its
    ''' default and the Inherits flag.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("WidthCmBxTxBl",
                                             GetType(String),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Width follows the same rules as HeightCmBxTxBl: a String, default "Auto", inherited, with no
    ''' check on the text.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(ByVal element As WaterjettingParamPageV) As String
        ' Returns "Auto" unless a width text has been set on the page.
        Return element.GetValue(WaterjettingParamPageV.WidthCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Setting "Auto" explicitly stores a local value equal to the default; ClearValue is what
    ''' removes it.
    ''' </summary>
    Public Shared Sub SetWidthCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As String)
        ' The text reaches descendants that have no value of their own.
        element.SetValue(WaterjettingParamPageV.WidthCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over WidthCmBxTxBlProperty.
    ''' </summary>
    Public Property WidthCmBxTxBl() As String
        Get
            ' The cast returns the stored text.
            Return CType(GetValue(WaterjettingParamPageV.WidthCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            ' No callback runs for width changes.
            SetValue(WaterjettingParamPageV.WidthCmBxTxBlProperty, value)
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the captured WindowTextBrush unless set, the same starting object as
    ''' ForegroundCmBxTxBl.
    ''' </summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.ForegroundTextBoxCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' Setting this leaves ForegroundCmBxTxBl as it was.
    ''' </summary>
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Writes on the given page only.
        element.SetValue(WaterjettingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the combo box text box foreground.
    ''' </summary>
    Public Property ForegroundTextBoxCmBxTxBl() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The change callback runs when the brush object differs.
            SetValue(WaterjettingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after its text box foreground changes.
    ''' </summary>
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast executes.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                          AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #FFFFFF, a separate instance from the other white defaults in this class.
    ''' </summary>
    Public Shared Function GetBackgroundListCmBxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the white default instance for the list background unless set.
        Return element.GetValue(WaterjettingParamPageV.BackgroundListCmBxTxBlProperty)
    End Function

    ''' <summary>
    ''' This changes only the list background. Other white settings keep their own instances.
    ''' </summary>
    Public Shared Sub SetBackgroundListCmBxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored as the page's local value.
        element.SetValue(WaterjettingParamPageV.BackgroundListCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BackgroundListCmBxTxBlProperty.
    ''' </summary>
    Public Property BackgroundListCmBxTxBl() As Brush
        Get
            ' The checked cast returns the stored Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after its list background changes.
    ''' </summary>
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

#Region "GeneralCheckBoxes"

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundChxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundChxTxBl",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Unlike the other brush settings, this one is inherited by the page's descendants. It has no
    ''' change callback and binds one-way by default.
    ''' </summary>
    Public Shared Function GetForegroundChxTxBl(ByVal element As WaterjettingParamPageV) As Brush
        ' On the page this returns its own value or the WindowTextBrush default. A descendant
        ' reading ForegroundChxTxBlProperty gets the page's value unless it has set its own.
        Return element.GetValue(WaterjettingParamPageV.ForegroundChxTxBlProperty)
    End Function

    ''' <summary>
    ''' The new brush flows down to every descendant without a local value.
    ''' </summary>
    Public Shared Sub SetForegroundChxTxBl(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' SetValue on the page triggers inheritance updates on descendants; no callback runs
        ' because none is registered.
        element.SetValue(WaterjettingParamPageV.ForegroundChxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited check box text brush.
    ''' </summary>
    Public Property ForegroundChxTxBl() As Brush
        Get
            ' The checked cast returns the stored Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundChxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' A Binding on this property with no Mode is one-way, because the metadata lacks
            ' BindsTwoWayByDefault.
            SetValue(WaterjettingParamPageV.ForegroundChxTxBlProperty, value)
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundIsChecked",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#DDDDDD"), Brush),
                                                                          AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #DDDDDD. Together with ForegroundIsChecked, BorderBrushIsChecked,
    ''' BorderThicknessIsChecked and OpacityIsChecked, it forms the checked-state settings. Only the
    ''' thickness and the opacity among these are inherited.
    ''' </summary>
    Public Shared Function GetBackgroundIsChecked(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the #DDDDDD default unless set. A child element reading this property does not
        ' see the page's value, because it is not inherited.
        Return element.GetValue(WaterjettingParamPageV.BackgroundIsCheckedProperty)
    End Function

    ''' <summary>
    ''' Sets only the checked-state background; the other checked-state settings keep their values.
    ''' </summary>
    Public Shared Sub SetBackgroundIsChecked(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored as a local value on this page.
        element.SetValue(WaterjettingParamPageV.BackgroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BackgroundIsCheckedProperty.
    ''' </summary>
    Public Property BackgroundIsChecked() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue raises the callback when the brush object differs.
            SetValue(WaterjettingParamPageV.BackgroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after its checked-state background changes.
    ''' </summary>
    Private Shared Sub BackgroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub
    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundIsChecked",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                          AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the captured WindowTextBrush unless set.
    ''' </summary>
    Public Shared Function GetForegroundIsChecked(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.ForegroundIsCheckedProperty)
    End Function

    ''' <summary>
    ''' Sets the checked-state text brush on the page only; it is not inherited.
    ''' </summary>
    Public Shared Sub SetForegroundIsChecked(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Must run on the page's dispatcher thread.
        element.SetValue(WaterjettingParamPageV.ForegroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for ForegroundIsCheckedProperty.
    ''' </summary>
    Public Property ForegroundIsChecked() As Brush
        Get
            ' The checked cast returns a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.ForegroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after its checked-state text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '-----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushIsChecked",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#707070"), Brush),
                                                                          AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #707070.
    ''' </summary>
    Public Shared Function GetBorderBrushIsChecked(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the #707070 default instance when unset.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushIsCheckedProperty)
    End Function

    ''' <summary>
    ''' Setting the brush alone leaves BorderThicknessIsChecked at its inherited or default width.
    ''' </summary>
    Public Shared Sub SetBorderBrushIsChecked(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Written as the page's local value.
        element.SetValue(WaterjettingParamPageV.BorderBrushIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushIsCheckedProperty.
    ''' </summary>
    Public Property BorderBrushIsChecked() As Brush
        Get
            ' The checked cast yields the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushIsCheckedProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The change callback runs when the brush object differs.
            SetValue(WaterjettingParamPageV.BorderBrushIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after its checked-state border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast executes.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub

    '-----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BorderThicknessIsChecked",
                                             GetType(Thickness),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Thickness(1) gives one unit on every side. The value is inherited and has no change
    ''' callback.
    ''' </summary>
    Public Shared Function GetBorderThicknessIsChecked(ByVal element As WaterjettingParamPageV) As Thickness
        ' Unboxes the stored Thickness; the default gives 1 on each side.
        Return element.GetValue(WaterjettingParamPageV.BorderThicknessIsCheckedProperty)
    End Function

    ''' <summary>
    ''' Descendants without a local thickness inherit the value set here.
    ''' </summary>
    Public Shared Sub SetBorderThicknessIsChecked(ByVal element As WaterjettingParamPageV, ByVal value As Thickness)
        ' The page stores its own boxed copy of the structure.
        element.SetValue(WaterjettingParamPageV.BorderThicknessIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited checked-state border thickness.
    ''' </summary>
    Public Property BorderThicknessIsChecked() As Thickness
        Get
            ' CType unboxes to Thickness, which is never Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BorderThicknessIsCheckedProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' Only the stored and inherited value changes; no callback runs.
            SetValue(WaterjettingParamPageV.BorderThicknessIsCheckedProperty, value)
        End Set
    End Property

    '------------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("OpacityIsChecked",
                                             GetType(Double),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(0.3, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The default opacity is 0.3. No coercion is registered, so a value below 0 or above 1 is
    ''' stored exactly as set.
    ''' </summary>
    Public Shared Function GetOpacityIsChecked(ByVal element As WaterjettingParamPageV) As Double
        ' The Object is unboxed to Double on return; unset, this gives 0.3.
        Return element.GetValue(WaterjettingParamPageV.OpacityIsCheckedProperty)
    End Function

    ''' <summary>
    ''' A value set here flows to descendants without their own value. For example, 0.5 on the page
    ''' is read as 0.5 by any such child.
    ''' </summary>
    Public Shared Sub SetOpacityIsChecked(ByVal element As WaterjettingParamPageV, ByVal value As Double)
        ' The Double is boxed and stored as given, with no clamping.
        element.SetValue(WaterjettingParamPageV.OpacityIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' The default literal 0.3 is a Double, matching the registered type, as the registration
    ''' requires.
    ''' </summary>
    Public Property OpacityIsChecked() As Double
        Get
            ' CType unboxes the stored Double.
            Return CType(GetValue(WaterjettingParamPageV.OpacityIsCheckedProperty), Double)
        End Get
        Set(ByVal value As Double)
            ' No callback is registered, so setting the value only updates the stored and
            ' inherited value.
            SetValue(WaterjettingParamPageV.OpacityIsCheckedProperty, value)
        End Set
    End Property

#End Region


#Region "Data Grid Properties"

    ''' <summary>
    ''' The default is SystemColors.ControlBrush, the same brush BackGroundHeader starts from. The
    ''' two are still separate properties and change independently.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundDataGrid",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.ControlBrush,
                                                                          AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the SystemColors.ControlBrush captured at registration unless set.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.BackgroundDataGridProperty)
    End Function

    ''' <summary>
    ''' Setting the grid background leaves BackGroundHeader unchanged.
    ''' </summary>
    Public Shared Sub SetBackgroundDataGrid(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored on this page only; the property is not inherited.
        element.SetValue(WaterjettingParamPageV.BackgroundDataGridProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BackgroundDataGridProperty.
    ''' </summary>
    Public Property BackgroundDataGrid() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundDataGridProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BackgroundDataGridProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the grid background changes.
    ''' </summary>
    Private Shared Sub BackgroundDataGrid_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGrid",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush),
                                                                          AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' BorderBrushDataGrid, BorderBrushDataGridRow and BorderBrushHeader all default to #688CAF.
    ''' Each registration converts the string into its own brush instance, so no default object is
    ''' shared between the three properties.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGrid(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns this property's own #688CAF instance when unset.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushDataGridProperty)
    End Function

    ''' <summary>
    ''' Setting the grid border leaves the row and header borders at their own values.
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGrid(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Written as the page's local value.
        element.SetValue(WaterjettingParamPageV.BorderBrushDataGridProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushDataGridProperty.
    ''' </summary>
    Public Property BorderBrushDataGrid() As Brush
        Get
            ' The checked cast returns the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushDataGridProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The change callback runs when the brush object differs.
            SetValue(WaterjettingParamPageV.BorderBrushDataGridProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after the grid border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub

#Region "Rows of DataGrid"
    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundDataGridRow",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.WindowBrush,
                                                                          AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is SystemColors.WindowBrush. Row text defaults to SystemColors.ControlTextBrush,
    ''' from the control family rather than the window family.
    ''' </summary>
    Public Shared Function GetBackgroundDataGridRow(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns the SystemColors.WindowBrush captured at registration unless set.
        Return element.GetValue(WaterjettingParamPageV.BackgroundDataGridRowProperty)
    End Function

    ''' <summary>
    ''' Sets the row background on the page only; rows reading this property directly do not inherit
    ''' it.
    ''' </summary>
    Public Shared Sub SetBackgroundDataGridRow(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Must run on the page's dispatcher thread.
        element.SetValue(WaterjettingParamPageV.BackgroundDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BackgroundDataGridRowProperty.
    ''' </summary>
    Public Property BackgroundDataGridRow() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackgroundDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BackgroundDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the row background changes.
    ''' </summary>
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '----------------------------------------------------------------------------------------

    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundDataGridRow",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.ControlTextBrush,
                                                                          AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns SystemColors.ControlTextBrush unless set; the row background instead defaults to a
    ''' window-family brush.
    ''' </summary>
    Public Shared Function GetForegroundDataGridRow(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.ForegroundDataGridRowProperty)
    End Function

    ''' <summary>
    ''' Setting the row text brush leaves ForegroundHeader at its own value.
    ''' </summary>
    Public Shared Sub SetForegroundDataGridRow(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored as the page's local value.
        element.SetValue(WaterjettingParamPageV.ForegroundDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over ForegroundDataGridRowProperty.
    ''' </summary>
    Public Property ForegroundDataGridRow() As Brush
        Get
            ' The checked cast returns the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue raises the callback when the brush object differs.
            SetValue(WaterjettingParamPageV.ForegroundDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after the row text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BorderThicknessDataGridRow",
                                             GetType(Thickness),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' One unit on each side by default. The value is inherited by elements inside the page,
    ''' including the DataGrid.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(ByVal element As WaterjettingParamPageV) As Thickness
        ' Unboxes the stored Thickness; the default is 1 on each side.
        Return element.GetValue(WaterjettingParamPageV.BorderThicknessDataGridRowProperty)
    End Function

    ''' <summary>
    ''' Rows and other descendants without their own value inherit this thickness.
    ''' </summary>
    Public Shared Sub SetBorderThicknessDataGridRow(ByVal element As WaterjettingParamPageV, ByVal value As Thickness)
        ' The page keeps its own boxed copy of the Thickness structure.
        element.SetValue(WaterjettingParamPageV.BorderThicknessDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited row border thickness.
    ''' </summary>
    Public Property BorderThicknessDataGridRow() As Thickness
        Get
            ' CType unboxes to Thickness, never Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BorderThicknessDataGridRowProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' No callback is registered; only the stored and inherited value changes.
            SetValue(WaterjettingParamPageV.BorderThicknessDataGridRowProperty, value)
        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGridRow",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush),
                                                                          AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #688CAF, matching the grid and header borders, but built as a separate
    ''' instance.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridRow(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns this property's own #688CAF instance unless set.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushDataGridRowProperty)
    End Function

    ''' <summary>
    ''' Changing the row border brush leaves BorderBrushDataGrid and BorderBrushHeader unchanged.
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGridRow(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Written as the page's local value.
        element.SetValue(WaterjettingParamPageV.BorderBrushDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushDataGridRowProperty.
    ''' </summary>
    Public Property BorderBrushDataGridRow() As Brush
        Get
            ' The checked cast yields the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushDataGridRowProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The change callback runs when the brush object differs.
            SetValue(WaterjettingParamPageV.BorderBrushDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the row border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)
    End Sub
#End Region

#Region "Cells of Data Grid"

    ''' <summary>
    ''' Registers the inherited cell border thickness on this page type with a default of
    ''' Thickness(1) and no change callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BorderThicknessDataGridCell",
                                                GetType(Thickness),
                                                GetType(WaterjettingParamPageV),
                                                New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' One unit on each side by default, and inherited. Paired with the transparent
    ''' BorderBrushDataGridCell default, the cell border takes up space without being visible.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(ByVal element As WaterjettingParamPageV) As Thickness
        ' Unboxes the stored Thickness; the default gives 1 on each side.
        Return element.GetValue(WaterjettingParamPageV.BorderThicknessDataGridCellProperty)
    End Function

    ''' <summary>
    ''' Cells and other descendants without their own value inherit this thickness.
    ''' </summary>
    Public Shared Sub SetBorderThicknessDataGridCell(ByVal element As WaterjettingParamPageV, ByVal value As Thickness)
        ' The structure is boxed and stored on the page.
        element.SetValue(WaterjettingParamPageV.BorderThicknessDataGridCellProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited cell border thickness.
    ''' </summary>
    Public Property BorderThicknessDataGridCell() As Thickness
        Get
            ' CType unboxes to Thickness.
            Return CType(GetValue(WaterjettingParamPageV.BorderThicknessDataGridCellProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' Only the stored and inherited value changes; no callback runs.
            SetValue(WaterjettingParamPageV.BorderThicknessDataGridCellProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The default is Brushes.Transparent. A Border drawn with this brush and the
    ''' BorderThicknessDataGridCell default of 1 takes one unit of space on each side but shows
    ''' nothing.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGridCell",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(Brushes.Transparent,
                                                                          AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns Brushes.Transparent unless set. That object is shared by every page without its own
    ''' value.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridCell(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushDataGridCellProperty)
    End Function

    ''' <summary>
    ''' Storing an opaque brush here makes the one-unit default cell border visible without changing
    ''' the layout, because the thickness stays the same.
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGridCell(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored on this page only; the cell brush is not inherited.
        element.SetValue(WaterjettingParamPageV.BorderBrushDataGridCellProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushDataGridCellProperty.
    ''' </summary>
    Public Property BorderBrushDataGridCell() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushDataGridCellProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the cell border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
#End Region

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("HeaderVisibility",
                                        GetType(DataGridHeadersVisibility),
                                        GetType(WaterjettingParamPageV),
                                        New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is DataGridHeadersVisibility.Column: column headers shown, row headers hidden.
    ''' The enum is a set of flags, so Column Or Row is the same value as All.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(ByVal element As WaterjettingParamPageV) As DataGridHeadersVisibility
        ' The boxed enum is converted implicitly on return. Unset, this gives Column, the value 1.
        Return element.GetValue(WaterjettingParamPageV.HeaderVisibilityProperty)
    End Function
    ''' <summary>
    ''' Flags combine with Or. For example, Column (1) Or Row (2) gives 3, the same value as All,
    ''' and None is 0.
    ''' </summary>
    Public Shared Sub SetHeaderVisibility(ByVal element As WaterjettingParamPageV, ByVal value As DataGridHeadersVisibility)
        ' SetValue checks that the value is a DataGridHeadersVisibility. A numeric value outside
        ' the defined flags is still of that type and is stored.
        element.SetValue(WaterjettingParamPageV.HeaderVisibilityProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the header visibility, two-way by default like the brush settings.
    ''' </summary>
    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            ' No CType: the Object is unboxed to the enum implicitly, which needs Option Strict
            ' Off.
            Return GetValue(WaterjettingParamPageV.HeaderVisibilityProperty)
        End Get
        Set(ByVal value As DataGridHeadersVisibility)
            ' The change callback runs only when the new enum value differs from the current one;
            ' setting Column again while Column is in effect raises nothing.
            SetValue(WaterjettingParamPageV.HeaderVisibilityProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The header setting is a value type, so this callback never receives Nothing. It fires only
    ''' when the new value differs from the old one.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        ' Only the cast runs. e.NewValue carries the new visibility as a boxed enum.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '----------------------------------------------------------------------------------------
#Region "Header"

    ''' <summary>
    ''' The registered name is "BackGroundHeader" with a capital G. XAML attributes and binding
    ''' paths must use exactly that spelling.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackGroundHeader",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.ControlBrush,
                                                                          AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the SystemColors.ControlBrush captured at registration unless set.
    ''' BackgroundDataGrid starts from the same object.
    ''' </summary>
    Public Shared Function GetBackGroundHeader(ByVal element As WaterjettingParamPageV) As Brush
        ' The Object is converted to Brush on return.
        Return element.GetValue(WaterjettingParamPageV.BackGroundHeaderProperty)
    End Function

    ''' <summary>
    ''' Setting the header background leaves BackgroundDataGrid unchanged.
    ''' </summary>
    Public Shared Sub SetBackGroundHeader(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored as the page's local value.
        element.SetValue(WaterjettingParamPageV.BackGroundHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper; the member name uses the same capital G as the registered name.
    ''' </summary>
    Public Property BackGroundHeader() As Brush
        Get
            ' The checked cast yields a Brush or Nothing.
            Return CType(GetValue(WaterjettingParamPageV.BackGroundHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Bindings default to two-way, so a bound source receives this brush.
            SetValue(WaterjettingParamPageV.BackGroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the header background changes.
    ''' </summary>
    Private Shared Sub BackGroundHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundHeader",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(SystemColors.ControlTextBrush,
                                                                          AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is SystemColors.ControlTextBrush, the same starting brush as
    ''' ForegroundDataGridRow. The two are stored separately.
    ''' </summary>
    Public Shared Function GetForegroundHeader(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns SystemColors.ControlTextBrush unless set.
        Return element.GetValue(WaterjettingParamPageV.ForegroundHeaderProperty)
    End Function

    ''' <summary>
    ''' Setting the header text brush leaves ForegroundDataGridRow unchanged.
    ''' </summary>
    Public Shared Sub SetForegroundHeader(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Written on the given page only.
        element.SetValue(WaterjettingParamPageV.ForegroundHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over ForegroundHeaderProperty.
    ''' </summary>
    Public Property ForegroundHeader() As Brush
        Get
            ' The checked cast returns the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.ForegroundHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' SetValue raises the callback when the brush object differs.
            SetValue(WaterjettingParamPageV.ForegroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page after the header text brush changes.
    ''' </summary>
    Private Shared Sub ForegroundHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Only the cast runs.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushHeader",
                                            GetType(Brush),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush),
                                                                          AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default is #688CAF, built as its own instance.
    ''' </summary>
    Public Shared Function GetBorderBrushHeader(ByVal element As WaterjettingParamPageV) As Brush
        ' Returns this property's own #688CAF instance unless set.
        Return element.GetValue(WaterjettingParamPageV.BorderBrushHeaderProperty)
    End Function

    ''' <summary>
    ''' A header border also needs a non-zero BorderThicknessHeader before it covers any area.
    ''' </summary>
    Public Shared Sub SetBorderBrushHeader(ByVal element As WaterjettingParamPageV, ByVal value As Brush)
        ' Stored as the page's local value.
        element.SetValue(WaterjettingParamPageV.BorderBrushHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper over BorderBrushHeaderProperty.
    ''' </summary>
    Public Property BorderBrushHeader() As Brush
        Get
            ' The checked cast yields the stored Brush.
            Return CType(GetValue(WaterjettingParamPageV.BorderBrushHeaderProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' The change callback runs when the brush object differs.
            SetValue(WaterjettingParamPageV.BorderBrushHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called on the page after the header border brush changes.
    ''' </summary>
    Private Shared Sub BorderBrushHeader_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The cast is the only statement.
        Dim myControl As WaterjettingParamPageV = DirectCast(sender, WaterjettingParamPageV)

    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty =
         DependencyProperty.RegisterAttached("BorderThicknessHeader",
                                             GetType(Thickness),
                                             GetType(WaterjettingParamPageV),
                                             New FrameworkPropertyMetadata(New Thickness(0), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The default is Thickness(0), so a header border has no width until this is set. Setting a
    ''' brush alone through BorderBrushHeader therefore shows nothing.
    ''' </summary>
    Public Shared Function GetBorderThicknessHeader(ByVal element As WaterjettingParamPageV) As Thickness
        ' Unboxes the stored Thickness; the default is 0 on every side.
        Return element.GetValue(WaterjettingParamPageV.BorderThicknessHeaderProperty)
    End Function

    ''' <summary>
    ''' For example, New Thickness(0, 0, 1, 1) gives right and bottom edges of one unit. Descendants
    ''' without their own value inherit it.
    ''' </summary>
    Public Shared Sub SetBorderThicknessHeader(ByVal element As WaterjettingParamPageV, ByVal value As Thickness)
        ' The structure is boxed and stored on the page.
        element.SetValue(WaterjettingParamPageV.BorderThicknessHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Instance wrapper for the inherited header border thickness.
    ''' </summary>
    Public Property BorderThicknessHeader() As Thickness
        Get
            ' CType unboxes to Thickness.
            Return CType(GetValue(WaterjettingParamPageV.BorderThicknessHeaderProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            ' No callback is registered; only the stored and inherited value changes.
            SetValue(WaterjettingParamPageV.BorderThicknessHeaderProperty, value)
        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("FontWeightHeader",
                                            GetType(FontWeight),
                                            GetType(WaterjettingParamPageV),
                                            New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The default is FontWeights.Normal, OpenType weight 400. It is inherited and has no change
    ''' callback.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(ByVal element As WaterjettingParamPageV) As FontWeight
        ' The boxed FontWeight is unboxed on return; unset, it is Normal.
        Return element.GetValue(WaterjettingParamPageV.FontWeightHeaderProperty)
    End Function

    ''' <summary>
    ''' FontWeights.Bold is weight 700, compared with Normal at 400. Descendants without their own
    ''' value inherit whichever weight is set here.
    ''' </summary>
    Public Shared Sub SetFontWeightHeader(ByVal element As WaterjettingParamPageV, ByVal value As FontWeight)
        ' FontWeight is a structure, so the page stores its own boxed copy.
        element.SetValue(WaterjettingParamPageV.FontWeightHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' FontWeight is a structure, so the getter always returns a weight and never Nothing.
    ''' </summary>
    Public Property FontWeightHeader() As FontWeight
        Get
            ' CType unboxes the stored structure.
            Return CType(GetValue(WaterjettingParamPageV.FontWeightHeaderProperty), FontWeight)
        End Get
        Set(ByVal value As FontWeight)
            ' No callback runs; the weight is only stored and inherited.
            SetValue(WaterjettingParamPageV.FontWeightHeaderProperty, value)
        End Set
    End Property

#End Region
#End Region
#End Region

End Class
