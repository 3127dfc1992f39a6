Imports OblanorUILib
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' ViewModel della finestra modale di import/export delle lavorazioni
''' </summary>
Public Class ImportExportMachiningWindowVM
    Inherits VMBase

    ''' <summary>
    ''' Set once in the constructor. It picks the OK caption in OkMsg and the export or import
    ''' branch in ConfirmImpExpMachinings.
    ''' </summary>
    Private m_bExport As Boolean

    ''' <summary>
    ''' The setter raises no change notification, so a list replaced after bindings have read
    ''' FamilyList is not shown.
    ''' </summary>
    Private m_FamilyList As ObservableCollection(Of ImpExpMachiningFamily) = New ObservableCollection(Of ImpExpMachiningFamily)
    Public Property FamilyList() As ObservableCollection(Of ImpExpMachiningFamily)
        Get
            Return m_FamilyList
        End Get
        Set(ByVal value As ObservableCollection(Of ImpExpMachiningFamily))
            m_FamilyList = value
        End Set
    End Property

    Private m_ImportFilePath As String
    Private m_ImportFileMachiningNameList As String()

    ''' <summary>
    ''' Passed to OblanorMdbImport in the import branch and then joined into the result message.
    ''' vsImported exposes it afterwards.
    ''' </summary>
    Private m_vsImported As String()
    Public ReadOnly Property vsImported() As String()
        Get
            Return m_vsImported
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on each read. It is True at the first Active item in any family, and False for an
    ''' empty family list or empty machining lists.
    ''' </summary>
    Public ReadOnly Property IsEnabledOkBtn() As Boolean
        Get
            For Each oFamily As ImpExpMachiningFamily In FamilyList
                For Each oItem As ImpExpMachiningItem In oFamily.MachiningList
                    If oItem.Active Then Return True
                Next
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property OkMsg() As String
        Get
            Return OblanorInterface.OblanorMsg(If(m_bExport, 31162, 31161))
        End Get
    End Property

    Friend Event OnCloseWindow(ByVal bDialogResult As Boolean)

    ''' <param name="FamilyList">lista delle famiglie da mostrare in import/export</param>
    ''' <param name="bExport">export (True) o import(False)</param>
    ''' <param name="sImportFilePath">percorso file import</param>
    ''' <param name="vsImportFileMachiningNameList">nomi lavorazioni dal file di import</param>
    Public Sub New(ByVal FamilyList As ObservableCollection(Of ImpExpMachiningFamily), ByVal bExport As Boolean, _
                   ByVal sImportFilePath As String, ByVal vsImportFileMachiningNameList As String())
        m_bExport = bExport
        m_ImportFilePath = sImportFilePath
        m_ImportFileMachiningNameList = vsImportFileMachiningNameList
        Me.FamilyList = FamilyList
        ' m_delEnableOkBtn is reached through the type name, so it is shared by all items, and the
        ' view model built last replaces the handler of any earlier one.
        ImpExpMachiningItem.m_delEnableOkBtn = Sub() NotifyPropertyChanged("IsEnabledOkBtn")
    End Sub

    Dim m_cmdOk As ICommand
    Public ReadOnly Property OkCommand() As ICommand
        Get
            ' Built on first read, so every binding gets the same command instance.
            If m_cmdOk Is Nothing Then
                m_cmdOk = New Command(AddressOf ConfirmImpExpMachinings)
            End If
            Return m_cmdOk
        End Get
    End Property

    Public Sub ConfirmImpExpMachinings(ByVal param As Object)
        ' Nomi scelti; in import, i nomi del file non scelti restano in vsNotActive
        Dim vsActive As New List(Of String)
        Dim vsNotActive As New List(Of String)
        ' Trace for import: file names A, B and C, with A checked and B unchecked, give vsActive
        ' [A] and vsNotActive [A, C], since only unchecked items are removed. Remove drops one
        ' occurrence, so a duplicated name keeps a copy.
        If Not m_bExport AndAlso m_ImportFileMachiningNameList IsNot Nothing Then vsNotActive.AddRange(m_ImportFileMachiningNameList)
        For Each oFamily As ImpExpMachiningFamily In FamilyList
            For Each oItem As ImpExpMachiningItem In oFamily.MachiningList
                If oItem.Active Then
                    vsActive.Add(oItem.Name)
                Else
                    vsNotActive.Remove(oItem.Name)
                End If
            Next
        Next
        If m_bExport Then
            ' With nothing chosen, or with the save dialog cancelled below, the method returns
            ' without raising OnCloseWindow, so the window stays open.
            If vsActive.Count = 0 Then Return
            Dim ExportFileDialog As New System.Windows.Forms.SaveFileDialog()
            ExportFileDialog.Title = OblanorInterface.OblanorMsg(31162)
            ExportFileDialog.Filter = "File data (*.data)|*.data|Tutti i file (*.*)|*.*"
            If ExportFileDialog.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Return
            OblanorInterface.OblanorMdbExport(vsActive.ToArray, ExportFileDialog.FileName)
        Else
            ' The import branch runs even when vsActive is empty.
            OblanorInterface.OblanorMdbImport(m_ImportFilePath, vsNotActive.ToArray, vsActive.ToArray, m_vsImported)
            MessageBox.Show(OblanorInterface.OblanorMsg(31166) & " " & vbCrLf & String.Join(vbCrLf, m_vsImported), "", MessageBoxButton.OK)
        End If
        ' Reached only after the export or import call, and it closes the window with a True
        ' result.
        RaiseEvent OnCloseWindow(True)
    End Sub

End Class
