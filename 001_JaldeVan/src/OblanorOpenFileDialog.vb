' Lists the files of one directory in a modal window and returns the file the user picks. The
' caller sets Directory and optionally Filter, FileNameFilter and FileName, then calls
' OblanorShowDialog. That method turns Filter into extensions, fills FileList, preselects a file
' and shows the window. Double-clicking a list entry or pressing Open copies SelectedFile into
' FileName and closes the window with a True result.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Public Class OblanorOpenFileDialog
    Inherits OblanorCustomWindow
    Implements INotifyPropertyChanged

    Private m_FileNameTxBl As TextBlock

    Private m_sDirectory As String
    Private m_sFilter As String
    ''' <summary>
    ''' Receives the full path of each candidate file and returns False to exclude it.
    ''' </summary>
    Private m_sFileNameFilter As Predicate(Of String)
    Private m_sExtensions As New List(Of String)
    Private m_FileList As New List(Of String)
    Private m_SelectedFile As String
    Private m_FileName As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Directory As String
        Get
            Return m_sDirectory
        End Get
        Set(value As String)
            m_sDirectory = value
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
        Set
            m_FileList = Value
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

    Public ReadOnly Property OpenMsg As String
        Get
            Return OblanorUILib.OblanorInterface.OblanorMsg(30006)
        End Get
    End Property

    Public ReadOnly Property CancelMsg As String
        Get
            Return OblanorUILib.OblanorInterface.OblanorMsg(30002)
        End Get
    End Property

    ''' <summary>
    ''' Throws when Directory is blank or does not exist, so both must be set before calling.
    ''' </summary>
    Public Function OblanorShowDialog() As Boolean?

        ' Controlli
        If String.IsNullOrWhiteSpace(m_sDirectory) Then Throw New Exception("Exception: Directory is null or white space!")
        If Not System.IO.Directory.Exists(m_sDirectory) Then Throw New Exception("Exception: Directory doesn't exist!")

        If Not IsNothing(m_sFilter) Then

            ' Reset del contenuto delle estensioni
            m_sFilter = m_sFilter.ToLower
            ' For example "*.CNC,*.txt" becomes ".cnc,.txt" and splits into ".cnc" and ".txt";
            ' entries without a leading dot, such as "cnc", fail Path.HasExtension and are
            ' removed.
            m_sFilter = m_sFilter.Replace("*", "")
            m_sExtensions = New List(Of String)(m_sFilter.Split(","c))

            ' Rimozione di stringhe non conformi alla definizione di una estensione
            For i As Integer = m_sExtensions.Count - 1 To 0 Step -1
                If Not Path.HasExtension(m_sExtensions(i)) Then m_sExtensions.RemoveAt(i)
            Next
        End If

        ' Raccolta dei files
        Dim filePaths As String() = System.IO.Directory.GetFiles(m_sDirectory)

        For i As Integer = 0 To filePaths.Count - 1
            Dim sFile As String = filePaths(i)

            ' Se esistono delle estensioni da considerare
            If m_sExtensions.Count > 0 Then

                For iExt As Integer = 0 To m_sExtensions.Count - 1
                    ' Comparison ignores case, so "A.CNC" matches ".cnc"; the first matching
                    ' extension ends the inner loop, and a predicate rejection also ends it
                    ' without adding the file.
                    If Path.GetExtension(sFile).ToLower = m_sExtensions(iExt).ToLower Then

                        ' Se esiste un filtro per la estensione del file lo applica
                        If Not IsNothing(m_sFileNameFilter) Then
                            If Not m_sFileNameFilter(sFile) Then Exit For

                            m_FileList.Add(filePaths(i))

                        Else
                            m_FileList.Add(filePaths(i))
                        End If

                        Exit For
                    End If
                Next

                ' Se non esiste nessuna estensione dichiarata prende ogni cosa
            Else

                ' With no usable extensions every file is offered and only the predicate, when
                ' present, can exclude it.
                If Not IsNothing(m_sFileNameFilter) Then
                    If m_sFileNameFilter(sFile) Then
                        m_FileList.Add(filePaths(i))
                    End If

                Else
                    m_FileList.Add(filePaths(i))
                End If
            End If
        Next

        ' Selected File
        If Not String.IsNullOrWhiteSpace(m_FileName) Then

            If Path.HasExtension(m_FileName) Then
                If m_FileList.Contains(m_FileName) Then
                    SelectedFile = m_FileName

                ElseIf m_FileList.Contains(m_sDirectory & "\" & m_FileName) Then
                    SelectedFile = m_sDirectory & "\" & m_FileName

                End If

            Else

                For i As Integer = 0 To m_FileList.Count - 1
                    Dim sFile As String = m_FileList(i)

                    If sFile = m_FileName Then
                        SelectedFile = m_FileName

                    ElseIf sFile = m_sDirectory & "\" & m_FileName
                        SelectedFile = m_sDirectory & "\" & m_FileName
                    End If
                Next

            End If

        End If

        ' Falls back to the first listed file when no match was found and no selection was set
        ' beforehand.
        If IsNothing(m_SelectedFile) AndAlso m_FileList.Count > 0 Then
            SelectedFile = m_FileList(0)
        End If

        ' Show Dialog
        Return Me.ShowDialog()
    End Function

    ''' <summary>
    ''' Runs on double-click and walks up from the clicked element to its ListBoxItem; clicks on the
    ''' scroll bar or empty space find none and are marked handled without closing.
    ''' </summary>
    Private Sub m_FileNameTxBl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles FileNameList.MouseDoubleClick

        ' ListBoxItem reached
        Dim dependancyObject As DependencyObject = VisualTreeHelper.GetParent(CType(e.OriginalSource, DependencyObject))

        ' Checks where the mouse button is pressed on the list or scroll
        If Not TypeOf dependancyObject Is ListBoxItem Then
            dependancyObject = Utility.FindAncestor(Of ListBoxItem)(dependancyObject)
        End If

        If dependancyObject Is Nothing OrElse Not dependancyObject.GetType = GetType(ListBoxItem) Then
            e.Handled = True
            Return
        End If

        ' Cannot select blank space
        If Not IsNothing(m_SelectedFile) Then
            ' Setting DialogResult closes the modal window and makes ShowDialog return True, with
            ' FileName holding the chosen path.
            m_FileName = Me.SelectedFile
            Me.DialogResult = True
        End If

    End Sub


    ''' <summary>
    ''' Does nothing when no file is selected, so the window stays open.
    ''' </summary>
    Private Sub OpenBtn_Click(sender As Object, e As RoutedEventArgs) Handles OpenBtn.Click

        If Not IsNothing(m_SelectedFile) Then
            m_FileName = Me.SelectedFile
            Me.DialogResult = True
        End If

    End Sub

#Region " NotifyPropertyChanged "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub NotifyPropertyChanged(propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

#End Region

End Class
