Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Pocketing milling type: icon, header and the pocket and tool sizes it shows.
''' </summary>
Public Class PocketingMilling
    Inherits Control

    ''' <summary>
    ''' Registered without metadata, so Header defaults to Nothing, has no change callback and binds
    ''' one-way unless a binding asks for TwoWay. The name string must stay "Header" to match the
    ''' wrapper for XAML and bindings.
    ''' </summary>
    Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(PocketingMilling))
    ''' <summary>
    ''' Bindings and styles call GetValue and SetValue directly, so code added to this wrapper's Get
    ''' or Set would not run for them. Such logic belongs in a property-changed callback instead.
    ''' </summary>
    Public Property Header As Object
        Get
            Return GetValue(HeaderProperty)
        End Get
        Set(value As Object)
            SetValue(HeaderProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object like Header, so the template can receive an image, a path or any other
    ''' content, and Nothing when unset.
    ''' </summary>
    Public Shared ReadOnly IconProperty As DependencyProperty = DependencyProperty.Register("Icon", GetType(Object), GetType(PocketingMilling))
    Public Property Icon As Object
        Get
            Return GetValue(IconProperty)
        End Get
        Set(value As Object)
            SetValue(IconProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' With no metadata, WPF gives a Double property the type's default of 0.0, so an unset
    ''' DepositMove reads as 0 rather than Nothing.
    ''' </summary>
    Public Shared ReadOnly DepositMoveProperty As DependencyProperty = DependencyProperty.Register("DepositMove", GetType(Double), GetType(PocketingMilling))
    Public Property DepositMove As Double
        Get
            ' CDbl cannot fail here, because the registration as Double makes SetValue reject any
            ' non-Double value with an ArgumentException, so the store always holds a Double.
            Return CDbl(GetValue(DepositMoveProperty))
        End Get
        Set(value As Double)
            SetValue(DepositMoveProperty, value)
        End Set
    End Property

    Public Shared ReadOnly DevZCorrProperty As DependencyProperty = DependencyProperty.Register("DevZCorr", GetType(Double), GetType(PocketingMilling))
    Public Property DevZCorr As Double
        Get
            Return CDbl(GetValue(DevZCorrProperty))
        End Get
        Set(value As Double)
            SetValue(DevZCorrProperty, value)
        End Set
    End Property

    Public Shared ReadOnly PocketWidthProperty As DependencyProperty = DependencyProperty.Register("PocketWidth", GetType(Double), GetType(PocketingMilling))
    Public Property PocketWidth As Double
        Get
            Return CDbl(GetValue(PocketWidthProperty))
        End Get
        Set(value As Double)
            SetValue(PocketWidthProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other sizes, MinToolDiam and MaxToolDiam are Object, so they accept text or
    ''' Nothing as well as numbers, and they default to Nothing.
    ''' </summary>
    Public Shared ReadOnly MinToolDiamProperty As DependencyProperty = DependencyProperty.Register("MinToolDiam", GetType(Object), GetType(PocketingMilling))
    Public Property MinToolDiam As Object
        Get
            Return GetValue(MinToolDiamProperty)
        End Get
        Set(value As Object)
            SetValue(MinToolDiamProperty, value)
        End Set
    End Property

    Public Shared ReadOnly MaxToolDiamProperty As DependencyProperty = DependencyProperty.Register("MaxToolDiam", GetType(Object), GetType(PocketingMilling))
    Public Property MaxToolDiam As Object
        Get
            Return GetValue(MaxToolDiamProperty)
        End Get
        Set(value As Object)
            SetValue(MaxToolDiamProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This follows the same pattern as DepositMove: a Double defaulting to 0.0 with no validation
    ''' or coercion callback, so any Double, including a negative one or NaN, is stored as given.
    ''' </summary>
    Public Shared ReadOnly ToolDiamProperty As DependencyProperty = DependencyProperty.Register("ToolDiam", GetType(Double), GetType(PocketingMilling))
    Public Property ToolDiam As Double
        Get
            Return CDbl(GetValue(ToolDiamProperty))
        End Get
        Set(value As Double)
            SetValue(ToolDiamProperty, value)
        End Set
    End Property

    Public Shared ReadOnly ToolCDiamProperty As DependencyProperty = DependencyProperty.Register("ToolCDiam", GetType(Double), GetType(PocketingMilling))
    Public Property ToolCDiam As Double
        Get
            Return CDbl(GetValue(ToolCDiamProperty))
        End Get
        Set(value As Double)
            SetValue(ToolCDiamProperty, value)
        End Set
    End Property

    Public Shared ReadOnly ExtraCDiamProperty As DependencyProperty = DependencyProperty.Register("ExtraCDiam", GetType(Double), GetType(PocketingMilling))
    Public Property ExtraCDiam As Double
        Get
            Return CDbl(GetValue(ExtraCDiamProperty))
        End Get
        Set(value As Double)
            SetValue(ExtraCDiamProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' This is the last of the Double sizes. Another property needs a new registration plus wrapper
    ''' in this same form, with PocketingMilling as the owner type and a name unique on this class.
    ''' </summary>
    Public Shared ReadOnly StepThickProperty As DependencyProperty = DependencyProperty.Register("StepThick", GetType(Double), GetType(PocketingMilling))
    Public Property StepThick As Double
        Get
            Return CDbl(GetValue(StepThickProperty))
        End Get
        Set(value As Double)
            SetValue(StepThickProperty, value)
        End Set
    End Property
End Class
