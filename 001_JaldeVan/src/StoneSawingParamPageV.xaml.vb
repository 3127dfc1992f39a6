' Holds the appearance settings of a WPF page control as attached dependency properties owned by
' the page class: brushes, thicknesses, an opacity, alignment and size strings, a font weight and
' a DataGrid header mode. Each setting follows one pattern: a Shared registration with its default
' value, a Shared Get/Set pair that XAML uses for attached syntax, and an instance property that
' reads and writes the same slot through GetValue and SetValue. Values live in the property system
' of each page instance, so a style, binding or direct set on one page changes only that page and,
' for inheriting settings, its descendants. The brush settings and the header mode mostly bind
' two-way by default and route changes to a Shared callback, while the thickness, opacity, string
' and font settings carry the Inherits flag instead so nested elements receive them without a
' binding. No call order is needed beyond class initialization, which runs all the registrations
' once before the first use of the type.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class StoneSawingParamPageV
    Inherits UserControl

#Region "DESIGNER PROPERTIES"

#Region "General mostly used for LinearGradientBrush"
#Region "GeneralBackground"
    ''' <summary>
    ''' Registers GeneralBackground as an attached property owned by the page, so one key serves
    ''' both as a normal property of the page and as attached syntax in XAML. The default brush is
    ''' parsed once from a six-digit hex string, which BrushConverter reads as fully opaque; a
    ''' malformed string here would fail the type's initialization and with it every use of the
    ''' class. BindsTwoWayByDefault makes a binding that names no Mode write changes back to its
    ''' source.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The Shared Get and Set pair is what makes the property usable with attached syntax in XAML;
    ''' because the element parameter is typed as the page, that syntax accepts only this page type,
    ''' although any element can still read the key through GetValue.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As StoneSawingParamPageV) As Brush
        ' Returns the effective value after WPF precedence is applied: a local value first, then
        ' style or binding values, then the registered default. A Brush property can be set to
        ' Nothing, and then this returns Nothing rather than the default.
        Return CType(element.GetValue(StoneSawingParamPageV.GeneralBackgroundProperty), Brush)
    End Function
    ''' <summary>
    ''' Set Background for control 
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneSawingParamPageV, value As Brush)
        ' Writes a local value, which outranks style setters and the default; calling ClearValue
        ' with the same key removes it so the lower-precedence value shows again. The change
        ' callback fires only when the effective value really differs from the old one.
        element.SetValue(StoneSawingParamPageV.GeneralBackgroundProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the background color.
    ''' </summary>
    Public Property GeneralBackground() As Brush
        Get
            ' Reads the same storage slot as GetGeneralBackground(Me), so both forms return the
            ' same brush.
            Return CType(Me.GetValue(StoneSawingParamPageV.GeneralBackgroundProperty), Brush)
        End Get
        Set
            ' XAML loading, bindings and animations call SetValue with the key directly and bypass
            ' this setter, so code added here would not run for them; per-change logic belongs in
            ' the registered callback.
            Me.SetValue(StoneSawingParamPageV.GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Invoked by the property system after the effective value changes on sender, with
        ' e.OldValue and e.NewValue holding the two brushes; it is not raised when the default
        ' first applies. As the property is attached, sender can be any DependencyObject carrying
        ' it, and the cast throws InvalidCastException if sender is not this page.
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "GeneralForeground"
    'Colore del Testo della window e selezione testo
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default of GeneralForeground is the brush object that SystemColors.WindowTextBrush
    ''' returned while the class was initializing; that object is stored once in the registration.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.GeneralForegroundProperty), Brush)
    End Function

    ''' <summary>
    ''' Set Foreground for control 
    ''' </summary>
    Public Shared Sub SetGeneralForeground(element As StoneSawingParamPageV, value As Brush)
        ' Passing Nothing stores Nothing as the local value, which is not the same as clearing it:
        ' only ClearValue with this key brings the WindowTextBrush default back.
        element.SetValue(StoneSawingParamPageV.GeneralForegroundProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the foreground color.
    ''' </summary>
    Public Property GeneralForeground() As Brush
        Get
            ' Since this wrapper and the Shared accessors share one key, a value set by a style, a
            ' binding or SetGeneralForeground is exactly what this getter reports.
            Return CType(Me.GetValue(StoneSawingParamPageV.GeneralForegroundProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.GeneralForegroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The callback is Shared and receives the page as sender, so any instance state it touches
        ' must be reached through myControl; Me does not exist inside a Shared method.
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "GeneralBorderBrush"
    ''' <summary>
    ''' The #CFD1D4 default is parsed once during class initialization. ConvertFromString returns
    ''' Object and CType narrows it to Brush, which succeeds because BrushConverter produces a
    ''' SolidColorBrush for hex color text.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetGeneralBorderBrush(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.GeneralBorderBrushProperty), Brush)
    End Function
    ''' <summary>
    ''' Set GeneralBorderBrush for control 
    ''' </summary>
    Public Shared Sub SetGeneralBorderBrush(element As StoneSawingParamPageV, value As Brush)
        ' Takes the page itself rather than any DependencyObject, so callers need a typed
        ' reference to the page to use this helper; element must not be Nothing, since SetValue is
        ' called on it directly and Nothing raises NullReferenceException.
        element.SetValue(StoneSawingParamPageV.GeneralBorderBrushProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the GeneralBorderBrush.
    ''' </summary>
    Public Property GeneralBorderBrush() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.GeneralBorderBrushProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.GeneralBorderBrushProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Referenced through AddressOf in the metadata above, so renaming it requires changing
        ' that reference, and its parameters must keep the PropertyChangedCallback shape of a
        ' DependencyObject and a DependencyPropertyChangedEventArgs.
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region


#End Region

#Region "BorderBrushIsMouseOver"
    ''' <summary>
    ''' Default #7EB4EA. This class only stores the brush and does not watch IsMouseOver itself, so
    ''' a switch to it on hover happens wherever the property is bound.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsMouseOver(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushIsMouseOverProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushIsMouseOver for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneSawingParamPageV, value As Brush)
        ' A value set here belongs to one page: another page instance keeps its own default or
        ' local value, because dependency property values live in each object and the Shared field
        ' only holds the key.
        element.SetValue(StoneSawingParamPageV.BorderBrushIsMouseOverProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushIsMouseOver.
    ''' </summary>
    Public Property BorderBrushIsMouseOver() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' Any change of the effective value raises this callback, whether it came from the source
        ' of a two-way binding, a style or a direct local set.
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderBrushIsFocused"
    ''' <summary>
    ''' Default #569DE5, which differs from the hover default #7EB4EA, so a consumer using both
    ''' brushes can show focus and hover differently without either being set.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsFocused(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushIsFocusedProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushIsFocused for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushIsFocused(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushIsFocusedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushIsFocused.
    ''' </summary>
    Public Property BorderBrushIsFocused() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushIsFocusedProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushIsFocusedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' sender is the object whose value changed, not the object that performed the set; for a
        ' change caused by a style or binding on this page it is still the page.
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region


#Region "BackgroundBrdEnable"
    ''' <summary>
    ''' Default #FFFFFF. BackgroundBrdDisable and BackgroundTxBlDisable start from the same text, so
    ''' the enabled and disabled backgrounds look identical until one of them is changed.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundBrdEnable(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundBrdEnableProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundBrdEnable for control 
    ''' </summary>
    Public Shared Sub SetBackgroundBrdEnable(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BackgroundBrdEnableProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundBrdEnable.
    ''' </summary>
    Public Property BackgroundBrdEnable() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundBrdEnableProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundBrdEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BackgroundBrdDisable"
    ''' <summary>
    ''' Each registration creates its own brush from the string, so the enabled and disabled
    ''' defaults are separate objects: comparing them with Is gives False, while their Color values
    ''' are equal.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundBrdDisable(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundBrdDisableProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundBrdDisable for control 
    ''' </summary>
    Public Shared Sub SetBackgroundBrdDisable(element As StoneSawingParamPageV, value As Brush)
        ' Setting only this property leaves BackgroundBrdEnable at its default; the two are
        ' independent keys and no code here links them.
        element.SetValue(StoneSawingParamPageV.BackgroundBrdDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundBrdDisable.
    ''' </summary>
    Public Property BackgroundBrdDisable() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundBrdDisableProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundBrdDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BackgroundTxBlDisable"
    ''' <summary>
    ''' Background del TextBlock se disable
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' BackgroundTxBlDisable has no enabled background counterpart among these registrations, only
    ''' the foreground pair that follows; its default is a further #FFFFFF brush parsed at class
    ''' initialization.
    ''' </summary>
    Public Shared Function GetBackgroundTxBlDisable(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundTxBlDisableProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundTxBlDisable for control 
    ''' </summary>
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneSawingParamPageV, value As Brush)
        ' As with the other setters, the value is stored as a local value on the given page only;
        ' elements inside the page see it only if they bind to it, because this registration has
        ' no Inherits flag.
        element.SetValue(StoneSawingParamPageV.BackgroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundTxBlDisable.
    ''' </summary>
    Public Property BackgroundTxBlDisable() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundTxBlDisableProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundTxBlEnable"
    ''' <summary>
    ''' Foreground del TextBlock se enable
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable both default to SystemColors.WindowTextBrush,
    ''' so enabled and disabled text look alike until one of them is set to another brush.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundTxBlEnableProperty), Brush)
    End Function
    ''' <summary>
    ''' Set ForegroundTxBlEnable for control 
    ''' </summary>
    Public Shared Sub SetForegroundTxBlEnable(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.ForegroundTxBlEnableProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundTxBlEnable.
    ''' </summary>
    Public Property ForegroundTxBlEnable() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundTxBlEnableProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundTxBlDisable"
    ''' <summary>
    ''' Foreground del TextBlock se disable
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' element must not be Nothing: GetValue is called on it without a check, so Nothing raises
    ''' NullReferenceException rather than returning the default.
    ''' </summary>
    Public Shared Function GetForegroundTxBlDisable(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundTxBlDisableProperty), Brush)
    End Function
    ''' <summary>
    ''' Set ForegroundTxBlDisable for control 
    ''' </summary>
    Public Shared Sub SetForegroundTxBlDisable(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.ForegroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundTxBlDisable.
    ''' </summary>
    Public Property ForegroundTxBlDisable() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundTxBlDisableProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "MyBorderGrbThickness"
    ''' <summary>
    ''' Spessore del bordo del group
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' MyBorderGrbThickness is one Double, not a Thickness, and carries
    ''' FrameworkPropertyMetadataOptions.Inherits, so a value set on the page flows to descendants
    ''' in the element tree that hold no value of their own. The default must box a Double: writing
    ''' 1 instead of 1.0 would box an Integer and make registration throw ArgumentException during
    ''' class initialization.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneSawingParamPageV) As Double
        ' CType unboxes the stored Double; because the registered type is a value type, the slot
        ' never holds Nothing and this getter cannot return it.
        Return CType(element.GetValue(StoneSawingParamPageV.MyBorderGrbThicknessProperty), Double)
    End Function
    ''' <summary>
    ''' Set MyBorderGrbThickness for control 
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneSawingParamPageV, value As Double)
        ' No validation or coercion callback is registered, so zero, negative numbers or NaN are
        ' stored as given; any limits must come from the code that uses the value. SetValue
        ' refuses Nothing for this Double key with ArgumentException.
        element.SetValue(StoneSawingParamPageV.MyBorderGrbThicknessProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the Thickness.
    ''' </summary>
    Public Property MyBorderGrbThickness() As Double
        Get
            ' Unlike most brush settings, this one has no change callback and no two-way default,
            ' so a binding without an explicit Mode updates it one way only.
            Return CType(Me.GetValue(StoneSawingParamPageV.MyBorderGrbThicknessProperty), Double)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.MyBorderGrbThicknessProperty, value)
        End Set
    End Property
#End Region

#Region "MyForegroundGrbColor"
    ''' <summary>
    ''' MyForegroundGrbColor defaults to SystemColors.WindowBrush, the system window background
    ''' brush, taken once at class initialization and stored in the registration.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(SystemColors.WindowBrush, Brush), AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetMyForegroundGrbColor(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.MyForegroundGrbColorProperty), Brush)
    End Function
    ''' <summary>
    ''' Set MyForegroundGrbColor for control 
    ''' </summary>
    Public Shared Sub SetMyForegroundGrbColor(element As StoneSawingParamPageV, value As Brush)
        ' Setting a brush here affects only the given page; this registration has no Inherits
        ' flag, so descendants reach the value only by binding to it.
        element.SetValue(StoneSawingParamPageV.MyForegroundGrbColorProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the MyForegroundGrbColor.
    ''' </summary>
    Public Property MyForegroundGrbColor() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.MyForegroundGrbColorProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.MyForegroundGrbColorProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ComboBox & TextBox"
#Region "BackgroundCmBxTxBl"
    ''' <summary>
    ''' The default is a LinearGradientBrush from #E5E5E5 at start point (0, 0.1) to #F0F0F0 at end
    ''' point (0.1, 0), relative to the painted element's bounds. The blend position works out to 5x
    ''' - 5y + 0.5, so it varies only across a narrow diagonal band: the center (0.5, 0.5) gets 0.5,
    ''' an even mix, the top-right corner (1, 0) gets 5.5 and is padded with the end color, the
    ''' bottom-left corner (0, 1) gets -4.5 and takes the start color. The Object from
    ''' ColorConverter becomes a Color only because Option Strict is Off.
    ''' </summary>
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(New LinearGradientBrush(ColorConverter.ConvertFromString("#E5E5E5"), ColorConverter.ConvertFromString("#F0F0F0"), New Point(0, 0.1), New Point(0.1, 0.0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundCmBxTxBl(element As StoneSawingParamPageV) As Brush
        ' The getter hands back the gradient typed as Brush; callers wanting its stops must cast
        ' to LinearGradientBrush, and that cast fails once a solid brush has replaced the default.
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundCmBxTxBlProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneSawingParamPageV, value As Brush)
        ' Assigning any brush replaces the gradient entirely; its colors and points apply only
        ' while no other value is set on the page.
        element.SetValue(StoneSawingParamPageV.BackgroundCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundCmBxTxBl.
    ''' </summary>
    Public Property BackgroundCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundCmBxTxBl"
    ''' <summary>
    ''' ForegroundCmBxTxBl defaults to WindowTextBrush, the same default as
    ''' ForegroundTextBoxCmBxTxBl below, so the two text brushes match until set separately.
    ''' </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundCmBxTxBl(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundCmBxTxBlProperty), Brush)
    End Function

    ''' <summary>
    ''' Set ForegroundCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneSawingParamPageV, value As Brush)
        ' Stores the brush on the page only; bindings that target this property write back to
        ' their source by default because of BindsTwoWayByDefault.
        element.SetValue(StoneSawingParamPageV.ForegroundCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundCmBxTxBl.
    ''' </summary>
    Public Property ForegroundCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderThicknessCmBxTxBl"
    ''' <summary>
    ''' Thickness(1) sets Left, Top, Right and Bottom to 1 each. With Inherits, descendant elements
    ''' receive the page's value unless they hold their own, and no change callback runs for it.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneSawingParamPageV) As Thickness
        ' Thickness is a structure, so this returns a copy: changing Left on the result leaves the
        ' stored value untouched, and a new Thickness must be passed to the setter to change it.
        Return CType(element.GetValue(StoneSawingParamPageV.BorderThicknessCmBxTxBlProperty), Thickness)
    End Function
    ''' <summary>
    ''' Set BorderThicknessCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneSawingParamPageV, value As Thickness)
        ' A value such as New Thickness(0, 0, 0, 2) sets only the bottom edge to 2, since the
        ' four-argument form takes left, top, right and bottom in that order.
        element.SetValue(StoneSawingParamPageV.BorderThicknessCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderThicknessCmBxTxBl.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl() As Thickness
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "BorderBrushCmBxTxBl"
    ''' <summary>
    ''' Default #ACACAC, separate from the #CFD1D4 default of GeneralBorderBrush; the two keys are
    ''' stored independently, so changing one leaves the other as it was.
    ''' </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushCmBxTxBlProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushCmBxTxBl.
    ''' </summary>
    Public Property BorderBrushCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "VerticalContentAlignmentCmBxTxBl"
    ''' <summary>
    ''' Centra l'obj verticalmente all'interno del ListBoxItem e di conseguenza del ListBox
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' The alignment is stored as the String "Center", not as a VerticalAlignment value, and no
    ''' check is made on the text, so values such as "center" or "Middle" are stored unchanged and
    ''' left to whatever consumes them.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneSawingParamPageV) As String
        Return CType(element.GetValue(StoneSawingParamPageV.VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function
    ''' <summary>
    ''' Set VerticalContentAlignmentCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneSawingParamPageV, value As String)
        ' Being Inherits, the text set here on the page reaches descendants that have no local
        ' value, without any binding.
        element.SetValue(StoneSawingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the VerticalContentAlignmentCmBxTxBl.
    ''' </summary>
    Public Property VerticalContentAlignmentCmBxTxBl() As String
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.VerticalContentAlignmentCmBxTxBlProperty), String)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "HeightCmBxTxBl"
    ''' <summary>
    ''' HeightCmBxTxBl holds text with "Auto" as default, not a Double; being String-typed, any text
    ''' is accepted without parsing, and being Inherits, the page value reaches descendants.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetHeightCmBxTxBl(element As StoneSawingParamPageV) As String
        Return CType(element.GetValue(StoneSawingParamPageV.HeightCmBxTxBlProperty), String)
    End Function
    ''' <summary>
    ''' Set HeightCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetHeightCmBxTxBl(element As StoneSawingParamPageV, value As String)
        ' Nothing is accepted for this String key and then reads back as Nothing, which differs
        ' from ClearValue, after which "Auto" returns.
        element.SetValue(StoneSawingParamPageV.HeightCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the HeightCmBxTxBl.
    ''' </summary>
    Public Property HeightCmBxTxBl() As String
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.HeightCmBxTxBlProperty), String)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.HeightCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "WidthCmBxTxBl"
    ''' <summary>
    ''' WidthCmBxTxBl mirrors the height setting: same String type, same "Auto" default, same
    ''' Inherits flag and no change callback.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetWidthCmBxTxBl(element As StoneSawingParamPageV) As String
        Return CType(element.GetValue(StoneSawingParamPageV.WidthCmBxTxBlProperty), String)
    End Function
    ''' <summary>
    ''' Set WidthCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetWidthCmBxTxBl(element As StoneSawingParamPageV, value As String)
        ' The width and height are separate keys, so setting one leaves the other at "Auto".
        element.SetValue(StoneSawingParamPageV.WidthCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the WidthCmBxTxBl.
    ''' </summary>
    Public Property WidthCmBxTxBl() As String
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.WidthCmBxTxBlProperty), String)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.WidthCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "ForegroundTextBoxCmBxTxBl"
    ''' <summary>
    ''' ForegroundTextBoxCmBxTxBl defaults to WindowTextBrush read at class initialization and, like
    ''' the other brush settings of this group, binds two-way by default.
    ''' </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function

    ''' <summary>
    ''' Set ForegroundTextBoxCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneSawingParamPageV, value As Brush)
        ' The value set here stays on the page; this key has no Inherits flag, so nested text
        ' boxes see it only through a binding.
        element.SetValue(StoneSawingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundTextBoxCmBxTxBl.
    ''' </summary>
    Public Property ForegroundTextBoxCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BackgroundListCmBxTxBl"
    ''' <summary>
    ''' Default #FFFFFF, parsed into its own brush object, distinct from the other #FFFFFF defaults
    ''' even though the colors are equal.
    ''' </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundListCmBxTxBlProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundListCmBxTxBl for control 
    ''' </summary>
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneSawingParamPageV, value As Brush)
        ' Setting this brush affects only BackgroundListCmBxTxBl; the gradient default of
        ' BackgroundCmBxTxBl is a separate key and stays as it was.
        element.SetValue(StoneSawingParamPageV.BackgroundListCmBxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundListCmBxTxBl.
    ''' </summary>
    Public Property BackgroundListCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region
#End Region

#Region "CheckBox"
#Region "ForegroundChxTxBl"
    ''' <summary>
    ''' ForegroundChxTxBl is the only Brush setting registered with Inherits instead of a callback
    ''' and a two-way default, so the brush set on the page reaches nested elements by inheritance,
    ''' while a binding to it that names no Mode is one-way.
    ''' </summary>
    Public Shared ReadOnly ForegroundChxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundChxTxBl", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetForegroundChxTxBl(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundChxTxBlProperty), Brush)
    End Function

    ''' <summary>
    ''' Set ForegroundChxTxBl for control 
    ''' </summary>
    Public Shared Sub SetForegroundChxTxBl(element As StoneSawingParamPageV, value As Brush)
        ' A local value set here becomes the inherited value for descendants of the page; a
        ' descendant that sets its own value keeps that instead.
        element.SetValue(StoneSawingParamPageV.ForegroundChxTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundChxTxBl.
    ''' </summary>
    Public Property ForegroundChxTxBl() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundChxTxBlProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundChxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "BackgroundIsChecked"
    ''' <summary>
    ''' Default #DDDDDD, parsed once at class initialization; the key binds two-way by default and
    ''' reports changes to the callback below.
    ''' </summary>
    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundIsChecked", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#DDDDDD"), Brush), AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundIsChecked(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundIsCheckedProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundIsChecked for control 
    ''' </summary>
    Public Shared Sub SetBackgroundIsChecked(element As StoneSawingParamPageV, value As Brush)
        ' As with the other brush setters, a Nothing value is stored as given rather than falling
        ' back to the #DDDDDD default.
        element.SetValue(StoneSawingParamPageV.BackgroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundIsChecked.
    ''' </summary>
    Public Property BackgroundIsChecked() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundIsCheckedProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundIsChecked"
    ''' <summary>
    ''' ForegroundIsChecked defaults to WindowTextBrush, the same default as ForegroundChxTxBl, but
    ''' without inheritance, so nested elements reach it only through a binding.
    ''' </summary>
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundIsChecked", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(SystemColors.WindowTextBrush, Brush), AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundIsChecked(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundIsCheckedProperty), Brush)
    End Function

    ''' <summary>
    ''' Set ForegroundIsChecked for control 
    ''' </summary>
    Public Shared Sub SetForegroundIsChecked(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.ForegroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundIsChecked.
    ''' </summary>
    Public Property ForegroundIsChecked() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundIsCheckedProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderBrushIsChecked"
    ''' <summary>
    ''' Default #707070, parsed once at class initialization into a SolidColorBrush.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsChecked", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#707070"), Brush), AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsChecked(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushIsCheckedProperty), Brush)
    End Function

    ''' <summary>
    ''' Set BorderBrushIsChecked for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushIsChecked(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushIsChecked.
    ''' </summary>
    Public Property BorderBrushIsChecked() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushIsCheckedProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushIsCheckedProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushIsChecked_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderThicknessIsChecked"
    ''' <summary>
    ''' BorderThicknessIsChecked, like the other Thickness settings except the header one, starts at
    ''' 1 on all four sides and is passed down by inheritance.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessIsChecked", GetType(Thickness), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Returns a copy of the stored structure; edits to the copy never reach the page until passed
    ''' back through SetBorderThicknessIsChecked.
    ''' </summary>
    Public Shared Function GetBorderThicknessIsChecked(element As StoneSawingParamPageV) As Thickness
        Return CType(element.GetValue(StoneSawingParamPageV.BorderThicknessIsCheckedProperty), Thickness)
    End Function
    ''' <summary>
    ''' Set BorderThicknessIsChecked for control 
    ''' </summary>
    Public Shared Sub SetBorderThicknessIsChecked(element As StoneSawingParamPageV, value As Thickness)
        element.SetValue(StoneSawingParamPageV.BorderThicknessIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderThicknessIsChecked.
    ''' </summary>
    Public Property BorderThicknessIsChecked() As Thickness
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderThicknessIsCheckedProperty), Thickness)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderThicknessIsCheckedProperty, value)
        End Set
    End Property
#End Region

#Region "OpacityIsChecked"
    ''' <summary>
    ''' OpacityIsChecked defaults to 0.3, a Double as the registered type requires. No coercion
    ''' callback exists, so values below 0 or above 1 are stored exactly as given.
    ''' </summary>
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty = DependencyProperty.RegisterAttached("OpacityIsChecked", GetType(Double), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(0.3, FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetOpacityIsChecked(element As StoneSawingParamPageV) As Double
        Return CType(element.GetValue(StoneSawingParamPageV.OpacityIsCheckedProperty), Double)
    End Function
    ''' <summary>
    ''' Set OpacityIsChecked for control 
    ''' </summary>
    Public Shared Sub SetOpacityIsChecked(element As StoneSawingParamPageV, value As Double)
        ' Setting 0.5 here stores 0.5 for the page and, through Inherits, for its descendants
        ' without a local value; the default 0.3 returns only after ClearValue.
        element.SetValue(StoneSawingParamPageV.OpacityIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the OpacityIsChecked.
    ''' </summary>
    Public Property OpacityIsChecked() As Double
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.OpacityIsCheckedProperty), Double)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.OpacityIsCheckedProperty, value)
        End Set
    End Property
#End Region
#End Region


#Region "DataGrid"
#Region "BackgroundDataGrid"
    ''' <summary>
    ''' SystemColors.ControlBrush is already a SolidColorBrush, so it is passed without CType;
    ''' BackGroundHeader uses the same default brush object.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundDataGrid(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundDataGridProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundDataGrid for control 
    ''' </summary>
    Public Shared Sub SetBackgroundDataGrid(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BackgroundDataGridProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundDataGrid.
    ''' </summary>
    Public Property BackgroundDataGrid() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundDataGridProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundDataGridProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderBrushDataGrid"
    ''' <summary>
    ''' #688CAF is the default text for three borders: the DataGrid, its rows and its header. Each
    ''' registration parses its own brush, so any one can be changed without affecting the others.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGrid(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushDataGridProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushDataGrid for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGrid(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushDataGridProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushDataGrid.
    ''' </summary>
    Public Property BorderBrushDataGrid() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushDataGridProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushDataGridProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region
#Region "BackgroundDataGridRow"
    ''' <summary>
    ''' BackgroundDataGridRow defaults to SystemColors.WindowBrush, as MyForegroundGrbColor does,
    ''' read once while the class initializes.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundDataGridRow(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackgroundDataGridRowProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackgroundDataGridRow for control 
    ''' </summary>
    Public Shared Sub SetBackgroundDataGridRow(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BackgroundDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackgroundDataGridRow.
    ''' </summary>
    Public Property BackgroundDataGridRow() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackgroundDataGridRowProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackgroundDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundDataGridRow"
    ''' <summary>
    ''' ForegroundDataGridRow defaults to SystemColors.ControlTextBrush, the same default as
    ''' ForegroundHeader, so row and header text match until one is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundDataGridRow(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundDataGridRowProperty), Brush)
    End Function
    ''' <summary>
    ''' Set ForegroundDataGridRow for control 
    ''' </summary>
    Public Shared Sub SetForegroundDataGridRow(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.ForegroundDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundDataGridRow.
    ''' </summary>
    Public Property ForegroundDataGridRow() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundDataGridRowProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundDataGridRowProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderThicknessDataGridRow"
    ''' <summary>
    ''' Row border thickness starts at 1 on each side and is passed down by inheritance, with no
    ''' change callback.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(Thickness), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Unboxes the stored Thickness; the result is a copy, so the stored value changes only through
    ''' the setter.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneSawingParamPageV) As Thickness
        Return CType(element.GetValue(StoneSawingParamPageV.BorderThicknessDataGridRowProperty), Thickness)
    End Function
    ''' <summary>
    ''' Set BorderThicknessDataGridRow for control 
    ''' </summary>
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneSawingParamPageV, value As Thickness)
        element.SetValue(StoneSawingParamPageV.BorderThicknessDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderThicknessDataGridRow.
    ''' </summary>
    Public Property BorderThicknessDataGridRow() As Thickness
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderThicknessDataGridRowProperty), Thickness)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderThicknessDataGridRowProperty, value)
        End Set
    End Property
#End Region

#Region "BorderBrushDataGridRow"
    ''' <summary>
    ''' Default #688CAF, a separate brush object from the DataGrid and header defaults of the same
    ''' text.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGridRow(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushDataGridRowProperty), Brush)
    End Function

    ''' <summary>
    ''' Set BorderBrushDataGridRow for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushDataGridRowProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushDataGridRow.
    ''' </summary>
    Public Property BorderBrushDataGridRow() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushDataGridRowProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushDataGridRowProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderThicknessDataGridCell"
    ''' <summary>
    ''' Cell border thickness also starts at 1 on each side; it is inherited like the row thickness
    ''' but stored under its own key.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(Thickness), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessDataGridCell(element As StoneSawingParamPageV) As Thickness
        Return CType(element.GetValue(StoneSawingParamPageV.BorderThicknessDataGridCellProperty), Thickness)
    End Function
    ''' <summary>
    ''' Set BorderThicknessDataGridCell for control 
    ''' </summary>
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneSawingParamPageV, value As Thickness)
        element.SetValue(StoneSawingParamPageV.BorderThicknessDataGridCellProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderThicknessDataGridCell.
    ''' </summary>
    Public Property BorderThicknessDataGridCell() As Thickness
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderThicknessDataGridCellProperty), Thickness)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderThicknessDataGridCellProperty, value)
        End Set
    End Property


#End Region

#Region "BorderBrushDataGridCell"
    ''' <summary>
    ''' Brushes.Transparent is a shared frozen brush; it cannot be modified, so a different cell
    ''' border color needs a new brush, not an edit of this one. With the cell thickness default of
    ''' 1, a consumer using both gets borders that take layout space but paint nothing visible.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(Media.Brushes.Transparent, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushDataGridCell(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushDataGridCellProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushDataGridCell for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushDataGridCellProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushDataGridCell.
    ''' </summary>
    Public Property BorderBrushDataGridCell() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushDataGridCellProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region
#End Region

#Region "DataGridHeader"
#Region "HeaderVisibility"
    ''' <summary>
    ''' Default Column shows column headers and hides row headers. DataGridHeadersVisibility is a
    ''' flags enumeration with None 0, Column 1, Row 2 and All 3, so combining Column and Row with
    ''' Or gives All.
    ''' </summary>
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneSawingParamPageV),
                                                                                             New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetHeaderVisibility(element As StoneSawingParamPageV) As DataGridHeadersVisibility
        ' CType unboxes the stored enumeration value; the registered type is a value type, so the
        ' slot never holds Nothing.
        Return CType(element.GetValue(StoneSawingParamPageV.HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function
    ''' <summary>
    ''' Set HeaderVisibility for control 
    ''' </summary>
    Public Shared Sub SetHeaderVisibility(element As StoneSawingParamPageV, value As DataGridHeadersVisibility)
        ' No validation callback is registered, so any value of the enumeration type is stored,
        ' including an undefined one such as 4.
        element.SetValue(StoneSawingParamPageV.HeaderVisibilityProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the HeaderVisibility.
    ''' </summary>
    Public Property HeaderVisibility() As DataGridHeadersVisibility
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.HeaderVisibilityProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BackGroundHeader"
    ''' <summary>
    ''' BackGroundHeader keeps its capital G in the registered name; XAML and bindings find the
    ''' property by that exact spelling, so the name string, the wrapper and the accessors must
    ''' change together.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(SystemColors.ControlBrush, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackGroundHeader(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BackGroundHeaderProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BackGroundHeader for control 
    ''' </summary>
    Public Shared Sub SetBackGroundHeader(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BackGroundHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BackGroundHeader.
    ''' </summary>
    Public Property BackGroundHeader() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BackGroundHeaderProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BackGroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "ForegroundHeader"
    ''' <summary>
    ''' ForegroundHeader defaults to SystemColors.ControlTextBrush, read once at class
    ''' initialization.
    ''' </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(SystemColors.ControlTextBrush, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundHeader(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.ForegroundHeaderProperty), Brush)
    End Function
    ''' <summary>
    ''' Set ForegroundHeader for control 
    ''' </summary>
    Public Shared Sub SetForegroundHeader(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.ForegroundHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the ForegroundHeader.
    ''' </summary>
    Public Property ForegroundHeader() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.ForegroundHeaderProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.ForegroundHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderBrushHeader"
    ''' <summary>
    ''' Default #688CAF, the same text as the grid and row border defaults, in its own brush object.
    ''' </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(StoneSawingParamPageV),
                                                                                                  New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#688CAF"), Brush), AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushHeader(element As StoneSawingParamPageV) As Brush
        Return CType(element.GetValue(StoneSawingParamPageV.BorderBrushHeaderProperty), Brush)
    End Function
    ''' <summary>
    ''' Set BorderBrushHeader for control 
    ''' </summary>
    Public Shared Sub SetBorderBrushHeader(element As StoneSawingParamPageV, value As Brush)
        element.SetValue(StoneSawingParamPageV.BorderBrushHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderBrushHeader.
    ''' </summary>
    Public Property BorderBrushHeader() As Brush
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderBrushHeaderProperty), Brush)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderBrushHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' On PropertyChanged.
    ''' </summary>
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl = CType(sender, StoneSawingParamPageV)
    End Sub
#End Region

#Region "BorderThicknessHeader"
    ''' <summary>
    ''' Thickness(0) means the header border draws nothing even though BorderBrushHeader has a
    ''' color; New Thickness(0, 0, 0, 1), for example, shows only a bottom edge of 1.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Thickness), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(New Thickness(0), FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessHeader(element As StoneSawingParamPageV) As Thickness
        Return CType(element.GetValue(StoneSawingParamPageV.BorderThicknessHeaderProperty), Thickness)
    End Function
    ''' <summary>
    ''' Set BorderThicknessHeader for control 
    ''' </summary>
    Public Shared Sub SetBorderThicknessHeader(element As StoneSawingParamPageV, value As Thickness)
        element.SetValue(StoneSawingParamPageV.BorderThicknessHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the BorderThicknessHeader.
    ''' </summary>
    Public Property BorderThicknessHeader() As Thickness
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.BorderThicknessHeaderProperty), Thickness)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.BorderThicknessHeaderProperty, value)
        End Set
    End Property
#End Region

#Region "Font Weight of Text Header"
    ''' <summary>
    ''' FontWeight is a structure and FontWeights.Normal is its regular weight; the value is
    ''' inherited, so setting it on the page reaches descendants with no local weight.
    ''' </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(StoneSawingParamPageV),
                                                                                              New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetFontWeightHeader(element As StoneSawingParamPageV) As FontWeight
        ' Unboxes the stored FontWeight; as a value type it is never Nothing.
        Return CType(element.GetValue(StoneSawingParamPageV.FontWeightHeaderProperty), FontWeight)
    End Function
    ''' <summary>
    ''' Set FontWeightHeader for control 
    ''' </summary>
    Public Shared Sub SetFontWeightHeader(element As StoneSawingParamPageV, value As FontWeight)
        ' Setting FontWeights.Bold here stores Bold for the page and its inheriting descendants;
        ' ClearValue returns them to Normal.
        element.SetValue(StoneSawingParamPageV.FontWeightHeaderProperty, value)
    End Sub

    ''' <summary>
    ''' Gets or sets the FontWeightHeader.
    ''' </summary>
    Public Property FontWeightHeader() As FontWeight
        Get
            Return CType(Me.GetValue(StoneSawingParamPageV.FontWeightHeaderProperty), FontWeight)
        End Get
        Set
            Me.SetValue(StoneSawingParamPageV.FontWeightHeaderProperty, value)
        End Set
    End Property
#End Region
#End Region

#End Region

End Class
