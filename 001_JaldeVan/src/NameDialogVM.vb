' Holds the title, the button captions and the typed name for the name dialog. It strips
' characters that are not allowed in file names from the typed name. Acceptance is left to a
' verifier function that the caller supplies. NameVerifyer must be set before Save runs, because
' Save passes the current name to it and returns that function's answer unchanged.
Imports OblanorUILib

Public Class NameDialogVM
    Inherits VMBase

    Private m_NameVerifyer As Func(Of String, Boolean)
    Private m_Title As String
    Private m_VerifyChars As Boolean = True
    Private m_Name As String

    Public WriteOnly Property NameVerifyer() As Func(Of String, Boolean)
        Set(ByVal setNameVerifyer As Func(Of String, Boolean))
            m_NameVerifyer = setNameVerifyer
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal setTitle As String)
            m_Title = setTitle
        End Set
    End Property

    Public WriteOnly Property VerifyChars() As Boolean
        Set(ByVal setVerifyChars As Boolean)
            m_VerifyChars = setVerifyChars
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' With checking on (the default), invalid file-name characters are removed. For
            ' example "a/b" becomes "ab", an error box is shown, and the cleaned text is kept
            ' instead of the typed one.
            If (m_VerifyChars) Then
                Dim tempValue As String = value
                For Each c As Char In IO.Path.GetInvalidFileNameChars
                    tempValue = tempValue.Replace(c, "")
                Next
                If (tempValue.Length = value.Length) Then
                    m_Name = value
                Else
                    Windows.MessageBox.Show(OblanorInterface.OblanorMsg(31404), OblanorInterface.OblanorMsg(31407), Windows.MessageBoxButton.OK, Windows.MessageBoxImage.Error)
                    m_Name = tempValue
                End If
            Else
                m_Name = value
            End If
            ' The notification is raised for the cleaned value too, so the bound box shows the
            ' stripped text.
            NotifyPropertyChanged("Name")
        End Set
    End Property

    Public ReadOnly Property SaveMsg As String
        Get
            Return OblanorInterface.OblanorMsg(30001)
        End Get
    End Property

    Public ReadOnly Property CancelMsg As String
        Get
            Return OblanorInterface.OblanorMsg(30002)
        End Get
    End Property

    Friend Function Save() As Boolean
        Return m_NameVerifyer(m_Name)
    End Function

End Class
