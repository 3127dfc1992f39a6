' Backs a WPF user control whose state is held as dependency properties so that XAML and outside
' bindings can drive it: the ParamTxBl and ParamTxBx strings, an error message with its visibility
' and enable flag, the AutoToolParam flags and many brushes. Every value lives in the WPF property
' system through GetValue and SetValue on this control. The CLR wrappers and the static Get/Set
' pairs are typed ways into the same stored value. Most brush properties are registered as
' attached, bind two-way by default and carry a change callback. A PropertyChanged event is also
' offered for plain properties, separate from the notifications WPF raises itself for dependency
' property changes.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media

''' <summary>
''' Interaction logic for StringParamWithButtonV.xaml
''' </summary>
Partial Public Class StringParamWithButtonV
    Implements INotifyPropertyChanged

    'Testing Purposes
    Public Property ccc As String

    'nome del controllo per debug
    Public Shared ReadOnly ParamTxBlProperty As DependencyProperty = DependencyProperty.Register("ParamTxBl",
           GetType(String),
           GetType(StringParamWithButtonV))

    ''' <summary>
    ''' Bindings and XAML refer to the registered name ParamTxBl and write through SetValue
    ''' directly, skipping this wrapper, so logic added to the Set block would not run for bound or
    ''' markup values. It is registered without metadata, so the value is Nothing until something
    ''' sets it.
    ''' </summary>
    Public Property ParamTxBl As String
        Get
            ' GetValue returns Object; handing it back as String relies on the implicit narrowing
            ' conversion Visual Basic allows with Option Strict Off, as every getter in this class
            ' does.
            Return Me.GetValue(ParamTxBlProperty)
        End Get
        Set(value As String)
            ' SetValue stores a local value, which outranks style and inherited values; ClearValue
            ' would be needed to fall back to the default again.
            Me.SetValue(ParamTxBlProperty, value)
        End Set
    End Property


    'valore contenuto in textbox
    Public Shared ReadOnly ParamTxBxProperty As DependencyProperty = DependencyProperty.Register("ParamTxBx",
           GetType(String),
           GetType(StringParamWithButtonV),
           New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' BindsTwoWayByDefault makes a plain {Binding} on ParamTxBx two-way, so text the control
    ''' writes here flows back to the bound source without Mode=TwoWay in the markup. The default is
    ''' Nothing, so readers must allow for an empty reference before any binding or assignment.
    ''' </summary>
    Public Property ParamTxBx As String
        Get
            Return Me.GetValue(ParamTxBxProperty)
        End Get
        Set(value As String)
            Me.SetValue(ParamTxBxProperty, value)
        End Set
    End Property

    'colore del carattere del bottone Plus e Minus
    Public Shared ReadOnly ForegroundParamBtnTxBlProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundParamBtnTxBl",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(Brushes.Black, FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Static accessors for the attached form; both call the property system on element directly,
    ''' so passing Nothing raises NullReferenceException. They accept only StringParamWithButtonV,
    ''' so through them the value can be set only on this control type.
    ''' </summary>
    Public Shared Function GetForegroundParamBtnTxBl(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(ForegroundParamBtnTxBlProperty)
    End Function

    Public Shared Sub SetForegroundParamBtnTxBl(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(ForegroundParamBtnTxBlProperty, value)
    End Sub

    ''' <summary>
    ''' Registered with Inherits and a default of Brushes.Black: a value set on this control flows
    ''' down the element tree to descendants that read ForegroundParamBtnTxBl, unless a descendant
    ''' sets its own. For example, setting Brushes.Red on the control makes every inheriting
    ''' descendant resolve Red.
    ''' </summary>
    Public Property ForegroundParamBtnTxBl As Brush
        Get
            Return GetValue(ForegroundParamBtnTxBlProperty)
        End Get
        Set(value As Brush)
            SetValue(ForegroundParamBtnTxBlProperty, value)
        End Set
    End Property

    'messaggio di errore quando RegEx non valido
    Public Shared ReadOnly ParamErrorMsgProperty As DependencyProperty = DependencyProperty.Register("ParamErrorMsg",
           GetType(String),
           GetType(StringParamWithButtonV))

    ''' <summary>
    ''' Holds only the message text. Whether it shows is kept separately in ParamErrorMsgVisibility,
    ''' and IsErrorEnabled is a further flag; none of them is tied to another here.
    ''' </summary>
    Public Property ParamErrorMsg As String
        Get
            Return Me.GetValue(ParamErrorMsgProperty)
        End Get
        Set(value As String)
            Me.SetValue(ParamErrorMsgProperty, value)
        End Set
    End Property

    'Proprieta' visibile per controllo
    Public Shared ReadOnly ParamVisibilityProperty As DependencyProperty =
        DependencyProperty.Register("ParamVisibility", GetType(Visibility), GetType(StringParamWithButtonV))

    ''' <summary>
    ''' A Visibility property registered without metadata takes the enum's zero value,
    ''' Visibility.Visible, as its default, so it reads Visible until a caller sets Hidden or
    ''' Collapsed.
    ''' </summary>
    Public Property ParamVisibility As Visibility
        Get
            Return GetValue(ParamVisibilityProperty)
        End Get
        Set(value As Visibility)
            SetValue(ParamVisibilityProperty, value)
        End Set
    End Property

    'Evento per il notify
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    'funzione per propagare il notify
    Public Sub NotifyPropertyChanged(ByVal propName As String)
        ' RaiseEvent needs no null check and does nothing when no handler is attached. propName is
        ' passed as given; WPF bindings treat Nothing or an empty string as all properties
        ' changed. Dependency properties here already notify bindings through the property system,
        ' so this suits plain properties such as ccc.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    'Proprieta' abilita RegEx
    Public Shared ReadOnly IsErrorEnabledProperty As DependencyProperty = DependencyProperty.Register("IsErrorEnabled",
           GetType(Boolean),
           GetType(StringParamWithButtonV))

    ''' <summary>
    ''' Registered without metadata, so it starts False, and bindings to it are one-way unless the
    ''' binding asks for TwoWay, unlike ParamTxBx.
    ''' </summary>
    Public Property IsErrorEnabled As Boolean
        Get
            Return GetValue(IsErrorEnabledProperty)
        End Get
        Set(value As Boolean)
            SetValue(IsErrorEnabledProperty, value)
        End Set
    End Property

    'Proprieta' visibilita' Label Message
    Public Shared ReadOnly ParamErrorMsgVisibilityProperty As DependencyProperty =
        DependencyProperty.Register("ParamErrorMsgVisibility", GetType(Visibility), GetType(StringParamWithButtonV))

    ''' <summary>
    ''' Same default as ParamVisibility: Visible until set, so the message is shown unless a caller
    ''' sets Hidden or Collapsed.
    ''' </summary>
    Public Property ParamErrorMsgVisibility As Visibility
        Get
            Return GetValue(ParamErrorMsgVisibilityProperty)
        End Get
        Set(value As Visibility)
            SetValue(ParamErrorMsgVisibilityProperty, value)
        End Set
    End Property

    'DEPENDENCY CheckBox AUTO TOOL
    Public Shared AutoToolParamCheckedProperty As DependencyProperty =
            DependencyProperty.Register("AutoToolParamChecked",
            GetType(Boolean),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' Two-way by default, so a check box bound to it writes the choice back to the outer binding
    ''' source without an explicit Mode. It starts False because the metadata supplies no default.
    ''' </summary>
    Public Property AutoToolParamChecked As Boolean
        Get
            Return GetValue(AutoToolParamCheckedProperty)
        End Get
        Set(value As Boolean)
            SetValue(AutoToolParamCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same shape as AutoToolParamCheckedProperty: Boolean, False by default and two-way by
    ''' default, so a value written inside the control propagates back to the bound source.
    ''' </summary>
    Public Shared AutoToolParamEnabledProperty As DependencyProperty =
            DependencyProperty.Register("AutoToolParamEnabled",
            GetType(Boolean),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata With {.BindsTwoWayByDefault = True})

    Public Property AutoToolParamEnabled As Boolean
        Get
            Return GetValue(AutoToolParamEnabledProperty)
        End Get
        Set(value As Boolean)
            SetValue(AutoToolParamEnabledProperty, value)
        End Set
    End Property

    'DEPENDENCY Background GridParam
    Public Shared ReadOnly GeneralBackgroundProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("GeneralBackground",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#FFFFFF"), AddressOf GeneralBackground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The default brush is parsed from the #FFFFFF string by BrushConverter once, when the shared
    ''' fields initialize. That one object is the default for every instance that has no local or
    ''' bound value.
    ''' </summary>
    Public Shared Function GetGeneralBackground(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(GeneralBackgroundProperty)
    End Function

    Public Shared Sub SetGeneralBackground(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(GeneralBackgroundProperty, value)
    End Sub

    ''' <summary>
    ''' Unlike ForegroundParamBtnTxBl this metadata has no Inherits flag, so descendants get the
    ''' value only by binding to it, not through inheritance.
    ''' </summary>
    Public Property GeneralBackground As Brush
        Get
            Return GetValue(GeneralBackgroundProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBackgroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this after each change of GeneralBackground's effective value on an object, with e
    ''' carrying the old and new values. The body only converts sender to this control type; that
    ''' implicit conversion throws InvalidCastException if the property changes on another kind of
    ''' DependencyObject.
    ''' </summary>
    Private Shared Sub GeneralBackground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY Foreground TxBx
    Public Shared ReadOnly GeneralForegroundProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("GeneralForeground",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf GeneralForeground_PropertyChanged) With {.BindsTwoWayByDefault = True})

    ''' <summary>
    ''' The registered name is GeneralForeground, while these accessors are named
    ''' ForegroundParamTxBx. Markup and bindings therefore use GeneralForeground, and code calls
    ''' these methods with the control.
    ''' </summary>
    Public Shared Function GetForegroundParamTxBx(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(GeneralForegroundProperty)
    End Function

    Public Shared Sub SetForegroundParamTxBx(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(GeneralForegroundProperty, value)
    End Sub

    ''' <summary>
    ''' Defaults to SystemColors.WindowTextBrush, read when the metadata is built at type
    ''' initialization. It is two-way by default and not inherited.
    ''' </summary>
    Public Property GeneralForeground As Brush
        Get
            Return Me.GetValue(GeneralForegroundProperty)
        End Get
        Set(value As Brush)
            Me.SetValue(GeneralForegroundProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same callback shape as GeneralBackground_PropertyChanged: it runs on each change and only
    ''' casts sender, throwing InvalidCastException for a sender of another type.
    ''' </summary>
    Private Shared Sub GeneralForeground_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY GeneralBorderBrush GridParam
    Public Shared ReadOnly GeneralBorderBrushProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("GeneralBorderBrush",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#CFD1D4"), AddressOf GeneralBorderBrush_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetGeneralBorderBrush(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(GeneralBorderBrushProperty)
    End Function

    Public Shared Sub SetGeneralBorderBrush(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(GeneralBorderBrushProperty, value)
    End Sub

    ''' <summary>
    ''' The default brush is parsed from #CFD1D4 at type initialization. As with the other brushes
    ''' in this block, a binding on it is two-way unless it asks otherwise.
    ''' </summary>
    Public Property GeneralBorderBrush As Brush
        Get
            Return GetValue(GeneralBorderBrushProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(GeneralBorderBrushProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub GeneralBorderBrush_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BorderBrushIsMouseOver GridParam
    Public Shared ReadOnly BorderBrushIsMouseOverProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BorderBrushIsMouseOver",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#7EB4EA"), AddressOf BorderBrushIsMouseOver_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsMouseOver(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BorderBrushIsMouseOverProperty)
    End Function

    Public Shared Sub SetBorderBrushIsMouseOver(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BorderBrushIsMouseOverProperty, value)
    End Sub

    ''' <summary>
    ''' Holds a brush whose default is parsed from #7EB4EA. The code here only stores it and never
    ''' applies it to an element itself.
    ''' </summary>
    Public Property BorderBrushIsMouseOver As Brush
        Get
            Return GetValue(BorderBrushIsMouseOverProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsMouseOverProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub BorderBrushIsMouseOver_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BorderBrushIsFocused GridParam
    Public Shared ReadOnly BorderBrushIsFocusedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BorderBrushIsFocused",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#569DE5"), AddressOf BorderBrushIsFocused_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsFocused(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BorderBrushIsFocusedProperty)
    End Function

    Public Shared Sub SetBorderBrushIsFocused(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BorderBrushIsFocusedProperty, value)
    End Sub

    ''' <summary>
    ''' Holds a brush whose default is parsed from #569DE5. Like BorderBrushIsMouseOver, it is only
    ''' stored here.
    ''' </summary>
    Public Property BorderBrushIsFocused As Brush
        Get
            Return GetValue(BorderBrushIsFocusedProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsFocusedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub BorderBrushIsFocused_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BackgroundBrdEnable GridParam
    Public Shared ReadOnly BackgroundBrdEnableProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BackgroundBrdEnable",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundBrdEnable(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BackgroundBrdEnableProperty)
    End Function

    Public Shared Sub SetBackgroundBrdEnable(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BackgroundBrdEnableProperty, value)
    End Sub

    ''' <summary>
    ''' BackgroundBrdEnable and BackgroundBrdDisable both default to a brush parsed from #FFFFFF.
    ''' Each parse creates its own object, but anything switching between the two shows no
    ''' difference until at least one is set.
    ''' </summary>
    Public Property BackgroundBrdEnable As Brush
        Get
            Return GetValue(BackgroundBrdEnableProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundBrdEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub BackgroundBrdEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BackgroundBrdDisable GridParam
    Public Shared ReadOnly BackgroundBrdDisableProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BackgroundBrdDisable",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#FFFFFF"), AddressOf BackgroundBrdDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundBrdDisable(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BackgroundBrdDisableProperty)
    End Function

    Public Shared Sub SetBackgroundBrdDisable(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BackgroundBrdDisableProperty, value)
    End Sub

    ''' <summary>
    ''' See BackgroundBrdEnable for the shared default; set this one to make the disabled state look
    ''' different.
    ''' </summary>
    Public Property BackgroundBrdDisable As Brush
        Get
            Return GetValue(BackgroundBrdDisableProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundBrdDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub BackgroundBrdDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BackgroundTxBlDisable
    Public Shared ReadOnly BackgroundTxBlDisableProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BackgroundTxBlDisable",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(Brushes.Gray, AddressOf BackgroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundTxBlDisable(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BackgroundTxBlDisableProperty)
    End Function

    Public Shared Sub SetBackgroundTxBlDisable(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BackgroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' The default Brushes.Gray is a frozen, shared predefined brush. To change the look, assign a
    ''' new brush; modifying the one read back throws.
    ''' </summary>
    Public Property BackgroundTxBlDisable As Brush
        Get
            Return GetValue(BackgroundTxBlDisableProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub BackgroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY ForegroundTxBlEnable
    Public Shared ReadOnly ForegroundTxBlEnableProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundTxBlEnable",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlEnable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundTxBlEnable(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(ForegroundTxBlEnableProperty)
    End Function

    Public Shared Sub SetForegroundTxBlEnable(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(ForegroundTxBlEnableProperty, value)
    End Sub

    ''' <summary>
    ''' ForegroundTxBlEnable and ForegroundTxBlDisable, like GeneralForeground and
    ''' ForegroundIsChecked, all default to SystemColors.WindowTextBrush, so enabled and disabled
    ''' text look alike until one is set.
    ''' </summary>
    Public Property ForegroundTxBlEnable As Brush
        Get
            Return GetValue(ForegroundTxBlEnableProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundTxBlEnableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub ForegroundTxBlEnable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY ForegroundTxBlDisable
    Public Shared ReadOnly ForegroundTxBlDisableProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundTxBlDisable",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundTxBlDisable_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundTxBlDisable(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(ForegroundTxBlDisableProperty)
    End Function

    Public Shared Sub SetForegroundTxBlDisable(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(ForegroundTxBlDisableProperty, value)
    End Sub

    ''' <summary>
    ''' Shares its default with ForegroundTxBlEnable; see the note there.
    ''' </summary>
    Public Property ForegroundTxBlDisable As Brush
        Get
            Return GetValue(ForegroundTxBlDisableProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundTxBlDisableProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub ForegroundTxBlDisable_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BackgroundIsChecked GridParam
    Public Shared ReadOnly BackgroundIsCheckedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BackgroundIsChecked",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#DDDDDD"), AddressOf BackgroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBackgroundIsChecked(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BackgroundIsCheckedProperty)
    End Function

    Public Shared Sub SetBackgroundIsChecked(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BackgroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Holds a brush whose default is parsed from #DDDDDD, two-way by default with a cast-only
    ''' callback.
    ''' </summary>
    Public Property BackgroundIsChecked As Brush
        Get
            Return GetValue(BackgroundIsCheckedProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BackgroundIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BackgroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY ForegroundIsChecked GridParam
    Public Shared ReadOnly ForegroundIsCheckedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("ForegroundIsChecked",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(SystemColors.WindowTextBrush, AddressOf ForegroundIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetForegroundIsChecked(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(ForegroundIsCheckedProperty)
    End Function

    Public Shared Sub SetForegroundIsChecked(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(ForegroundIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Defaults to SystemColors.WindowTextBrush, the same as GeneralForeground.
    ''' </summary>
    Public Property ForegroundIsChecked As Brush
        Get
            Return GetValue(ForegroundIsCheckedProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Same cast-only callback as the other brush properties.
    ''' </summary>
    Private Shared Sub ForegroundIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BorderBrushIsChecked BorderParam
    Public Shared ReadOnly BorderBrushIsCheckedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BorderBrushIsChecked",
            GetType(Brush),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(New Media.BrushConverter().ConvertFromString("#707070"), AddressOf BorderBrushIsChecked_PropertyChanged) With {.BindsTwoWayByDefault = True})

    Public Shared Function GetBorderBrushIsChecked(ByVal element As StringParamWithButtonV) As Brush
        Return element.GetValue(BorderBrushIsCheckedProperty)
    End Function

    Public Shared Sub SetBorderBrushIsChecked(ByVal element As StringParamWithButtonV, ByVal value As Brush)
        element.SetValue(BorderBrushIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Holds a brush whose default is parsed from #707070, two-way by default with a cast-only
    ''' callback.
    ''' </summary>
    Public Property BorderBrushIsChecked As Brush
        Get
            Return GetValue(BorderBrushIsCheckedProperty)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushIsCheckedProperty, value)
        End Set
    End Property

    Private Shared Sub BorderBrushIsChecked_PropertyChanged(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim c As StringParamWithButtonV = sender
    End Sub

    'DEPENDENCY BorderThicknessIsChecked GridParam
    Public Shared ReadOnly BorderThicknessIsCheckedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("BorderThicknessIsChecked",
            GetType(String),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata("1.0", FrameworkPropertyMetadataOptions.Inherits))

    ''' <summary>
    ''' Like the other static accessors, these act on the element passed in, so element must not be
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetBorderThicknessIsChecked(ByVal element As StringParamWithButtonV) As String
        Return element.GetValue(BorderThicknessIsCheckedProperty)
    End Function

    Public Shared Sub SetBorderThicknessIsChecked(ByVal element As StringParamWithButtonV, ByVal value As String)
        element.SetValue(BorderThicknessIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' Registered as String with the default "1.0" and Inherits, not as Thickness, so no conversion
    ''' or validation happens here. Any text is accepted, and turning it into a thickness is left to
    ''' whatever reads it. Unlike the brush properties it has no change callback and is not two-way
    ''' by default.
    ''' </summary>
    Public Property BorderThicknessIsChecked As String
        Get
            Return GetValue(BorderThicknessIsCheckedProperty)
        End Get
        Set(ByVal value As String)
            SetValue(BorderThicknessIsCheckedProperty, value)
        End Set
    End Property

    'DEPENDENCY OpacityIsChecked GridParam
    Public Shared ReadOnly OpacityIsCheckedProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("OpacityIsChecked",
            GetType(Double),
            GetType(StringParamWithButtonV),
            New FrameworkPropertyMetadata(0.3, FrameworkPropertyMetadataOptions.Inherits))

    Public Shared Function GetOpacityIsChecked(ByVal element As StringParamWithButtonV) As Double
        Return element.GetValue(OpacityIsCheckedProperty)
    End Function

    Public Shared Sub SetOpacityIsChecked(ByVal element As StringParamWithButtonV, ByVal value As Double)
        element.SetValue(OpacityIsCheckedProperty, value)
    End Sub

    ''' <summary>
    ''' The literal 0.3 is a Double in Visual Basic, matching the registered type. WPF checks the
    ''' default against the property type at registration, so an Integer literal such as 1 would
    ''' make registration throw ArgumentException. Inherits passes the value to descendants, and
    ''' nothing here clamps it to the 0 to 1 range.
    ''' </summary>
    Public Property OpacityIsChecked As Double
        Get
            Return GetValue(OpacityIsCheckedProperty)
        End Get
        Set(ByVal value As Double)
            SetValue(OpacityIsCheckedProperty, value)
        End Set
    End Property

End Class
