Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class StoneDrillParamPageV
    Inherits UserControl

    ' TextBlock
    ''' <summary> Identifies the <seealso cref="GeneralBackground"/>'s dependency property. </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBackground.</summary>
    Public Shared Function GetGeneralBackground(element As StoneDrillParamPageV) As Brush
        ' Returns the effective value, so a local value, a style setter or a binding on the page
        ' wins over the registered default. That default is a single #FFFFFF brush, parsed once
        ' and shared by every page that sets nothing.
        Return DirectCast(element.GetValue(GeneralBackgroundProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBackground.</summary>
    Public Shared Sub SetGeneralBackground(element As StoneDrillParamPageV, value As Brush)
        ' The property binds two-way by default, so a host binding declared without a Mode also
        ' writes this value back to its source.
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBackground.</summary>
    Public Property GeneralBackground As Brush
        Get
            ' The TextBlock style reads this through a OneTime MultiBinding found by FindAncestor,
            ' together with the element's own DataContext. Each TextBlock therefore takes the
            ' brush once, and a later change does not restyle TextBlocks already shown. The
            ' "Rotation Type" TextBlock sets Background="Transparent" locally, which outranks the
            ' style, so this brush never reaches it.
            Return DirectCast(GetValue(GeneralBackgroundProperty), Brush)
        End Get
        Set(value As Brush)
            ' Nothing is accepted, because a Brush-typed dependency property allows a null
            ' reference. Readers of this property must cope with a missing brush.
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="GeneralForeground"/>'s dependency property. </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralForeground.</summary>
    Public Shared Function GetGeneralForeground(element As StoneDrillParamPageV) As Brush
        ' With nothing set, this returns the WindowTextBrush that SystemColors gave when the type
        ' was first initialized. That one object is shared by every page.
        Return DirectCast(element.GetValue(GeneralForegroundProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralForeground.</summary>
    Public Shared Sub SetGeneralForeground(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralForeground.</summary>
    Public Property GeneralForeground As Brush
        Get
            ' Both the TextBlock style and the BulletDecorator style take their Foreground from
            ' this value with OneTime bindings. Set it before those elements resolve their
            ' bindings, or the change will not show on them.
            Return DirectCast(GetValue(GeneralForegroundProperty), Brush)
        End Get
        Set(value As Brush)
            ' A value set here is local, so it outranks any style setter that targets the page.
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="GeneralBorderBrush"/>'s dependency property. </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBorderBrush.</summary>
    Public Shared Function GetGeneralBorderBrush(element As StoneDrillParamPageV) As Brush
        ' The default is one #CFD1D4 brush, shared by all pages until a page sets its own.
        Return DirectCast(element.GetValue(GeneralBorderBrushProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBorderBrush.</summary>
    Public Shared Sub SetGeneralBorderBrush(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s GeneralBorderBrush.</summary>
    Public Property GeneralBorderBrush As Brush
        Get
            ' This is read once, through a OneTime MultiBinding, by the TextBlock style's
            ' BorderBrush setter.
            Return DirectCast(GetValue(GeneralBorderBrushProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderBrushIsMouseOver"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsMouseOver.</summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneDrillParamPageV) As Brush
        ' The default is a shared #7EB4EA brush. A host binding without a Mode is two-way here,
        ' like the other brush properties.
        Return DirectCast(element.GetValue(BorderBrushIsMouseOverProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsMouseOver.</summary>
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneDrillParamPageV, value As Brush)
        ' The setter takes only a StoneDrillParamPageV. XAML can therefore attach this value to
        ' page instances only, not to arbitrary elements.
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsMouseOver.</summary>
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderBrushIsFocused"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsFocused.</summary>
    Public Shared Function GetBorderBrushIsFocused(element As StoneDrillParamPageV) As Brush
        ' The default is a shared #569DE5 brush, returned as long as nothing local, styled or
        ' bound overrides it.
        Return DirectCast(element.GetValue(BorderBrushIsFocusedProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsFocused.</summary>
    Public Shared Sub SetBorderBrushIsFocused(element As StoneDrillParamPageV, value As Brush)
        ' When a two-way binding is already set on the page, this call pushes the value to the
        ' binding source instead of replacing the binding.
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushIsFocused.</summary>
    Public Property BorderBrushIsFocused As Brush
        Get
            Return DirectCast(GetValue(BorderBrushIsFocusedProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BackgroundBrdEnable"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdEnable.</summary>
    Public Shared Function GetBackgroundBrdEnable(element As StoneDrillParamPageV) As Brush
        ' The default is a #FFFFFF brush. It is a separate object from the GeneralBackground
        ' default, because each registration parses its own.
        Return DirectCast(element.GetValue(BackgroundBrdEnableProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdEnable.</summary>
    Public Shared Sub SetBackgroundBrdEnable(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdEnable.</summary>
    Public Property BackgroundBrdEnable As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdEnableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BackgroundBrdDisable"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdDisable.</summary>
    Public Shared Function GetBackgroundBrdDisable(element As StoneDrillParamPageV) As Brush
        ' Like the enabled variant, this defaults to its own #FFFFFF brush. Enabled and disabled
        ' states look the same until a host sets one of them.
        Return DirectCast(element.GetValue(BackgroundBrdDisableProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdDisable.</summary>
    Public Shared Sub SetBackgroundBrdDisable(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundBrdDisable.</summary>
    Public Property BackgroundBrdDisable As Brush
        Get
            Return DirectCast(GetValue(BackgroundBrdDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BackgroundTxBlDisable"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundTxBlDisable.</summary>
    Public Shared Function GetBackgroundTxBlDisable(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowBrush, captured once at type initialization.
        Return DirectCast(element.GetValue(BackgroundTxBlDisableProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundTxBlDisable.</summary>
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundTxBlDisable.</summary>
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return DirectCast(GetValue(BackgroundTxBlDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundTxBlEnable"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlEnable.</summary>
    Public Shared Function GetForegroundTxBlEnable(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowTextBrush, evaluated once when the type
        ' initializes.
        Return DirectCast(element.GetValue(ForegroundTxBlEnableProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlEnable.</summary>
    Public Shared Sub SetForegroundTxBlEnable(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlEnable.</summary>
    Public Property ForegroundTxBlEnable As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlEnableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundTxBlDisable"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlDisable.</summary>
    Public Shared Function GetForegroundTxBlDisable(element As StoneDrillParamPageV) As Brush
        ' This has the same default as ForegroundTxBlEnable. Disabled text is not told apart from
        ' enabled text unless a host sets a different brush.
        Return DirectCast(element.GetValue(ForegroundTxBlDisableProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlDisable.</summary>
    Public Shared Sub SetForegroundTxBlDisable(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTxBlDisable.</summary>
    Public Property ForegroundTxBlDisable As Brush
        Get
            Return DirectCast(GetValue(ForegroundTxBlDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="MyBorderGrbThickness"/>'s dependency property. </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(CDbl(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyBorderGrbThickness.</summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneDrillParamPageV) As Double
        ' The DirectCast unboxes a Double. It cannot fail, because SetValue rejects values of any
        ' other type with an exception. The value is never Nothing and defaults to 1.
        Return DirectCast(element.GetValue(MyBorderGrbThicknessProperty), Double)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyBorderGrbThickness.</summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneDrillParamPageV, value As Double)
        ' This property is registered with the Inherits option, so the value set on the page flows
        ' down to the elements inside it. It has no change callback and no two-way default. A host
        ' binding without a Mode is therefore one-way.
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyBorderGrbThickness.</summary>
    Public Property MyBorderGrbThickness As Double
        Get
            ' The value is a single Double, so one number stands for every side. For example, 1
            ' means a width of 1 on all four edges wherever a consumer applies it uniformly.
            Return DirectCast(GetValue(MyBorderGrbThicknessProperty), Double)
        End Get
        Set(value As Double)
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property
    ' aggiunto il MyForegroundGrbColor
    ''' <summary> Identifies the <seealso cref="MyForegroundGrbColor"/>'s dependency property. </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundGrbColor.</summary>
    Public Shared Function GetMyForegroundGrbColor(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowBrush, taken once at type initialization and
        ' shared by every page.
        Return DirectCast(element.GetValue(MyForegroundGrbColorProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundGrbColor.</summary>
    Public Shared Sub SetMyForegroundGrbColor(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(MyForegroundGrbColorProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundGrbColor.</summary>
    Public Property MyForegroundGrbColor As Brush
        Get
            ' This is a Brush and may be Nothing if a host assigns Nothing. The default only
            ' applies while no value is set.
            Return DirectCast(GetValue(MyForegroundGrbColorProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ' ComboBox
    ''' <summary> Identifies the <seealso cref="BackgroundCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New LinearGradientBrush(DirectCast(ColorConverter.ConvertFromString("#E5E5E5"), Color), DirectCast(ColorConverter.ConvertFromString("#F0F0F0"), Color), New Point(0, 0.1), New Point(0.1, 0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundCmBxTxBl.</summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneDrillParamPageV) As Brush
        ' The default is one LinearGradientBrush with stops #E5E5E5 at offset 0 and #F0F0F0 at
        ' offset 1. It runs from the relative point (0, 0.1) to (0.1, 0), so the blend covers only
        ' a small corner band. The rest of the area is padded with the end colour, #F0F0F0.
        Return DirectCast(element.GetValue(BackgroundCmBxTxBlProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundCmBxTxBl.</summary>
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneDrillParamPageV, value As Brush)
        ' The "Rotation Type" ComboBox binds its Background here with a plain one-way binding, not
        ' OneTime. A value set here repaints that ComboBox at once.
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundCmBxTxBl.</summary>
    Public Property BackgroundCmBxTxBl As Brush
        Get
            ' The default gradient is one shared instance. Change it by assigning a new brush
            ' rather than editing the returned one, or every page using the default is affected.
            Return DirectCast(GetValue(BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundCmBxTxBl.</summary>
    Public Shared Function GetForegroundCmBxTxBl(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowTextBrush, captured when the type first
        ' initializes.
        Return DirectCast(element.GetValue(ForegroundCmBxTxBlProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundCmBxTxBl.</summary>
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundCmBxTxBl.</summary>
    Public Property ForegroundCmBxTxBl As Brush
        Get
            ' The ComboBox Foreground follows this with a live binding, so later changes show
            ' without reloading the page.
            Return DirectCast(GetValue(ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderThicknessCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessCmBxTxBl.</summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneDrillParamPageV) As Thickness
        ' Thickness is a value type, so the DirectCast unboxes a copy and never yields Nothing.
        ' The default Thickness(1) means 1 on left, top, right and bottom.
        Return DirectCast(element.GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessCmBxTxBl.</summary>
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneDrillParamPageV, value As Thickness)
        ' The "Rotation Type" ComboBox sets BorderThickness="1" locally. A value set here does not
        ' change that ComboBox.
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessCmBxTxBl.</summary>
    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            ' This is registered with Inherits and without a change callback, so elements inside
            ' the page can read the same value.
            Return DirectCast(GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="BorderBrushCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#ACACAC"), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushCmBxTxBl.</summary>
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneDrillParamPageV) As Brush
        ' The default is a shared #ACACAC brush.
        Return DirectCast(element.GetValue(BorderBrushCmBxTxBlProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushCmBxTxBl.</summary>
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushCmBxTxBl.</summary>
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            ' Two consumers follow this value live. The ComboBox binds its BorderBrush here, and
            ' the TextBox style binds TextBoxBase.BorderBrush here with an ordinary binding rather
            ' than a OneTime MultiBinding.
            Return DirectCast(GetValue(BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="VerticalContentAlignmentCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s VerticalContentAlignmentCmBxTxBl.</summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneDrillParamPageV) As String
        ' The value is stored as a String, so no alignment name is checked when it is set. Any
        ' text is accepted, and a wrong one only surfaces where it is parsed.
        Return DirectCast(element.GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s VerticalContentAlignmentCmBxTxBl.</summary>
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneDrillParamPageV, value As String)
        element.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s VerticalContentAlignmentCmBxTxBl.</summary>
    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            ' The TextBox style passes this string, alone, to PaddingTextBoxConverter for the
            ' Padding setter, read once. The same style fixes VerticalContentAlignment to Center
            ' itself, so this string does not change that alignment.
            Return DirectCast(GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
        End Get
        Set(value As String)
            SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="HeightCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeightCmBxTxBl.</summary>
    Public Shared Function GetHeightCmBxTxBl(element As StoneDrillParamPageV) As String
        ' This is a String with the default "Auto", not a Double. Whoever consumes it must turn
        ' the text into a length, and no check happens on set.
        Return DirectCast(element.GetValue(HeightCmBxTxBlProperty), String)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeightCmBxTxBl.</summary>
    Public Shared Sub SetHeightCmBxTxBl(element As StoneDrillParamPageV, value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeightCmBxTxBl.</summary>
    Public Property HeightCmBxTxBl As String
        Get
            ' The "Rotation Type" ComboBox sets Height="20" locally, so this value does not resize
            ' that ComboBox.
            Return DirectCast(GetValue(HeightCmBxTxBlProperty), String)
        End Get
        Set(value As String)
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="WidthCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s WidthCmBxTxBl.</summary>
    Public Shared Function GetWidthCmBxTxBl(element As StoneDrillParamPageV) As String
        ' This is a String defaulting to "Auto", like HeightCmBxTxBl. It is inherited by elements
        ' inside the page and has no change callback.
        Return DirectCast(element.GetValue(WidthCmBxTxBlProperty), String)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s WidthCmBxTxBl.</summary>
    Public Shared Sub SetWidthCmBxTxBl(element As StoneDrillParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s WidthCmBxTxBl.</summary>
    Public Property WidthCmBxTxBl As String
        Get
            Return DirectCast(GetValue(WidthCmBxTxBlProperty), String)
        End Get
        Set(value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="ForegroundTextBoxCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTextBoxCmBxTxBl.</summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowTextBrush, captured once at type initialization.
        Return DirectCast(element.GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTextBoxCmBxTxBl.</summary>
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundTextBoxCmBxTxBl.</summary>
    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            ' The TextBox style reads this as the TextBox Foreground through a OneTime
            ' MultiBinding. The value must be in place before a TextBox resolves its bindings.
            Return DirectCast(GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BackgroundListCmBxTxBl"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundListCmBxTxBl.</summary>
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneDrillParamPageV) As Brush
        ' The default is a shared #FFFFFF brush.
        Return DirectCast(element.GetValue(BackgroundListCmBxTxBlProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundListCmBxTxBl.</summary>
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundListCmBxTxBl.</summary>
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            ' Despite the List in the name, the TextBox style uses this as the TextBox Background,
            ' read once through the MultiBinding.
            Return DirectCast(GetValue(BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ' CheckBox
    ''' <summary> Identifies the <seealso cref="MyForegroundChColor"/>'s dependency property. </summary>
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundChColor", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.White, AddressOf MyForegroundChColor_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundChColor.</summary>
    Public Shared Function GetMyForegroundChColor(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.White, a frozen brush shared across the application.
        Return DirectCast(element.GetValue(MyForegroundChColorProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundChColor.</summary>
    Public Shared Sub SetMyForegroundChColor(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(MyForegroundChColorProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s MyForegroundChColor.</summary>
    Public Property MyForegroundChColor As Brush
        Get
            ' The returned brush may be the shared frozen Brushes.White. Assign a new brush
            ' instead of changing it.
            Return DirectCast(GetValue(MyForegroundChColorProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ' Button
    ''' <summary> Identifies the <seealso cref="BackgroundButton"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundButton", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#DDDDDD"), AddressOf BackgroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundButton.</summary>
    Public Shared Function GetBackgroundButton(element As StoneDrillParamPageV) As Brush
        ' The default is one #DDDDDD brush, shared by every page that leaves it unset.
        Return DirectCast(element.GetValue(BackgroundButtonProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundButton.</summary>
    Public Shared Sub SetBackgroundButton(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundButtonProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundButton.</summary>
    Public Property BackgroundButton As Brush
        Get
            Return DirectCast(GetValue(BackgroundButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundButton"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundButton", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundButton.</summary>
    Public Shared Function GetForegroundButton(element As StoneDrillParamPageV) As Brush
        ' The default is the SystemColors WindowTextBrush, taken once when the type initializes.
        Return DirectCast(element.GetValue(ForegroundButtonProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundButton.</summary>
    Public Shared Sub SetForegroundButton(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundButtonProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundButton.</summary>
    Public Property ForegroundButton As Brush
        Get
            Return DirectCast(GetValue(ForegroundButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderBrushButton"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushButton", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#707070"), AddressOf BorderBrushButton_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushButton.</summary>
    Public Shared Function GetBorderBrushButton(element As StoneDrillParamPageV) As Brush
        ' The default is one shared #707070 brush.
        Return DirectCast(element.GetValue(BorderBrushButtonProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushButton.</summary>
    Public Shared Sub SetBorderBrushButton(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushButtonProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushButton.</summary>
    Public Property BorderBrushButton As Brush
        Get
            Return DirectCast(GetValue(BorderBrushButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderThicknessButton"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderThicknessButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessButton", GetType(Thickness), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessButton.</summary>
    Public Shared Function GetBorderThicknessButton(element As StoneDrillParamPageV) As Thickness
        ' The value is a Thickness, unboxed and never Nothing. The default of 1 on every side
        ' applies until a value is set.
        Return DirectCast(element.GetValue(BorderThicknessButtonProperty), Thickness)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessButton.</summary>
    Public Shared Sub SetBorderThicknessButton(element As StoneDrillParamPageV, value As Thickness)
        element.SetValue(BorderThicknessButtonProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessButton.</summary>
    Public Property BorderThicknessButton As Thickness
        Get
            ' This is registered with Inherits and without a two-way default, unlike the brush
            ' properties above.
            Return DirectCast(GetValue(BorderThicknessButtonProperty), Thickness)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessButtonProperty, value)
        End Set
    End Property
    ' DataGrid
    ''' <summary> Identifies the <seealso cref="BackgroundDataGrid"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGrid.</summary>
    Public Shared Function GetBackgroundDataGrid(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Transparent, so the DataGrid shows whatever lies behind it until
        ' a host sets a brush.
        Return DirectCast(element.GetValue(BackgroundDataGridProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGrid.</summary>
    Public Shared Sub SetBackgroundDataGrid(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGrid.</summary>
    Public Property BackgroundDataGrid As Brush
        Get
            ' The DataGrid style reads this once, through a OneTime MultiBinding with the
            ' element's DataContext. Changing it later leaves existing grids as they are.
            Return DirectCast(GetValue(BackgroundDataGridProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderBrushDataGrid"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Transparent, AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGrid.</summary>
    Public Shared Function GetBorderBrushDataGrid(element As StoneDrillParamPageV) As Brush
        ' The default is Transparent as well. A DataGrid keeps its border width but draws no
        ' visible border until this is set.
        Return DirectCast(element.GetValue(BorderBrushDataGridProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGrid.</summary>
    Public Shared Sub SetBorderBrushDataGrid(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGrid.</summary>
    Public Property BorderBrushDataGrid As Brush
        Get
            ' Like the DataGrid Background, this is taken once by the DataGrid style when each
            ' grid resolves its bindings.
            Return DirectCast(GetValue(BorderBrushDataGridProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub

    ' DataGridRow
    ''' <summary> Identifies the <seealso cref="BackgroundDataGridRow"/>'s dependency property. </summary>
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.White, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGridRow.</summary>
    Public Shared Function GetBackgroundDataGridRow(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.White. The DataGridRow style applies it once per row, as each row
        ' resolves its bindings.
        Return DirectCast(element.GetValue(BackgroundDataGridRowProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGridRow.</summary>
    Public Shared Sub SetBackgroundDataGridRow(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridRowProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackgroundDataGridRow.</summary>
    Public Property BackgroundDataGridRow As Brush
        Get
            ' Rows are created as the grid needs them, so a value set before a row resolves its
            ' binding is what that row shows.
            Return DirectCast(GetValue(BackgroundDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundDataGridRow"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Black, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundDataGridRow.</summary>
    Public Shared Function GetForegroundDataGridRow(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Black, read once per row by the DataGridRow style.
        Return DirectCast(element.GetValue(ForegroundDataGridRowProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundDataGridRow.</summary>
    Public Shared Sub SetForegroundDataGridRow(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundDataGridRowProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundDataGridRow.</summary>
    Public Property ForegroundDataGridRow As Brush
        Get
            Return DirectCast(GetValue(ForegroundDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderThicknessDataGridRow"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(String), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata("0 0 0 1", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridRow.</summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneDrillParamPageV) As String
        ' The value is a String rather than a Thickness, passed to converterThicknessStrConct by
        ' the row style. Read in WPF's left, top, right, bottom order, "0 0 0 1" is a 1-unit line
        ' under each row only.
        Return DirectCast(element.GetValue(BorderThicknessDataGridRowProperty), String)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridRow.</summary>
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneDrillParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridRow.</summary>
    Public Property BorderThicknessDataGridRow As String
        Get
            ' The text is not checked on set. A malformed string is accepted here and only matters
            ' where the converter reads it.
            Return DirectCast(GetValue(BorderThicknessDataGridRowProperty), String)
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="BorderBrushDataGridRow"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridRow.</summary>
    Public Shared Function GetBorderBrushDataGridRow(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Black, the colour of the row border that
        ' BorderThicknessDataGridRow sizes.
        Return DirectCast(element.GetValue(BorderBrushDataGridRowProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridRow.</summary>
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridRowProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridRow.</summary>
    Public Property BorderBrushDataGridRow As Brush
        Get
            ' The row style reads this once per row through a OneTime MultiBinding.
            Return DirectCast(GetValue(BorderBrushDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ' DataGridCell
    ''' <summary> Identifies the <seealso cref="BorderThicknessDataGridCell"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(String), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata("0 0 1 0", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridCell.</summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneDrillParamPageV) As String
        ' The value is a String passed to converterThicknessStrConct by the cell style. Read as
        ' left, top, right, bottom, "0 0 1 0" is a 1-unit line on the right of each cell. Together
        ' with the row's bottom line, this draws the grid lines.
        Return DirectCast(element.GetValue(BorderThicknessDataGridCellProperty), String)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridCell.</summary>
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneDrillParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessDataGridCell.</summary>
    Public Property BorderThicknessDataGridCell As String
        Get
            ' Like the row thickness, this is inherited, has no change callback and is not parsed
            ' until a converter reads it.
            Return DirectCast(GetValue(BorderThicknessDataGridCellProperty), String)
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="BorderBrushDataGridCell"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridCell.</summary>
    Public Shared Function GetBorderBrushDataGridCell(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Black. The cell style applies it once per cell.
        Return DirectCast(element.GetValue(BorderBrushDataGridCellProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridCell.</summary>
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridCellProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushDataGridCell.</summary>
    Public Property BorderBrushDataGridCell As Brush
        Get
            ' Set this before cells resolve their bindings. Cells already created keep the brush
            ' they took.
            Return DirectCast(GetValue(BorderBrushDataGridCellProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ' Header
    ''' <summary> Identifies the <seealso cref="HeaderVisibility"/>'s dependency property. </summary>
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeaderVisibility.</summary>
    Public Shared Function GetHeaderVisibility(element As StoneDrillParamPageV) As DataGridHeadersVisibility
        ' The default, Column, shows column headers and hides row headers. The value is an enum,
        ' so DirectCast unboxes it and it is never Nothing.
        Return DirectCast(element.GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeaderVisibility.</summary>
    Public Shared Sub SetHeaderVisibility(element As StoneDrillParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(HeaderVisibilityProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s HeaderVisibility.</summary>
    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            ' A host binding without a Mode is two-way here, because the registration sets
            ' BindsTwoWayByDefault.
            Return CType(GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set(value As DataGridHeadersVisibility)
            SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BackGroundHeader"/>'s dependency property. </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Gray, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackGroundHeader.</summary>
    Public Shared Function GetBackGroundHeader(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Gray. The column header style reads it once per header.
        Return DirectCast(element.GetValue(BackGroundHeaderProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackGroundHeader.</summary>
    Public Shared Sub SetBackGroundHeader(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BackGroundHeaderProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BackGroundHeader.</summary>
    Public Property BackGroundHeader As Brush
        Get
            ' Column headers take this through a OneTime MultiBinding. Headers already built keep
            ' the brush they received.
            Return DirectCast(GetValue(BackGroundHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="ForegroundHeader"/>'s dependency property. </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Black, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundHeader.</summary>
    Public Shared Function GetForegroundHeader(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Black, read once per header.
        Return DirectCast(element.GetValue(ForegroundHeaderProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundHeader.</summary>
    Public Shared Sub SetForegroundHeader(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(ForegroundHeaderProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s ForegroundHeader.</summary>
    Public Property ForegroundHeader As Brush
        Get
            Return DirectCast(GetValue(ForegroundHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderBrushHeader"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(Brushes.Black, AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushHeader.</summary>
    Public Shared Function GetBorderBrushHeader(element As StoneDrillParamPageV) As Brush
        ' The default is Brushes.Black, used once per header as its BorderBrush.
        Return DirectCast(element.GetValue(BorderBrushHeaderProperty), Brush)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushHeader.</summary>
    Public Shared Sub SetBorderBrushHeader(element As StoneDrillParamPageV, value As Brush)
        element.SetValue(BorderBrushHeaderProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderBrushHeader.</summary>
    Public Property BorderBrushHeader As Brush
        Get
            Return DirectCast(GetValue(BorderBrushHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim wdwLst = CType(sender, StoneDrillParamPageV)
    End Sub
    ''' <summary> Identifies the <seealso cref="BorderThicknessHeader"/>'s dependency property. </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Double), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(CDbl(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessHeader.</summary>
    Public Shared Function GetBorderThicknessHeader(element As StoneDrillParamPageV) As Double
        ' The value is a Double defaulting to 1. The header style passes it to
        ' converterStringFromThick to produce the header BorderThickness. A single number cannot
        ' give different widths per side.
        Return DirectCast(element.GetValue(BorderThicknessHeaderProperty), Double)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessHeader.</summary>
    Public Shared Sub SetBorderThicknessHeader(element As StoneDrillParamPageV, value As Double)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s BorderThicknessHeader.</summary>
    Public Property BorderThicknessHeader As Double
        Get
            ' The value is unboxed from a Double and never Nothing. It is inherited by elements
            ' inside the page.
            Return DirectCast(GetValue(BorderThicknessHeaderProperty), Double)
        End Get
        Set(value As Double)
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property
    ''' <summary> Identifies the <seealso cref="FontWeightHeader"/>'s dependency property. </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(StoneDrillParamPageV), New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s FontWeightHeader.</summary>
    Public Shared Function GetFontWeightHeader(element As StoneDrillParamPageV) As FontWeight
        ' The default is FontWeights.Normal. FontWeight is a structure, so the DirectCast unboxes
        ' a copy.
        Return DirectCast(element.GetValue(FontWeightHeaderProperty), FontWeight)
    End Function
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s FontWeightHeader.</summary>
    Public Shared Sub SetFontWeightHeader(element As StoneDrillParamPageV, value As FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub
    ''' <summary> Gets or sets <seealso cref="StoneDrillParamPageV"/>'s FontWeightHeader.</summary>
    Public Property FontWeightHeader As FontWeight
        Get
            ' This is registered with Inherits and without a change callback or two-way default,
            ' so a host binding without a Mode stays one-way.
            Return DirectCast(GetValue(FontWeightHeaderProperty), FontWeight)
        End Get
        Set(value As FontWeight)
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property
End Class
