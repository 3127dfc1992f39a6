' Keeps the active machine's settings and material catalogue in memory and mirrors material
' changes into the machine ini file. InitCurrentMachine must run first: it stores the ini path and
' folder, reads the waterjet and display flags, and fills Materials from numbered "MaterialN" ini
' keys or, in waterjet database mode, from the waterjet data file through LoadWJMaterial.
' AddMaterial and RemoveMaterial keep those keys numbered without gaps through m_MaxIdMat.
' RemoveMaterial also strips the material id from the machinings of three database groups. Setting
' CurrMat writes the chosen id back to the ini.
Imports System.Collections.ObjectModel
Imports OblanorUILib.OblanorInterface
Imports OblanorUILib.GenInterface
Imports System.IO

'------------------------------------------------------------------------------------------
Public Module CurrentMachine
    Private m_bOffice As Boolean = False
    Private m_sMachIniFile As String = String.Empty
    Private m_sMachDir As String = String.Empty
    ''' <summary>
    ''' Highest N among the "MaterialN" ini keys, so the next added material is written to key N+1;
    ''' it stays 0 in waterjet database mode, where no such keys are read.
    ''' </summary>
    Private m_MaxIdMat As Integer = 0
    Private m_CurrMat As Material = Nothing
    Friend ReadOnly Property sMachIniFile As String
        Get
            Return m_sMachIniFile
        End Get
    End Property
    Private m_bWaterJet As Boolean = False
    Friend ReadOnly Property bWaterJet As Boolean
        Get
            Return m_bWaterJet
        End Get
    End Property
    ''' <summary>
    ''' When true together with bWaterJet, materials come from the waterjet database and the
    ''' current-material key is stored as "id.subId".
    ''' </summary>
    Private m_bFromDBWaterJet As Boolean = False
    Friend ReadOnly Property bFromDBWaterJet As Boolean
        Get
            Return m_bFromDBWaterJet
        End Get
    End Property
    ' Visualizzazione parametri Utensili
    Private m_nShowToolChanger As Integer = 0
    Friend ReadOnly Property ShowToolChanger As Integer
        Get
            Return m_nShowToolChanger
        End Get
    End Property
    Private m_bShowHeadExit As Boolean = False
    Public ReadOnly Property bShowHeadExit As Boolean
        Get
            Return m_bShowHeadExit
        End Get
    End Property
    Private m_nShowUserNotes As Integer = 0
    Friend ReadOnly Property ShowUserNotes As Integer
        Get
            Return m_nShowUserNotes
        End Get
    End Property
    Dim m_Materials As New ObservableCollection(Of Material)
    Public ReadOnly Property Materials As ObservableCollection(Of Material)
        Get
            Return m_Materials
        End Get
    End Property
    Dim m_Qualities As New ObservableCollection(Of String)
    Friend ReadOnly Property Qualities As ObservableCollection(Of String)
        Get
            Return m_Qualities
        End Get
    End Property
    Dim m_WjMaterialList As New ObservableCollection(Of WjMaterial)
    Public Property WjMaterialList() As ObservableCollection(Of WjMaterial)
        Get
            Return m_WjMaterialList
        End Get
        Set(ByVal value As ObservableCollection(Of WjMaterial))
            m_WjMaterialList = value
        End Set
    End Property
    ''' <summary>
    ''' A material whose nId is already listed is ignored silently, with nothing written to the ini.
    ''' </summary>
    Public Sub AddMaterial(value As Material)
        For Each Mat As Material In Materials
            If Mat.nId = value.nId Then Exit Sub
        Next
        ' The ini key is written before the in-memory add, so key numbering stays contiguous for
        ' the sequential read in InitCurrentMachine.
        WritePrivateProfileMaterial("Materials", "Material" & (m_MaxIdMat + 1), value, sMachIniFile)
        m_MaxIdMat += 1
        m_Materials.Add(value)
    End Sub
    Public Sub RemoveMaterial(value As Material)
        ' The current material is cleared first if it is the one being removed; assigning Nothing
        ' only changes memory, not the ini.
        If Not IsNothing(CurrMat) AndAlso CurrMat.nId = value.nId Then CurrMat = Nothing
        Dim nIndex As Integer = 0
        For nIndex = 0 To Materials.Count - 1
            If Materials(nIndex).nId = value.nId Then
                m_Materials.Remove(Materials(nIndex))
                Exit For
            End If
        Next
        Dim Mat As Material = Nothing
        ' Shifts later ini entries down one key. Example: with three keys and the second removed
        ' (nIndex 1), Material3 is copied into Material2. The last pass reads a missing key,
        ' leaves Mat unchanged and rewrites Material3, which the next line then overwrites.
        For i = nIndex To m_MaxIdMat - 1
            GetPrivateProfileMaterial("Materials", "Material" & (i + 2), Mat, sMachIniFile)
            WritePrivateProfileMaterial("Materials", "Material" & (i + 1), Mat, sMachIniFile)
        Next
        WritePrivateProfileMaterial("Materials", "Material" & m_MaxIdMat, Nothing, sMachIniFile)
        m_MaxIdMat -= 1
        ' Rimuovo il materiale da tutte le lavorazioni
        Dim sDbName As String = String.Empty
        ' Each group number is passed to the first/next enumerator. SetCurrMachining must come
        ' before SearchAndRemoveMat, which only edits the current machining.
        Dim bRes As Boolean = OblanorMdbGetFirstMachining(1024, sDbName)
        While bRes
            OblanorMdbSetCurrMachining(sDbName)
            SearchAndRemoveMat(value.nId)
            bRes = OblanorMdbGetNextMachining(1024, sDbName)
        End While
        bRes = OblanorMdbGetFirstMachining(512, sDbName)
        While bRes
            OblanorMdbSetCurrMachining(sDbName)
            SearchAndRemoveMat(value.nId)
            bRes = OblanorMdbGetNextMachining(512, sDbName)
        End While
        bRes = OblanorMdbGetFirstMachining(2048, sDbName)
        While bRes
            OblanorMdbSetCurrMachining(sDbName)
            SearchAndRemoveMat(value.nId)
            bRes = OblanorMdbGetNextMachining(2048, sDbName)
        End While

    End Sub
    ''' <summary>
    ''' Parameter 32773 holds entries "id,...", each ended by ";" as SetSystemNotes writes them.
    ''' Removing id 3 from "3,a;5,b;3,c" leaves "5,b;". The machining is saved even when the
    ''' parameter was empty.
    ''' </summary>
    Public Sub SearchAndRemoveMat(valueId As Integer)
        ' Estraggo Parametro
        Dim sMatList As String = String.Empty
        OblanorMdbGetCurrMachiningParam(MachiningParamSystemNote, sMatList)
        If sMatList <> String.Empty Then
            ' Ricostruisco il parametro senza il materiale da eliminare
            Dim MatList As String() = sMatList.Split(";".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            sMatList = String.Empty
            For Each singleMat As String In MatList
                If singleMat.Split(",".ToCharArray())(0) <> valueId.ToString() Then
                    sMatList = sMatList & singleMat & ";"
                End If
            Next

            ' Scrivo parametro
            OblanorMdbSetCurrMachiningParam(MachiningParamSystemNote, sMatList)
        End If
        OblanorMdbSaveCurrMachining()
    End Sub
    ''' <summary>
    ''' A non-Nothing value writes its id to the ini, for example "2.3" for id 2, sub id 3 in
    ''' waterjet database mode, or just "2" otherwise. Nothing only resets the in-memory value.
    ''' </summary>
    Public Property CurrMat() As Material
        Get
            Return m_CurrMat
        End Get
        Set(ByVal value As Material)
            If Not IsNothing(value) Then
                Dim sValue As String = value.nId.ToString()
                Dim sKey As String = If(m_bOffice, "CurrOfficeMaterial", "CurrMaterial")
                If bWaterJet And bFromDBWaterJet Then
                    WritePrivateProfileString("Materials", sKey, sValue & "." & value.nSubId, sMachIniFile)
                Else
                    WritePrivateProfileString("Materials", sKey, sValue, sMachIniFile)
                End If
                m_CurrMat = value
            End If
            m_CurrMat = value
        End Set
    End Property
    ''' <summary>
    ''' The current material is cleared first, so a blank or unmatched name leaves no current
    ''' material. Names are compared case-insensitively and the first match wins.
    ''' </summary>
    Public Function SetCurrMatByName(ByVal sMatName As String) As Boolean
        ' resetto il materiale corrente
        CurrMat = Nothing
        If String.IsNullOrWhiteSpace(sMatName) Then Return False
        ' provo a settare un materiale
        For n As Integer = 0 To Materials.Count - 1
            If String.Compare(Materials(n).sName, sMatName, True) = 0 Then
                CurrMat = Materials(n)
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub InitCurrentMachine(ByVal sMachIniFile As String)
        m_sMachIniFile = sMachIniFile
        ' The folder is kept because LoadWJMaterial builds the waterjet data path from it.
        m_sMachDir = Path.GetDirectoryName(m_sMachIniFile)
        m_Materials.Clear()
        m_MaxIdMat = 0
        Dim Material As Material = Nothing
        Dim nIdMat As Integer = 1
        ' Both flags are read before loading, because together they choose the material source.
        m_bWaterJet = GetPrivateProfileInt("Tools", "Waterjet", 0, sMachIniFile) > 0
        m_bFromDBWaterJet = GetPrivateProfileInt("Materials", "FromDBWaterJet", 0, sMachIniFile) > 0
        If bWaterJet And bFromDBWaterJet Then
            LoadWJMaterial(True)
        Else
            ' Reads Material1, Material2 and so on, stopping at the first key that is missing or
            ' malformed.
            While GetPrivateProfileMaterial("Materials", "Material" & nIdMat, Material, sMachIniFile)
                m_Materials.Add(Material)
                nIdMat += 1
            End While
        End If
        m_MaxIdMat = nIdMat - 1
        ' Visualizzazione parametri Utensili
        m_nShowToolChanger = GetPrivateProfileInt("Tools", "ShowToolChanger", 0, sMachIniFile)
        m_bShowHeadExit = GetPrivateProfileInt("Tools", "ShowHeadExit", 0, sMachIniFile) > 0
        m_nShowUserNotes = GetPrivateProfileInt("Tools", "ShowUserNotes", 0, sMachIniFile)
        MachineUtility.EnableAdvMachinings = GetPrivateProfileInt("Machinings", "EnableAdvMachinings", 0, sMachIniFile) > 0
        Dim sCurrMat As String = String.Empty
        Dim sKey As String = If(m_bOffice, "CurrOfficeMaterial", "CurrMaterial")
        ' The key defaults to "0" when absent. m_CurrMat is assigned directly, bypassing the
        ' setter, so nothing is written back during initialization.
        GetPrivateProfileString("Materials", sKey, "0", sCurrMat, sMachIniFile)
        If bWaterJet And bFromDBWaterJet Then
            ' In waterjet database mode, a value without a dot leaves no match. "2.3" selects the
            ' material with nId 2 and nSubId 3, and unparsable parts become 0.
            Dim sCurrMatList = sCurrMat.Split(New Char() {"."c})
            If sCurrMatList.Length > 1 Then
                Dim nMainId, nSubId As Integer
                If Not Integer.TryParse(sCurrMatList(0), nMainId) Then
                    nMainId = 0
                End If
                If Not Integer.TryParse(sCurrMatList(1), nSubId) Then
                    nSubId = 0
                End If
                For Each nMat As Material In Materials
                    If nMat.nId = nMainId AndAlso nMat.nSubId = nSubId Then
                        m_CurrMat = nMat
                        Exit Sub
                    End If
                Next
            End If
        Else
            Dim nCurrMat As Integer
            ' A non-numeric value falls back to 0, and the first material with that nId becomes
            ' current.
            If Not Integer.TryParse(sCurrMat, nCurrMat) Then
                nCurrMat = 0
            End If
            For Each nMat As Material In Materials
                If nMat.nId = nCurrMat Then
                    m_CurrMat = nMat
                    Exit Sub
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Accepts only values with exactly two comma fields. For example, "4,Steel" gives Material(4,
    ''' "Steel"). An empty value, or a name containing a comma, returns False and leaves the ByRef
    ''' argument unchanged, which RemoveMaterial's shifting loop relies on.
    ''' </summary>
    Public Function GetPrivateProfileMaterial(lpAppName As String, lpKeyName As String, ByRef Material As Material, lpFileName As String) As Boolean

        Dim sMaterial As String = String.Empty
        GetPrivateProfileString(lpAppName, lpKeyName, "", sMaterial, lpFileName)
        Dim FieldList As String() = sMaterial.Split(",".ToCharArray())
        If FieldList.Count = 2 Then
            Dim nId As Integer = 0
            Call StringConversion.StringToInt(FieldList(0), nId)
            Material = New Material(nId, FieldList(1))
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds the "id,name" form that GetPrivateProfileMaterial parses. A Nothing material passes
    ''' Nothing as the value, which RemoveMaterial uses for the top key, and the write's result is
    ''' returned.
    ''' </summary>
    Public Function WritePrivateProfileMaterial(lpAppName As String, lpKeyName As String, Material As Material, lpFileName As String) As Boolean
        Dim sMaterial As String = Nothing
        If Not IsNothing(Material) Then

            sMaterial = Material.nId.ToString() + "," + Material.sName
        End If
        If WritePrivateProfileString(lpAppName, lpKeyName, sMaterial, sMachIniFile) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds Materials from the waterjet database file in the machine's Machinings subfolder.
    ''' The previous current material is restored afterwards unless bIsStart is set, in which case
    ''' InitCurrentMachine resolves it from the ini instead.
    ''' </summary>
    Public Sub LoadWJMaterial(Optional bIsStart As Boolean = False)

        Dim PrevMaterial As Material = CurrMat
        m_Materials.Clear()
        Dim sDbWjPath As String = m_sMachDir & "\Machinings\" & "WaterjetDb.data"
        Dim mWjMaterialList = New ObservableCollection(Of WjMaterial)
        mWjMaterialList = WaterjetDbWindowVM.LoadWjMaterials(sDbWjPath)
        ' The loaded collection replaces the module's list instance rather than filling the
        ' existing one.
        m_WjMaterialList = mWjMaterialList
        ' inizializzo qualità
        m_Qualities.Clear()
        ' The empty first entry stands for no quality selected, ahead of the fixed quality codes.
        m_Qualities.Add("")
        m_Qualities.Add("Q1")
        m_Qualities.Add("Q2")
        m_Qualities.Add("Q3")
        m_Qualities.Add("Q4")
        m_Qualities.Add("Q5")
        m_Qualities.Add("QExtra")
        ' carico i materiali
        Dim nIndex As Integer = 0
        Dim sMaterial As String = String.Empty
        For nIndex = 0 To mWjMaterialList.Count - 1
            sMaterial = mWjMaterialList(nIndex).Name
            For nSubIndex As Integer = 0 To mWjMaterialList(nIndex).SubMaterialList.Count - 1
                ' Flattens each submaterial into its own Material, with the parent's 1-based
                ' position as nId, the submaterial's 1-based position as nSubId, and the name
                ' "Parent.Sub". For example, a second material "Steel" with subs "A" and "B"
                ' yields (2, "Steel.A", 1) and (2, "Steel.B", 2).
                m_Materials.Add(New Material(nIndex + 1, sMaterial & "." & mWjMaterialList(nIndex).SubMaterialList(nSubIndex).Name, nSubIndex + 1))
            Next
        Next
        ' Reassigning through the setter also rewrites the ini's current-material key.
        If Not bIsStart Then CurrMat = PrevMaterial
    End Sub
End Module
'------------------------------------------------------------------------------------------
Public Class Material
    Public ReadOnly Property nId As Integer
        Get
            Return m_nId
        End Get
    End Property
    Public Property sName() As String
        Get
            Return m_sName
        End Get
        Set(ByVal value As String)
            m_sName = value
        End Set
    End Property
    Public ReadOnly Property nSubId As Integer
        Get
            Return m_nSubId
        End Get
    End Property
    ''' <summary>
    ''' Assigns one more than the largest nId in the list. For example, ids 1, 4 and 2 give 5, and
    ''' an empty list gives 1. nSubId is left at 0.
    ''' </summary>
    Sub New(sName As String, MaterialList As ObservableCollection(Of Material))
        Dim nLastIdTool As Integer = 0
        For Each Material As Material In MaterialList
            If Material.nId > nLastIdTool Then nLastIdTool = Material.nId
        Next
        m_nId = nLastIdTool + 1
        Me.sName = sName
    End Sub
    ''' <summary>
    ''' nSubId stays 0 here, which is the sub id of every material loaded from ini keys.
    ''' </summary>
    Sub New(nId As Integer, sName As String)
        m_nId = nId
        Me.sName = sName
    End Sub
    Sub New(nId As Integer, sName As String, nSubId As Integer)
        m_nId = nId
        Me.sName = sName
        m_nSubId = nSubId
    End Sub
    Private m_nId As Integer
    Private m_sName As String
    Private m_nSubId As Integer
End Class
