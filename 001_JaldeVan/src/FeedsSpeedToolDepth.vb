Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Feeds of a sawing component: cut, lead, rapid traverse, plunge, ramp and hook, each with its maximum and tip.
''' </summary>
Public Class FeedsSpeedToolDepth
    Inherits Control

    ''' <summary>
    ''' Typed Object with no metadata, so any service instance can be bound here, and an unset value
    ''' reads as Nothing.
    ''' </summary>
    Public Shared ReadOnly DialogServiceProperty As DependencyProperty = DependencyProperty.Register("DialogService", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property DialogService As Object
        Get
            Return GetValue(DialogServiceProperty)
        End Get
        Set(value As Object)
            SetValue(DialogServiceProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Each feed value and tip is registered as Double, so an unset one reads 0. SetValue given a
    ''' value of another type throws, so a bound value must arrive as a Double after the binding's
    ''' type conversion.
    ''' </summary>
    Public Shared ReadOnly FeedCutProperty As DependencyProperty = DependencyProperty.Register("FeedCut", GetType(Double), GetType(FeedsSpeedToolDepth))
    ''' <summary>
    ''' The wrapper only forwards to GetValue and SetValue. XAML and bindings go through the
    ''' dependency property directly, so logic added here would not run for them.
    ''' </summary>
    Public Property FeedCut As Double
        Get
            ' CDbl only unboxes here, because the registered Double type keeps every stored value
            ' a Double.
            Return CDbl(GetValue(FeedCutProperty))
        End Get
        Set(value As Double)
            SetValue(FeedCutProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The maximums are typed Object, unlike the values and tips. They accept any object, such as a
    ''' number, a string or Nothing, and an unset one is Nothing rather than 0.
    ''' </summary>
    Public Shared ReadOnly FeedCutMaxProperty As DependencyProperty = DependencyProperty.Register("FeedCutMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property FeedCutMax As Object
        Get
            ' The value is returned without conversion, so a caller must handle whatever object
            ' was bound, including Nothing.
            Return GetValue(FeedCutMaxProperty)
        End Get
        Set(value As Object)
            SetValue(FeedCutMaxProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The tip is a separate Double beside the value and its maximum. Nothing in this class ties
    ''' the three together, so any clamping or validation lies with whatever binds them.
    ''' </summary>
    Public Shared ReadOnly FeedCutTipProperty As DependencyProperty = DependencyProperty.Register("FeedCutTip", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedCutTip As Double
        Get
            Return CDbl(GetValue(FeedCutTipProperty))
        End Get
        Set(value As Double)
            SetValue(FeedCutTipProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The lead feed follows the same value, maximum and tip pattern as the cut feed.
    ''' </summary>
    Public Shared ReadOnly FeedLeadProperty As DependencyProperty = DependencyProperty.Register("FeedLead", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedLead As Double
        Get
            Return CDbl(GetValue(FeedLeadProperty))
        End Get
        Set(value As Double)
            SetValue(FeedLeadProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedLeadMaxProperty As DependencyProperty = DependencyProperty.Register("FeedLeadMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property FeedLeadMax As Object
        Get
            Return GetValue(FeedLeadMaxProperty)
        End Get
        Set(value As Object)
            SetValue(FeedLeadMaxProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedLeadTipProperty As DependencyProperty = DependencyProperty.Register("FeedLeadTip", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedLeadTip As Double
        Get
            Return CDbl(GetValue(FeedLeadTipProperty))
        End Get
        Set(value As Double)
            SetValue(FeedLeadTipProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The rapid traverse feed has a value and a maximum only, and it is the one group here without
    ''' a tip.
    ''' </summary>
    Public Shared ReadOnly RapidTraverseFeedProperty As DependencyProperty = DependencyProperty.Register("RapidTraverseFeed", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property RapidTraverseFeed As Double
        Get
            Return CDbl(GetValue(RapidTraverseFeedProperty))
        End Get
        Set(value As Double)
            SetValue(RapidTraverseFeedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Like the other maximums, this one is typed Object, so an unset value reads Nothing, not 0.
    ''' </summary>
    Public Shared ReadOnly RapidTraverseFeedMaxProperty As DependencyProperty = DependencyProperty.Register("RapidTraverseFeedMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property RapidTraverseFeedMax As Object
        Get
            Return GetValue(RapidTraverseFeedMaxProperty)
        End Get
        Set(value As Object)
            SetValue(RapidTraverseFeedMaxProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Plunge, ramp and hook repeat the cut feed's three properties, each under its own
    ''' registration name.
    ''' </summary>
    Public Shared ReadOnly FeedPlungeProperty As DependencyProperty = DependencyProperty.Register("FeedPlunge", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedPlunge As Double
        Get
            Return CDbl(GetValue(FeedPlungeProperty))
        End Get
        Set(value As Double)
            SetValue(FeedPlungeProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedPlungeMaxProperty As DependencyProperty = DependencyProperty.Register("FeedPlungeMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property FeedPlungeMax As Object
        Get
            Return GetValue(FeedPlungeMaxProperty)
        End Get
        Set(value As Object)
            SetValue(FeedPlungeMaxProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Renaming a wrapper without renaming the string passed to Register breaks XAML that sets the
    ''' property, because the loader resolves it through the registered name.
    ''' </summary>
    Public Shared ReadOnly FeedPlungeTipProperty As DependencyProperty = DependencyProperty.Register("FeedPlungeTip", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedPlungeTip As Double
        Get
            Return CDbl(GetValue(FeedPlungeTipProperty))
        End Get
        Set(value As Double)
            SetValue(FeedPlungeTipProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedRampProperty As DependencyProperty = DependencyProperty.Register("FeedRamp", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedRamp As Double
        Get
            Return CDbl(GetValue(FeedRampProperty))
        End Get
        Set(value As Double)
            SetValue(FeedRampProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Like every maximum here, SetValue accepts a value of any type, so no type check applies to
    ''' it.
    ''' </summary>
    Public Shared ReadOnly FeedRampMaxProperty As DependencyProperty = DependencyProperty.Register("FeedRampMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property FeedRampMax As Object
        Get
            Return GetValue(FeedRampMaxProperty)
        End Get
        Set(value As Object)
            SetValue(FeedRampMaxProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedRampTipProperty As DependencyProperty = DependencyProperty.Register("FeedRampTip", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedRampTip As Double
        Get
            Return CDbl(GetValue(FeedRampTipProperty))
        End Get
        Set(value As Double)
            SetValue(FeedRampTipProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' The hook feed is registered last, but registration order has no effect on lookups, which go
    ''' by name and owner type.
    ''' </summary>
    Public Shared ReadOnly FeedHookProperty As DependencyProperty = DependencyProperty.Register("FeedHook", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedHook As Double
        Get
            Return CDbl(GetValue(FeedHookProperty))
        End Get
        Set(value As Double)
            SetValue(FeedHookProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FeedHookMaxProperty As DependencyProperty = DependencyProperty.Register("FeedHookMax", GetType(Object), GetType(FeedsSpeedToolDepth))
    Public Property FeedHookMax As Object
        Get
            Return GetValue(FeedHookMaxProperty)
        End Get
        Set(value As Object)
            SetValue(FeedHookMaxProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 like the other tips, since no metadata sets another default.
    ''' </summary>
    Public Shared ReadOnly FeedHookTipProperty As DependencyProperty = DependencyProperty.Register("FeedHookTip", GetType(Double), GetType(FeedsSpeedToolDepth))
    Public Property FeedHookTip As Double
        Get
            Return CDbl(GetValue(FeedHookTipProperty))
        End Get
        Set(value As Double)
            SetValue(FeedHookTipProperty, value)
        End Set
    End Property
End Class
