' View model for the modal tool import/export window, running in either import or export mode. It
' exposes families of tool items, and it enables OK while at least one item is active, using the
' item callback registered in the constructor. On OK it collects the names of the active items. In
' import mode it passes them, with the file's name list, to the import routine and reports the
' imported names. In export mode it asks for a target file and exports the names. It closes the
' window only when the operation went ahead.
Imports OblanorUILib
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' ViewModel della finestra modale di import/export
''' </summary>
Public Class ImportExportToolWindowVM
    Inherits VMBase
    Enum WindowModeEnum
        [IMPORT]
        [EXPORT]
    End Enum

    Private m_WindowMode As WindowModeEnum
    Public ReadOnly Property WindowMode() As WindowModeEnum
        Get
            Return m_WindowMode
        End Get
    End Property
    Private m_FamilyList As ObservableCollection(Of ImpExpToolFamily) = New ObservableCollection(Of ImpExpToolFamily)
    Public Property FamilyList() As ObservableCollection(Of ImpExpToolFamily)
        Get
            Return m_FamilyList
        End Get
        Set(ByVal value As ObservableCollection(Of ImpExpToolFamily))
            m_FamilyList = value
        End Set
    End Property

    Private m_ImportFilePath As String
    Public ReadOnly Property ImportFilePath() As String
        Get
            Return m_ImportFilePath
        End Get
    End Property

    Private m_ImportFileToolNameList As String()
    Public ReadOnly Property ImportFileToolNameList() As String()
        Get
            Return m_ImportFileToolNameList
        End Get
    End Property

    Private m_vsImported As String()
    Public ReadOnly Property vsImported() As String()
        Get
            Return m_vsImported
        End Get
    End Property

    ''' <summary>
    ''' Scans the families in order and stops at the first active item; with no families or no items
    ''' it returns False.
    ''' </summary>
    Public ReadOnly Property IsEnabledOkBtn() As Boolean
        Get
            For Each oFamily As ImpExpToolFamily In FamilyList
                For Each oItem As ImpExpToolItem In oFamily.ToolList
                    If oItem.Active Then
                        Return True
                    End If
                Next
            Next
            Return False
        End Get
    End Property

#Region "Events"
    Friend Delegate Sub OnCloseWindowEventHandler(ByVal bDialogResult As Boolean)
    Friend Event OnCloseWindow As OnCloseWindowEventHandler
#End Region

#Region "Labels and Messages"

    ''' <summary>
    ''' The OK label depends on the mode; the export text is also reused in the save dialog title.
    ''' </summary>
    Public ReadOnly Property OkMsg() As String
        Get
            If WindowMode = WindowModeEnum.IMPORT Then
                Return OblanorInterface.OblanorMsg(31161)
            Else
                Return OblanorInterface.OblanorMsg(31162)
            End If
        End Get
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="FamilyList">lista delle famiglie da mostrare in import/export</param>
    ''' <param name="bExport">export (True) o import(False)</param>
    ''' <param name="sImportFilePath">percorso file import</param>
    ''' <param name="vsImportFileToolNameList">nomi utensili dal file di import</param>
    Public Sub New(ByVal FamilyList As ObservableCollection(Of ImpExpToolFamily), ByVal bExport As Boolean, _
                   Optional ByVal sImportFilePath As String = Nothing, _
                   Optional ByVal vsImportFileToolNameList As String() = Nothing)
        ' The file path and the file's tool names are kept only in import mode; in export mode
        ' they are ignored.
        If bExport Then
            m_WindowMode = WindowModeEnum.EXPORT
        Else
            m_WindowMode = WindowModeEnum.IMPORT
            m_ImportFilePath = sImportFilePath
            m_ImportFileToolNameList = vsImportFileToolNameList
        End If

        Me.FamilyList = FamilyList
        ' Overwrites the shared item callback, so every Active change on any item raises a change
        ' notification for IsEnabledOkBtn on this instance.
        ImpExpToolItem.m_delEnableOkBtn = AddressOf EnableOkBtn
    End Sub

    Private Sub EnableOkBtn()
        NotifyPropertyChanged("IsEnabledOkBtn")
    End Sub
#End Region

#Region "Commands"

    Dim m_cmdOk As ICommand
    Public ReadOnly Property OkCommand() As ICommand
        Get
            ' Created on first access and then reused, so bindings always get the same command
            ' object.
            If m_cmdOk Is Nothing Then
                m_cmdOk = New Command(AddressOf ConfirmImpExpTools)
            End If
            Return m_cmdOk
        End Get
    End Property

    Public Sub ConfirmImpExpTools(ByVal param As Object)
        Select Case WindowMode
            Case WindowModeEnum.IMPORT
                Dim vsActive As New List(Of String)
                ' Starts from every name in the import file and removes each shown item left
                ' unticked. With file names A, B, C, where A is ticked and renamed and B is
                ' unticked, the active list becomes "A_imp" and this list becomes A, C.
                Dim vsNotActive As New List(Of String)(ImportFileToolNameList)
                'recupero l'elenco dei nomi degli utensili
                For Each oFameli As ImpExpToolFamily In FamilyList
                    For Each oItem As ImpExpToolItem In oFameli.ToolList
                        If oItem.Active Then
                            vsActive.Add(oItem.Name)
                        Else
                            vsNotActive.Remove(oItem.Name)
                        End If
                    Next
                Next
                'conversione
                Dim vsActiveArray As String() = vsActive.ToArray
                Dim vsNotActiveArray As String() = vsNotActive.ToArray
                'import
                OblanorInterface.OblanorTdbImport(ImportFilePath, vsNotActiveArray, vsActiveArray, m_vsImported)
                'messaggio
                Dim vsFinalList As New List(Of String)(vsImported)
                ' Lists the names in m_vsImported, which the import call receives as its last
                ' argument, one per line after the message text.
                MessageBox.Show(OblanorInterface.OblanorMsg(31166) & " " & vbCrLf & String.Join(vbCrLf, vsFinalList.ToArray), "", MessageBoxButton.OK)
            Case WindowModeEnum.EXPORT
                'recupero l'elenco dei nomi degli utensili
                Dim vsActive As New List(Of String)
                For Each oFameli As ImpExpToolFamily In FamilyList
                    For Each oItem As ImpExpToolItem In oFameli.ToolList
                        If oItem.Active Then vsActive.Add(oItem.Name)
                    Next
                Next
                ' With nothing ticked, it exits through label_end, so the window stays open and
                ' OnCloseWindow is not raised.
                If (vsActive.Count = 0) Then GoTo label_end
                'conversione
                Dim vsActiveArray As String() = vsActive.ToArray
                'Creazione SaveFileDialog
                Dim ExportFileDialog As New System.Windows.Forms.SaveFileDialog()
                ExportFileDialog.Title = OblanorInterface.OblanorMsg(31162) & " " & OblanorInterface.OblanorMsg(31163)
                ExportFileDialog.Filter = "File data (*.data)|*.data|Tutti i file (*.*)|*.*"
                ExportFileDialog.FileName = String.Empty
                ' Cancelling the save dialog also skips both the export and the close event.
                If ExportFileDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then GoTo label_end 'abort
                Dim sFileName As String = String.Empty
                sFileName = ExportFileDialog.FileName
                OblanorInterface.OblanorTdbExport(vsActiveArray, sFileName)
        End Select
        ' Reached after an import, or after an export that went ahead, and tells the view to close
        ' with a positive result.
        RaiseEvent OnCloseWindow(True)
label_end:
    End Sub

#End Region
End Class
