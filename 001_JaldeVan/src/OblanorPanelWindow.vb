' A window with its own default style whose template may hold a rectangle named
' PART_MoveRectangle; a left press on that rectangle drags the window. It also adds title bar
' height and orientation as dependency properties, so styles and bindings can set them.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

<TemplatePart(Name:="PART_MoveRectangle", Type:=GetType(Shapes.Rectangle))>
Public Class OblanorPanelWindow
    Inherits Window
    Private m_MoveRectangle As Shapes.Rectangle

    ''' <summary>
    ''' Making the type its own default style key makes WPF use the style keyed by
    ''' OblanorPanelWindow rather than the plain Window style.
    ''' </summary>
    Shared Sub New()
        ' Override the metadata to get the new look
        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorPanelWindow), New FrameworkPropertyMetadata(GetType(OblanorPanelWindow)))
    End Sub


    Public Overrides Sub OnApplyTemplate()
        MyBase.OnApplyTemplate()
        ' The part is optional: if the template has no such element or it is not a Rectangle, no
        ' drag handler is attached.
        m_MoveRectangle = TryCast(GetTemplateChild("PART_MoveRectangle"), Shapes.Rectangle)
        If m_MoveRectangle IsNot Nothing Then
            AddHandler m_MoveRectangle.PreviewMouseDown, AddressOf MoveRectangle_PreviewMouseDown
        End If
    End Sub


    Private Sub MoveRectangle_PreviewMouseDown(ByVal sender As Object, ByVal e As Windows.Input.MouseButtonEventArgs)
        ' DragMove requires the left button to be down, so presses with other buttons are ignored.
        If e.LeftButton = Windows.Input.MouseButtonState.Pressed Then
            Me.DragMove()
        End If
    End Sub

    ''' <summary>
    ''' Defaults to 10.
    ''' </summary>
    Public Shared ReadOnly TitleBarHeightProperty As DependencyProperty = DependencyProperty.Register("TitleBarHeight", GetType(Double), GetType(OblanorPanelWindow), New PropertyMetadata(10.0R))

    Public Property TitleBarHeight As Double
        Get
            Return CDbl(GetValue(TitleBarHeightProperty))
        End Get

        Set(value As Double)
            SetValue(TitleBarHeightProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Vertical.
    ''' </summary>
    Public Shared ReadOnly TitleBarOrientationProperty As DependencyProperty = DependencyProperty.Register("TitleBarOrientation", GetType(Orientation), GetType(OblanorPanelWindow), New PropertyMetadata(Orientation.Vertical))

    Public Property TitleBarOrientation As Orientation
        Get
            Return CInt(GetValue(TitleBarOrientationProperty))
        End Get

        Set(value As Orientation)
            SetValue(TitleBarOrientationProperty, value)
        End Set
    End Property
End Class
