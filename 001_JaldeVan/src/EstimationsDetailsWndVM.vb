' Holds the estimations file path and the ini path given to the constructor, read-only afterwards,
' together with the window title text.
Imports OblanorUILib.OblanorInterface

Public Class EstimationsDetailsWndVM
    Inherits VMBase

    Private m_FileName As String
    Private m_CurrMachIniFilePath As String

    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property


    Public ReadOnly Property CurrMachIniFilePath() As String
        Get
            Return m_CurrMachIniFilePath
        End Get
    End Property

    Public ReadOnly Property TitleMsg() As String
        Get
            ' The title text is looked up by message number on each read.
            Return OblanorMsg(31616)
        End Get
    End Property

    Public Sub New(ByVal FileName As String, ByVal CurrMachIniFilePath As String)
        m_FileName = FileName
        m_CurrMachIniFilePath = CurrMachIniFilePath

    End Sub

End Class
