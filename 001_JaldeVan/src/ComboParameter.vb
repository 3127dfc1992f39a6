''' <summary>
''' Pairs an index string with a display text for combo choices. NoteListBoxItem's combo constructor
''' rewrites KeyValue in place. Neither property raises change notifications, so later edits won't
''' refresh bound views.
''' </summary>
Public Class ComboParameter
    Friend m_Index As String
    Friend m_KeyValue As String
    Public Property Index() As String
        Get
            Return m_Index
        End Get
        Set(ByVal value As String)
            m_Index = value
        End Set
    End Property
    Public Property KeyValue() As String
        Get
            Return m_KeyValue
        End Get
        Set(ByVal value As String)
            m_KeyValue = value
        End Set
    End Property
    Public Sub New(ByVal Index As String, ByVal KeyValue As String)
        m_Index = Index
        m_KeyValue = KeyValue
    End Sub
End Class
