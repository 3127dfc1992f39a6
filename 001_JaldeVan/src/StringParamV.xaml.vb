' Dependency properties for a parameter control: two string values (ParamTxBl and ParamTxBx), an
' error message with its own visibility and enable flag, a visibility, a read-only flag, and
' brushes for several visual states. Each brush is registered as an attached property with a
' static Get/Set pair and an instance wrapper, so it can be set on the control, styled or bound.
' Only ForegroundParamTxBl also inherits down the element tree. The change callbacks only cast the
' sender, so a new value takes effect only through whatever binds to these properties.
Imports System.ComponentModel
Imports System.Windows

''' <summary>
''' Code-behind of the XAML user control that holds one OblanorTextBox. Label, text, error message,
''' visibility and read-only state are dependency properties so the page can bind them; each brush
''' has a default so an unstyled control still draws.
''' </summary>
Public Class StringParamV
  Implements INotifyPropertyChanged
#Region " Property "
  ''' <summary>
  ''' Backing field for ccc, a plain CLR property rather than a dependency property; its setter
  ''' raises no PropertyChanged, so a binding on ccc does not see later changes.
  ''' </summary>
  Private m_ccc As String
  Public Property ccc() As String
    Set(value As String)
      m_ccc = value
    End Set
    Get
      Return m_ccc
    End Get
  End Property

    ''' <summary>
    ''' WPF bindings and XAML call GetValue/SetValue on ParamTxBlProperty directly, skipping this
    ''' wrapper, so logic added to the setter would not run for bound updates.
    ''' </summary>
    Public Property ParamTxBl() As String
        Set(ByVal value As String)
            MyBase.SetValue(ParamTxBlProperty, value)
        End Set
        Get
            Return CStr(MyBase.GetValue(ParamTxBlProperty))
        End Get
    End Property
    ''' <summary>
    ''' Registered without metadata, so the default is Nothing and bindings are one-way unless a
    ''' binding asks for two-way; the name string must match the wrapper name for binding to
    ''' resolve.
    ''' </summary>
    Public Shared ReadOnly ParamTxBlProperty As DependencyProperty = _
        DependencyProperty.Register("ParamTxBl", _
        GetType(String), GetType(StringParamV))

    ''' <summary>
    ''' The static Get/Set pair named after the registered name is what lets markup use
    ''' ForegroundParamTxBl with attached-property syntax.
    ''' </summary>
    Public Shared Function GetForegroundParamTxBl(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(ForegroundParamTxBlProperty), Media.Brush)
    End Function
    Public Shared Sub SetForegroundParamTxBl(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(ForegroundParamTxBlProperty, value)
    End Sub
    Public Property ForegroundParamTxBl() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(ForegroundParamTxBlProperty, value)
        End Set
        Get
            ' GetValue returns Object, and this getter hands it back as a Brush through an
            ' implicit narrowing conversion.
            Return Me.GetValue(ForegroundParamTxBlProperty)
        End Get
    End Property
    ''' <summary>
    ''' Defaults to DeepPink, and FrameworkPropertyMetadataOptions.Inherits makes a value set on an
    ''' ancestor flow to descendants. No change callback, and one-way binding by default, unlike the
    ''' other brushes.
    ''' </summary>
    Public Shared ReadOnly ForegroundParamTxBlProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached( _
        "ForegroundParamTxBl", GetType(Media.Brush), GetType(StringParamV), _
        New FrameworkPropertyMetadata(Media.Brushes.DeepPink, _
        FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetGeneralBackground(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(GeneralBackgroundProperty), Media.Brush)
    End Function
    Public Shared Sub SetGeneralBackground(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub
    Public Property GeneralBackground() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(GeneralBackgroundProperty, value)
        End Set
        Get
            Return Me.GetValue(GeneralBackgroundProperty)
        End Get
    End Property
    ''' <summary>
    ''' Default is a brush parsed once from "#FFFFFF" at type initialisation, so all instances share
    ''' that default object. BindsTwoWayByDefault sends changes back to a bound source.
    ''' </summary>
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached( _
        "GeneralBackground", GetType(Media.Brush), GetType(StringParamV), _
        New FrameworkPropertyMetadata( _
            CType(New Media.BrushConverter().ConvertFromString("#FFFFFF"), Media.Brush), _
            New PropertyChangedCallback(AddressOf GeneralBackground_PropertyChanged)) With _
              {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Only casts sender and discards it. Because the property is attached, it can be set on any
    ''' DependencyObject, and the DirectCast then throws InvalidCastException for anything not a
    ''' StringParamV.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    ''' <summary>
    ''' Despite the ForegroundParamTxBx name, this accessor pair reads and writes
    ''' GeneralForegroundProperty.
    ''' </summary>
    Public Shared Function GetForegroundParamTxBx(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(GeneralForegroundProperty), Media.Brush)
    End Function
    Public Shared Sub SetForegroundParamTxBx(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub
    Public Property GeneralForeground() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(GeneralForegroundProperty, value)
        End Set
        Get
            Return Me.GetValue(GeneralForegroundProperty)
        End Get
    End Property
    ''' <summary>
    ''' Default is SystemColors.WindowTextBrush rather than a parsed literal; two-way by default
    ''' like the other callback-bearing brushes.
    ''' </summary>
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached( _
        "GeneralForeground", GetType(Media.Brush), GetType(StringParamV), _
        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, _
        New PropertyChangedCallback(AddressOf GeneralForeground_PropertyChanged)) With _
         {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Same cast-only body as the other callbacks: setting GeneralForeground on a non-StringParamV
    ''' throws here, and a StringParamV gets no extra reaction.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetGeneralBorderBrush(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(GeneralBorderBrushProperty), Media.Brush)
    End Function
    Public Shared Sub SetGeneralBorderBrush(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub
    Public Property GeneralBorderBrush() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(GeneralBorderBrushProperty, value)
        End Set
        Get
            Return Me.GetValue(GeneralBorderBrushProperty)
        End Get
    End Property
    ''' <summary>
    ''' Default border brush parsed from "#CFD1D4"; as an attached, two-way property it can be
    ''' overridden per instance, by a style or by binding.
    ''' </summary>
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached( _
        "GeneralBorderBrush", GetType(Media.Brush), GetType(StringParamV), _
        New FrameworkPropertyMetadata( _
            CType(New Media.BrushConverter().ConvertFromString("#CFD1D4"), Media.Brush), _
            New PropertyChangedCallback(AddressOf GeneralBorderBrush_PropertyChanged)) With _
            {.BindsTwoWayByDefault = True})
    Private Shared Sub GeneralBorderBrush_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetBorderBrushIsMouseOver(ByVal element As StringParamV) As Media.Brush
    Return DirectCast(element.GetValue(BorderBrushIsMouseOverProperty), Media.Brush)
  End Function
    Public Shared Sub SetBorderBrushIsMouseOver(ByVal element As StringParamV, ByVal value As Media.Brush)
    element.SetValue(BorderBrushIsMouseOverProperty, value)
  End Sub
    Public Property BorderBrushIsMouseOver() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
        Get
            Return Me.GetValue(BorderBrushIsMouseOverProperty)
        End Get
    End Property
    ''' <summary>
    ''' Same registration pattern using implicit line continuation instead of underscores; the
    ''' default is parsed from "#7EB4EA".
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "BorderBrushIsMouseOver", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(
            CType(New Media.BrushConverter().ConvertFromString("#7EB4EA"), Media.Brush),
            New PropertyChangedCallback(AddressOf BorderBrushIsMouseOver_PropertyChanged)) With
            {.BindsTwoWayByDefault = True})
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetBorderBrushIsFocused(ByVal element As StringParamV) As Media.Brush
    Return DirectCast(element.GetValue(BorderBrushIsFocusedProperty), Media.Brush)
  End Function
    Public Shared Sub SetBorderBrushIsFocused(ByVal element As StringParamV, ByVal value As Media.Brush)
    element.SetValue(BorderBrushIsFocusedProperty, value)
  End Sub
    Public Property BorderBrushIsFocused() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(BorderBrushIsFocusedProperty, value)
        End Set
        Get
            Return Me.GetValue(BorderBrushIsFocusedProperty)
        End Get
    End Property
    ''' <summary>
    ''' Default parsed from "#569DE5"; the callback below only casts the sender, like the others.
    ''' </summary>
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "BorderBrushIsFocused", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(
            CType(New Media.BrushConverter().ConvertFromString("#569DE5"), Media.Brush),
            New PropertyChangedCallback(AddressOf BorderBrushIsFocused_PropertyChanged)) With
              {.BindsTwoWayByDefault = True})
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetBackgroundBrdEnable(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(BackgroundBrdEnableProperty), Media.Brush)
    End Function
    Public Shared Sub SetBackgroundBrdEnable(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub
    Public Property BackgroundBrdEnable() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(BackgroundBrdEnableProperty, value)
        End Set
        Get
            Return Me.GetValue(BackgroundBrdEnableProperty)
        End Get
    End Property
    ''' <summary>
    ''' Enable and Disable background defaults are both "#FFFFFF", so the two states look alike
    ''' until one of them is set.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "BackgroundBrdEnable", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(
            CType(New Media.BrushConverter().ConvertFromString("#FFFFFF"), Media.Brush),
            New PropertyChangedCallback(AddressOf BackgroundBrdEnable_PropertyChanged)) With
            {.BindsTwoWayByDefault = True})
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub
    Public Shared Function GetBackgroundBrdDisable(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(BackgroundBrdDisableProperty), Media.Brush)
    End Function
    Public Shared Sub SetBackgroundBrdDisable(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub
    Public Property BackgroundBrdDisable() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(BackgroundBrdDisableProperty, value)
        End Set
        Get
            Return Me.GetValue(BackgroundBrdDisableProperty)
        End Get
    End Property
    ''' <summary>
    ''' Shares the "#FFFFFF" default with BackgroundBrdEnable; its callback also only casts the
    ''' sender.
    ''' </summary>
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "BackgroundBrdDisable", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(
            CType(New Media.BrushConverter().ConvertFromString("#FFFFFF"), Media.Brush),
            New PropertyChangedCallback(AddressOf BackgroundBrdDisable_PropertyChanged)) With
            {.BindsTwoWayByDefault = True})
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetBackgroundTxBlDisable(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(BackgroundTxBlDisableProperty), Media.Brush)
    End Function
    Public Shared Sub SetBackgroundTxBlDisable(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub
    Public Property BackgroundTxBlDisable() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(BackgroundTxBlDisableProperty, value)
        End Set
        Get
            Return Me.GetValue(BackgroundTxBlDisableProperty)
        End Get
    End Property
    ''' <summary>
    ''' Another "#FFFFFF" default; only a Disable variant exists for this brush among the shown
    ''' properties.
    ''' </summary>
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "BackgroundTxBlDisable", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(
        CType(New Media.BrushConverter().ConvertFromString("#FFFFFF"), Media.Brush),
        New PropertyChangedCallback(AddressOf BackgroundTxBlDisable_PropertyChanged)) With
        {.BindsTwoWayByDefault = True})
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    Public Shared Function GetForegroundTxBlEnable(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(ForegroundTxBlEnableProperty), Media.Brush)
    End Function
    Public Shared Sub SetForegroundTxBlEnable(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub
    Public Property ForegroundTxBlEnable() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(ForegroundTxBlEnableProperty, value)
        End Set
        Get
            Return Me.GetValue(ForegroundTxBlEnableProperty)
        End Get
    End Property
    ''' <summary>
    ''' Enable and Disable foregrounds both default to SystemColors.WindowTextBrush, so text colour
    ''' does not differ by state unless one is set.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "ForegroundTxBlEnable", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
        New PropertyChangedCallback(AddressOf ForegroundTxBlEnable_PropertyChanged)) With
        {.BindsTwoWayByDefault = True})
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub
    'ForegroundTxBlDisableProperty
    Public Shared Function GetForegroundTxBlDisable(ByVal element As StringParamV) As Media.Brush
        Return DirectCast(element.GetValue(ForegroundTxBlDisableProperty), Media.Brush)
    End Function
    Public Shared Sub SetForegroundTxBlDisable(ByVal element As StringParamV, ByVal value As Media.Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub
    Public Property ForegroundTxBlDisable() As Media.Brush
        Set(ByVal value As Media.Brush)
            Me.SetValue(ForegroundTxBlDisableProperty, value)
        End Set
        Get
            Return Me.GetValue(ForegroundTxBlDisableProperty)
        End Get
    End Property
    ''' <summary>
    ''' Same WindowTextBrush default as ForegroundTxBlEnable; its callback also only casts the
    ''' sender.
    ''' </summary>
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty =
        DependencyProperty.RegisterAttached(
        "ForegroundTxBlDisable", GetType(Media.Brush), GetType(StringParamV),
        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
        New PropertyChangedCallback(AddressOf ForegroundTxBlDisable_PropertyChanged)) With
              {.BindsTwoWayByDefault = True})
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim ccontrol As StringParamV = DirectCast(sender, StringParamV)
    End Sub

    ''' <summary>
    ''' ParamTxBx goes through GetValue/SetValue, so a bound source sees the value only via the
    ''' dependency property, not via this wrapper.
    ''' </summary>
    Public Property ParamTxBx() As String
        Set(ByVal value As String)
            MyBase.SetValue(ParamTxBxProperty, value)
        End Set
        Get
            Return CStr(MyBase.GetValue(ParamTxBxProperty))
        End Get
    End Property
    ''' <summary>
    ''' BindsTwoWayByDefault means a binding on ParamTxBx writes edits back to its source without
    ''' Mode=TwoWay; the default value is Nothing.
    ''' </summary>
    Public Shared ReadOnly ParamTxBxProperty As DependencyProperty =
        DependencyProperty.Register("ParamTxBx", GetType(String),
        GetType(StringParamV), New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = True})


    Public Property ParamErrorMsg() As String
        Set(ByVal value As String)
            MyBase.SetValue(ParamErrorMsgProperty, value)
        End Set
        Get
            Return CStr(MyBase.GetValue(ParamErrorMsgProperty))
        End Get
    End Property
    ''' <summary>
    ''' Plain registration: the default is Nothing, and bindings are one-way by default.
    ''' </summary>
    Public Shared ReadOnly ParamErrorMsgProperty As DependencyProperty =
        DependencyProperty.Register("ParamErrorMsg", GetType(String), GetType(StringParamV))

    Public Property ParamVisibility() As Visibility
        Set(ByVal value As Visibility)
            MyBase.SetValue(ParamVisibilityProperty, value)
        End Set
        Get
            ' The getter converts through Byte. Visible, Hidden and Collapsed are 0, 1 and 2, so
            ' for example Collapsed becomes 2 and converts back to Collapsed.
            Return CByte(MyBase.GetValue(ParamVisibilityProperty))
        End Get
    End Property
    ''' <summary>
    ''' With no metadata, the default is the enum's zero value, Visibility.Visible.
    ''' </summary>
    Public Shared ReadOnly ParamVisibilityProperty As DependencyProperty =
        DependencyProperty.Register("ParamVisibility", GetType(Visibility), GetType(StringParamV))


#End Region

    ''' <summary>
    ''' No setter in this class raises this event; the dependency properties notify bindings through
    ''' WPF's own change tracking instead.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so outside code can raise PropertyChanged for any name; the name passed is not
    ''' checked against the class's properties.
    ''' </summary>
    Public Sub NotifyPropertyChanged(propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    Public Property IsErrorEnabled() As Boolean
        Set(ByVal value As Boolean)
            MyBase.SetValue(IsErrorEnabledProperty, value)
        End Set
        Get
            Return CBool(MyBase.GetValue(IsErrorEnabledProperty))
        End Get
    End Property
    ''' <summary>
    ''' Registered without metadata, so the default is False and binding is one-way unless requested
    ''' otherwise.
    ''' </summary>
    Public Shared ReadOnly IsErrorEnabledProperty As DependencyProperty =
        DependencyProperty.Register("IsErrorEnabled", GetType(Boolean), GetType(StringParamV))


    Public Property ParamErrorMsgVisibility() As Visibility
        Set(ByVal value As Visibility)
            MyBase.SetValue(ParamErrorMsgVisibilityProperty, value)
        End Set
        Get
            ' Same Byte round trip as ParamVisibility: Hidden is 1 and converts back to Hidden.
            Return CByte(MyBase.GetValue(ParamErrorMsgVisibilityProperty))
        End Get
    End Property
    ''' <summary>
    ''' The default is Visibility.Visible, the enum's zero value, so the error-message visibility
    ''' starts as Visible until set or bound.
    ''' </summary>
    Public Shared ReadOnly ParamErrorMsgVisibilityProperty As DependencyProperty =
        DependencyProperty.Register("ParamErrorMsgVisibility", GetType(Visibility), GetType(StringParamV))

    Public Property IsParamReadOnly() As Boolean
        Set(ByVal value As Boolean)
            MyBase.SetValue(IsParamReadOnlyProperty, value)
        End Set
        Get
            Return CBool(MyBase.GetValue(IsParamReadOnlyProperty))
        End Get
    End Property
    ''' <summary>
    ''' Defaults to False, so the control starts editable until IsParamReadOnly is set or bound.
    ''' </summary>
    Public Shared ReadOnly IsParamReadOnlyProperty As DependencyProperty =
        DependencyProperty.Register("IsParamReadOnly", GetType(Boolean), GetType(StringParamV))
End Class
