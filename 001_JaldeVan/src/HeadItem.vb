' Holds a name and a display text, both set once by the constructor and readable only through
' read-only properties.
Imports System.Windows.Controls

Public Class HeadItem
    Private m_HName As String
    ReadOnly Property HName() As String
        Get
            Return m_HName
        End Get
    End Property
    Private m_HText As String
    ReadOnly Property HText() As String
        Get
            Return m_HText
        End Get
    End Property
    Public Sub New(ByVal sHName As String, ByVal sHText As String)
        m_HName = sHName
        m_HText = sHText
    End Sub
End Class
