' A ScrollViewer with its own default style that adds dependency properties for repeat button size
' and style, orientation, a plain flag and a left and a right scroll command. Setting
' IsPageSlideCommand through the property setter also picks page-sized or line-sized ScrollBar
' commands for the two command properties. Values applied straight through SetValue, such as XAML
' attributes, bindings or style setters, bypass that setter and leave the commands as they were.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input


Public Class OblanorScrollViewer
    Inherits ScrollViewer

    Public Property RepeatButtonDimension As Double
        Get
            Return CDbl(Me.GetValue(RepeatButtonDimensionProperty))
        End Get
        Set(ByVal value As Double)
            Me.SetValue(RepeatButtonDimensionProperty, value)
        End Set
    End Property

    ' 控制Button大小的属性
    Public Shared ReadOnly RepeatButtonDimensionProperty As DependencyProperty = DependencyProperty.Register("RepeatButtonDimension", GetType(Double), GetType(OblanorScrollViewer), New PropertyMetadata(20.0R))

    '定制button的样式
    Public Property RepeatButtonStyle As Style
        Get
            Return DirectCast(Me.GetValue(RepeatButtonStyleProperty), Style)
        End Get
        Set(ByVal value As Style)
            Me.SetValue(RepeatButtonStyleProperty, value)
        End Set
    End Property
    Public Shared ReadOnly RepeatButtonStyleProperty As DependencyProperty = DependencyProperty.Register("RepeatButtonStyle", GetType(Style), GetType(OblanorScrollViewer), New PropertyMetadata(Nothing))


    Public Property IsPageSlideCommand As Boolean
        Get
            Return CBool(Me.GetValue(IsPageSlideCommandProperty))
        End Get
        Set(ByVal value As Boolean)
            ' True gives one page per step (PageLeft, PageRight) and False one line per step
            ' (LineLeft, LineRight); the commands are assigned before the flag itself is stored.
            If value Then
                LeftSlideCommand = ScrollBar.PageLeftCommand
                RightSlideCommand = ScrollBar.PageRightCommand
            Else
                LeftSlideCommand = ScrollBar.LineLeftCommand
                RightSlideCommand = ScrollBar.LineRightCommand
            End If
            Me.SetValue(IsPageSlideCommandProperty, value)

        End Set
    End Property
    ' 移动是否为一屏
    Public Shared ReadOnly IsPageSlideCommandProperty As DependencyProperty = DependencyProperty.Register("IsPageSlideCommand", GetType(Boolean), GetType(OblanorScrollViewer), New PropertyMetadata(False))

    Public Property LeftSlideCommand As RoutedCommand
        Get
            Return DirectCast(Me.GetValue(LeftSlideCommandProperty), RoutedCommand)
        End Get
        Set(ByVal value As RoutedCommand)
            Me.SetValue(LeftSlideCommandProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Defaults to Nothing and is filled by the IsPageSlideCommand setter, unless it is assigned
    ''' directly.
    ''' </summary>
    Public Shared ReadOnly LeftSlideCommandProperty As DependencyProperty = DependencyProperty.Register("LeftSlideCommand", GetType(RoutedCommand), GetType(OblanorScrollViewer), New PropertyMetadata(Nothing))

    Public Property RightSlideCommand As RoutedCommand
        Get
            Return DirectCast(Me.GetValue(RightSlideCommandProperty), RoutedCommand)
        End Get
        Set(ByVal value As RoutedCommand)
            Me.SetValue(RightSlideCommandProperty, value)
        End Set
    End Property
    Public Shared ReadOnly RightSlideCommandProperty As DependencyProperty = DependencyProperty.Register("RightSlideCommand", GetType(RoutedCommand), GetType(OblanorScrollViewer), New PropertyMetadata(Nothing))

    Public Property IsCustom As Boolean
        Get
            Return CBool(Me.GetValue(IsCustomProperty))
        End Get
        Set(ByVal value As Boolean)
            Me.SetValue(IsCustomProperty, value)

        End Set
    End Property
    ''' <summary>
    ''' A stored flag with default False; nothing in this class reads it.
    ''' </summary>
    Public Shared ReadOnly IsCustomProperty As DependencyProperty = DependencyProperty.Register("IsCustom", GetType(Boolean), GetType(OblanorScrollViewer), New PropertyMetadata(False))

    Public Property Orientation As Orientation
        Get
            Return CType(Me.GetValue(OrientationProperty), Orientation)
        End Get
        Set(ByVal value As Orientation)
            Me.SetValue(OrientationProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Declared here and defaults to Horizontal.
    ''' </summary>
    Public Shared ReadOnly OrientationProperty As DependencyProperty = DependencyProperty.Register("Orientation", GetType(Orientation), GetType(OblanorScrollViewer), New PropertyMetadata(Orientation.Horizontal))

    ''' <summary>
    ''' Makes WPF use the style keyed by OblanorScrollViewer rather than the plain ScrollViewer
    ''' style.
    ''' </summary>
    Shared Sub New()
        ' Override the metadata to get the new look
        DefaultStyleKeyProperty.OverrideMetadata(GetType(OblanorScrollViewer), New FrameworkPropertyMetadata(GetType(OblanorScrollViewer)))
    End Sub

    Public Overrides Sub OnApplyTemplate()
        MyBase.OnApplyTemplate()
    End Sub

End Class
