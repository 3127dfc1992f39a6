Imports System.Windows

''' <summary>
''' Modulo per gestione della posizione di una finestra
''' </summary>
Public Module WinPosition
    ''' <summary>
    ''' Legge posizione di una finestra da Ini e la applica alla finestra
    ''' </summary>
    Public Function WinPosFromIniToWindow(ByVal sSection As String, ByVal sKey As String, ByVal Window As Window) As Boolean
        ' struttura da salvare in INI
        Dim oWinPos As New WinPos
        ' se non letta posizione esco con errore
        If Not oWinPos.FromIni(sSection, sKey) Then
            ' When the stored position cannot be read, the window is left untouched and keeps its
            ' default placement.
            Return False
        End If
        ' applico alla finestra
        oWinPos.ToWindow(Window)
        ' ok
        Return True
    End Function

    ''' <summary>
    ''' Same as above, but reads from the given file instead of the main configuration file.
    ''' </summary>
    Public Function WinPosFromIniToWindow(ByVal sSection As String, ByVal sKey As String, ByVal Window As Window, ByVal IpFileName As String) As Boolean
        ' struttura da salvare in INI
        Dim oWinPos As New WinPos
        ' se non letta posizione esco con errore
        If Not oWinPos.FromIni(sSection, sKey, IpFileName) Then Return False
        ' applico alla finestra
        oWinPos.ToWindow(Window)
        ' ok
        Return True
    End Function

    ''' <summary>
    ''' Legge posizione da finestra e la salva in Ini
    ''' </summary>
    Public Function WinPosFromWindowToIni(ByVal Window As Window, ByVal sSection As String, ByVal sKey As String) As Boolean
        ' struttura da salvare in INI
        Dim oWinPos As New WinPos
        ' leggo posizione dalla finestra (anche se in mimimo o in massimo)
        oWinPos.FromWindow(Window)
        ' scrivo in Ini
        Return oWinPos.ToIni(sSection, sKey)
    End Function

    ''' <summary>
    ''' Same as above, but writes to the given file instead of the main configuration file.
    ''' </summary>
    Public Function WinPosFromWindowToIni(ByVal Window As Window, ByVal sSection As String, ByVal sKey As String, ByVal IpFileName As String) As Boolean
        ' struttura da salvare in INI
        Dim oWinPos As New WinPos
        ' leggo posizione dalla finestra (anche se in mimimo o in massimo)
        oWinPos.FromWindow(Window)
        ' scrivo in Ini
        Return oWinPos.ToIni(sSection, sKey, IpFileName)
    End Function

    ''' <summary>
    ''' Class per gestione della posizione di una finestra
    ''' </summary>
    Public Class WinPos

        ''' <summary>
        ''' nFlag is 1 for maximized and 0 otherwise, so a minimized window is saved and restored as
        ''' Normal.
        ''' </summary>
        Public nFlag As Integer, nLeft As Integer, nTop As Integer, nWidth As Integer, nHeight As Integer

        ''' <summary>
        ''' Posiziona finestra (solo se in schermo, altrimenti in modo predefinito)
        ''' </summary>
        Public Sub ToWindow(ByVal Window As Window)
            ' Only the top-left corner is checked. Screen.FromPoint returns the nearest screen
            ' even for a point off every screen, so the Contains test is what rejects a position
            ' left on a monitor that is no longer attached. In that case nothing is applied.
            Dim P As New System.Drawing.Point(nLeft, nTop)
            If System.Windows.Forms.Screen.FromPoint(P).Bounds.Contains(P) Then
                Window.WindowStartupLocation = WindowStartupLocation.Manual
                Window.Top = nTop
                Window.Left = nLeft
                Window.Height = nHeight
                Window.Width = nWidth
                ' The bounds are set before the state, so a maximized window restores to the saved
                ' normal size.
                Window.WindowState = If(nFlag = 1, WindowState.Maximized, WindowState.Normal)
            End If
        End Sub

        ''' <summary>
        ''' Legge posizione e dimensione della finestra (anche se in mimimo o in massimo)
        ''' </summary>
        Public Sub FromWindow(ByVal Window As Window)
            ' valori finestra "normali"
            nTop = CInt(Window.Top)
            ' CInt rounds the fractional values that WPF coordinates can have.
            nLeft = CInt(Window.Left)
            nHeight = CInt(Window.Height)
            nWidth = CInt(Window.Width)
            ' flag "in massimo"
            nFlag = If(Window.WindowState = WindowState.Maximized, 1, 0)
            ' se finestra in massimo
            If (Window.WindowState = WindowState.Maximized) Then
                ' uso RestoreBounds e tengo invariato top-left della finestra "normale"
                nHeight = CInt(Window.RestoreBounds.Height)
                ' While maximized, the size comes from RestoreBounds, so reopening and restoring
                ' gives the normal size rather than the full-screen size.
                nWidth = CInt(Window.RestoreBounds.Width)
            End If
        End Sub

        ''' <summary>
        ''' Legge da Ini
        ''' </summary>
        Public Function FromIni(ByVal sSection As String, ByVal sKey As String) As Boolean
            ' Reads from the main configuration file, the same one the overload without a file
            ' name writes.
            Return IniFile.GetMainPrivateProfileWinPos(sSection, sKey, nFlag, nLeft, nTop, nWidth, nHeight)
        End Function

        ''' <summary>
        ''' Reads from IpFileName, pairing with the ToIni overload that takes a file name.
        ''' </summary>
        Public Function FromIni(ByVal sSection As String, ByVal sKey As String, ByVal IpFileName As String) As Boolean
            Return OblanorUILib.GenInterface.GetPrivateProfileWinPos(sSection, sKey, nFlag, nLeft, nTop, nWidth, nHeight, IpFileName)
        End Function

        ''' <summary>
        ''' Scrive su Ini
        ''' </summary>
        Public Function ToIni(ByVal sSection As String, ByVal sKey As String) As Boolean
            Return IniFile.WriteMainPrivateProfileWinPos(sSection, sKey, nFlag, nLeft, nTop, nWidth, nHeight)
        End Function

        Public Function ToIni(ByVal sSection As String, ByVal sKey As String, ByVal IpFileName As String) As Boolean
            Return OblanorUILib.GenInterface.WritePrivateProfileWinPos(sSection, sKey, nFlag, nLeft, nTop, nWidth, nHeight, IpFileName)
        End Function

    End Class
End Module
