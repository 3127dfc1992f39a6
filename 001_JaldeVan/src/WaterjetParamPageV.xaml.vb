' Declares styling values for a WPF user control as dependency properties, so that colours, border
' sizes, alignment and header settings for its general surfaces, combo box, check box, button and
' data grid can be set, bound or inherited from outside the control. Every property uses the same
' pattern: a shared field registered through DependencyProperty.RegisterAttached with a default
' value, a pair of static Get/Set accessors typed to this control, and an instance property that
' wraps GetValue and SetValue. The brush-typed properties and HeaderVisibility bind two-way by
' default and register a change callback. The thickness, size, alignment and font-weight
' properties instead inherit down the element tree and have no callback. Values live per instance
' in the property system; the shared fields are only keys, created once in declaration order when
' the class is first used.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

'----------------------------------------------------------------------------
Partial Public Class WaterjetParamPageV : Inherits System.Windows.Controls.UserControl
'--------------------------
#Region "GENERAL"
    'background
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBackground", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf GeneralBackground_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Static reader paired with the registration just above. The Get/Set name pattern is what
    ''' allows markup to use the property with attached syntax, and because the parameter is typed
    ''' WaterjetParamPageV, these helpers only accept this control. When no local, style or
    ''' inherited value exists, the result is the shared default: one SolidColorBrush converted from
    ''' "#FFFFFF" at type initialization and handed to every instance.
    ''' </summary>
    Public Shared Function GetGeneralBackground(element As WaterjetParamPageV) As Brush
        ' GetValue returns Object, and CType only narrows it to Brush. A value explicitly set to
        ' Nothing comes back as Nothing, so callers must tolerate a missing brush.
        Return CType(element.GetValue(WaterjetParamPageV.GeneralBackgroundProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBackground(element As WaterjetParamPageV, value As Brush)
        ' Stores a local value, which outranks styles, inherited values and the default until
        ' ClearValue is called for this property on the same element.
        element.SetValue(WaterjetParamPageV.GeneralBackgroundProperty, value)
    End Sub
    ''' <summary>
    ''' Instance wrapper for code-behind. Bindings, styles and markup go straight to GetValue and
    ''' SetValue without passing through this property, so any logic added to the getter or setter
    ''' would be skipped for them; such logic belongs in the change callback instead.
    ''' </summary>
    Public Property GeneralBackground As Brush
        Get
            Return CType(GetValue(GeneralBackgroundProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Named in the metadata as the change callback. WPF calls it only when the effective value
    ''' really changes, whether from a local set, a binding update or a style, and passes the
    ''' previous and new brushes in e.OldValue and e.NewValue.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        ' The cast assumes the changed object is this control. The typed accessors and the
        ' instance property only ever pass a WaterjetParamPageV, but a SetValue call made through
        ' the shared field on any other element would make this cast throw InvalidCastException.
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'foreground
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralForeground", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf GeneralForeground_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Unlike the hex-string defaults, this default is SystemColors.WindowTextBrush as read when
    ''' the class initializes, so it reflects the Windows window-text colour at that moment rather
    ''' than a fixed value.
    ''' </summary>
    Public Shared Function GetGeneralForeground(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.GeneralForegroundProperty), Brush)
    End Function
    Public Shared Sub SetGeneralForeground(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.GeneralForegroundProperty, value)
    End Sub
    ''' <summary>
    ''' BindsTwoWayByDefault is set in the registration, so a Binding on this property that gives no
    ''' Mode runs TwoWay and writes a changed brush back to its source.
    ''' </summary>
    Public Property GeneralForeground As Brush
        Get
            Return CType(GetValue(GeneralForegroundProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(GeneralForegroundProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Runs on every effective change of the foreground, including one that arrives through a
    ''' two-way binding from the source side.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'borderbrush
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached("GeneralBorderBrush", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#CFD1D4"), Brush), New PropertyChangedCallback(AddressOf GeneralBorderBrush_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Default border brush, converted once from "#CFD1D4" and shared by all instances that leave
    ''' the property unset.
    ''' </summary>
    Public Shared Function GetGeneralBorderBrush(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.GeneralBorderBrushProperty), Brush)
    End Function
    Public Shared Sub SetGeneralBorderBrush(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.GeneralBorderBrushProperty, value)
    End Sub
    ''' <summary>
    ''' Acts as the plain border colour. BorderBrushIsMouseOver and BorderBrushIsFocused hold the
    ''' alternative colours, and nothing in this class switches between the three; whatever consumes
    ''' them decides which one is shown.
    ''' </summary>
    Public Property GeneralBorderBrush As Brush
        Get
            Return CType(GetValue(GeneralBorderBrushProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property
    Private Shared Sub GeneralBorderBrush_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'BorderBrushIsMouseOver
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsMouseOver", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#7EB4EA"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsMouseOver_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Holds the hover-state border brush, defaulting to the "#7EB4EA" conversion. The property
    ''' only stores the brush; no code in this class reads IsMouseOver.
    ''' </summary>
    Public Shared Function GetBorderBrushIsMouseOver(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushIsMouseOverProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsMouseOver(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushIsMouseOverProperty, value)
    End Sub
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return CType(GetValue(BorderBrushIsMouseOverProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Raised when the hover brush itself is replaced, not when the mouse enters or leaves, because
    ''' the value does not depend on pointer state.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'BorderBrushIsFocused
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushIsFocused", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#569DE5"), Brush), New PropertyChangedCallback(AddressOf BorderBrushIsFocused_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Holds the focus-state border brush, defaulting to the "#569DE5" conversion. As with the
    ''' hover brush, keyboard focus does not affect the stored value.
    ''' </summary>
    Public Shared Function GetBorderBrushIsFocused(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushIsFocusedProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushIsFocused(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushIsFocusedProperty, value)
    End Sub
    Public Property BorderBrushIsFocused As Brush
        Get
            Return CType(GetValue(BorderBrushIsFocusedProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' The same sender cast applies here: the change must happen on a WaterjetParamPageV for the
    ''' conversion to succeed.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'background border
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdEnable", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The enabled and disabled border backgrounds both default to "#FFFFFF", but each is a
    ''' separate brush object built by its own BrushConverter call. The two states therefore look
    ''' identical until one of them is set.
    ''' </summary>
    Public Shared Function GetBackgroundBrdEnable(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundBrdEnableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundBrdEnableProperty, value)
    End Sub
    Public Property BackgroundBrdEnable As Brush
        Get
            Return CType(GetValue(BackgroundBrdEnableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub
    ''' <summary>
    ''' Counterpart of BackgroundBrdEnable for the disabled state. It is a value holder only;
    ''' IsEnabled is not consulted anywhere in this class.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundBrdDisable", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundBrdDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetBackgroundBrdDisable(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundBrdDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundBrdDisableProperty, value)
    End Sub
    ''' <summary>
    ''' Setting this through the wrapper affects only this instance; the shared default brush stays
    ''' unchanged for other instances.
    ''' </summary>
    Public Property BackgroundBrdDisable As Brush
        Get
            Return CType(GetValue(BackgroundBrdDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'background textblock
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundTxBlDisable", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, New PropertyChangedCallback(AddressOf BackgroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is SystemColors.WindowBrush, the system window background brush, so a disabled
    ''' text block matches the window surface until it is overridden.
    ''' </summary>
    Public Shared Function GetBackgroundTxBlDisable(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundTxBlDisableProperty, value)
    End Sub
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return CType(GetValue(BackgroundTxBlDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'foreground textblock
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlEnable", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTxBlEnable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The enabled and disabled text-block foregrounds both default to the same
    ''' SystemColors.WindowTextBrush object. Disabled text is indistinguishable from enabled text
    ''' unless ForegroundTxBlDisable is given its own value.
    ''' </summary>
    Public Shared Function GetForegroundTxBlEnable(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundTxBlEnableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundTxBlEnableProperty, value)
    End Sub
    Public Property ForegroundTxBlEnable As Brush
        Get
            Return CType(GetValue(ForegroundTxBlEnableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub
    ''' <summary>
    ''' The registration sits directly above the accessors here, like ForegroundTxBlEnable, and uses
    ''' the same metadata shape: two-way by default, with a change callback.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTxBlDisable", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTxBlDisable_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    Public Shared Function GetForegroundTxBlDisable(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundTxBlDisableProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundTxBlDisableProperty, value)
    End Sub
    Public Property ForegroundTxBlDisable As Brush
        Get
            Return CType(GetValue(ForegroundTxBlDisableProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Receives only changes to the disabled-state brush; enabling or disabling the control does
    ''' not raise it.
    ''' </summary>
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'border thickness generic
    Public Shared ReadOnly MyBorderGrbThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyBorderGrbThickness", GetType(Double), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CDbl(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' A single Double rather than a Thickness, defaulting to 1. It is registered with Inherits and
    ''' no callback, so a value set on the control becomes the effective value for descendants in
    ''' the element tree that do not set their own, and nothing in this class reacts when it
    ''' changes.
    ''' </summary>
    Public Shared Function GetMyBorderGrbThickness(element As WaterjetParamPageV) As Double
        ' CType unboxes the stored Double. Because the property type is a value type, SetValue
        ' rejects Nothing with an exception, so the getter always has a number to return.
        Return CType(element.GetValue(WaterjetParamPageV.MyBorderGrbThicknessProperty), Double)
    End Function
    Public Shared Sub SetMyBorderGrbThickness(element As WaterjetParamPageV, value As Double)
        element.SetValue(WaterjetParamPageV.MyBorderGrbThicknessProperty, value)
    End Sub
    ''' <summary>
    ''' The registration passes no BindsTwoWayByDefault flag, so bindings on this property default
    ''' to the ordinary one-way direction.
    ''' </summary>
    Public Property MyBorderGrbThickness As Double
        Get
            Return CType(GetValue(MyBorderGrbThicknessProperty), Double)
        End Get
        Set(value As Double)
            SetValue(MyBorderGrbThicknessProperty, value)
        End Set
    End Property

    'foreground pID
    Public Shared ReadOnly MyForegroundGrbColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundGrbColor", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowBrush, New PropertyChangedCallback(AddressOf MyForegroundGrbColor_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Its default is SystemColors.WindowBrush, the same system brush object used as the default of
    ''' BackgroundTxBlDisable, not a text colour.
    ''' </summary>
    Public Shared Function GetMyForegroundGrbColor(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.MyForegroundGrbColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundGrbColor(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.MyForegroundGrbColorProperty, value)
    End Sub
    ''' <summary>
    ''' Registered two-way by default like the other brushes, but without Inherits, so descendants
    ''' do not pick this value up automatically.
    ''' </summary>
    Public Property MyForegroundGrbColor As Brush
        Get
            Return CType(GetValue(MyForegroundGrbColorProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundGrbColorProperty, value)
        End Set
    End Property
    Private Shared Sub MyForegroundGrbColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

#End Region
'------------------------------------------------------------------------------
'---- Combobox PROPERTY
#Region "ComboBox"
    'background combobox textblock
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(New LinearGradientBrush(CType(ColorConverter.ConvertFromString("#E5E5E5"), Color), CType(ColorConverter.ConvertFromString("#F0F0F0"), Color), New Point(0, 0.1), New Point(0.1, 0)), New PropertyChangedCallback(AddressOf BackgroundCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is a LinearGradientBrush from "#E5E5E5" at relative point (0,0.1) to "#F0F0F0"
    ''' at (0.1,0). Each point's gradient position is t = (x - y + 0.1) / 0.2, with out-of-range t
    ''' padded to the end colours. So (0,0) and (0.5,0.5) give t = 0.5, a mid blend along the
    ''' top-left-to-bottom-right diagonal; (0,1) gives t = -4, the first colour; (1,0) gives t =
    ''' 5.5, the second. The result is a thin diagonal transition between a lower-left and an
    ''' upper-right tone.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' All instances share one gradient brush object as their default. Changing that default would
    ''' affect every combo box that leaves this property unset, so assign a new brush instead.
    ''' </summary>
    Public Property BackgroundCmBxTxBl As Brush
        Get
            Return CType(GetValue(BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'foreground combobox textblock
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Text brush for the combo box area, defaulting to SystemColors.WindowTextBrush.
    ''' ForegroundTextBoxCmBxTxBl is a separate property with the same default, so the two can
    ''' diverge.
    ''' </summary>
    Public Shared Function GetForegroundCmBxTxBl(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundCmBxTxBl As Brush
        Get
            Return CType(GetValue(ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'border thickness combobox textblock
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New Thickness(1), Thickness), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Defaults to Thickness(1), which is 1 on the left, top, right and bottom sides. The value is
    ''' inherited down the element tree and has no change callback.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(element As WaterjetParamPageV) As Thickness
        Return CType(element.GetValue(WaterjetParamPageV.BorderThicknessCmBxTxBlProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessCmBxTxBl(element As WaterjetParamPageV, value As Thickness)
        element.SetValue(WaterjetParamPageV.BorderThicknessCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Thickness is a structure, so the getter returns a copy. Changing one side of the returned
    ''' value has no effect until the whole Thickness is passed back through the setter.
    ''' </summary>
    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            Return CType(GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property

    'border brush combobox textblock
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush), New PropertyChangedCallback(AddressOf BorderBrushCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Combo box border brush, defaulting to the "#ACACAC" conversion and independent of the
    ''' general border brushes above.
    ''' </summary>
    Public Shared Function GetBorderBrushCmBxTxBl(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushCmBxTxBlProperty, value)
    End Sub
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return CType(GetValue(BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'VerticalContent alignment combobox textblock
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Stored as the String "Center", not a VerticalAlignment. Conversion happens only where a
    ''' consumer binds it to an alignment property, so a misspelt value is accepted here and only
    ''' fails at that binding.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(element As WaterjetParamPageV) As String
        Return CStr(element.GetValue(WaterjetParamPageV.VerticalContentAlignmentCmBxTxBlProperty))
    End Function
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(element As WaterjetParamPageV, value As String)
        element.SetValue(WaterjetParamPageV.VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Typed String end to end; CStr on the getter assumes nothing but strings are ever stored
    ''' through the shared field.
    ''' </summary>
    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            Return CStr(GetValue(VerticalContentAlignmentCmBxTxBlProperty))
        End Get
        Set(value As String)
            SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property

    'Height Setting Combobox
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Defaults to the text "Auto". If it is bound to a Double size property, WPF's length
    ''' conversion turns "Auto" into Double.NaN, which means the size is determined by layout; a
    ''' numeric string such as "24" becomes 24.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(element As WaterjetParamPageV) As String
        Return CStr(element.GetValue(WaterjetParamPageV.HeightCmBxTxBlProperty))
    End Function
    Public Shared Sub SetHeightCmBxTxBl(element As WaterjetParamPageV, value As String)
        element.SetValue(WaterjetParamPageV.HeightCmBxTxBlProperty, value)
    End Sub
    Public Property HeightCmBxTxBl As String
        Get
            Return CStr(GetValue(HeightCmBxTxBlProperty))
        End Get
        Set(value As String)
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property

    'Width Setting Combobox
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Same scheme as HeightCmBxTxBl: an inherited String defaulting to "Auto", converted only at
    ''' the consumer.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(element As WaterjetParamPageV) As String
        Return CStr(element.GetValue(WaterjetParamPageV.WidthCmBxTxBlProperty))
    End Function
    Public Shared Sub SetWidthCmBxTxBl(element As WaterjetParamPageV, value As String)
        element.SetValue(WaterjetParamPageV.WidthCmBxTxBlProperty, value)
    End Sub
    Public Property WidthCmBxTxBl As String
        Get
            Return CStr(GetValue(WidthCmBxTxBlProperty))
        End Get
        Set(value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property

    'foreground textbox combobox textblock
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Separate foreground for a text box inside the combo box area, also defaulting to
    ''' SystemColors.WindowTextBrush, so setting ForegroundCmBxTxBl alone leaves this text
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            Return CType(GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'background list combobox textblock
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush), New PropertyChangedCallback(AddressOf BackgroundListCmBxTxBl_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Background for the combo box list, defaulting to its own "#FFFFFF" conversion, separate from
    ''' the general white backgrounds.
    ''' </summary>
    Public Shared Function GetBackgroundListCmBxTxBl(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundListCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundListCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return CType(GetValue(BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' A change to the list background reaches this callback even if the list is not currently
    ''' open, since the value is stored on the control itself.
    ''' </summary>
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub
#End Region
'-----------------------------------------------------------------------------
'----------------CHECKBOX
#Region "CHECKBOX"
    'MyForegroundChColor
    Public Shared ReadOnly MyForegroundChColorProperty As DependencyProperty = DependencyProperty.RegisterAttached("MyForegroundChColor", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(Brushes.White, New PropertyChangedCallback(AddressOf MyForegroundChColor_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is Brushes.White, a predefined frozen brush shared by the whole application.
    ''' Changing its Color would throw, so assign a new brush instead of modifying the returned one.
    ''' </summary>
    Public Shared Function GetMyForegroundChColor(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.MyForegroundChColorProperty), Brush)
    End Function
    Public Shared Sub SetMyForegroundChColor(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.MyForegroundChColorProperty, value)
    End Sub
    Public Property MyForegroundChColor As Brush
        Get
            Return CType(GetValue(MyForegroundChColorProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(MyForegroundChColorProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Called for check box foreground changes on this control only; other instances keep their own
    ''' values.
    ''' </summary>
    Private Shared Sub MyForegroundChColor_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub
#End Region
'---------------------------------------------------------------
'---------------------------Button
#Region "BUTTON"
    'background 
    Public Shared ReadOnly BackgroundButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundButton", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#DDDDDD"), Brush), New PropertyChangedCallback(AddressOf BackgroundButton_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Button background, defaulting to the "#DDDDDD" conversion. Like the other brushes, it binds
    ''' two-way unless a binding states its Mode.
    ''' </summary>
    Public Shared Function GetBackgroundButton(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundButtonProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundButton(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundButtonProperty, value)
    End Sub
    Public Property BackgroundButton As Brush
        Get
            Return CType(GetValue(BackgroundButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'foreground 
    Public Shared ReadOnly ForegroundButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundButton", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, New PropertyChangedCallback(AddressOf ForegroundButton_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Button text brush, defaulting to SystemColors.WindowTextBrush as captured at type
    ''' initialization.
    ''' </summary>
    Public Shared Function GetForegroundButton(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundButtonProperty), Brush)
    End Function
    Public Shared Sub SetForegroundButton(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundButtonProperty, value)
    End Sub
    Public Property ForegroundButton As Brush
        Get
            Return CType(GetValue(ForegroundButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundButtonProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub


    'borderbrush 
    Public Shared ReadOnly BorderBrushButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushButton", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#707070"), Brush), New PropertyChangedCallback(AddressOf BorderBrushButton_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Button border brush, defaulting to the "#707070" conversion.
    ''' </summary>
    Public Shared Function GetBorderBrushButton(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushButtonProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushButton(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushButtonProperty, value)
    End Sub
    Public Property BorderBrushButton As Brush
        Get
            Return CType(GetValue(BorderBrushButtonProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushButtonProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushButton_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub
    'border thickness
    Public Shared ReadOnly BorderThicknessButtonProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessButton", GetType(Thickness), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(New Thickness(1), Thickness), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Defaults to a uniform Thickness(1) and inherits down the tree, like the combo box thickness.
    ''' Setting it on the control changes it for every descendant that has no local value of its
    ''' own.
    ''' </summary>
    Public Shared Function GetBorderThicknessButton(element As WaterjetParamPageV) As Thickness
        Return CType(element.GetValue(WaterjetParamPageV.BorderThicknessButtonProperty), Thickness)
    End Function
    Public Shared Sub SetBorderThicknessButton(element As WaterjetParamPageV, value As Thickness)
        element.SetValue(WaterjetParamPageV.BorderThicknessButtonProperty, value)
    End Sub
    ''' <summary>
    ''' Returns a copy of the Thickness structure, as with the combo box thickness, so edits to the
    ''' result must be written back whole.
    ''' </summary>
    Public Property BorderThicknessButton As Thickness
        Get
            Return CType(GetValue(BorderThicknessButtonProperty), Thickness)
        End Get
        Set(value As Thickness)
            SetValue(BorderThicknessButtonProperty, value)
        End Set
    End Property

#End Region
'-------------------------------------------------------------------------------------------
'-------------------DATAGRID ELEMENT
#Region "DATAGRID ELEMENT"
    'background datagrid
    Public Shared ReadOnly BackgroundDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGrid", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Transparent, Brush), New PropertyChangedCallback(AddressOf BackgroundDataGrid_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Defaults to Brushes.Transparent rather than Nothing. A transparent brush paints nothing but
    ''' still takes part in hit testing, whereas Nothing would let mouse input pass through the
    ''' painted area.
    ''' </summary>
    Public Shared Function GetBackgroundDataGrid(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGrid(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundDataGridProperty, value)
    End Sub
    Public Property BackgroundDataGrid As Brush
        Get
            Return CType(GetValue(BackgroundDataGridProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'border brush datagrid
    Public Shared ReadOnly BorderBrushDataGridProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGrid", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Transparent, Brush), New PropertyChangedCallback(AddressOf BorderBrushDataGrid_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The grid border brush is also transparent by default, so no visible outline appears unless a
    ''' colour is set.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGrid(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushDataGridProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGrid(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushDataGridProperty, value)
    End Sub
    Public Property BorderBrushDataGrid As Brush
        Get
            Return CType(GetValue(BorderBrushDataGridProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGrid_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'background datagrid riga
    Public Shared ReadOnly BackgroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackgroundDataGridRow", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.White, Brush), New PropertyChangedCallback(AddressOf BackgroundDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Row background, defaulting to the frozen Brushes.White. The header brushes further down are
    ''' separate properties.
    ''' </summary>
    Public Shared Function GetBackgroundDataGridRow(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackgroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundDataGridRow(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackgroundDataGridRowProperty, value)
    End Sub
    Public Property BackgroundDataGridRow As Brush
        Get
            Return CType(GetValue(BackgroundDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackgroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'foreground datagrid riga
    Public Shared ReadOnly ForegroundDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundDataGridRow", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Black, Brush), New PropertyChangedCallback(AddressOf ForegroundDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Row text brush, defaulting to Brushes.Black. Unlike the other text foregrounds, it does not
    ''' follow the system window-text colour.
    ''' </summary>
    Public Shared Function GetForegroundDataGridRow(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetForegroundDataGridRow(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundDataGridRowProperty, value)
    End Sub
    Public Property ForegroundDataGridRow As Brush
        Get
            Return CType(GetValue(ForegroundDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'border thickness datagrid riga
    Public Shared ReadOnly BorderThicknessDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridRow", GetType(String), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata("0 0 0 1", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Stored as the String "0 0 0 1". Converted to a Thickness, the values read as left, top,
    ''' right, bottom, giving a 1-unit line only on each row's bottom edge.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridRow(element As WaterjetParamPageV) As String
        Return CStr(element.GetValue(WaterjetParamPageV.BorderThicknessDataGridRowProperty))
    End Function
    Public Shared Sub SetBorderThicknessDataGridRow(element As WaterjetParamPageV, value As String)
        element.SetValue(WaterjetParamPageV.BorderThicknessDataGridRowProperty, value)
    End Sub
    ''' <summary>
    ''' Inherited and without a callback, like the other string-typed size values; conversion
    ''' happens only where the text is bound to a Thickness.
    ''' </summary>
    Public Property BorderThicknessDataGridRow As String
        Get
            Return CStr(GetValue(BorderThicknessDataGridRowProperty))
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridRowProperty, value)
        End Set
    End Property

    'border brush datagrid riga
    Public Shared ReadOnly BorderBrushDataGridRowProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridRow", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Black, Brush), New PropertyChangedCallback(AddressOf BorderBrushDataGridRow_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Colour for the row separator lines described by BorderThicknessDataGridRow, defaulting to
    ''' Brushes.Black.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridRow(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushDataGridRowProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridRow(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushDataGridRowProperty, value)
    End Sub
    Public Property BorderBrushDataGridRow As Brush
        Get
            Return CType(GetValue(BorderBrushDataGridRowProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridRowProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGridRow_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'border thickness datagrid cell
    Public Shared ReadOnly BorderThicknessDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessDataGridCell", GetType(String), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata("0 0 1 0", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' The default "0 0 1 0" converts to a 1-unit line only on each cell's right edge. Together
    ''' with the row default, this yields a grid of right and bottom lines without doubling at
    ''' shared edges.
    ''' </summary>
    Public Shared Function GetBorderThicknessDataGridCell(element As WaterjetParamPageV) As String
        Return CStr(element.GetValue(WaterjetParamPageV.BorderThicknessDataGridCellProperty))
    End Function
    Public Shared Sub SetBorderThicknessDataGridCell(element As WaterjetParamPageV, value As String)
        element.SetValue(WaterjetParamPageV.BorderThicknessDataGridCellProperty, value)
    End Sub
    Public Property BorderThicknessDataGridCell As String
        Get
            Return CStr(GetValue(BorderThicknessDataGridCellProperty))
        End Get
        Set(value As String)
            SetValue(BorderThicknessDataGridCellProperty, value)
        End Set
    End Property

    'border brush datagrid cell
    Public Shared ReadOnly BorderBrushDataGridCellProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushDataGridCell", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Black, Brush), New PropertyChangedCallback(AddressOf BorderBrushDataGridCell_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Colour of the cell separator lines, defaulting to Brushes.Black, the same predefined object
    ''' used by the row and header borders.
    ''' </summary>
    Public Shared Function GetBorderBrushDataGridCell(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushDataGridCellProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushDataGridCell(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushDataGridCellProperty, value)
    End Sub
    Public Property BorderBrushDataGridCell As Brush
        Get
            Return CType(GetValue(BorderBrushDataGridCellProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushDataGridCellProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushDataGridCell_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)

    End Sub

    'Header Visibility
    Public Shared ReadOnly HeaderVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached("HeaderVisibility", GetType(DataGridHeadersVisibility), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(DataGridHeadersVisibility.Column, New PropertyChangedCallback(AddressOf HeaderVisibility_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' DataGridHeadersVisibility is a flags enumeration. The default Column shows column headers
    ''' only; Row adds row headers, All combines both, and None hides them.
    ''' </summary>
    Public Shared Function GetHeaderVisibility(element As WaterjetParamPageV) As DataGridHeadersVisibility
        Return CType(element.GetValue(WaterjetParamPageV.HeaderVisibilityProperty), DataGridHeadersVisibility)
    End Function
    Public Shared Sub SetHeaderVisibility(element As WaterjetParamPageV, value As DataGridHeadersVisibility)
        element.SetValue(WaterjetParamPageV.HeaderVisibilityProperty, value)
    End Sub
    Public Property HeaderVisibility As DataGridHeadersVisibility
        Get
            Return CType(GetValue(HeaderVisibilityProperty), DataGridHeadersVisibility)
        End Get
        Set(value As DataGridHeadersVisibility)
            SetValue(HeaderVisibilityProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Fired when the header visibility value changes. The property is two-way by default, so a
    ''' binding without a Mode also writes a toggled value back to its source.
    ''' </summary>
    Private Shared Sub HeaderVisibility_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'back intestazione gruppo
    Public Shared ReadOnly BackGroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BackGroundHeader", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Gray, Brush), New PropertyChangedCallback(AddressOf BackGroundHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Group header background, defaulting to Brushes.Gray. The property name is spelt
    ''' BackGroundHeader, and that exact spelling must be used in markup and bindings.
    ''' </summary>
    Public Shared Function GetBackGroundHeader(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BackGroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBackGroundHeader(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BackGroundHeaderProperty, value)
    End Sub
    Public Property BackGroundHeader As Brush
        Get
            Return CType(GetValue(BackGroundHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BackGroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub BackGroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'for couleur intestazione gruppo
    Public Shared ReadOnly ForegroundHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("ForegroundHeader", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Black, Brush), New PropertyChangedCallback(AddressOf ForegroundHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Group header text brush, defaulting to Brushes.Black.
    ''' </summary>
    Public Shared Function GetForegroundHeader(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.ForegroundHeaderProperty), Brush)
    End Function
    Public Shared Sub SetForegroundHeader(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.ForegroundHeaderProperty, value)
    End Sub
    Public Property ForegroundHeader As Brush
        Get
            Return CType(GetValue(ForegroundHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(ForegroundHeaderProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'BorderBrushHeader 
    Public Shared ReadOnly BorderBrushHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderBrushHeader", GetType(Brush), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CType(Brushes.Black, Brush), New PropertyChangedCallback(AddressOf BorderBrushHeader_PropertyChanged)) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Group header border brush, defaulting to Brushes.Black.
    ''' </summary>
    Public Shared Function GetBorderBrushHeader(element As WaterjetParamPageV) As Brush
        Return CType(element.GetValue(WaterjetParamPageV.BorderBrushHeaderProperty), Brush)
    End Function
    Public Shared Sub SetBorderBrushHeader(element As WaterjetParamPageV, value As Brush)
        element.SetValue(WaterjetParamPageV.BorderBrushHeaderProperty, value)
    End Sub
    Public Property BorderBrushHeader As Brush
        Get
            Return CType(GetValue(BorderBrushHeaderProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(BorderBrushHeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Receives header border brush changes. It is not related to the header thickness, which has
    ''' no callback.
    ''' </summary>
    Private Shared Sub BorderBrushHeader_PropertyChanged(sender As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim myControl As WaterjetParamPageV = CType(sender, WaterjetParamPageV)
    End Sub

    'Larghezza del bordo header
    Public Shared ReadOnly BorderThicknessHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("BorderThicknessHeader", GetType(Double), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(CDbl(1), FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' A single Double defaulting to 1, not a per-side Thickness. It is inherited down the element
    ''' tree like the other thickness values.
    ''' </summary>
    Public Shared Function GetBorderThicknessHeader(element As WaterjetParamPageV) As Double
        Return CType(element.GetValue(WaterjetParamPageV.BorderThicknessHeaderProperty), Double)
    End Function
    Public Shared Sub SetBorderThicknessHeader(element As WaterjetParamPageV, value As Double)
        element.SetValue(WaterjetParamPageV.BorderThicknessHeaderProperty, value)
    End Sub
    Public Property BorderThicknessHeader As Double
        Get
            Return CType(GetValue(BorderThicknessHeaderProperty), Double)
        End Get
        Set(value As Double)
            SetValue(BorderThicknessHeaderProperty, value)
        End Set
    End Property
    'FontWeightHeader
    Public Shared ReadOnly FontWeightHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached("FontWeightHeader", GetType(FontWeight), GetType(WaterjetParamPageV), New FrameworkPropertyMetadata(FontWeights.Normal, FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' FontWeight is a structure; the default FontWeights.Normal is weight 400 and is inherited. A
    ''' value set on the control applies to descendants in the element tree that do not set their
    ''' own.
    ''' </summary>
    Public Shared Function GetFontWeightHeader(element As WaterjetParamPageV) As FontWeight
        Return CType(element.GetValue(WaterjetParamPageV.FontWeightHeaderProperty), FontWeight)
    End Function
    Public Shared Sub SetFontWeightHeader(element As WaterjetParamPageV, value As FontWeight)
        element.SetValue(WaterjetParamPageV.FontWeightHeaderProperty, value)
    End Sub
    Public Property FontWeightHeader As FontWeight
        Get
            Return CType(GetValue(FontWeightHeaderProperty), FontWeight)
        End Get
        Set(value As FontWeight)
            ' The setter stores the FontWeight structure as the local value. Because the type is a
            ' value type, passing Nothing from a binding or through the shared field is rejected
            ' by SetValue.
            SetValue(FontWeightHeaderProperty, value)
        End Set
    End Property
#End Region
End Class
'----------------------------------------------------------------------------
