' Holds the look of this user control as dependency properties: brushes, border thicknesses, size
' and alignment strings, DataGrid header visibility and header font weight, so that markup and
' outside code can set, style or bind them. Each value is registered once, as an attached property
' owned by this control, when the shared fields initialize. Each value can be reached three ways
' that share one store: a static Get/Set pair typed to this control, an instance CLR property, and
' GetValue/SetValue. Brush and header-visibility values bind two-way by default and carry a change
' callback, while thickness, size, alignment and font-weight values are marked to inherit down the
' element tree. The constructor loads the markup, and every default comes from the registration
' metadata.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class StoneSawParamPageV
    Inherits UserControl

#Region "Routine"

#Region "Property"

#Region "General"
    ''' <summary>
    ''' RegisterAttached lets the same identifier also be written with attached syntax in markup,
    ''' but the static accessors below accept only this control type. The default brush is parsed
    ''' from the hex string once, when the shared fields initialize. ConvertFromString returns
    ''' Object, and registration accepts it because the result is a Brush. That single instance is
    ''' the default for every instance that never sets its own value. BindsTwoWayByDefault makes a
    ''' binding with no Mode push changes back to its source.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetGeneralBackground(element As StoneSawParamPageV) As Brush
        ' Returns the effective value: a local value if one was set, otherwise a styled value,
        ' otherwise the registration default. DirectCast is enough here because this slot holds a
        ' Brush or Nothing, and a stored Nothing comes back as Nothing.
        Return DirectCast(element.GetValue(GeneralBackgroundProperty), Brush)
    End Function
    ''' <summary>
    ''' The parameter is typed Brush, so a value of the wrong type cannot reach SetValue through
    ''' this method. A local value written here outranks style setters and the default until
    ''' ClearValue removes it.
    ''' </summary>
    Public Shared Sub SetGeneralBackground(element As StoneSawParamPageV, value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub

    ''' <summary>
    ''' Wraps the same stored slot as the static pair, so GetGeneralBackground(x) and
    ''' x.GeneralBackground return the same brush. Markup and bindings call GetValue and SetValue
    ''' directly and skip this wrapper, so logic added to the setter would not run for them; change
    ''' handling belongs in the registered callback instead.
    ''' </summary>
    Public Property GeneralBackground() As Brush
        Get
            ' GetValue returns Object. Returning it as Brush relies on Visual Basic's implicit
            ' narrowing conversion at run time, whereas the static getter casts explicitly.
            Return GetValue(GeneralBackgroundProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this after the effective value changes, whether the change comes from a local set,
    ''' a binding or a style. It is not called when the new value equals the old one. The old and
    ''' new brushes are carried in e.OldValue and e.NewValue.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The CType conversion works when sender is this control. Markup that attaches the
        ' property goes through the static Set accessor, whose parameter accepts only this
        ' control.
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region
#Region "GeneralForeground"
    ''' <summary>
    ''' SystemColors.WindowTextBrush is read once, when this field initializes. The default is
    ''' therefore the system brush object as it was at that moment, and it does not follow later
    ''' changes to the system colors.
    ''' </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetGeneralForeground(element As StoneSawParamPageV) As Brush
        ' This property is registered without Inherits, so an instance nested inside another
        ' instance does not pick up the outer one's value. It reads its own local, styled or
        ' default value.
        Return DirectCast(element.GetValue(GeneralForegroundProperty), Brush)
    End Function
    ''' <summary>
    ''' A Nothing brush is accepted because Brush is a reference type. It is stored as it is and is
    ''' what later reads return.
    ''' </summary>
    Public Shared Sub SetGeneralForeground(element As StoneSawParamPageV, value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub

    Public Property GeneralForeground() As Brush
        Get
            Return GetValue(GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property

    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub

#End Region

#Region "GeneralBorderBrush"
    ''' <summary>
    ''' Follows the same pattern as GeneralBackground, with a different default string. The string
    ''' must parse as a color. Otherwise BrushConverter throws while the shared fields initialize,
    ''' and every later use of this control type fails with a TypeInitializationException.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetGeneralBorderBrush(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(GeneralBorderBrushProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBorderBrush(element As StoneSawParamPageV, value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub

    Public Property GeneralBorderBrush() As Brush
        Get
            Return GetValue(GeneralBorderBrushProperty)
        End Get
        Set(value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property

    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderBrushIsMouseOver"
    ''' <summary>
    ''' Nothing in this class switches to this brush on hover. It is a stored value with its own
    ''' default that hover-driven markup can read.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushIsMouseOver(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsMouseOverProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub

    Public Property BorderBrushIsMouseOver() As Brush
        Get
            Return GetValue(BorderBrushIsMouseOverProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderBrushIsFocused"
    ''' <summary>
    ''' Each brush registration parses its own string into a separate object. Setting this property
    ''' therefore leaves GeneralBorderBrush and BorderBrushIsMouseOver unchanged, and the reverse
    ''' also holds.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushIsFocused(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushIsFocusedProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsFocused(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub

    Public Property BorderBrushIsFocused() As Brush
        Get
            Return GetValue(BorderBrushIsFocusedProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region


#Region "BackgroundBrdEnable"
    ''' <summary>
    ''' This property and BackgroundBrdDisable are parsed from the same hex string, so the pair
    ''' starts out with identical colors until one of them is set.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundBrdEnable(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdEnableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub

    Public Property BackgroundBrdEnable() As Brush
        Get
            Return GetValue(BackgroundBrdEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BackgroundBrdDisable"
    ''' <summary>
    ''' This default is a separate brush object from the one held by BackgroundBrdEnable, even
    ''' though both come from the same string.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = _
       DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundBrdDisable(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundBrdDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub

    Public Property BackgroundBrdDisable() As Brush
        Get
            Return GetValue(BackgroundBrdDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BackgroundTxBlDisable"
    ''' <summary>
    ''' The default is SystemColors.WindowBrush, captured once at type initialization like the other
    ''' system-brush defaults in this class.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = _
       DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundTxBlDisable(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub

    Public Property BackgroundTxBlDisable() As Brush
        Get
            Return GetValue(BackgroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "ForegroundTxBlEnable"
    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable both start from the system window text brush,
    ''' so text looks the same in both states until one of them is assigned.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = _
       DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundTxBlEnable(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlEnableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub

    Public Property ForegroundTxBlEnable() As Brush
        Get
            Return GetValue(ForegroundTxBlEnableProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "ForegroundTxBlDisable"
    ''' <summary>
    ''' Assigning this property changes only the disabled-text brush; ForegroundTxBlEnable keeps its
    ''' own value.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = _
       DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundTxBlDisable(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub

    Public Property ForegroundTxBlDisable() As Brush
        Get
            Return GetValue(ForegroundTxBlDisableProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "Per spessore e colore bordi Grbbox"

#Region "Spessore bordo"
    ''' <summary>
    ''' The default has to be the Double literal 1.0. An Integer 1 would make registration fail,
    ''' because the type of the default value must match the registered type. Inherits pushes the
    ''' value down to every descendant in the element tree, so an element inside this control can
    ''' read it with GetValue(MyBorderGrbThicknessProperty) without a binding path back to the
    ''' control. No change callback is registered for this property.
    ''' </summary>
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = _
    DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' This accessor is typed to this control, so it reads the control's own value. Descendants
    ''' that receive the inherited value are other element types and read it through GetValue
    ''' instead.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As StoneSawParamPageV) As Double
        ' DirectCast unboxes the stored Double. The property system refuses Nothing for a
        ' Double-typed property, so the unboxing never meets Nothing.
        Return DirectCast(element.GetValue(MyBorderGrbThicknessProperty), Double)
    End Function
    ''' <summary>
    ''' A value written here becomes the inherited value for every descendant that has no local
    ''' value of its own.
    ''' </summary>
    Public Shared Sub SetMyBorderGrbThickness(element As StoneSawParamPageV, value As Double)
        element.SetValue(MyBorderGrbThicknessProperty, value)
    End Sub

    Public Property MyBorderGrbThickness() As Double
        Get
            ' Here the wrapper casts explicitly, unlike the brush wrappers, which rely on implicit
            ' conversion.
            Return DirectCast(GetValue(MyBorderGrbThicknessProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property
#End Region
#Region "Colore Testo Grbbox"
    ''' <summary>
    ''' The default is SystemColors.WindowBrush, the same source as the BackgroundTxBlDisable
    ''' default, captured once at type initialization.
    ''' </summary>
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = _
    DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, AddressOf MyForegroundGrbColor_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetMyForegroundGrbColor(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(MyForegroundGrbColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As StoneSawParamPageV, value As Brush)
        element.SetValue(MyForegroundGrbColorProperty, value)
    End Sub

    Public Property MyForegroundGrbColor() As Brush
        Get
            Return GetValue(MyForegroundGrbColorProperty)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property

    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#End Region

#Region "ComboBox e TextBlock"

#Region "BackGround Combobox"
    ''' <summary>
    ''' The default is a LinearGradientBrush built from two parsed colors, with StartPoint (0, 0.1)
    ''' and EndPoint (0.1, 0). With the default relative mapping, the color depends on x minus y
    ''' within the unit square: it is -0.1 at the start point and 0.1 at the end point. With Pad
    ''' spread, the triangle below the top-left to bottom-right diagonal takes the first color, the
    ''' triangle above it takes the second, and only a thin band along that diagonal blends. On a
    ''' 200 by 30 box the diagonal runs from corner to corner.
    ''' </summary>
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(StoneSawParamPageV),
            New FrameworkPropertyMetadata(New LinearGradientBrush(CType(Media.ColorConverter.ConvertFromString("#E5E5E5"), Media.Color), CType(Media.ColorConverter.ConvertFromString("#F0F0F0"), Media.Color), New Point(0, 0.1), New Point(0.1, 0)), AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundCmBxTxBl(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub

    Public Property BackgroundCmBxTxBl() As Brush
        Get
            Return GetValue(BackgroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub

#End Region

#Region "ForeGround Combobox"
    ''' <summary>
    ''' The default is the system window text brush, taken once like the other system-brush
    ''' defaults.
    ''' </summary>
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundCmBxTxBl(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub

    Public Property ForegroundCmBxTxBl() As Brush
        Get
            Return GetValue(ForegroundCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "Border Thickness Combobox"
    ''' <summary>
    ''' New Thickness(1) is uniform, with left, top, right and bottom all equal to 1. Thickness is a
    ''' structure, so each read unboxes a separate copy. Changing a field of a returned Thickness
    ''' leaves the stored value alone; assign a new Thickness through the setter instead.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessCmBxTxBl(element As StoneSawParamPageV) As Thickness
        ' DirectCast unboxes the Thickness. Nothing cannot be stored for this value type, so the
        ' unboxing does not fail on a missing value.
        Return DirectCast(element.GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As StoneSawParamPageV, value As Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub

    Public Property BorderThicknessCmBxTxBl() As Thickness
        Get
            Return GetValue(BorderThicknessCmBxTxBlProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

#End Region

#Region "BorderBrush Combobox"
    ''' <summary>
    ''' The default is parsed from its own hex string, independent of the General and Button border
    ''' brushes.
    ''' </summary>
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#ACACAC"), AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushCmBxTxBl(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub

    Public Property BorderBrushCmBxTxBl() As Brush
        Get
            Return GetValue(BorderBrushCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "VerticalContentAlignment Combobox"
    ''' <summary>
    ''' The type is String, not VerticalAlignment, so the property system accepts any text,
    ''' including text that names no alignment. The text becomes an alignment only where a consumer
    ''' converts it. WPF's enum conversion accepts names such as Top, Center, Bottom and Stretch.
    ''' </summary>
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(StoneSawParamPageV),
                                            New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As StoneSawParamPageV) As String
        ' Returns the raw string with no check that it names a valid alignment.
        Return DirectCast(element.GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As StoneSawParamPageV, value As String)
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
#End Region

#Region "Height Combobox"
    ''' <summary>
    ''' As a string, "Auto" means nothing to the property system. Converted to a Double through
    ''' WPF's LengthConverter it becomes Double.NaN, which layout treats as automatic size. A
    ''' numeric string such as "24" becomes 24 device-independent units.
    ''' </summary>
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(StoneSawParamPageV),
                                            New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetHeightCmBxTxBl(element As StoneSawParamPageV) As String
        Return DirectCast(element.GetValue(HeightCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetHeightCmBxTxBl(element As StoneSawParamPageV, value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub

    Public Property HeightCmBxTxBl() As String
        Get
            Return DirectCast(GetValue(HeightCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property

#End Region

#Region "Width Combobox"
    ''' <summary>
    ''' This uses the same "Auto" default as HeightCmBxTxBl. With both left at their defaults, a
    ''' converted consumer gets NaN for each, which leaves its size to alignment and content.
    ''' </summary>
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(StoneSawParamPageV),
                                            New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetWidthCmBxTxBl(element As StoneSawParamPageV) As String
        Return DirectCast(element.GetValue(WidthCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetWidthCmBxTxBl(element As StoneSawParamPageV, value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub

    Public Property WidthCmBxTxBl() As String
        Get
            Return DirectCast(GetValue(WidthCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property
#End Region

#Region "ForeGround TextBox Combobox"
    ''' <summary>
    ''' This is a separate brush property from ForegroundCmBxTxBl, though both start from the system
    ''' window text brush.
    ''' </summary>
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub

    Public Property ForegroundTextBoxCmBxTxBl() As Brush
        Get
            Return GetValue(ForegroundTextBoxCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)
    End Sub
#End Region

#Region "BackGround List Combobox"
    ''' <summary>
    ''' The default is its own parsed brush. Changing BackgroundCmBxTxBl does not affect it.
    ''' </summary>
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty =
 DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundListCmBxTxBl(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundListCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub

    Public Property BackgroundListCmBxTxBl() As Brush
        Get
            Return GetValue(BackgroundListCmBxTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub

#End Region

#End Region

#Region "CheckBox"

#Region "Foreground Checkbox"

    ''' <summary>
    ''' Brushes.White is a shared, frozen brush from the framework, so it cannot be changed in
    ''' place. Assigning a different brush is the only way to change this color.
    ''' </summary>
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("MyForegroundChColor", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.White, AddressOf MyForegroundChColor_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetMyForegroundChColor(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(MyForegroundChColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundChColor(element As StoneSawParamPageV, value As Brush)
        element.SetValue(MyForegroundChColorProperty, value)
    End Sub

    Public Property MyForegroundChColor() As Brush
        Get
            Return GetValue(MyForegroundChColorProperty)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property

    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)
    End Sub


#End Region

#End Region

#Region "Button"
#Region "BackGround Button"
    ''' <summary>
    ''' The default is parsed from its own hex string. It is a separate object from every other
    ''' brush default in this class.
    ''' </summary>
    Public Shared ReadOnly BackgroundButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BackgroundButton", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#DDDDDD"), AddressOf BackgroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundButton(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundButtonProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundButton(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundButtonProperty, value)
    End Sub

    Public Property BackgroundButton() As Brush
        Get
            Return GetValue(BackgroundButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundButtonProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub

#End Region

#Region "ForeGround Button"
    ''' <summary>
    ''' The default is the system window text brush, like the other foreground defaults.
    ''' </summary>
    Public Shared ReadOnly ForegroundButtonProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("ForegroundButton", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundButton_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundButton(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundButtonProperty), Brush)
    End Function
    Public Shared Sub SetForegroundButton(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundButtonProperty, value)
    End Sub

    Public Property ForegroundButton() As Brush
        Get
            Return GetValue(ForegroundButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundButtonProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderBrush Button"
    ''' <summary>
    ''' The default is a parsed hex color that is independent of the ComboBox and General border
    ''' brushes.
    ''' </summary>
    Public Shared ReadOnly BorderBrushButtonProperty As DependencyProperty =
 DependencyProperty.RegisterAttached("BorderBrushButton", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New BrushConverter().ConvertFromString("#707070"), AddressOf BorderBrushButton_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushButton(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushButtonProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushButton(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushButtonProperty, value)
    End Sub

    Public Property BorderBrushButton() As Brush
        Get
            Return GetValue(BorderBrushButtonProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushButtonProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderThickness Button"
    ''' <summary>
    ''' The registered type is Thickness here. MyBorderGrbThickness and BorderThicknessHeader are
    ''' Double, and the DataGrid row and cell borders are String. Code must pass exactly the
    ''' registered type; for example, SetValue(BorderThicknessButtonProperty, 2.0) throws because a
    ''' Double is not a Thickness.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessButtonProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessButton", GetType(Thickness), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(New Thickness(1), FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessButton(element As StoneSawParamPageV) As Thickness
        Return DirectCast(element.GetValue(BorderThicknessButtonProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessButton(element As StoneSawParamPageV, value As Thickness)
        element.SetValue(BorderThicknessButtonProperty, value)
    End Sub

    Public Property BorderThicknessButton() As Thickness
        Get
            Return GetValue(BorderThicknessButtonProperty)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessButtonProperty, value)
        End Set
    End Property

#End Region
#End Region

#Region "DataGrid"

#Region "BackGround DataGrid"
    ''' <summary>
    ''' Transparent is not the same as Nothing. A transparent background still takes part in hit
    ''' testing, so mouse input over the area reaches the element, whereas a Nothing background lets
    ''' it pass through.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Transparent, AddressOf BackgroundDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundDataGrid(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridProperty, value)
    End Sub

    Public Property BackgroundDataGrid() As Brush
        Get
            Return GetValue(BackgroundDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderBrush DataGrid"
    ''' <summary>
    ''' This default is also Brushes.Transparent, which is frozen and shared with the DataGrid
    ''' background default.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Transparent, AddressOf BorderBrushDataGrid_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushDataGrid(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridProperty, value)
    End Sub

    Public Property BorderBrushDataGrid() As Brush
        Get
            Return GetValue(BorderBrushDataGridProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BackGround DataGridRow"
    ''' <summary>
    ''' The default is the frozen Brushes.White. To change the row background, assign another brush
    ''' rather than modifying this one.
    ''' </summary>
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty =
DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.White, AddressOf BackgroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackgroundDataGridRow(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackgroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackgroundDataGridRowProperty, value)
    End Sub

    Public Property BackgroundDataGridRow() As Brush
        Get
            Return GetValue(BackgroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "ForeGround DataGridRow"
    ''' <summary>
    ''' The default is the frozen Brushes.Black.
    ''' </summary>
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Black, AddressOf ForegroundDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundDataGridRow(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundDataGridRowProperty, value)
    End Sub

    Public Property ForegroundDataGridRow() As Brush
        Get
            Return GetValue(ForegroundDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderThickness DataGridRow"
    ''' <summary>
    ''' This is stored as text in WPF's Thickness syntax. When converted, four numbers mean left,
    ''' top, right and bottom, so "0 0 0 1" gives only a bottom edge of 1. A single number such as
    ''' "1" would be uniform, and two numbers such as "1 0" set the horizontal and then the vertical
    ''' sides.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(String), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata("0 0 0 1", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessDataGridRow(element As StoneSawParamPageV) As String
        Return DirectCast(element.GetValue(BorderThicknessDataGridRowProperty), String)
    End Function
    Public Shared Sub SetBorderThicknessDataGridRow(element As StoneSawParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridRowProperty, value)
    End Sub

    Public Property BorderThicknessDataGridRow() As String
        Get
            Return DirectCast(GetValue(BorderThicknessDataGridRowProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property
#End Region

#Region "BorderBrush DataGridRow"
    ''' <summary>
    ''' The default is the frozen Brushes.Black, the same object used by the other black defaults in
    ''' this class.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Black, AddressOf BorderBrushDataGridRow_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushDataGridRow(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridRowProperty, value)
    End Sub

    Public Property BorderBrushDataGridRow() As Brush
        Get
            Return GetValue(BorderBrushDataGridRowProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderThickness DataGridCell"
    ''' <summary>
    ''' Read as left, top, right and bottom, "0 0 1 0" gives only a right edge of 1, while the row
    ''' default gives only a bottom edge.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(String), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata("0 0 1 0", FrameworkPropertyMetadataOptions.Inherits))
    Public Shared Function GetBorderThicknessDataGridCell(element As StoneSawParamPageV) As String
        Return DirectCast(element.GetValue(BorderThicknessDataGridCellProperty), String)
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As StoneSawParamPageV, value As String)
        element.SetValue(BorderThicknessDataGridCellProperty, value)
    End Sub

    Public Property BorderThicknessDataGridCell() As String
        Get
            Return DirectCast(GetValue(BorderThicknessDataGridCellProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property
#End Region

#Region "BorderBrush DataGridCell"
    ''' <summary>
    ''' The default is the frozen Brushes.Black. Replace it by assigning a new brush.
    ''' </summary>
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Black, AddressOf BorderBrushDataGridCell_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushDataGridCell(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushDataGridCellProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushDataGridCellProperty, value)
    End Sub

    Public Property BorderBrushDataGridCell() As Brush
        Get
            Return GetValue(BorderBrushDataGridCellProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region
#End Region

#Region "DataGridHeader"

    ' Using a DependencyProperty as the backing store for HeaderVisibility.  This enables animation, styling, binding, etc...

#Region "HeaderVisibility"

    ''' <summary>
    ''' DataGridHeadersVisibility is a flags enumeration. Column and Row can be combined, All equals
    ''' both, and None is zero. The default, Column, alone means column headers without row headers.
    ''' </summary>
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(StoneSawParamPageV),
                                            New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, AddressOf HeaderVisibility_PropertyChanged) With {.BindsTwoWayByDefault = True})


    Public Shared Function GetHeaderVisibility(element As StoneSawParamPageV) As DataGridHeadersVisibility
        Return DirectCast(element.GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function
    Public Shared Sub SetHeaderVisibility(element As StoneSawParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(HeaderVisibilityProperty, value)
    End Sub
    Public Property HeaderVisibility() As DataGridHeadersVisibility
        Get
            ' CType on the boxed value works like an unboxing cast here, because the slot holds
            ' only this enumeration type.
            Return CType(GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set(ByVal value As DataGridHeadersVisibility)
            SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only when the effective visibility value actually changes. The new value
    ''' arrives as a boxed DataGridHeadersVisibility.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BackGround DataGridRowHeader"
    ''' <summary>
    ''' The registered name is "BackGroundHeader", with a capital G, and markup and accessors must
    ''' use it exactly. Property names are case-sensitive, so "BackgroundHeader" would not resolve
    ''' to this property.
    ''' </summary>
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Gray, AddressOf BackGroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBackGroundHeader(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BackGroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBackGroundHeader(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BackGroundHeaderProperty, value)
    End Sub

    Public Property BackGroundHeader() As Brush
        Get
            Return GetValue(BackGroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "ForeGround DataGridRowHeader"
    ''' <summary>
    ''' The default is the frozen Brushes.Black.
    ''' </summary>
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Black, AddressOf ForegroundHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetForegroundHeader(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(ForegroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetForegroundHeader(element As StoneSawParamPageV, value As Brush)
        element.SetValue(ForegroundHeaderProperty, value)
    End Sub

    Public Property ForegroundHeader() As Brush
        Get
            Return GetValue(ForegroundHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderBrush DataGridRowHeader"
    ''' <summary>
    ''' The default is the frozen Brushes.Black, separate from BorderBrushDataGrid, whose default is
    ''' Transparent.
    ''' </summary>
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(Media.Brushes.Black, AddressOf BorderBrushHeader_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ' Read write property
    Public Shared Function GetBorderBrushHeader(element As StoneSawParamPageV) As Brush
        Return DirectCast(element.GetValue(BorderBrushHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As StoneSawParamPageV, value As Brush)
        element.SetValue(BorderBrushHeaderProperty, value)
    End Sub

    Public Property BorderBrushHeader() As Brush
        Get
            Return GetValue(BorderBrushHeaderProperty)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As StoneSawParamPageV = CType(sender, StoneSawParamPageV)

    End Sub
#End Region

#Region "BorderThickness DataGridRowHeader"
    ''' <summary>
    ''' This is a Double with the literal 1.0 as its default, marked to inherit down the tree. A
    ''' consumer that needs a Thickness would have to build one from this single number.
    ''' </summary>
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Double), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(1.0, FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetBorderThicknessHeader(element As StoneSawParamPageV) As Double
        Return DirectCast(element.GetValue(BorderThicknessHeaderProperty), Double)
    End Function
    Public Shared Sub SetBorderThicknessHeader(element As StoneSawParamPageV, value As Double)
        element.SetValue(BorderThicknessHeaderProperty, value)
    End Sub

    Public Property BorderThicknessHeader() As Double
        Get
            Return DirectCast(GetValue(BorderThicknessHeaderProperty), Double)
        End Get
        Set(ByVal value As Double)
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property
#End Region

#Region "Foreground DataGridRowHeaderContent"
    ''' <summary>
    ''' FontWeight is a structure, and FontWeights.Normal is weight 400 on the OpenType scale; for
    ''' comparison, FontWeights.Bold is 700. Inherits passes the value to descendants that have no
    ''' local value of their own.
    ''' </summary>
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(StoneSawParamPageV), New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))


    ' Read write property
    Public Shared Function GetFontWeightHeader(element As StoneSawParamPageV) As FontWeight
        ' DirectCast unboxes the FontWeight structure stored in the slot.
        Return DirectCast(element.GetValue(FontWeightHeaderProperty), FontWeight)
    End Function
    Public Shared Sub SetFontWeightHeader(element As StoneSawParamPageV, value As FontWeight)
        element.SetValue(FontWeightHeaderProperty, value)
    End Sub

    Public Property FontWeightHeader() As FontWeight
        Get
            Return GetValue(FontWeightHeaderProperty)
        End Get
        Set(ByVal value As FontWeight)
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property
#End Region
#End Region


#End Region
#Region "Constructor"

    ''' <summary>
    ''' Shared fields, and with them every property registration, are initialized before this
    ''' constructor first runs. The defaults are therefore already in place when InitializeComponent
    ''' applies values from markup. Values set on the root in markup become local values that
    ''' override those defaults.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

#End Region

#End Region

End Class
