Imports System.Collections.ObjectModel

''' <summary>
''' Gestione ultimi files aperti/importati
''' </summary>
Public Class MruList
    ''' <summary>
    ''' Section of the main configuration file that holds the File1..FileN keys.
    ''' </summary>
    Private m_sSection As String  ' nome della sezione sul file Ini
    Private m_nMaxEntries As Integer ' numero massimo di elementi
    Private m_FileNames As ObservableCollection(Of String)  ' collezione

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Nothing until Init runs. Each Init replaces the collection, so anything bound to the
    ''' earlier one stops seeing changes.
    ''' </summary>
    Public ReadOnly Property FileNames() As ObservableCollection(Of String)
        Get
            Return m_FileNames
        End Get
    End Property

    ''' <summary>
    ''' Inizializzazione 
    ''' </summary>
    ''' <param name="sSection">Sezione MRU sul file di configurazione</param>
    ''' <param name="nMaxEntries">Numero massimo di elementi MRU</param>
    Public Sub Init(ByVal sSection As String, ByVal nMaxEntries As Integer)
        m_sSection = sSection
        m_nMaxEntries = nMaxEntries
        m_FileNames = New ObservableCollection(Of String)

        ' Init must run before Add, Remove or GetFileName, because they use m_FileNames.
        LoadMruList()
    End Sub

    ''' <summary>
    ''' Carica la lista MRU dal file .INI
    ''' </summary>
    Private Sub LoadMruList()
        Dim tmp_filename As String
        Dim pname As String
        Dim ni As Integer

        m_FileNames.Clear()
        tmp_filename = String.Empty
        ' Keys are 1-based. A key that reads empty is skipped and later entries move up: with
        ' File1 empty and File2 "a", index 0 holds "a".
        For i As Integer = 1 To m_nMaxEntries
            pname = "File" + i.ToString
            ni = IniFile.GetMainPrivateProfileString(m_sSection, pname, "", tmp_filename)
            If ni > 0 Then
                m_FileNames.Add(tmp_filename)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Salva lista "more recenty used" sul file di configurazione .INI
    ''' </summary>
    Private Sub SaveMruList()
        Dim file_name As String
        Dim pname As String
        ' Always writes all N keys and blanks the unused ones, so entries left from a longer
        ' list do not come back on the next load.
        For i As Integer = 1 To m_nMaxEntries
            pname = "File" + i.ToString
            If (i <= m_FileNames.Count) Then
                file_name = m_FileNames.Item(i - 1).ToString
                Call IniFile.WriteMainPrivateProfileString(m_sSection, pname, file_name)
            Else
                file_name = ""
                Call IniFile.WriteMainPrivateProfileString(m_sSection, pname, file_name)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Aggiunge un nuovo nome in testa alla lista "more recenty used" (MRU)
    ''' </summary>
    Public Sub Add(ByVal sFileName As String)
        Dim file_name As String
        Dim afileindex As Integer

        ' Names are stored with underscores doubled, and GetFileName turns "__" back into "_".
        ' Remove applies the same doubling so the stored names match.
        file_name = sFileName.Replace("_", "__")
        If (Not String.IsNullOrEmpty(file_name)) Then
            ' The match ignores case, so the same path in different casing moves to the top
            ' instead of being added twice.
            afileindex = FileNameIndex(file_name)
            If (afileindex >= 0) Then
                ' se presente tolgo elemento dalla collezione
                m_FileNames.RemoveAt(afileindex)
            End If
            If (m_FileNames.Count > 0) Then
                m_FileNames.Insert(0, file_name)
            Else
                m_FileNames.Add(file_name)
            End If
            ' se superato numero massimo elementi tolgo l'ultimo elemento della collezione 
            If (m_FileNames.Count > m_nMaxEntries) Then
                ' Add grows the list by at most one, so dropping the single item at index
                ' m_nMaxEntries restores the limit.
                m_FileNames.RemoveAt(m_nMaxEntries)
            End If
            ' Every change is written to the configuration file at once.
            Call SaveMruList()
        End If
    End Sub

    ''' <summary>
    ''' Ricerca della posizione del file in lista
    ''' </summary>
    ''' <returns>
    ''' 0 ... n - posizione su lista
    ''' -1 - posizione non trovata
    ''' </returns>
    Private Function FileNameIndex(ByVal sFileName As String) As Integer
        For i As Integer = 0 To m_FileNames.Count - 1
            If String.Compare(m_FileNames(i).ToString, sFileName, True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Rimuove nome da lista "more recently used" (MRU) 
    ''' </summary>
    Public Sub Remove(ByVal sFileName As String)
        Dim file_name As String
        Dim afileindex As Integer

        file_name = sFileName.Replace("_", "__")
        afileindex = FileNameIndex(file_name)
        If (afileindex >= 0) Then
            m_FileNames.RemoveAt(afileindex)

            Call SaveMruList()
        End If
    End Sub

    ''' <summary>
    ''' Prendi nome dalla lista più recente "more recently used"(MRU),
    ''' </summary>
    ''' <param name="nInd">Indice 1-based del nome richiesto</param>
    ''' <param name="sFileName">Parametro di uscita per il valore richiesto</param>
    ''' <returns>True se successo, False se errore</returns>
    Public Function GetFileName(ByVal nInd As Integer, ByRef sFileName As String) As Boolean

        ' nInd is 1-based. Out of range, including 0, gives an empty string and False.
        If (nInd > 0 And nInd <= m_FileNames.Count) Then
            sFileName = m_FileNames(nInd - 1).ToString.Replace("__", "_")
            Return True
        Else
            sFileName = String.Empty
            Return False
        End If
    End Function

End Class
