' View model for a save dialog that lists existing files in one directory and lets the user pick
' one or type a new name. Callers set Directory and either Extension or IsFolder, optionally
' Filter, FileNameFilter and FileName, and then call Initialize. Initialize validates these
' settings, fills WriteFileName from FileName and builds FileList. Choosing a file through
' SelectedFile copies its bare name into WriteFileName. Save joins directory, name and extension,
' asks before overwriting, and on success leaves the full path in FileName.
Imports System.IO
Imports System.Windows
Imports OblanorUILib.OblanorInterface

Public Class SaveFileDialogWithListVM
    Inherits VMBase

    Private m_Title As String

    Private m_sDirectory As String
    Private m_sExtension As String = String.Empty
    Private m_FileName As String
    Private m_IsFolder As Boolean = False
    Private m_WriteFileName As String

    Private m_sFilter As String

    Private m_sFileNameFilter As Predicate(Of String)
    ''' <summary>
    ''' InitializeListBox replaces this with the entries parsed from Filter when Filter is set.
    ''' While it is empty, files are not tested by extension.
    ''' </summary>
    Private m_sExtensions As New List(Of String)
    Private m_FileList As New List(Of String)
    Private m_SelectedFile As String

    ' Property
    Public Property Title As String
        Get
            ' An explicitly set Title takes precedence; otherwise the text chosen depends on
            ' IsFolder.
            If IsNothing(m_Title) Then
                If Me.IsFolder Then
                    Return OblanorMsg(30011)
                Else
                    Return OblanorMsg(30010)
                End If
            Else
                Return m_Title
            End If
        End Get
        Set(value As String)
            m_Title = value
        End Set
    End Property

    Public Property Directory As String
        Get
            Return m_sDirectory
        End Get
        Set(value As String)
            m_sDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' Save appends this unchanged after the name, so it needs its leading dot: "r" with ".txt"
    ''' gives "r.txt".
    ''' </summary>
    Public Property Extension As String
        Get
            Return m_sExtension
        End Get
        Set(value As String)
            m_sExtension = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return m_FileName
        End Get
        Set(value As String)
            m_FileName = value
        End Set
    End Property

    Public Property IsFolder As Boolean
        Get
            Return m_IsFolder
        End Get
        Set(value As Boolean)
            m_IsFolder = value
        End Set
    End Property

    Public Property WriteFileName As String
        Get
            Return m_WriteFileName
        End Get
        Set(value As String)
            'Controllo del nome inserito
            Dim NewFileName As String = value
            ' Strips every invalid file-name character from a copy. A shorter result means the
            ' input contained some, so the value is refused with a message and the old name is
            ' kept. For example, "a?b" becomes "ab", and lengths 3 and 2 differ.
            For Each InvChar In Path.GetInvalidFileNameChars
                NewFileName = NewFileName.Replace(InvChar, "")
            Next
            ' Se non combacia vuol dire che sono presenti caratteri non validi. Proprietà non cambiata
            If NewFileName.Length = value.Length Then
                m_WriteFileName = value
            Else
                MessageBox.Show(OblanorMsg(31404), OblanorMsg(31407), MessageBoxButton.OK, MessageBoxImage.Error)
            End If
            ' Raised even after a refusal so a bound text box shows the stored name again.
            NotifyPropertyChanged("WriteFileName")
        End Set
    End Property

    Public Property Filter As String
        Get
            Return m_sFilter
        End Get
        Set(value As String)
            m_sFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Creates a filter to apply to the list of the files to be visualized.
    ''' </summary>
    ''' <value>Add a boolean function here to use it as filter.</value>
    ''' <returns>Function that will return True if the file name is available</returns>
    ''' <remarks>Either add a boolean function within this parameter or add null to avoid filtering</remarks>
    Public Property FileNameFilter As Predicate(Of String)
        Get
            Return m_sFileNameFilter
        End Get
        Set(value As Predicate(Of String))
            m_sFileNameFilter = value
        End Set
    End Property

    Public ReadOnly Property Extensions As List(Of String)
        Get
            Return m_sExtensions
        End Get
    End Property

    Public Property FileList As List(Of String)
        Get
            Return m_FileList
        End Get
        Set(value As List(Of String))
            m_FileList = value
            NotifyPropertyChanged("FileList")
        End Set
    End Property

    Public Property SelectedFile As String
        Get
            Return m_SelectedFile
        End Get
        Set(value As String)
            m_SelectedFile = value
            NotifyPropertyChanged("SelectedFile")
            If Not IsNothing(m_SelectedFile) Then
                ' Writes the field directly, skipping the WriteFileName setter and its message
                ' box. Names taken from existing files lose their extension.
                m_WriteFileName = Path.GetFileNameWithoutExtension(Me.SelectedFile)
                NotifyPropertyChanged("WriteFileName")
            End If
        End Set
    End Property

    ' ===========================================================
    ' Other Elements
    ' ===========================================================
    Public ReadOnly Property SaveMsg As String
        Get
            Return OblanorMsg(30001)
        End Get
    End Property

    Public ReadOnly Property CancelMsg As String
        Get
            Return OblanorMsg(30002)
        End Get
    End Property

    Public Sub Initialize()

        ' Directory must name an existing folder. Extension is required only when saving a file,
        ' not a folder.
        If String.IsNullOrWhiteSpace(m_sDirectory) Then
            Throw New System.Exception("Exception: Directory is null or white space!")
        ElseIf Not System.IO.Directory.Exists(m_sDirectory) Then
            Throw New System.Exception("Exception: Directory doesn't exist!")
        End If

        If String.IsNullOrWhiteSpace(m_sExtension) And Not IsFolder Then
            Throw New System.Exception("Exception: Extension is null or white space!")
        End If

        ' if filename isn't nullorwhitespace the name is assigned 
        If Not String.IsNullOrWhiteSpace(m_FileName) Then
            ' A folder keeps its whole last segment, while a file drops its extension:
            ' "C:\d\r.txt" gives "r".
            m_WriteFileName = If(IsFolder, Path.GetFileName(m_FileName), Path.GetFileNameWithoutExtension(m_FileName))
        End If
        NotifyPropertyChanged("WriteFileName")

        ' Folders carry no extension, so Save appends nothing after the name.
        If IsFolder Then m_sExtension = ""

        InitializeListBox()

    End Sub

    Function InitializeListBox() As Boolean?
        'Filter Initialize
        Dim DirFiles As String()
        ' Lowercases Filter and drops asterisks, so "*.TXT,*.Csv" gives ".txt" and ".csv". Entries
        ' without an extension, such as "*.*" (reduced to ".") or a bare "*", are removed.
        If Not IsNothing(m_sFilter) Then
            m_sFilter = m_sFilter.ToLower()
            m_sFilter = m_sFilter.Replace("*", "")
            m_sExtensions = New List(Of String)(m_sFilter.Split(","c))
            For i As Integer = m_sExtensions.Count - 1 To 0 Step -1
                If Not System.IO.Path.HasExtension(m_sExtensions(i)) Then
                    m_sExtensions.RemoveAt(i)
                End If
            Next
        End If

        'Files Presence
        DirFiles = System.IO.Directory.GetFiles(m_sDirectory)
        ' A file is listed when its extension matches a parsed entry, ignoring case, and it also
        ' passes FileNameFilter if one is set. Exit For stops at the first matching extension
        ' whether or not the predicate accepted it. With no entries, only the predicate, if any,
        ' decides.
        For i As Integer = 0 To DirFiles.Count - 1
            Dim file As String = DirFiles(i)
            If m_sExtensions.Count > 0 Then
                For j As Integer = 0 To m_sExtensions.Count - 1
                    If Path.GetExtension(file).ToLower() = m_sExtensions(j).ToLower() Then
                        If Not IsNothing(m_sFileNameFilter) Then
                            If m_sFileNameFilter(file) Then
                                m_FileList.Add(DirFiles(i))
                                Exit For
                            Else
                                Exit For
                            End If
                        Else
                            m_FileList.Add(DirFiles(i))
                            Exit For
                        End If
                    End If
                Next
            Else
                If Not IsNothing(m_sFileNameFilter) Then
                    If m_sFileNameFilter(file) Then
                        m_FileList.Add(DirFiles(i))
                    End If
                Else
                    m_FileList.Add(DirFiles(i))
                End If
            End If
        Next

        ' FileName may be a bare name or a full path, so both it and its combination with
        ' Directory are looked up in FileList, which holds full paths from Directory.GetFiles.
        If Not String.IsNullOrWhiteSpace(m_FileName) Then
            Dim sPathInDir As String = Path.Combine(m_sDirectory, m_FileName)
            If Path.HasExtension(m_FileName) Then
                If m_FileList.Contains(m_FileName) Then : SelectedFile = m_FileName
                ElseIf m_FileList.Contains(sPathInDir) Then : SelectedFile = sPathInDir
                End If
            Else
                ' Without an extension, each listed path is compared exactly and the last match
                ' wins. Because listed files normally carry extensions, a bare "r" matches only an
                ' entry that itself lacks one.
                For i As Integer = 0 To m_FileList.Count - 1
                    Dim sCurrPath As String = m_FileList(i)
                    If sCurrPath = m_FileName Then
                        SelectedFile = m_FileName
                    ElseIf sCurrPath = sPathInDir Then
                        SelectedFile = sPathInDir
                    End If
                Next
            End If
        End If
    End Function

    Friend Function Save() As Boolean

        ' Directory "C:\d", name "r" and Extension ".txt" give "C:\d\r.txt"; a blank name is
        ' refused just below.
        Dim WorkingPath As String = m_sDirectory & "\" & m_WriteFileName & If(IsFolder, "", m_sExtension)

        If String.IsNullOrWhiteSpace(m_WriteFileName) Then
            MessageBox.Show(OblanorMsg(30008), OblanorMsg(30007), MessageBoxButton.OK, MessageBoxImage.Error)
            Return False
        End If

        ' se è cartella e NON esiste non è necessario chiedere conferma
        If IsFolder Then
            ' AndAlso shows the overwrite prompt only when the target already exists, and any
            ' answer except Yes cancels the save.
            If System.IO.Directory.Exists(WorkingPath) AndAlso MessageBox.Show(m_WriteFileName & " " & OblanorMsg(30003) & vbNewLine & OblanorMsg(30004), OblanorMsg(30009), MessageBoxButton.YesNo, MessageBoxImage.Warning) <> MessageBoxResult.Yes Then
                Return False
            End If
        ElseIf File.Exists(WorkingPath) AndAlso MessageBox.Show(m_WriteFileName & " " & OblanorMsg(30003) & vbNewLine & OblanorMsg(30004), OblanorMsg(30009), MessageBoxButton.YesNo, MessageBoxImage.Warning) <> MessageBoxResult.Yes Then
            Return False
        End If

        ' The chosen full path replaces FileName, so the caller reads it there after the dialog
        ' returns True.
        m_FileName = WorkingPath
        Return True
    End Function

End Class
