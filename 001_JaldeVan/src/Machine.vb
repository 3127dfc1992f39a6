' Turns the machine names and folders reported by OblanorGetMachines into Machine entries, each
' holding its folder and the path of an .ini named after the machine inside that folder. It also
' offers lookups over such a list. MachineListInit fills a list owned by the caller.
' SearchMachine, SearchMachineIni and ExistsMachine scan that list in order and stop at the first
' name that matches.
Imports System.IO
Imports OblanorUILib

Public Class Machine
    Private m_sName As String
    Private m_DirPath As String
    Private m_IniPath As String
    Public ReadOnly Property Name() As String
        Get
            Return m_sName
        End Get
    End Property
    Public ReadOnly Property DirPath() As String
        Get
            Return m_DirPath
        End Get
    End Property
    Public ReadOnly Property IniPath() As String
        Get
            Return m_IniPath
        End Get
    End Property
    ''' <summary>
    ''' The name is the last segment of the folder path: "D:\Machines\Saw1" gives Name "Saw1". A
    ''' null, empty or blank folder sets all three properties to empty strings, so they are never
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal sDirPath As String, ByVal sIniPath As String)
        If Not String.IsNullOrWhiteSpace(sDirPath) Then
            m_sName = Path.GetFileName(sDirPath)
            m_DirPath = sDirPath
            m_IniPath = sIniPath
        Else
            m_sName = String.Empty
            m_DirPath = String.Empty
            m_IniPath = String.Empty
        End If
    End Sub

#Region "STATIC OPERATIONS"
    '----------------------------------------------------------------------------
    Public Shared Function MachineListInit(ByVal sMachinesRootDir As String, ByVal MachineList As IList(Of Machine)) As Boolean
        Dim machines As String() = Nothing
        Dim machinesFolder As String() = Nothing
        ' machines and machinesFolder come back as parallel arrays: entry i of one belongs to
        ' entry i of the other.
        OblanorGetMachines(machines, machinesFolder)
        ' Returns False only when no machine is reported. A True result can still add nothing if
        ' no folder holds its .ini.
        If IsNothing(machines) OrElse (machines.Count = 0) Then
            Return False
        End If

        Dim CurrMachines As New List(Of Machine)()
        For i As Integer = 0 To machines.Count - 1
            ' Folder "D:\Machines\Saw1" with name "Saw1" gives "D:\Machines\Saw1\Saw1.ini". A
            ' machine without that file is skipped.
            Dim sIniPath As String = machinesFolder(i) & "\" & machines(i) & ".ini"
            If File.Exists(sIniPath) Then
                CurrMachines.Add(New Machine(machinesFolder(i), sIniPath))
            End If
        Next
        'sort them
        CurrMachines = CurrMachines.OrderBy(Function(x) x.Name).ToList()
        ' Entries are appended, not replaced, so machines already in the list stay ahead of the
        ' new sorted block.
        For Each machine As Machine In CurrMachines
            MachineList.Add(machine)
        Next

        Return True
    End Function

    '----------------------------------------------------------------------------
    Public Shared Function SearchMachine( _
                                         ByVal sName As String, _
                         ByVal MachineList As IList(Of Machine), _
                         ByRef FoundMachine As Machine) As Boolean
        'cerca attrezzatura data
        For Each m As Machine In MachineList
            ' Case is ignored here (String.Compare with ignoreCase True), so "saw1" finds "Saw1".
            If String.Compare(m.Name, sName, True) = 0 Then
                'trovata
                FoundMachine = m
                Return True
            End If
        Next
        'non trovata
        FoundMachine = Nothing
        Return False
    End Function

    '----------------------------------------------------------------------------
    Public Shared Function SearchMachineIni( _
                                         ByVal sName As String, _
                         ByVal MachineList As IList(Of Machine), _
                         ByRef FoundedIni As String) As Boolean
        'cerca attrezzatura data
        For Each m As Machine In MachineList
            ' Unlike SearchMachine, this uses the = operator, so case handling follows the
            ' project's Option Compare setting. FoundedIni is empty when nothing matches.
            If m.Name = sName Then
                'trovata
                FoundedIni = m.IniPath
                Return True
            End If
        Next
        'non trovata
        FoundedIni = String.Empty
        Return False
    End Function

    '----------------------------------------------------------------------------
    Public Shared Function ExistsMachine( _
                                         ByVal sName As String, _
                         ByVal MachineList As IList(Of Machine)) As Boolean
        'cerca attrezzatura data
        For Each m As Machine In MachineList
            If m.Name = sName Then
                'trovata
                Return True
            End If
        Next
        'non trovata
        Return False
    End Function
#End Region

End Class
