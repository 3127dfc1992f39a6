' Declares the styling settings of StoneSawFinishingParamPageV as dependency properties. They hold
' brushes, thicknesses, an opacity, a font weight, text-typed size and alignment values and a
' DataGrid header mode, each with a default. Each setting is registered once in a Shared field
' through RegisterAttached, with the page as owner, and is reached three ways: Shared GetX and
' SetX accessors that take a page, and an instance property, all using the same GetValue/SetValue
' slot. Settings registered with a change callback also bind two-way by default and are not
' inherited. Settings registered with Inherits have no callback and flow down to the page's
' descendants in the element tree. No call order is needed, because the Shared fields initialize
' before the first page is created and the defaults apply until something sets a value.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class StoneSawFinishingParamPageV

#Region "Property Dependency"

#Region "Base"

#Region "Colors"
#Region "GeneralBackground"
    ''' <summary>
    ''' Registered under the name "GeneralBackground" when the class's Shared fields initialize.
    ''' That string must match the CLR property name and the suffix of the Get/Set accessors for
    ''' XAML to resolve it, so a rename has to change all three together. The default is one
    ''' SolidColorBrush parsed from the hex string at that moment and shared by every page that
    ''' never sets its own value. BindsTwoWayByDefault makes any Binding that targets this property
    ''' default to TwoWay mode, so changes flow back to the source without naming Mode.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "GeneralBackground", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Static half of the attached-property pattern. GetValue yields the local value if one was
    ''' set, otherwise a styled or default value, following WPF's precedence order. The Object it
    ''' returns is narrowed to Brush implicitly.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(GeneralBackgroundProperty)
    End Function
    ''' <summary>
    ''' Stores a local value on the given page, which outranks style setters and the default.
    ''' SetValue throws ArgumentException when the value is not a Brush, and it accepts Nothing
    ''' because Brush is a reference type.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper over the same slot as the Shared accessors, so a value written through
    ''' either is read back by the other. XAML attributes and bindings call SetValue directly and
    ''' skip this wrapper. Logic that must run on every change therefore belongs in the change
    ''' callback, not in this setter.
    ''' </summary>
    Public Property GeneralBackground As Brush
        Get
            Return Me.GetValue(GeneralBackgroundProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this after the effective value changes on sender, with the previous and current
    ''' brushes in e.OldValue and e.NewValue. For reference-typed properties WPF compares old and
    ''' new by reference. Assigning a second brush object with the same colour still raises the
    ''' callback, while assigning the very same object again does not.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' sender arrives as DependencyObject and is narrowed to the page type by implicit
        ' conversion, which raises InvalidCastException if the object is of another type.
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "GeneralForeground"
    ''' <summary>
    ''' Default is the brush returned by SystemColors.WindowTextBrush when the class initialized.
    ''' That stored object remains the default for pages that set nothing, and it is not re-read
    ''' later.
    ''' </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "GeneralForeground", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Reads the effective foreground brush of the given page, or the system text brush captured at
    ''' registration when nothing else supplies one.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(GeneralForegroundProperty)
    End Function
    Public Shared Sub SetGeneralForeground(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    Public Property GeneralForeground As Brush
        Get
            Return Me.GetValue(GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(GeneralForegroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Invoked only for changes on the object that holds the value. The property is not registered
    ''' with Inherits, so descendants of the page never trigger it.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "GeneralBorderBrush"
    ''' <summary>
    ''' Border default parsed once from its hex string. As with the other brush settings without
    ''' Inherits, only the page itself holds the value, so child elements reach it through a binding
    ''' to the page rather than by inheritance.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached(
       "GeneralBorderBrush", GetType(Brush), GetType(StoneSawFinishingParamPageV),
       New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetGeneralBorderBrush(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(GeneralBorderBrushProperty)
    End Function
    Public Shared Sub SetGeneralBorderBrush(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub
    Public Property GeneralBorderBrush As Brush
        Get
            Return Me.GetValue(GeneralBorderBrushProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property

    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderBrushIsMouseOver"
    ''' <summary>
    ''' Holds a brush only; nothing in this class watches the mouse. Whatever element binds to it
    ''' decides when the brush is shown, and a two-way binding from that element can overwrite the
    ''' page's value.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushIsMouseOver", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the hover border brush of the given page; the parameter type limits the Shared
    ''' accessors to pages of this class.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsMouseOverProperty)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return Me.GetValue(BorderBrushIsMouseOverProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderBrushIsFocused"
    ''' <summary>
    ''' Brush-only setting like BorderBrushIsMouseOver, with its own hex default. Focus tracking
    ''' happens wherever the value is consumed, not here.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
      "BorderBrushIsFocused", GetType(Brush), GetType(StoneSawFinishingParamPageV),
      New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsFocused(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsFocusedProperty)
    End Function
    Public Shared Sub SetBorderBrushIsFocused(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub
    Public Property BorderBrushIsFocused As Brush
        Get
            Return Me.GetValue(BorderBrushIsFocusedProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Receives the page whose focus border brush changed; e.NewValue may be Nothing if a caller
    ''' stored Nothing.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region
#End Region

#Region "For Enable-Disable"
#Region "BackgroundBrdEnable"
    ''' <summary>
    ''' Same hex string as GeneralBackground, but parsed separately, so it is a distinct brush
    ''' object. Replacing one of these defaults or values leaves the other untouched.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundBrdEnable", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundBrdEnable(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundBrdEnableProperty)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    ''' <summary>
    ''' Get and Set both go through the single slot registered above; there is no backing field to
    ''' keep in step.
    ''' </summary>
    Public Property BackgroundBrdEnable As Brush
        Get
            Return Me.GetValue(BackgroundBrdEnableProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BackgroundBrdDisable"
    ''' <summary>
    ''' Same hex string as BackgroundBrdEnable, so by default the enabled and disabled backgrounds
    ''' look the same until one of them is set.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundBrdDisable", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the disabled-state background of the given page. Apart from this naming, nothing
    ''' here ties it to IsEnabled.
    ''' </summary>
    Public Shared Function GetBackgroundBrdDisable(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundBrdDisableProperty)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub
    Public Property BackgroundBrdDisable As Brush
        Get
            Return Me.GetValue(BackgroundBrdDisableProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BackgroundTxBlDisable"
    ''' <summary>
    ''' A third brush parsed from that same hex string, for the text-block variant; it stays an
    ''' independent object from the two border backgrounds above.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundTxBlDisable", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#FFFFFF"), AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundTxBlDisable(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return Me.GetValue(BackgroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundTxBlEnable"
    ''' <summary>
    ''' Defaults to the system window-text brush captured at class initialization, the same source
    ''' as GeneralForeground.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundTxBlEnable", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundTxBlEnable(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlEnableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub
    Public Property ForegroundTxBlEnable As Brush
        Get
            Return Me.GetValue(ForegroundTxBlEnableProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Fires for a change of the enabled-state text brush. Pages left at the default never raise
    ''' it, because the default is not a change.
    ''' </summary>
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundTxBlDisable"
    ''' <summary>
    ''' Same default source as ForegroundTxBlEnable, so enabled and disabled text share one colour
    ''' until a caller or binding sets a different brush here.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundTxBlDisable", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundTxBlDisable(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundTxBlDisableProperty)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub
    Public Property ForegroundTxBlDisable As Brush
        Get
            Return Me.GetValue(ForegroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "Property Per TextBox"
#Region "MyBorderGrbThickness"
    ''' <summary>
    ''' Inherits makes any descendant of the page report the page's value for this property unless
    ''' the descendant sets its own. Bindings default to OneWay, and no change callback is attached.
    ''' CType(1, Double) is needed because WPF rejects a default whose type differs from the
    ''' registered type; a bare Integer 1 would make registration throw.
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "MyBorderGrbThickness", GetType(Double), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(CType(1, Double), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The boxed Double from GetValue is unboxed implicitly. When nothing is set, this returns 1.0.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneSawFinishingParamPageV) As Double
        Return element.GetValue(MyBorderGrbThicknessProperty)
    End Function
    ''' <summary>
    ''' A descendant that queries this property after the call sees the new number through
    ''' inheritance, without any binding to the page.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneSawFinishingParamPageV, value As Double)
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub
    ''' <summary>
    ''' Values are not range-checked here. Negative or NaN numbers are stored as given, and any
    ''' limit is up to whatever consumes them.
    ''' </summary>
    Public Property MyBorderGrbThickness As Double
        Get
            Return Me.GetValue(MyBorderGrbThicknessProperty)
        End Get
        Set(value As Double)
            Me.SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property

#End Region

#Region "MyForegroundGrbColor"
    ''' <summary>
    ''' The default is SystemColors.WindowBrush, the system window-background brush, not the
    ''' window-text brush used as the default of the other foreground settings.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "MyForegroundGrbColor", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Qualifies the field with the class name; it is the same Shared field the unqualified
    ''' references use.
    ''' </summary>
    Public Shared Function GetMyForegroundGrbColor(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(StoneSawFinishingParamPageV.MyForegroundGrbColorProperty)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(StoneSawFinishingParamPageV.MyForegroundGrbColorProperty, value)
    End Sub
    Public Property MyForegroundGrbColor As Brush
        Get
            Return Me.GetValue(MyForegroundGrbColorProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised on the page whose value changed. Descendants have no inherited copy of this brush, so
    ''' nothing below the page triggers it.
    ''' </summary>
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#End Region

#End Region

#Region "ComboBox-TextBox"
#Region "BackgroundCmBxTxBl"
    ''' <summary>
    ''' A two-stop LinearGradientBrush whose start and end points are in relative box coordinates.
    ''' ColorConverter.ConvertFromString returns Object, narrowed to Color implicitly. The gradient
    ''' position is t = (x − y + 0.1) / 0.2, so it only varies in a narrow band along the main
    ''' diagonal. The top-left corner (0,0) gives t = 0.5, a mid blend. The top-right corner (1,0)
    ''' gives t = 5.5, padded to the end colour. The bottom-left corner (0,1) gives t = −4.5, padded
    ''' to the start colour.
    ''' </summary>
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundCmBxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New LinearGradientBrush(ColorConverter.ConvertFromString("#E5E5E5"), ColorConverter.ConvertFromString("#F0F0F0"), New Point(0, 0.1), New Point(0.1, 0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the shared gradient object while no value is set; because every page shares it,
    ''' changing it in place would change every page still on the default.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundCmBxTxBl As Brush
        Get
            Return Me.GetValue(BackgroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Fires when a page gets a new background brush object for its combo-box and text styling.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundCmBxTxBl"
    ''' <summary>
    ''' Defaults to the system window-text brush captured at registration, like the other
    ''' text-foreground settings.
    ''' </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundCmBxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundCmBxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundCmBxTxBl As Brush
        Get
            Return Me.GetValue(ForegroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderThicknessCmBxTxBl"
    ''' <summary>
    ''' Thickness(1) sets Left, Top, Right and Bottom all to 1, a uniform one-unit border. Being a
    ''' value type, Thickness is compared by value, so storing a new Thickness(1) over the default
    ''' is not a change. With Inherits and no callback, the value flows down the element tree.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderThicknessCmBxTxBl", GetType(System.Windows.Thickness), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New System.Windows.Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Unboxes the stored Thickness; for a page with nothing set it returns 1 on every side.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneSawFinishingParamPageV) As System.Windows.Thickness
        Return element.GetValue(BorderThicknessCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneSawFinishingParamPageV, value As System.Windows.Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Property Thickness of Borders of ComboBoxes and TextBoxes.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl As System.Windows.Thickness
        Get
            Return Me.GetValue(BorderThicknessCmBxTxBlProperty)
        End Get
        Set(value As System.Windows.Thickness)
            Me.SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

#End Region

#Region "BorderBrushCmBxTxBl"
    ''' <summary>
    ''' Border brush default parsed from its own hex string, separate from GeneralBorderBrush, so
    ''' the combo-box and text-box borders can differ from the general border.
    ''' </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#ACACAC"), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return Me.GetValue(BorderBrushCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised per page when the combo-box and text-box border brush changes; e.NewValue holds the
    ''' brush now in effect.
    ''' </summary>
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "VerticalContentAlignmentCmBxTxBl"
    ''' <summary>
    ''' Stored as the text "Center", not as a VerticalAlignment value. Any caller or binding can
    ''' store arbitrary text, and turning it into an alignment happens wherever the value is
    ''' consumed. Inherits passes the text down to the page's descendants.
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns the text as stored, for example "Center" when nothing was set; no parsing or
    ''' validation happens on the way out.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneSawFinishingParamPageV) As String
        Return element.GetValue(VerticalContentAlignmentCmBxTxBlProperty)
    End Function
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneSawFinishingParamPageV, value As String)
        element.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            Return Me.GetValue(VerticalContentAlignmentCmBxTxBlProperty)
        End Get
        Set(value As String)
            Me.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

#End Region

#Region "HeightCmBxTxBl"
    ''' <summary>
    ''' Height kept as the text "Auto" rather than a Double. Converting it into a layout height
    ''' happens wherever the value is consumed, since this property does no conversion itself.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "HeightCmBxTxBl", GetType(String), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns the height text unchanged. A page with nothing set reports "Auto", and a descendant
    ''' inherits the same text.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(element As StoneSawFinishingParamPageV) As String
        Return element.GetValue(HeightCmBxTxBlProperty)
    End Function
    Public Shared Sub SetHeightCmBxTxBl(element As StoneSawFinishingParamPageV, value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub
    Public Property HeightCmBxTxBl As String
        Get
            Return Me.GetValue(HeightCmBxTxBlProperty)
        End Get
        Set(value As String)
            Me.SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "WidthCmBxTxBl"
    ''' <summary>
    ''' Companion to HeightCmBxTxBl with the same "Auto" text default and the same inheritance.
    ''' Width and height are independent slots, so setting one leaves the other at its own value.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "WidthCmBxTxBl", GetType(String), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns the stored width text; Nothing is possible if a caller stored Nothing, since String
    ''' is a reference type.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(element As StoneSawFinishingParamPageV) As String
        Return element.GetValue(WidthCmBxTxBlProperty)
    End Function
    Public Shared Sub SetWidthCmBxTxBl(element As StoneSawFinishingParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub
    Public Property WidthCmBxTxBl As String
        Get
            Return Me.GetValue(WidthCmBxTxBlProperty)
        End Get
        Set(value As String)
            Me.SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "ForegroundTextBoxCmBxTxBl"
    ''' <summary>
    ''' A second text-foreground brush for the same control group as ForegroundCmBxTxBl. Both
    ''' default to the system window-text brush, so they only diverge once one of them is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Reads through the class-qualified field name, which is the same Shared field as the
    ''' unqualified form.
    ''' </summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(StoneSawFinishingParamPageV.ForegroundTextBoxCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(StoneSawFinishingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            Return Me.GetValue(ForegroundTextBoxCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BackgroundListCmBxTxBl"
    ''' <summary>
    ''' List background parsed from the same hex string as GeneralBackground, but as its own brush
    ''' object.
    ''' </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#FFFFFF"), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundListCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return Me.GetValue(BackgroundListCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called for each page whose list background changes; the bound side of a two-way binding gets
    ''' the new brush back as well.
    ''' </summary>
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#End Region

#Region "CheckBox"
#Region "ForegroundChxTxBl"
    ''' <summary>
    ''' Unlike most brush settings here, this one is registered with Inherits and no callback.
    ''' Descendants of the page therefore report the page's brush directly, and bindings to it
    ''' default to OneWay.
    ''' </summary>
    Public Shared ReadOnly ForegroundChxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundChxTxBl", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns the local, inherited or default brush for the given page. The default is the system
    ''' window-text brush captured at class initialization.
    ''' </summary>
    Public Shared Function GetForegroundChxTxBl(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundChxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundChxTxBl(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundChxTxBlProperty, value)
    End Sub
    Public Property ForegroundChxTxBl As Brush
        Get
            Return Me.GetValue(ForegroundChxTxBlProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundChxTxBlProperty, value)
        End Set
    End Property
#End Region

#End Region

#Region "Checked"

#Region "BackgroundIsChecked"
    ''' <summary>
    ''' Background brush for the checked group, parsed from its hex string. It holds a value only;
    ''' no checked state is read anywhere in this class.
    ''' </summary>
    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundIsChecked", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#DDDDDD"), AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Returns the checked-state background for the given page, with the parsed default when
    ''' nothing has been set.
    ''' </summary>
    Public Shared Function GetBackgroundIsChecked(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundIsCheckedProperty)
    End Function
    Public Shared Sub SetBackgroundIsChecked(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundIsCheckedProperty, value)
    End Sub
    Public Property BackgroundIsChecked As Brush
        Get
            Return Me.GetValue(BackgroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundIsChecked"
    ''' <summary>
    ''' Checked-state text brush, defaulting to the system window-text brush like the unchecked text
    ''' settings. A checked element therefore shows no text-colour difference until this is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundIsChecked", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowTextBrush, AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundIsChecked(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundIsCheckedProperty)
    End Function
    Public Shared Sub SetForegroundIsChecked(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundIsCheckedProperty, value)
    End Sub
    Public Property ForegroundIsChecked As Brush
        Get
            Return Me.GetValue(ForegroundIsCheckedProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Runs per page when the checked-state text brush changes; e.OldValue is the system brush the
    ''' first time a value replaces the default.
    ''' </summary>
    Private Shared Sub ForegroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderBrushIsChecked"
    ''' <summary>
    ''' Border brush for checked elements, parsed from its own hex string. It is separate from
    ''' BorderThicknessIsChecked, which controls the border width.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushIsChecked", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#707070"), AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsChecked(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushIsCheckedProperty)
    End Function
    Public Shared Sub SetBorderBrushIsChecked(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushIsCheckedProperty, value)
    End Sub
    Public Property BorderBrushIsChecked As Brush
        Get
            Return Me.GetValue(BorderBrushIsCheckedProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderThicknessIsChecked"
    ''' <summary>
    ''' Uniform one-unit border width (Thickness(1) on all four sides), inherited down the tree with
    ''' no callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderThicknessIsChecked", GetType(System.Windows.Thickness), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New System.Windows.Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessIsChecked(element As StoneSawFinishingParamPageV) As System.Windows.Thickness
        Return element.GetValue(BorderThicknessIsCheckedProperty)
    End Function
    Public Shared Sub SetBorderThicknessIsChecked(element As StoneSawFinishingParamPageV, value As System.Windows.Thickness)
        element.SetValue(BorderThicknessIsCheckedProperty, value)
    End Sub
    ''' <summary>
    ''' Property Thickness of Borders of checked elements.
    ''' </summary>
    Public Property BorderThicknessIsChecked As System.Windows.Thickness
        Get
            Return Me.GetValue(BorderThicknessIsCheckedProperty)
        End Get
        Set(value As System.Windows.Thickness)
            Me.SetValue(BorderThicknessIsCheckedProperty, value)
        End Set
    End Property
#End Region

#Region "OpacityIsChecked"
    ''' <summary>
    ''' Default 0.3, which as an element Opacity would make it 30 % opaque. No validation callback
    ''' is registered, so values outside the 0 to 1 range are stored unchanged, and any clamping
    ''' depends on the consumer. Inherits passes the number to every descendant that does not set
    ''' its own.
    ''' </summary>
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "OpacityIsChecked", GetType(Double), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(CType(0.3, Double), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Unboxes the stored Double; returns 0.3 when nothing is set on the page or inherited from
    ''' above.
    ''' </summary>
    Public Shared Function GetOpacityIsChecked(element As StoneSawFinishingParamPageV) As Double
        Return element.GetValue(OpacityIsCheckedProperty)
    End Function
    Public Shared Sub SetOpacityIsChecked(element As StoneSawFinishingParamPageV, value As Double)
        element.SetValue(OpacityIsCheckedProperty, value)
    End Sub
    Public Property OpacityIsChecked As Double
        Get
            Return Me.GetValue(OpacityIsCheckedProperty)
        End Get
        Set(value As Double)
            Me.SetValue(OpacityIsCheckedProperty, value)
        End Set
    End Property
#End Region

#End Region

#Region "DataGrid"

#Region "BackgroundDataGrid"
    ''' <summary>
    ''' DataGrid background defaulting to SystemColors.ControlBrush, the system control-face brush,
    ''' read once at class initialization.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundDataGrid", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.ControlBrush, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundDataGrid(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundDataGridProperty)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridProperty, value)
    End Sub
    Public Property BackgroundDataGrid As Brush
        Get
            Return Me.GetValue(BackgroundDataGridProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Receives the page whose DataGrid background changed. As the property does not inherit, only
    ''' the page itself raises it.
    ''' </summary>
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderBrushDataGrid"
    ''' <summary>
    ''' Outer DataGrid border brush parsed from a hex string. BorderBrushDataGridRow and
    ''' BorderBrushHeader use the same string but parse their own objects, so changing one of the
    ''' three leaves the other two alone.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushDataGrid", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#688CAF"), AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGrid(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridProperty, value)
    End Sub
    Public Property BorderBrushDataGrid As Brush
        Get
            Return Me.GetValue(BorderBrushDataGridProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BackgroundDataGridRow"
    ''' <summary>
    ''' Row background defaults to the system window brush, which differs from the grid's
    ''' control-face default above. Rows and grid can therefore look different with no values set.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackgroundDataGridRow", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.WindowBrush, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundDataGridRow(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackgroundDataGridRowProperty)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridRowProperty, value)
    End Sub
    Public Property BackgroundDataGridRow As Brush
        Get
            Return Me.GetValue(BackgroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundDataGridRow"
    ''' <summary>
    ''' Row text brush defaulting to SystemColors.ControlTextBrush, the text counterpart of the
    ''' control-face brush used by the grid background.
    ''' </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundDataGridRow", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.ControlTextBrush, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundDataGridRow(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundDataGridRowProperty)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundDataGridRowProperty, value)
    End Sub
    Public Property ForegroundDataGridRow As Brush
        Get
            Return Me.GetValue(ForegroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Fires for each change of the row text brush on a page; a two-way binding on the row side can
    ''' also trigger it by writing back.
    ''' </summary>
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderThicknessDataGridRow"
    ''' <summary>
    ''' Thickness(1) all round for row borders, inherited down the element tree.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderThicknessDataGridRow", GetType(System.Windows.Thickness), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New System.Windows.Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessDataGridRow(element As StoneSawFinishingParamPageV) As System.Windows.Thickness
        Return element.GetValue(BorderThicknessDataGridRowProperty)
    End Function
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneSawFinishingParamPageV, value As System.Windows.Thickness)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Property Thickness of Borders of DataGridRows.
    ''' </summary>
    Public Property BorderThicknessDataGridRow As System.Windows.Thickness
        Get
            Return Me.GetValue(BorderThicknessDataGridRowProperty)
        End Get
        Set(value As System.Windows.Thickness)
            Me.SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property

#End Region

#Region "BorderBrushDataGridRow"
    ''' <summary>
    ''' Row border brush parsed from the same hex string as BorderBrushDataGrid, so rows and outer
    ''' border match until one is changed.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushDataGridRow", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#688CAF"), AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGridRow(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridRowProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridRowProperty, value)
    End Sub
    Public Property BorderBrushDataGridRow As Brush
        Get
            Return Me.GetValue(BorderBrushDataGridRowProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Raised per page when the row border brush changes; nothing here copies the new brush to the
    ''' grid or header borders.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderThicknessDataGridCell"
    ''' <summary>
    ''' Cell border width, Thickness(1) on each side, inherited. Paired with the transparent default
    ''' brush below, a cell's one-unit border is present in layout but invisible until the brush is
    ''' set.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderThicknessDataGridCell", GetType(System.Windows.Thickness), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New System.Windows.Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns the cell border thickness via the class-qualified field, the same Shared field as
    ''' the unqualified references.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneSawFinishingParamPageV) As System.Windows.Thickness
        Return element.GetValue(StoneSawFinishingParamPageV.BorderThicknessDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneSawFinishingParamPageV, value As System.Windows.Thickness)
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub
    ''' <summary>
    ''' Property Thickness of Borders of DataGridCell.
    ''' </summary>
    Public Property BorderThicknessDataGridCell As System.Windows.Thickness
        Get
            Return Me.GetValue(BorderThicknessDataGridCellProperty)
        End Get
        Set(value As System.Windows.Thickness)
            Me.SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property

#End Region

#Region "BorderBrushDataGridCell"
    ''' <summary>
    ''' Default is Brushes.Transparent, a predefined shared brush, rather than a parsed colour. Cell
    ''' borders take up their width but paint nothing until another brush is set.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushDataGridCell", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.Media.Brushes.Transparent, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGridCell(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushDataGridCellProperty)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridCellProperty, value)
    End Sub
    Public Property BorderBrushDataGridCell As Brush
        Get
            Return Me.GetValue(BorderBrushDataGridCellProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Fires when a page's cell border brush leaves or returns to any brush object, including the
    ''' transparent default set back explicitly.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#End Region

#Region "Header"

#Region "HeaderVisibility"
    ''' <summary>
    ''' Property for Visibility of columns Header of DataGrid.
    ''' </summary>
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Unboxes the stored DataGridHeadersVisibility. The default Column means column headers are
    ''' shown and row headers hidden.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(element As StoneSawFinishingParamPageV) As DataGridHeadersVisibility
        Return element.GetValue(HeaderVisibilityProperty)
    End Function
    ''' <summary>
    ''' Any DataGridHeadersVisibility member is accepted, including flag combinations such as All.
    ''' Values of other types make SetValue throw.
    ''' </summary>
    Public Shared Sub SetHeaderVisibility(element As StoneSawFinishingParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(HeaderVisibilityProperty, value)
    End Sub
    ''' <summary>
    ''' Property for Visibility of columns Header of DataGrid.
    ''' </summary>
    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            Return Me.GetValue(HeaderVisibilityProperty)
        End Get
        Set(value As DataGridHeadersVisibility)
            Me.SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Enum values compare by value, so storing Column again over the Column default does not raise
    ''' this callback.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BackGroundHeader"
    ''' <summary>
    ''' The registered name keeps the capital G of "BackGroundHeader", and the accessors and CLR
    ''' property use the same spelling. XAML has to write it that way too. The default is the system
    ''' control-face brush, the same source as BackgroundDataGrid.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BackGroundHeader", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.ControlBrush, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackGroundHeader(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BackGroundHeaderProperty)
    End Function
    Public Shared Sub SetBackGroundHeader(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BackGroundHeaderProperty, value)
    End Sub
    Public Property BackGroundHeader As Brush
        Get
            Return Me.GetValue(BackGroundHeaderProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "ForegroundHeader"
    ''' <summary>
    ''' Header text brush defaulting to the system control-text brush, the same source as the row
    ''' text default.
    ''' </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ForegroundHeader", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.SystemColors.ControlTextBrush, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundHeader(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(ForegroundHeaderProperty)
    End Function
    Public Shared Sub SetForegroundHeader(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(ForegroundHeaderProperty, value)
    End Sub
    Public Property ForegroundHeader As Brush
        Get
            Return Me.GetValue(ForegroundHeaderProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Called for each page whose header text brush changes; it has no effect on the row
    ''' foreground, which is a separate slot.
    ''' </summary>
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderBrushHeader"
    ''' <summary>
    ''' Header border brush parsed from the same hex string as the grid and row borders, held as its
    ''' own brush object.
    ''' </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "BorderBrushHeader", GetType(Brush), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata((New BrushConverter).ConvertFromString("#688CAF"), AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushHeader(element As StoneSawFinishingParamPageV) As Brush
        Return element.GetValue(BorderBrushHeaderProperty)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As StoneSawFinishingParamPageV, value As Brush)
        element.SetValue(BorderBrushHeaderProperty, value)
    End Sub
    Public Property BorderBrushHeader As Brush
        Get
            Return Me.GetValue(BorderBrushHeaderProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Receives the page whose header border brush changed; the paired thickness below defaults to
    ''' zero.
    ''' </summary>
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawFinishingParamPageV = sender
    End Sub
#End Region

#Region "BorderThicknessHeader"
    ''' <summary>
    ''' Thickness(0) on every side, so header borders have no width by default and BorderBrushHeader
    ''' shows nothing until this is raised. Inherited down the tree, with no callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
       "BorderThicknessHeader", GetType(System.Windows.Thickness), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(New System.Windows.Thickness(0), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessHeader(element As StoneSawFinishingParamPageV) As System.Windows.Thickness
        Return element.GetValue(BorderThicknessHeaderProperty)
    End Function
    Public Shared Sub SetBorderThicknessHeader(element As StoneSawFinishingParamPageV, value As System.Windows.Thickness)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Property Thickness of Borders of Header
    ''' </summary>
    Public Property BorderThicknessHeader As System.Windows.Thickness
        Get
            Return Me.GetValue(BorderThicknessHeaderProperty)
        End Get
        Set(value As System.Windows.Thickness)
            Me.SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property

#End Region

#Region "FontWeightHeader"
    ''' <summary>
    ''' Font weight for headers, defaulting to FontWeights.Normal. FontWeight is a value type, so an
    ''' equal weight stored again counts as no change, and descendants inherit the page's weight.
    ''' </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
       "FontWeightHeader", GetType(System.Windows.FontWeight), GetType(StoneSawFinishingParamPageV),
        New FrameworkPropertyMetadata(System.Windows.FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Unboxes the stored FontWeight struct; Normal is returned when nothing is set or inherited.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(element As StoneSawFinishingParamPageV) As System.Windows.FontWeight
        Return element.GetValue(FontWeightHeaderProperty)
    End Function
    Public Shared Sub SetFontWeightHeader(element As StoneSawFinishingParamPageV, value As System.Windows.FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub
    ''' <summary>
    ''' Same slot as GetFontWeightHeader and SetFontWeightHeader. Setting FontWeights.Bold here is
    ''' seen through the Shared getter and by every descendant that does not set its own value.
    ''' </summary>
    Public Property FontWeightHeader As System.Windows.FontWeight
        Get
            Return Me.GetValue(FontWeightHeaderProperty)
        End Get
        Set(value As System.Windows.FontWeight)
            Me.SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property

#End Region


#End Region


#End Region

#End Region

End Class
