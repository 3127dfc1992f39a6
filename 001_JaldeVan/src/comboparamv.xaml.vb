' Declares a WPF user control that shows a parameter name, a combo box list with its selection, an
' error text and styling, all held as dependency properties so host markup can bind and style it.
' The combo box values flow in through ParamCmBxList, ParamDisplayMemberPath and
' ParamCmBxSelIndex, and a selection can flow back out through ParamCmBxSelIndex. Most brush and
' border properties pair static Get/Set accessors with an instance wrapper, and both read and
' write the same dependency property store. A separate value converter divides a bound number by
' an integer converter parameter.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media

''' <summary>
''' Holds no fields of its own: every value lives in WPF's dependency property store. A binding or
''' XAML setter writes there directly and skips the CLR wrappers below, so logic added to a setter
''' would not run for bound values.
''' </summary>
Public Class ComboParamV : Inherits UserControl : Implements INotifyPropertyChanged

    ' Nome parametro
    Public Shared ReadOnly ParamTxBlProperty As DependencyProperty = _
                                             DependencyProperty.Register("ParamTxBl", GetType(String),
                                             GetType(ComboParamV))
    ''' <summary>
    ''' Registered without metadata, so the name starts as Nothing until a host sets or binds it.
    ''' </summary>
    Public Property ParamTxBl() As String
        Get
            Return Me.GetValue(ParamTxBlProperty)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ParamTxBlProperty, value)
        End Set
    End Property
    ' Colore etichetta gruppo
    Public Shared ReadOnly ForegroundParamCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("ForegroundParamCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                            New FrameworkPropertyMetadata(Brushes.Black,
                                                                          FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Registered as attached with the Inherits option and a black default. A value set on this
    ''' control is therefore also the inherited value for elements inside it that read the same
    ''' property. The accessors accept only ComboParamV, so in code it can be set only on this
    ''' control type.
    ''' </summary>
    Public Shared Function GetForegroundParamCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return element.GetValue(ForegroundParamCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundParamCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(ForegroundParamCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Reads and writes the same slot as GetForegroundParamCmBxTxBl and SetForegroundParamCmBxTxBl,
    ''' so either way of setting it yields the same value.
    ''' </summary>
    Public Property ForegroundParamCmBxTxBl As Brush
        Get
            Return CType(GetValue(ForegroundParamCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundParamCmBxTxBlProperty, value)
        End Set
    End Property
    ' Combobox Param list
    Public Shared ReadOnly ParamCmBxListProperty As DependencyProperty =
            DependencyProperty.Register("ParamCmBxList", GetType(ObservableCollection(Of Object)),
                                   GetType(ComboParamV), New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = False})
    ''' <summary>
    ''' Starts as Nothing and binds one-way unless a binding asks otherwise. Assigning a new
    ''' collection replaces the property value. Adding or removing items in the same
    ''' ObservableCollection changes no property value, and only code that observes the collection
    ''' itself sees those changes.
    ''' </summary>
    Public Property ParamCmBxList() As ObservableCollection(Of Object)
        Get
            Return GetValue(ParamCmBxListProperty)
        End Get
        Set(ByVal value As ObservableCollection(Of Object))
            SetValue(ParamCmBxListProperty, value)
        End Set
    End Property
    ' Combobox Selected index
    Public Shared ReadOnly ParamCmBxSelIndexProperty As DependencyProperty =
      DependencyProperty.Register("ParamCmBxSelIndex", GetType(Integer),
                               GetType(ComboParamV), New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' No default is given, so WPF uses the Integer default and the index starts at 0, not -1.
    ''' Because BindsTwoWayByDefault is True, a binding without an explicit Mode writes a user's
    ''' selection back to its source.
    ''' </summary>
    Public Property ParamCmBxSelIndex() As Integer
        Get
            Return Me.GetValue(ParamCmBxSelIndexProperty)
        End Get
        Set(ByVal value As Integer)
            Me.SetValue(ParamCmBxSelIndexProperty, value)
        End Set
    End Property
    ' Combobox DisplayMemberPath
    Public Shared ReadOnly ParamDisplayMemberPathProperty As DependencyProperty =
    DependencyProperty.Register("ParamDisplayMemberPath", GetType(String),
                               GetType(ComboParamV), New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = False})
    ''' <summary>
    ''' Holds a property path string, such as a member name of the list items, and defaults to
    ''' Nothing. It binds one-way by default.
    ''' </summary>
    Public Property ParamDisplayMemberPath() As String
        Get
            Return Me.GetValue(ParamDisplayMemberPathProperty)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ParamDisplayMemberPathProperty, value)
        End Set
    End Property

    ' PropertyChanged event
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ' Notify property changed
    Public Sub NotifyPropertyChanged(ByVal propName As String)
        ' Raises PropertyChanged with whatever name the caller passes, with no check that such a
        ' property exists. None of the wrappers in this class call it, because dependency
        ' properties report their changes through WPF's own property system.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    ' Testo Errore
    Public Shared ReadOnly ParamErrorMsgProperty As DependencyProperty = _
                                           DependencyProperty.Register("ParamErrorMsg", GetType(String), GetType(ComboParamV))
    ''' <summary>
    ''' Registered without metadata, so the message is Nothing until set. The class itself only
    ''' stores the text and does not validate anything.
    ''' </summary>
    Public Property ParamErrorMsg() As String
        Get
            Return Me.GetValue(ParamErrorMsgProperty)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ParamErrorMsgProperty, value)
        End Set
    End Property
    ' Visibilita Parametro
    Public Shared ReadOnly ParamVisibilityProperty As DependencyProperty =
            DependencyProperty.Register("ParamVisibility", GetType(Visibility), GetType(ComboParamV))

    ' Background ComboBox TextBox Text
    Public Shared ReadOnly BackgroundCmBxTxBlProperty As DependencyProperty =
      DependencyProperty.RegisterAttached("BackgroundCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                          New FrameworkPropertyMetadata(
                                              New LinearGradientBrush(
                                                  CType(ColorConverter.ConvertFromString("#E5E5E5"), Color),
                                                  CType(ColorConverter.ConvertFromString("#F0F0F0"), Color),
                                                  New Point(0, 0.1), New Point(0.1, 0)),
                                              AddressOf BackgroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default gradient is built once, when the shared field is initialised, so every control
    ''' that keeps the default shares that one brush object. Its points use relative coordinates, so
    ''' the blend from #E5E5E5 to #F0F0F0 covers only a short diagonal near the top-left corner, and
    ''' the rest of the area takes one of the two end colours. BindsTwoWayByDefault makes a binding
    ''' without a Mode push changes back to its source.
    ''' </summary>
    Public Shared Function GetBackgroundCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return CType(element.GetValue(BackgroundCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(BackgroundCmBxTxBlProperty, value)
    End Sub
    ''' <summary>
    ''' Instance view of the same slot used by GetBackgroundCmBxTxBl and SetBackgroundCmBxTxBl.
    ''' </summary>
    Public Property BackgroundCmBxTxBl() As Brush
        Get
            Return CType(Me.GetValue(BackgroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            Me.SetValue(BackgroundCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' WPF calls this after each change of the effective value and passes the old and new values in
    ''' e. The body only casts sender to ComboParamV, so a change has no further effect in this
    ''' class beyond what bindings to the property do.
    ''' </summary>
    Private Shared Sub BackgroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                          ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)


    End Sub
    ' Foreground ComboBox TextBox Text
    Public Shared ReadOnly ForegroundCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("ForegroundCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                      AddressOf ForegroundCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is the system window-text brush, read once when the property is registered. Like
    ''' the other change-tracked brushes here, it binds two-way by default.
    ''' </summary>
    Public Shared Function GetForegroundCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return element.GetValue(ForegroundCmBxTxBlProperty)
    End Function
    Public Shared Sub SetForegroundCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(ForegroundCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundCmBxTxBl As Brush
        Get
            Return CType(GetValue(ForegroundCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundCmBxTxBlProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Like the other change callbacks in this class, it only casts the sender and does nothing
    ''' else with the change.
    ''' </summary>
    Private Shared Sub ForegroundCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                          ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)


    End Sub
    ' BorderThickness ComboBox TextBox Text 
    Public Shared ReadOnly BorderThicknessCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderThicknessCmBxTxBl", GetType(Thickness), GetType(ComboParamV),
                                        New FrameworkPropertyMetadata(New Thickness(1),
                                                                      AddressOf BorderThicknessCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Thickness is a value type, so the uniform default of 1 on every side is stored boxed and
    ''' each read returns a copy. Changing a copy does not change the property; a new Thickness has
    ''' to be assigned.
    ''' </summary>
    Public Shared Function GetBorderThicknessCmBxTxBl(ByVal element As ComboParamV) As Thickness
        Return element.GetValue(BorderThicknessCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderThicknessCmBxTxBl(ByVal element As ComboParamV, ByVal value As Thickness)
        element.SetValue(BorderThicknessCmBxTxBlProperty, value)
    End Sub
    Public Property BorderThicknessCmBxTxBl As Thickness
        Get
            Return CType(GetValue(BorderThicknessCmBxTxBlProperty), Thickness)
        End Get
        Set(ByVal value As Thickness)
            SetValue(BorderThicknessCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BorderThicknessCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                          ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)


    End Sub
    ' BorderBrush ComboBox TextBox Text 
    Public Shared ReadOnly BorderBrushCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("BorderBrushCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                        New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#ACACAC"), Brush),
                                                                      AddressOf BorderBrushCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' BrushConverter turns the hex string into a solid brush, created once and shared as the
    ''' default by every instance.
    ''' </summary>
    Public Shared Function GetBorderBrushCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return element.GetValue(BorderBrushCmBxTxBlProperty)
    End Function
    Public Shared Sub SetBorderBrushCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(BorderBrushCmBxTxBlProperty, value)
    End Sub
    Public Property BorderBrushCmBxTxBl As Brush
        Get
            Return CType(GetValue(BorderBrushCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BorderBrushCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BorderBrushCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                          ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)


    End Sub

    ' VerticalContentAlignment ComboBox TextBox Text 
    Public Shared ReadOnly VerticalContentAlignmentCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("VerticalContentAlignmentCmBxTxBl", GetType(String), GetType(ComboParamV),
                                            New FrameworkPropertyMetadata("Center", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Typed as String with the default "Center", not as a VerticalAlignment. Any consumer must
    ''' convert the text, and a name it cannot convert fails only at that point, not here. Inherits
    ''' lets the value flow to descendants.
    ''' </summary>
    Public Shared Function GetVerticalContentAlignmentCmBxTxBl(ByVal element As ComboParamV) As String
        Return DirectCast(element.GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetVerticalContentAlignmentCmBxTxBl(ByVal element As ComboParamV, ByVal value As String)
        element.SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
    End Sub
    Public Property VerticalContentAlignmentCmBxTxBl As String
        Get
            Return DirectCast(GetValue(VerticalContentAlignmentCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(VerticalContentAlignmentCmBxTxBlProperty, value)
        End Set
    End Property
    ' Height ComboBox TextBox Text 
    Public Shared ReadOnly HeightCmBxTxBlProperty As DependencyProperty =
           DependencyProperty.RegisterAttached("HeightCmBxTxBl", GetType(String), GetType(ComboParamV),
                                               New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Kept as text with the default "Auto", so a consumer that needs a number has to convert it.
    ''' With WPF's length conversion, "Auto" means an unset size, NaN.
    ''' </summary>
    Public Shared Function GetHeightCmBxTxBl(ByVal element As ComboParamV) As String
        Return DirectCast(element.GetValue(HeightCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetHeightCmBxTxBl(ByVal element As ComboParamV, ByVal value As String)
        element.SetValue(HeightCmBxTxBlProperty, value)
    End Sub
    Public Property HeightCmBxTxBl As String
        Get
            Return DirectCast(GetValue(HeightCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(HeightCmBxTxBlProperty, value)
        End Set
    End Property
    ' Width ComboBox TextBox Text 
    Public Shared ReadOnly WidthCmBxTxBlProperty As DependencyProperty =
        DependencyProperty.RegisterAttached("WidthCmBxTxBl", GetType(String), GetType(ComboParamV),
                                            New FrameworkPropertyMetadata("Auto", FrameworkPropertyMetadataOptions.Inherits))
    ''' <summary>
    ''' Follows the same string convention as HeightCmBxTxBl, with the default "Auto" and the
    ''' Inherits option.
    ''' </summary>
    Public Shared Function GetWidthCmBxTxBl(ByVal element As ComboParamV) As String
        Return DirectCast(element.GetValue(WidthCmBxTxBlProperty), String)
    End Function
    Public Shared Sub SetWidthCmBxTxBl(ByVal element As ComboParamV, ByVal value As String)
        element.SetValue(WidthCmBxTxBlProperty, value)
    End Sub
    Public Property WidthCmBxTxBl As String
        Get
            Return DirectCast(GetValue(WidthCmBxTxBlProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(WidthCmBxTxBlProperty, value)
        End Set
    End Property
    ' Foreground TextBox ComboBox TextBox Text
    Public Shared ReadOnly ForegroundTextBoxCmBxTxBlProperty As DependencyProperty =
    DependencyProperty.RegisterAttached("ForegroundTextBoxCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                        New FrameworkPropertyMetadata(SystemColors.WindowTextBrush,
                                                                      AddressOf ForegroundTextBoxCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' Separate from ForegroundCmBxTxBl and stored in its own slot, with the same system
    ''' window-text default. Setting one therefore leaves the other unchanged.
    ''' </summary>
    Public Shared Function GetForegroundTextBoxCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return CType(element.GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetForegroundTextBoxCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
    End Sub
    Public Property ForegroundTextBoxCmBxTxBl As Brush
        Get
            Return CType(GetValue(ForegroundTextBoxCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ForegroundTextBoxCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub ForegroundTextBoxCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                                    ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)


    End Sub
    ' Background List ComboBox Text
    Public Shared ReadOnly BackgroundListCmBxTxBlProperty As DependencyProperty =
      DependencyProperty.RegisterAttached("BackgroundListCmBxTxBl", GetType(Brush), GetType(ComboParamV),
                                          New FrameworkPropertyMetadata(CType(New BrushConverter().ConvertFromString("#FFFFFF"), Brush),
                                                                        AddressOf BackgroundListCmBxTxBl_PropertyChanged) With {.BindsTwoWayByDefault = True})
    ''' <summary>
    ''' The default is a solid white brush converted from hex, shared by all instances that keep the
    ''' default.
    ''' </summary>
    Public Shared Function GetBackgroundListCmBxTxBl(ByVal element As ComboParamV) As Brush
        Return CType(element.GetValue(BackgroundListCmBxTxBlProperty), Brush)
    End Function
    Public Shared Sub SetBackgroundListCmBxTxBl(ByVal element As ComboParamV, ByVal value As Brush)
        element.SetValue(BackgroundListCmBxTxBlProperty, value)
    End Sub
    Public Property BackgroundListCmBxTxBl As Brush
        Get
            Return CType(Me.GetValue(BackgroundListCmBxTxBlProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            Me.SetValue(BackgroundListCmBxTxBlProperty, value)
        End Set
    End Property
    Private Shared Sub BackgroundListCmBxTxBl_PropertyChanged(ByVal sender As DependencyObject,
                                          ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim s As ComboParamV = CType(sender, ComboParamV)

    End Sub

End Class

''' <summary>
''' Despite its name, the converter divides the bound value by the parameter. It is meant for
''' one-way bindings only.
''' </summary>
Public Class ItemsControlItemDimensionMultiplier : Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
         Implements IValueConverter.Convert

        ' CType from Object follows Visual Basic conversion rules, so a numeric string parameter
        ' such as "3" given in XAML converts to 3. Text that is not numeric, or a value of Nothing
        ' for a Double, makes the conversion fail or produce 0 before any division happens.
        Dim multiplier As Double = CType(value, Double)
        Dim tempValue As Integer = CType(parameter, Integer)
        ' Double divided by Integer gives a Double: a value of 300 with parameter 3 returns 100,
        ' and 250 with 4 returns 62.5. A parameter of 0 raises no exception and gives Infinity, or
        ' NaN when the value is also 0.
        Return multiplier / tempValue
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        ' Any binding that tries to write back through this converter, such as a two-way one, gets
        ' this exception.
        Throw New NotImplementedException
    End Function
End Class
