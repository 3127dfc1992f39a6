#Region "Using directives"
Imports OblanorUILib.GenInterface
Imports OblanorUILib.OblanorInterface
Imports System.Linq

#End Region

''' <summary>
''' Every Main function reads or writes m_sIniFile, so it must be set before any of them is
''' called.
''' </summary>
Public Module IniFile 'Questa classe contiene le variabili e funzioni per la gestione del file .ini

    ' Nome del file .ini principale dell'applicazione(comprensivo del path)
    Public m_sIniFile As String

    ' funzione generica per leggere un intero dal file ini
    Public Function GetMainPrivateProfileInt(ByVal IpAppName As String, ByVal IpKeyName As String, ByVal nDefault As Integer) As Integer
        Return GetPrivateProfileInt(IpAppName, IpKeyName, nDefault, m_sIniFile)
    End Function

    ' funzione generica per leggere un double dal file ini
    Public Function GetMainPrivateProfileDouble(ByVal IpAppName As String, ByVal IpKeyName As String, ByVal dDefault As Double) As Double
        Return GetPrivateProfileDouble(IpAppName, IpKeyName, dDefault, m_sIniFile)
    End Function

    ' funzione generica per leggere una stringa dal file ini
    Public Function GetMainPrivateProfileString(ByVal IpAppName As String, ByVal IpKeyName As String, ByVal IpDefault As String, ByRef IpString As String) _
        As Integer

        Return GetPrivateProfileString(IpAppName, IpKeyName, IpDefault, IpString, m_sIniFile)

    End Function


    ' funzione generica per leggere un colore dal file ini
    Public Function GetMainPrivateProfileColor(ByVal IpAppName As String, ByVal IpKeyName As String, ByRef Col As Color3d) As Boolean
        Return GetPrivateProfileColor(IpAppName, IpKeyName, Col, m_sIniFile)
    End Function

    ' Funzione generica per leggere la posizione di una finestra dal file ini
    Public Function GetMainPrivateProfileWinPos(ByVal IpAppName As String, ByVal IpKeyName As String, ByRef nFlag As Integer, ByRef nLeft As Integer, ByRef nTop As Integer, _
                ByRef nWidth As Integer, ByRef nHeight As Integer) As Boolean

        Return GetPrivateProfileWinPos(IpAppName, IpKeyName, nFlag, nLeft, nTop, nWidth, nHeight, m_sIniFile)

    End Function

    ' Funzione che legge i parametri per il restore del pannello di Zoom
    Public Function GetMainPrivateProfileZoomWin(ByVal IpAppName As String, ByVal IpKeyName As String, ByRef bOutline As Boolean, ByRef Col As Color3d) As Boolean
        Return GetPrivateProfileZoomWin(IpAppName, IpKeyName, bOutline, Col, m_sIniFile)
    End Function

    ' funzione generica per leggere i parametri di una Form Floating dal file inie
    Public Function GetMainPrivateProfileFloatingWinPos(ByVal lpAppName As String, ByVal lpKeyName As String, _
                    ByRef nState As String, ByRef nIndex As Integer, ByRef nLeft As Integer, ByRef nTop As Integer) _
    As Boolean
        Dim sString As String = String.Empty
        Dim nReturn As Integer

        nReturn = GetMainPrivateProfileString(lpAppName, lpKeyName, "", sString)
        ' Expected value "state,index,left,top", e.g. "1,2,100,200" gives nState "1", nIndex
        ' 2, nLeft 100, nTop 200; fields after the fourth are ignored.
        Dim parts() As String = sString.Split(",".ToCharArray)
        If parts.Count >= 4 Then
            nState = parts(0)
            ' Implicit string-to-Integer conversion; a non-numeric field throws
            ' InvalidCastException instead of returning False.
            nIndex = parts(1)
            nLeft = parts(2)
            nTop = parts(3)
            GetMainPrivateProfileFloatingWinPos = True
            Exit Function
        End If

        ' With fewer than four fields, including a missing key that reads as "", the ByRef
        ' outputs keep their previous values.
        GetMainPrivateProfileFloatingWinPos = False
    End Function

    ' funzione generica per leggere lingua dal file ini
    Public Function GetPrivateProfileLanguage(ByVal lpAppName As String, ByVal lpKeyName As String, _
                    ByVal lpFileName As String) _
    As Language
        Dim sString As String = String.Empty
        Dim nReturn As Integer

        nReturn = GetPrivateProfileString(lpAppName, lpKeyName, "", sString, lpFileName)
        Dim parts() As String = sString.Split(",".ToCharArray)
        ' Needs exactly "name,path"; a path that contains a comma splits into more parts and
        ' gives Nothing.
        If parts.Count = 2 Then
            GetPrivateProfileLanguage = New Language(parts(0), parts(1))
            Exit Function
        End If

        ' Callers must check for Nothing, which covers a missing key, an empty value and a bad
        ' field count.
        GetPrivateProfileLanguage = Nothing
    End Function

    ' funzione generica per leggere lingua dal file ini
    Public Function GetMainPrivateProfileLanguage(ByVal lpAppName As String, ByVal lpKeyName As String) _
    As Language
        Dim sString As String = String.Empty
        Dim nReturn As Integer

        nReturn = GetMainPrivateProfileString(lpAppName, lpKeyName, "", sString)
        Dim parts() As String = sString.Split(",".ToCharArray)
        If parts.Count = 2 Then
            GetMainPrivateProfileLanguage = New Language(parts(0), parts(1))
            Exit Function
        End If

        GetMainPrivateProfileLanguage = Nothing
    End Function

    ' funzione generica per scrivere una stringa nel file ini
    Public Function WriteMainPrivateProfileString(ByVal IpAppName As String, ByVal IpKeyName As String, ByRef IpString As String) _
        As Boolean

        Return WritePrivateProfileString(IpAppName, IpKeyName, IpString, m_sIniFile)

    End Function

    ' Funzione generica per scrivere la posizione di una finestra nel file ini
    Public Function WriteMainPrivateProfileWinPos(ByVal IpAppName As String, ByVal IpKeyName As String, ByRef nFlag As Integer, ByRef nLeft As Integer, ByRef nTop As Integer, _
                ByRef nWidth As Integer, ByRef nHeight As Integer) As Boolean

        Return WritePrivateProfileWinPos(IpAppName, IpKeyName, nFlag, nLeft, nTop, nWidth, nHeight, m_sIniFile)

    End Function

End Module


''' <summary>
''' Plain holder for a language name and its file path as read from the ini file.
''' </summary>
Public Class Language
    Private m_sName As String
    Private m_sFilePath As String

    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal value As String)
            m_sName = value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return m_sFilePath
        End Get
        Set(ByVal value As String)
            m_sFilePath = value
        End Set
    End Property

    Public Sub New(ByVal sName As String, ByVal sFilePath As String)
        Me.Name = sName
        Me.FilePath = sFilePath
    End Sub

End Class
