' Shared UI helpers: an automatic label, four solid color brushes, an ancestor search, a
' dispatcher call that lets pending UI work run, and a GUID check.
Imports System.Windows
Imports System.Windows.Media

Public Module Utility
    Friend Const ToolDrawUUIDName As String = "*AUTOMATIC*"
    '公司色系
    Friend FenmevioBlue1 As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 77, 132, 196))
    Friend FenmevioGreen As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 0, 255, 0))
    Friend FenmevioRed As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 255, 0, 0))
    Friend FenmevioYellow As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 255, 255, 0))

    ''' <summary>
    ''' Climbs logical parents first, and only if none is of type T restarts from the same element
    ''' up the visual tree; the start element itself is never tested, and the result is Nothing when
    ''' neither tree has a match.
    ''' </summary>
    Function FindAncestor(Of T As Class)(ByVal dependencyObject As DependencyObject) As T
        Dim tmp As DependencyObject = dependencyObject
        Do
            tmp = LogicalTreeHelper.GetParent(tmp)
        Loop While ((tmp IsNot Nothing) AndAlso Not (TypeOf tmp Is T))
        If IsNothing(tmp) Then
            tmp = dependencyObject
            Do
                tmp = Media.VisualTreeHelper.GetParent(tmp)
            Loop While ((tmp IsNot Nothing) AndAlso Not (TypeOf tmp Is T))
        End If
        Return TryCast(tmp, T)
    End Function

    ''' <summary>
    ''' 异步刷新UI
    ''' </summary>
    Public Sub UpdateUI()
        Dim count = 0
        ' Invoking a trivial action at Background priority blocks until the dispatcher has run
        ' pending higher-priority work such as layout and rendering; the lambda only compares
        ' count with 0.
        Application.Current.Dispatcher.Invoke(Windows.Threading.DispatcherPriority.Background, New Action(Function() count = 0))
    End Sub

    Friend Function IsUUID(ByVal UUID As String) As Boolean
        Dim foo As Guid
        ' Any format that Guid.TryParse accepts counts, with or without braces or hyphens.
        Return Guid.TryParse(UUID, foo)
    End Function
End Module
