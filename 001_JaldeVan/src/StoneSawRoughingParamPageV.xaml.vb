Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.ComponentModel

''' <summary>
''' The page's look is set entirely by the dependency properties in this region. They are registered
''' with RegisterAttached, but every static Get/Set accessor takes StoneSawRoughingParamPageV. So
''' XAML attached syntax can target only this control type, and the instance wrappers give the same
''' values as ordinary properties.
''' </summary>
Public Class StoneSawRoughingParamPageV
#Region " Property "
    '---General theme
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' BindsTwoWayByDefault makes a plain {Binding} on this property two-way. The binding source
    ''' must therefore be writable, or the binding must state Mode=OneWay. The default brush is a
    ''' single object held in the metadata and shared by every instance of the page. Replace it
    ''' through SetValue instead of changing its members.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneSawRoughingParamPageV) As Brush
        ' GetValue returns Object, which is converted to Brush here. SetValue accepts Nothing for
        ' a Brush property, so callers must allow for a Nothing result.
        Return element.GetValue(GeneralBackgroundProperty)
    End Function
    ''' <summary>
    ''' Each call goes through DependencyObject.SetValue, which checks that the value is a Brush or
    ''' Nothing and that the caller is on the thread that created the page. A call from any other
    ''' thread throws InvalidOperationException. A brush built on another thread must be frozen
    ''' before it is passed here, or SetValue rejects it with ArgumentException.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    ''' <summary>
    ''' XAML loading, bindings, styles and animations call GetValue and SetValue directly and skip
    ''' this wrapper. Any logic added to Get or Set would not run on those paths; reacting to a
    ''' change belongs in the registered change callback.
    ''' </summary>
    Public Property GeneralBackground As Brush
        Get
            ' The Object from GetValue becomes a Brush by late conversion, which compiles only
            ' with Option Strict Off. The property system stores only Brush instances or Nothing
            ' for this property, so the conversion cannot meet any other type here.
            Return GetValue(GeneralBackgroundProperty)
        End Get
        Set(value As Brush)
            ' A value set here is a local value and outranks style setters. Calling ClearValue,
            ' not setting the default brush again, restores the registered default and lets styles
            ' apply.
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' WPF calls this after the effective value changes, from any source: a local value, a style
    ''' setter, a binding, an animation, or ClearValue falling back to the default. Setting the
    ''' brush that is already in effect does not call it. e.OldValue and e.NewValue carry the two
    ''' brushes, and either one is Nothing when Nothing was the value.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' CType requires sender to be this page type. The property is attached, so code can still
        ' call SetValue with this field on any other DependencyObject. The callback then runs with
        ' that object as sender, and this cast throws InvalidCastException.
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' SystemColors.WindowTextBrush is read once, when the class's shared fields are initialized.
    ''' The stored default keeps that brush and does not follow later changes to the system colours.
    ''' </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' With no local, style or bound value, this returns the brush read from
    ''' SystemColors.WindowTextBrush when the class initialized. Every unset page gets that same
    ''' object. Like every GetValue call here, it throws InvalidOperationException when made from a
    ''' thread other than the page's.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(GeneralForegroundProperty)
    End Function
    ''' <summary>
    ''' Passing Nothing is accepted because Brush is a reference type. GetGeneralForeground then
    ''' returns Nothing rather than the default, since a local value outranks the registered
    ''' default; only ClearValue brings the default back.
    ''' </summary>
    Public Shared Sub SetGeneralForeground(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    ''' <summary>
    ''' The CLR name must stay equal to the registered name "GeneralForeground". Markup and bindings
    ''' resolve the dependency property by that string, so a renamed wrapper would no longer match
    ''' the name they use.
    ''' </summary>
    Public Property GeneralForeground As Brush
        Get
            Return GetValue(GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            ' An active animation on this property outranks the local value. While one runs, this
            ' setter still stores the local value, but the effective brush stays the animated one
            ' until the animation ends or is removed.
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' This metadata has no Inherits flag, so descendants of the page do not receive a change here
    ''' through value inheritance. To see it, they must bind to the page or read the page's value.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The default is parsed from a hex string once, while the shared fields initialize. Six digits
    ''' mean full alpha, so #CFD1D4 gives alpha 255, red 207, green 209 and blue 212. A malformed
    ''' string here would make BrushConverter throw FormatException, and the class would then fail
    ''' to load with TypeInitializationException.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' With no value set, each page returns the one default object stored in the metadata, so
    ''' ReferenceEquals on the results from two unset pages is True. WPF freezes a Freezable default
    ''' when it registers the property, so that shared brush cannot be recoloured in place.
    ''' </summary>
    Public Shared Function GetGeneralBorderBrush(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(GeneralBorderBrushProperty)
    End Function
    ''' <summary>
    ''' Setting a brush replaces the stored object and leaves the previous brush unchanged. Elements
    ''' that still hold the old brush directly keep its colour.
    ''' </summary>
    Public Shared Sub SetGeneralBorderBrush(element As StoneSawRoughingParamPageV, value As Brush)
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
    ''' The delegate for this method is created in a shared field initializer while the class
    ''' initializes, which is why the handler must be Shared. AddressOf on an instance method has no
    ''' instance to use there and would not compile.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Each name passed to RegisterAttached must be unique for this owner type. Registering
    ''' "BorderBrushIsMouseOver" a second time would throw ArgumentException while the class
    ''' initializes. #7EB4EA parses to red 126, green 180 and blue 234, fully opaque.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Nothing in this class tracks mouse state. The getter only returns the stored brush, as every
    ''' getter here does.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsMouseOverProperty)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return GetValue(BorderBrushIsMouseOverProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The registered default never reaches this callback, because no change happens when the
    ''' property is registered. The first local set on a page calls it with the default brush as
    ''' e.OldValue.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' #569DE5 parses to red 86, green 157 and blue 229. Each channel is lower than in the
    ''' mouse-over default (126, 180, 234), so the focused default is the darker of the two.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushIsFocused(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsFocusedProperty)
    End Function
    ''' <summary>
    ''' The focused and mouse-over brushes are independent values. Setting one leaves the other at
    ''' its default or at its own local value.
    ''' </summary>
    Public Shared Sub SetBorderBrushIsFocused(element As StoneSawRoughingParamPageV, value As Brush)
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
    ''' <summary>
    ''' The handler is Shared and keeps no per-page state. Everything it has arrives through sender
    ''' and e, where e.Property is BorderBrushIsFocusedProperty.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub


    ''' <summary>
    ''' This default comes from its own BrushConverter call. It has the same colour as the
    ''' GeneralBackground default, #FFFFFF, which is 255 on red, green and blue. It is a different
    ''' object, though, so ReferenceEquals between the two defaults is False while their Color
    ''' values are equal.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdEnable(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundBrdEnableProperty)
    End Function
    ''' <summary>
    ''' Setting this changes only BackgroundBrdEnable; BackgroundBrdDisable keeps its own value. A
    ''' consumer that swaps between the pair needs both set before the swap shows a difference.
    ''' </summary>
    Public Shared Sub SetBackgroundBrdEnable(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    Public Property BackgroundBrdEnable As Brush
        Get
            Return GetValue(BackgroundBrdEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' A change from the default to another brush calls this, and so does a return through
    ''' ClearValue. Two SetValue calls with the same brush object call it only for the first.
    ''' </summary>
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The enabled and disabled border backgrounds both default to #FFFFFF. Until one of them is
    ''' set, switching a consumer from one to the other shows no visible change.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdDisable(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundBrdDisableProperty)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' BackgroundTxBlDisable also defaults to #FFFFFF, parsed into a brush of its own. Editing one
    ''' hex string changes only the default it belongs to; the other white defaults stay as they
    ''' are.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundTxBlDisable(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return GetValue(BackgroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' SystemColors.WindowTextBrush is read again for this field. This default therefore comes from
    ''' a separate read, and both it and GeneralForeground's default reflect the system colour at
    ''' the moment the class initialized.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' An unset page returns the stored SystemColors brush. System brushes are frozen, so changing
    ''' that brush's Color throws InvalidOperationException; to recolour, set a new brush instead.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlEnableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The enabled and disabled text foregrounds start from the same system colour. A consumer that
    ''' switches between them shows no difference until one of them is set on the page.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTxBlDisable(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' This border thickness is a Double, unlike the other thicknesses here, which are Thickness.
    ''' The default 1.0 must stay a Double literal: Register throws ArgumentException when the
    ''' default is not of the registered type, so an Integer 1 would fail when the class
    ''' initializes.
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Values resolve in this order: a local value, then a style, then the value inherited from the
    ''' nearest ancestor in the element tree that holds one, and finally the registered 1.0. For
    ''' example, with 2.0 held by an ancestor and no local value on the page, this returns 2.0.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneSawRoughingParamPageV) As Double
        Return element.GetValue(MyBorderGrbThicknessProperty)
    End Function
    ''' <summary>
    ''' Passing Nothing for a Double parameter in VB gives 0.0, so SetMyBorderGrbThickness(page,
    ''' Nothing) stores 0, not the default. Call ClearValue to go back to 1.0.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneSawRoughingParamPageV, value As Double)
        ' No validate or coerce callback is registered, so negative values, infinity and NaN pass
        ' through unchanged; 2.5 and -1.0 are both stored as given. Code that calls
        ' DependencyObject.SetValue directly must box a Double, because a boxed Integer 1 fails
        ' the type check with ArgumentException.
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub
    Public Property MyBorderGrbThickness As Double
        Get
            ' The boxed Double from GetValue is unboxed by late conversion. It is never Nothing,
            ' because the registered type is a value type and a default always exists.
            Return GetValue(MyBorderGrbThicknessProperty)
        End Get
        Set(value As Double)
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The default comes from SystemColors.WindowBrush, the window background brush, where the
    ''' other foreground defaults here use WindowTextBrush. BackgroundDataGridRow starts from the
    ''' same system brush, and both are read when the class initializes.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetMyForegroundGrbColor(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(MyForegroundGrbColorProperty)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub
    '---Property for the ComboBox control style
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(
         New LinearGradientBrush(ColorConverter.ConvertFromString("#E5E5E5"), ColorConverter.ConvertFromString("#F0F0F0"), New Point(0, 0.1), New Point(0.1, 0.0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default gradient's points are in the box's relative coordinates, so it blends only
    ''' across a narrow diagonal band near the left edge. Points past the end point take the end
    ''' colour and points before the start take the start colour. For example, on a 200 by 30 box
    ''' the start is at (0,3) and the end at (20,0). ColorConverter returns Object, which is
    ''' converted to Color implicitly.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' Any Brush subclass is accepted, so a SolidColorBrush can replace the default gradient on one
    ''' page. The stored gradient is not changed and still applies to every page with no value set.
    ''' </summary>
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundCmBxTxBl As Brush
        Get
            Return GetValue(BackgroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' A first local set on a page reports the default gradient as e.OldValue. Later changes report
    ''' whatever brush was in effect before them.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' ForegroundCmBxTxBl and ForegroundTextBoxCmBxTxBl are separate properties that share a system
    ''' default, so the text and text-box foregrounds can be set apart from each other.
    ''' </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundCmBxTxBl(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Thickness(1.0) sets all four sides to 1. With the Inherits flag, descendants of the page
    ''' resolve the same value unless they set their own. Bindings to Inherits properties default to
    ''' one-way because BindsTwoWayByDefault is not set.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Thickness is a structure, so the value returned is a copy, and changing Left on the copy
    ''' alters nothing stored. To change one side, write the copy back: t =
    ''' GetBorderThicknessCmBxTxBl(page), t.Left = 3, then SetBorderThicknessCmBxTxBl(page, t). From
    ''' the default, that gives left 3, top 1, right 1 and bottom 1.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneSawRoughingParamPageV) As Thickness
        Return element.GetValue(BorderThicknessCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' In VB, Nothing passed for a Thickness parameter becomes an all-zero Thickness. It stores 0
    ''' on every side instead of restoring the default of 1.
    ''' </summary>
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneSawRoughingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Because Thickness is a structure, an assignment such as page.BorderThicknessCmBxTxBl.Left =
    ''' 2 does not compile; VB treats the property result as a value. Read it into a variable,
    ''' change that, and assign it back.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            Return GetValue(BorderThicknessCmBxTxBlProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' #ACACAC parses to 172 on red, green and blue, fully opaque. It is independent of
    ''' GeneralBorderBrush, so changing the general border leaves this ComboBox border at its own
    ''' value.
    ''' </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#ACACAC"), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' This value is typed as String, not VerticalAlignment. "Center" is stored as plain text, and
    ''' there is no validation callback. A misspelt or empty string is accepted here and fails only
    ''' where a consumer converts it.
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' The String comes back as stored and is Nothing if Nothing was set. A consumer converting it
    ''' with [Enum].Parse(GetType(VerticalAlignment), s) gets Center for "Center", but an
    ''' ArgumentException for a name such as "Middle".
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneSawRoughingParamPageV) As String
        Return element.GetValue(VerticalContentAlignmentCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' No change callback is registered for this property, so setting it runs no code in this
    ''' class. Descendants without a value of their own resolve the new string.
    ''' </summary>
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneSawRoughingParamPageV, value As String)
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
    ''' "Auto" is stored as text. It becomes a length only where a consumer converts it, and any
    ''' string is accepted unchecked.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' If a consumer turns this string into a Double length with LengthConverter, "Auto" becomes
    ''' Double.NaN, "20" becomes 20.0 and "1in" becomes 96.0, since one inch is 96
    ''' device-independent units.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(element As StoneSawRoughingParamPageV) As String
        Return element.GetValue(HeightCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' Any string, including Nothing, is stored as given. Errors appear only where the text is
    ''' converted; LengthConverter, for example, rejects "tall" with an exception.
    ''' </summary>
    Public Shared Sub SetHeightCmBxTxBl(element As StoneSawRoughingParamPageV, value As String)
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
    ''' Like the height above, this is a String with no check. "Auto" has meaning only to a consumer
    ''' that converts it.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Through LengthConverter, "12pt" becomes 16.0, because one point is 96/72 units, and "2.54cm"
    ''' becomes 96.0.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(element As StoneSawRoughingParamPageV) As String
        Return element.GetValue(WidthCmBxTxBlProperty)
    End Function
    ''' <summary>
    ''' Width and height are separate strings. Setting one leaves the other at "Auto" until it is
    ''' set as well.
    ''' </summary>
    Public Shared Sub SetWidthCmBxTxBl(element As StoneSawRoughingParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub
    Public Property WidthCmBxTxBl As String
        Get
            Return GetValue(WidthCmBxTxBlProperty)
        End Get
        Set(value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property

    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundTextBoxCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The list background defaults to #FFFFFF, parsed separately from the other white defaults.
    ''' The ComboBox text background keeps its gradient, so the two differ until one is set.
    ''' </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundListCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    '---CheckBox 
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundChxTxBl", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf MyForegroundChColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The field is MyForegroundChColorProperty, but it is registered as "ForegroundChxTxBl".
    ''' Binding paths and XAML must use the registered name, so changing that string breaks every
    ''' binding that names it.
    ''' </summary>
    Public Shared Function GetMyForegroundChColor(element As StoneSawRoughingParamPageV) As Brush
        ' Code reads this value either through GetMyForegroundChColor or through the
        ' ForegroundChxTxBl wrapper. Both use the same field, so for the same page they return the
        ' same brush.
        Return element.GetValue(MyForegroundChColorProperty)
    End Function
    Public Shared Sub SetMyForegroundChColor(element As StoneSawRoughingParamPageV, value As Brush)
        ' XAML attached syntax looks for Get and Set accessors named after the registered name,
        ' ForegroundChxTxBl. These accessors carry the field's name instead, so attached syntax
        ' does not find them, and code has to call them by their own names.
        element.SetValue(MyForegroundChColorProperty, value)
    End Sub
    ''' <summary>
    ''' This wrapper's name matches the registered name "ForegroundChxTxBl", not the field name. WPF
    ''' looks up the CLR property by the registered name.
    ''' </summary>
    Public Property ForegroundChxTxBl As Brush
        Get
            Return GetValue(MyForegroundChColorProperty)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' e.Property here is MyForegroundChColorProperty, and its Name is "ForegroundChxTxBl". Any
        ' check on names inside this callback sees the registered name, not the field name.
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' #DDDDDD parses to 221 on each of red, green and blue, fully opaque. This checked-state
    ''' background is kept apart from the general and border backgrounds, which default to #FFFFFF.
    ''' </summary>
    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundIsChecked", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#DDDDDD"), AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundIsChecked(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundIsCheckedProperty)
    End Function
    Public Shared Sub SetBackgroundIsChecked(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BackgroundIsCheckedProperty, value)
    End Sub
    Public Property BackgroundIsChecked As Brush
        Get
            Return GetValue(BackgroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundIsCheckedProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The checked foreground default uses WindowTextBrush as read when the class initialized.
    ''' ForegroundChxTxBl starts from the same source, so checked and unchecked text match until one
    ''' is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundIsChecked", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundIsChecked(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundIsCheckedProperty)
    End Function
    Public Shared Sub SetForegroundIsChecked(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(ForegroundIsCheckedProperty, value)
    End Sub
    Public Property ForegroundIsChecked As Brush
        Get
            Return GetValue(ForegroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundIsCheckedProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' #707070 parses to 112 on each colour channel, fully opaque. That is darker than the ComboBox
    ''' border default #ACACAC, at 172.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsChecked", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#707070"), AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushIsChecked(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsCheckedProperty)
    End Function
    Public Shared Sub SetBorderBrushIsChecked(element As StoneSawRoughingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsCheckedProperty, value)
    End Sub
    Public Property BorderBrushIsChecked As Brush
        Get
            Return GetValue(BorderBrushIsCheckedProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsCheckedProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Thickness(1.0) gives a uniform width of 1 on every side. The value inherits down the element
    ''' tree from the page.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessIsChecked", GetType(Thickness), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Returns a copy of the stored or inherited Thickness. When no page or ancestor sets it, every
    ''' side is 1.
    ''' </summary>
    Public Shared Function GetBorderThicknessIsChecked(element As StoneSawRoughingParamPageV) As Thickness
        Return element.GetValue(BorderThicknessIsCheckedProperty)
    End Function
    ''' <summary>
    ''' Thickness(2, 0, 2, 0) gives left and right borders of 2 and none on top or bottom, since the
    ''' constructor takes left, top, right and bottom in that order.
    ''' </summary>
    Public Shared Sub SetBorderThicknessIsChecked(element As StoneSawRoughingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessIsCheckedProperty, value)
    End Sub
    Public Property BorderThicknessIsChecked As Thickness
        Get
            Return GetValue(BorderThicknessIsCheckedProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The default must stay a Double literal to match the registered type. Nothing clamps this
    ''' value, so a Double outside 0 to 1, or NaN, is stored as given. Within 0 to 1, 0.3 means 30
    ''' percent opaque.
    ''' </summary>
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("OpacityIsChecked", GetType(Double), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(0.3, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' In VB, Nothing passed to the setter becomes 0.0, which reads as fully transparent when used
    ''' as an opacity. ClearValue returns the property to 0.3.
    ''' </summary>
    Public Shared Function GetOpacityIsChecked(element As StoneSawRoughingParamPageV) As Double
        Return element.GetValue(OpacityIsCheckedProperty)
    End Function
    Public Shared Sub SetOpacityIsChecked(element As StoneSawRoughingParamPageV, value As Double)
        element.SetValue(OpacityIsCheckedProperty, value)
    End Sub
    Public Property OpacityIsChecked As Double
        Get
            Return GetValue(OpacityIsCheckedProperty)
        End Get
        Set(value As Double)
            SetValue(OpacityIsCheckedProperty, value)
        End Set
    End Property

    '---Property for the DataGrid control style
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is SystemColors.ControlBrush, captured once when the class initializes, like the
    ''' other SystemColors defaults here.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(element As StoneSawRoughingParamPageV) As Brush
        ' Unset, this returns the ControlBrush read when the class initialized. BackGroundHeader
        ' starts from the same system brush, so the grid and header backgrounds match until one is
        ' set.
        Return element.GetValue(BackgroundDataGridProperty)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' #688CAF parses to red 104, green 140 and blue 175, fully opaque. The grid, row and header
    ''' border defaults use this same string, but each is parsed into its own brush, so setting one
    ''' leaves the other two at their default.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushDataGrid(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The row background starts from SystemColors.WindowBrush and the grid background from
    ''' ControlBrush, both read when the class initializes. Rows and the grid surface therefore
    ''' start from two different system brushes.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundDataGridRow(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackgroundDataGridRowProperty)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' SystemColors.ControlTextBrush is captured when the class initializes. It does not change if
    ''' the system colours change later.
    ''' </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundDataGridRow(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundDataGridRowProperty)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Row border thickness is uniform 1 by default and inherits down the tree. It has no change
    ''' callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(Thickness), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Returns a Thickness copy. The row and cell thicknesses are separate properties, each 1 on
    ''' every side by default, and changing one leaves the other as it was.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneSawRoughingParamPageV) As Thickness
        Return element.GetValue(BorderThicknessDataGridRowProperty)
    End Function
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneSawRoughingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub
    Public Property BorderThicknessDataGridRow As Thickness
        Get
            Return GetValue(BorderThicknessDataGridRowProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' This default has the #688CAF colour of the grid border default, but it is a separate brush
    ''' object, so ReferenceEquals between the two defaults is False.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushDataGridRow(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridRowProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Cell border thickness is uniform 1 by default and inherits down the tree. It has no change
    ''' callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(Thickness), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(New Thickness(1.0), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Thickness parts are Doubles, so Thickness(0.5) is accepted and gives half-unit borders on
    ''' all four sides.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneSawRoughingParamPageV) As Thickness
        Return element.GetValue(BorderThicknessDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneSawRoughingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub
    Public Property BorderThicknessDataGridCell As Thickness
        Get
            Return GetValue(BorderThicknessDataGridCellProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The default cell border is Brushes.Transparent. A consumer that pairs it with the cell
    ''' thickness default of 1 keeps a one-unit band on each side that shows whatever lies behind
    ''' the cell.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' An unset page returns the Brushes.Transparent object stored as the default, whose colour has
    ''' alpha 0. Setting any opaque brush makes the cell border show at the cell thickness.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridCell(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneSawRoughingParamPageV, value As Brush)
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
        ' The Brushes.Transparent default is frozen. On the first change, e.OldValue is that
        ' transparent brush.
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The default DataGridHeadersVisibility.Column shows column headers and hides row headers. The
    ''' default must be the enum value itself, because an Integer would not match the registered
    ''' type.
    ''' </summary>
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetHeaderVisibility(element As StoneSawRoughingParamPageV) As DataGridHeadersVisibility
        ' GetValue returns the boxed enum, which is unboxed here. Any value SetValue accepts for
        ' this property is already of this enum type.
        Return element.GetValue(HeaderVisibilityProperty)
    End Function
    ''' <summary>
    ''' The enum is a set of flags: None is 0, Column 1, Row 2 and All 3. Column Or Row gives All,
    ''' which shows both kinds of header.
    ''' </summary>
    Public Shared Sub SetHeaderVisibility(element As StoneSawRoughingParamPageV, value As DataGridHeadersVisibility)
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
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' e.NewValue arrives boxed as a DataGridHeadersVisibility. For example, setting All after
        ' the default reports Column as e.OldValue and All as e.NewValue.
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' XAML names are case-sensitive, so markup and binding paths must write BackGroundHeader with
    ''' the capital G, exactly as registered.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackGroundHeader(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BackGroundHeaderProperty)
    End Function
    Public Shared Sub SetBackGroundHeader(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' ForegroundHeader and ForegroundDataGridRow both start from ControlTextBrush as read when the
    ''' class initialized, so header and row text match until one is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundHeader(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(ForegroundHeaderProperty)
    End Function
    Public Shared Sub SetForegroundHeader(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' The header border shares the #688CAF colour with the grid and row borders, but it is parsed
    ''' into its own brush, so the three can be set apart.
    ''' </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(StoneSawRoughingParamPageV),
                                                                                                                New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#688CAF"), AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBorderBrushHeader(element As StoneSawRoughingParamPageV) As Brush
        Return element.GetValue(BorderBrushHeaderProperty)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As StoneSawRoughingParamPageV, value As Brush)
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
        Dim mycontrol As StoneSawRoughingParamPageV = CType(sender, StoneSawRoughingParamPageV)
    End Sub

    ''' <summary>
    ''' Thickness(0) gives header borders zero width on all sides. BorderBrushHeader has no visible
    ''' effect until this thickness is raised.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Thickness), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(New Thickness(0), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessHeader(element As StoneSawRoughingParamPageV) As Thickness
        Return element.GetValue(BorderThicknessHeaderProperty)
    End Function
    Public Shared Sub SetBorderThicknessHeader(element As StoneSawRoughingParamPageV, value As Thickness)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub
    Public Property BorderThicknessHeader As Thickness
        Get
            Return GetValue(BorderThicknessHeaderProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' FontWeight is a structure. FontWeights.Normal stays the default until the page or an
    ''' ancestor sets another weight, and with Inherits descendants of the page read the same value.
    ''' </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(StoneSawRoughingParamPageV),
                                                                              New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' FontWeights.Normal has OpenType weight 400 and FontWeights.Bold has 700. Calling
    ''' ToOpenTypeWeight on the returned structure gives that number.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(element As StoneSawRoughingParamPageV) As FontWeight
        Return element.GetValue(FontWeightHeaderProperty)
    End Function
    ''' <summary>
    ''' FontWeight.FromOpenTypeWeight accepts weights from 1 to 999 and throws
    ''' ArgumentOutOfRangeException outside that range. A weight built that way is already within
    ''' range when it reaches this setter.
    ''' </summary>
    Public Shared Sub SetFontWeightHeader(element As StoneSawRoughingParamPageV, value As FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub
    Public Property FontWeightHeader As FontWeight
        Get
            Return GetValue(FontWeightHeaderProperty)
        End Get
        Set(value As FontWeight)
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property

#End Region


End Class
