' View model for a save dialog that picks a file name or folder name inside a fixed directory. The
' caller sets Directory, Extension, FileName and IsFolder, then calls Initialize, which checks
' them and seeds the editable WriteFileName. The view edits WriteFileName, and Save joins
' directory, name and extension and asks before overwriting. On success, Save leaves the full path
' in FileName for the caller to read.
Imports System.IO
Imports System.Windows
Imports OblanorUILib.OblanorInterface

Public Class SaveFileDialogVM
    Inherits VMBase

#Region "Variables"
    Private m_Title As String
    Private m_sDirectory As String
    Private m_sExtension As String = String.Empty
    Private m_FileName As String
    Private m_IsFolder As Boolean = False
    Private m_WriteFileName As String
#End Region

#Region "Properties"
    Public Property Title As String
        Get
            ' When no title has been set, the default message depends on whether the dialog is in
            ' folder mode.
            If IsNothing(m_Title) Then
                If IsFolder Then
                    Return OblanorMsg(30011) 'Seleziona cartella di salvataggio
                Else
                    Return OblanorMsg(30010) 'Seleziona file di salvataggio
                End If
            End If

            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property


    Public Property Directory As String
        Get
            Return m_sDirectory
        End Get
        Set(ByVal value As String)
            m_sDirectory = value

        End Set
    End Property

    Public Property Extension As String
        Get
            Return m_sExtension
        End Get
        Set(ByVal value As String)
            m_sExtension = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property


    Public Property IsFolder As Boolean
        Get
            Return m_IsFolder
        End Get
        Set(ByVal value As Boolean)
            m_IsFolder = value
        End Set
    End Property


    Public Property WriteFileName As String
        Get
            Return m_WriteFileName
        End Get
        Set(ByVal value As String)

            'Verifico che il nome del file non contenga caratteri non validi.
            Dim sNewFileName As String = value
            ' Each invalid character is removed from a copy of the name, and a shorter copy means
            ' the name held at least one. For example, "a/b" becomes "ab" (length 2 against 3), so
            ' it is rejected with an error message.
            Dim vInvalidChar As Char() = Path.GetInvalidFileNameChars
            For Each Car As Char In vInvalidChar
                sNewFileName = sNewFileName.Replace(Car, "")
            Next
            If sNewFileName.Length = value.Length Then
                m_WriteFileName = value
            Else
                'message box nome file non valido
                MessageBox.Show(OblanorMsg(31404), OblanorMsg(31407), MessageBoxButton.OK, MessageBoxImage.Error)
            End If

            ' Raised even after a rejection, so a bound view reloads the previous valid name.
            NotifyPropertyChanged("WriteFileName")
        End Set
    End Property


    Public ReadOnly Property SaveMsg As String 'Salva
        Get
            Return OblanorMsg(30001)
        End Get
    End Property

    Public ReadOnly Property CancelMsg As String 'Annulla
        Get
            Return OblanorMsg(30002)
        End Get
    End Property

#End Region

#Region "Methods"

    Public Sub New()
        'default constructor
    End Sub

    Public Sub Initialize()
        ' Directory must name an existing folder, and an extension is required only in file mode.
        If String.IsNullOrWhiteSpace(m_sDirectory) Then
            Throw New Exception("Exception: Directory is null or white space!")
        End If
        If Not System.IO.Directory.Exists(m_sDirectory) Then
            Throw New Exception("Exception: Directory doesn't exist!")
        End If
        If String.IsNullOrWhiteSpace(m_sExtension) And Not IsFolder Then
            Throw New Exception("Exception: Extension is null or white space!")
        End If

        ' A blank FileName leaves WriteFileName as it was.
        If Not String.IsNullOrWhiteSpace(m_FileName) Then
            m_WriteFileName = m_FileName
        End If
        NotifyPropertyChanged("WriteFileName")

        If IsFolder Then
            ' Cleared only after validation, so Extension reads empty in folder mode.
            m_sExtension = ""
        End If
    End Sub

    Friend Function Save() As Boolean
        ' The extension is appended directly with no separator. For example, directory out, name
        ' plan and extension .txt give out\plan.txt.
        Dim sCompleteFileName As String = m_sDirectory + "\" + m_WriteFileName + If(IsFolder, "", m_sExtension)

        If String.IsNullOrWhiteSpace(m_WriteFileName) Then
            MessageBox.Show(OblanorMsg(30008), OblanorMsg(30007), MessageBoxButton.OK, MessageBoxImage.Error) 'Inserisci nome file
            Return False
        ElseIf IsFolder Then
            ' In folder mode, a folder that already exists needs the user's Yes, while a missing
            ' one is accepted straight away.
            If Not System.IO.Directory.Exists(sCompleteFileName) OrElse MessageBox.Show(m_WriteFileName + " " + OblanorMsg(30003) + vbCrLf + OblanorMsg(30004), OblanorMsg(30009), MessageBoxButton.YesNo, MessageBoxImage.Exclamation) = MessageBoxResult.Yes Then
                'Procedura: 'La cartella {0} è già presente nella directory selezionata.\nVuoi ugualmente salvare i file?'
                m_FileName = sCompleteFileName
                Return True
            Else
                Return False
            End If
        ElseIf File.Exists(sCompleteFileName) AndAlso MessageBox.Show(m_WriteFileName + " " + OblanorMsg(30003) + vbCrLf + OblanorMsg(30004), OblanorMsg(30009), MessageBoxButton.YesNo, MessageBoxImage.Exclamation) <> MessageBoxResult.Yes Then
            'File: 'Il file {0} è già presente nella directory selezionata.\nVuoi ugualmente salvarlo?'
            Return False
        End If

        ' Reached when the file is new or the user agreed to overwrite it. FileName is replaced
        ' with the full path, which is the value the caller reads back.
        m_FileName = sCompleteFileName
        Return True
    End Function

#End Region

End Class
