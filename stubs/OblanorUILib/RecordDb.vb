' Stands in for the CAD host's library (OblanorUILib): a database of records (the tools or the
' machinings of the current machine) kept in memory, each record a set of parameters by integer
' id, loaded from and saved to a plain file in the machine folder.
Imports System.Globalization

Friend Class RecordDb

    Private ReadOnly m_sKind As String
    Private ReadOnly m_sRelPath As String
    Private ReadOnly m_nNameId As Integer
    Private ReadOnly m_nUuidId As Integer
    Private ReadOnly m_nTypeId As Integer
    Private ReadOnly m_nFamilyMask As Integer
    Private m_Records As New List(Of Dictionary(Of Integer, String))
    Private m_sLoadedDir As String = Nothing
    ' Working copy of the current record; it reaches the database on SaveCurr.
    Private m_Curr As Dictionary(Of Integer, String) = Nothing
    Private m_nWalk As Integer = -1

    ''' <summary>
    ''' sRelPath is the file inside the machine folder; a record belongs to a family when its type
    ''' shares a bit of nFamilyMask with the family asked for.
    ''' </summary>
    Public Sub New(ByVal sKind As String, ByVal sRelPath As String, ByVal nNameId As Integer, ByVal nUuidId As Integer,
                   ByVal nTypeId As Integer, ByVal nFamilyMask As Integer)
        m_sKind = sKind
        m_sRelPath = sRelPath
        m_nNameId = nNameId
        m_nUuidId = nUuidId
        m_nTypeId = nTypeId
        m_nFamilyMask = nFamilyMask
    End Sub

#Region "Loading and saving"

    ''' <summary>
    ''' The records of the current machine, read from its file the first time they are needed
    ''' after the machine changes.
    ''' </summary>
    Private ReadOnly Property Records As List(Of Dictionary(Of Integer, String))
        Get
            Dim sDir As String = OblanorInterface.CurrMachineDir
            If sDir <> m_sLoadedDir Then
                m_sLoadedDir = sDir
                m_Records = FromFile(FilePath())
                m_Curr = Nothing
                m_nWalk = -1
            End If
            Return m_Records
        End Get
    End Property

    Private Function FilePath() As String
        If String.IsNullOrEmpty(m_sLoadedDir) Then Return Nothing
        Return IO.Path.Combine(m_sLoadedDir, HostPath(m_sRelPath))
    End Function

    Private Function FromFile(ByVal sPath As String) As List(Of Dictionary(Of Integer, String))
        Dim list As New List(Of Dictionary(Of Integer, String))
        Dim recs As List(Of FileRecord) = RecordFile.Read(sPath)
        If recs Is Nothing Then Return list
        For Each rec As FileRecord In recs
            Dim params As New Dictionary(Of Integer, String)
            For Each kv As KeyValuePair(Of String, String) In rec.Values
                Dim nId As Integer
                If Integer.TryParse(kv.Key, nId) Then params(nId) = kv.Value
            Next
            list.Add(params)
        Next
        Return list
    End Function

    Private Function ToFile(ByVal sPath As String, ByVal list As IEnumerable(Of Dictionary(Of Integer, String))) As Boolean
        Return RecordFile.Write(sPath, list.Select(Function(r) New FileRecord(m_sKind,
            r.ToDictionary(Function(kv) kv.Key.ToString(CultureInfo.InvariantCulture), Function(kv) kv.Value))))
    End Function

    ''' <summary>
    ''' Writes every record to the machine's file.
    ''' </summary>
    Public Function Save() As Boolean
        Dim list As List(Of Dictionary(Of Integer, String)) = Records
        Return FilePath() IsNot Nothing AndAlso ToFile(FilePath(), list)
    End Function

#End Region

#Region "Records"

    Private Function NameOf_(ByVal rec As Dictionary(Of Integer, String)) As String
        Return Param(rec, m_nNameId)
    End Function

    Private Shared Function Param(ByVal rec As Dictionary(Of Integer, String), ByVal nId As Integer) As String
        Dim sValue As String = Nothing
        Return If(rec.TryGetValue(nId, sValue), sValue, String.Empty)
    End Function

    Private Function Find(ByVal sName As String) As Dictionary(Of Integer, String)
        Return Records.FirstOrDefault(Function(r) NameOf_(r) = sName)
    End Function

    Private Function FindUuid(ByVal sUuid As String) As Dictionary(Of Integer, String)
        Return Records.FirstOrDefault(Function(r) Param(r, m_nUuidId) = sUuid)
    End Function

    Private Function TypeOf_(ByVal rec As Dictionary(Of Integer, String)) As Integer
        Return ParamValue.ToInteger(Param(rec, m_nTypeId))
    End Function

    ''' <summary>
    ''' The first record of the family (by type bits), its name and type; False and an empty name
    ''' when there is none.
    ''' </summary>
    Public Function GetFirst(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        m_nWalk = -1
        Return GetNext(nFamily, sName, nType)
    End Function

    Public Function GetNext(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        Dim list As List(Of Dictionary(Of Integer, String)) = Records
        m_nWalk += 1
        While m_nWalk < list.Count
            If (TypeOf_(list(m_nWalk)) And nFamily And m_nFamilyMask) <> 0 Then
                sName = NameOf_(list(m_nWalk))
                nType = TypeOf_(list(m_nWalk))
                Return True
            End If
            m_nWalk += 1
        End While
        sName = String.Empty
        Return False
    End Function

    Public Function SetCurr(ByVal sName As String) As Boolean
        Dim rec As Dictionary(Of Integer, String) = Find(sName)
        m_Curr = If(rec Is Nothing, Nothing, New Dictionary(Of Integer, String)(rec))
        Return m_Curr IsNot Nothing
    End Function

    ''' <summary>
    ''' Reads a parameter of the current record; False when there is no current record or it
    ''' lacks the parameter (sValue is then empty).
    ''' </summary>
    Public Function GetCurrParam(ByVal nId As Integer, ByRef sValue As String) As Boolean
        Dim bFound As Boolean = m_Curr IsNot Nothing AndAlso m_Curr.TryGetValue(nId, sValue)
        If Not bFound Then sValue = String.Empty
        Return bFound
    End Function

    Public Function SetCurrParam(ByVal nId As Integer, ByVal sValue As String) As Boolean
        If m_Curr Is Nothing Then Return False
        m_Curr(nId) = sValue
        Return True
    End Function

    ''' <summary>
    ''' True when a value of the working copy differs from the one the database holds, so writing
    ''' back the values just read is no change.
    ''' </summary>
    Public Function IsCurrModified() As Boolean
        If m_Curr Is Nothing Then Return False
        Dim rec As Dictionary(Of Integer, String) = FindUuid(Param(m_Curr, m_nUuidId))
        Return rec Is Nothing OrElse rec.Any(Function(kv) Not m_Curr.ContainsKey(kv.Key)) OrElse
               m_Curr.Any(Function(kv) Not SameValue(kv.Value, Param(rec, kv.Key)))
    End Function

    ''' <summary>
    ''' The same text, or the same number: "8" and "8.0" are one value, and a parameter the record
    ''' lacks (empty) reads as 0.
    ''' </summary>
    Private Shared Function SameValue(ByVal sA As String, ByVal sB As String) As Boolean
        Dim IsNumber As Func(Of String, Boolean) = Function(s) s = String.Empty OrElse
            Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, Nothing)
        Return sA = sB OrElse (IsNumber(sA) AndAlso IsNumber(sB) AndAlso ParamValue.ToDouble(sA) = ParamValue.ToDouble(sB))
    End Function

    ''' <summary>
    ''' Puts the working copy in the database, in place of the record with its uuid. A name taken
    ''' by another record is refused.
    ''' </summary>
    Public Function SaveCurr() As Boolean
        If m_Curr Is Nothing Then Return False
        Dim sName As String = NameOf_(m_Curr)
        Dim sUuid As String = Param(m_Curr, m_nUuidId)
        If String.IsNullOrWhiteSpace(sName) OrElse Records.Any(Function(r) NameOf_(r) = sName AndAlso Param(r, m_nUuidId) <> sUuid) Then
            Return False
        End If
        Dim nIndex As Integer = Records.FindIndex(Function(r) Param(r, m_nUuidId) = sUuid)
        If nIndex < 0 Then
            Records.Add(New Dictionary(Of Integer, String)(m_Curr))
        Else
            Records(nIndex) = New Dictionary(Of Integer, String)(m_Curr)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds a record with a new uuid and makes it current; False when the name is empty or taken.
    ''' </summary>
    Public Function Add(ByVal sName As String, ByVal nType As Integer) As Boolean
        If String.IsNullOrWhiteSpace(sName) OrElse Find(sName) IsNot Nothing Then Return False
        Dim rec As New Dictionary(Of Integer, String) From {
            {m_nNameId, sName}, {m_nUuidId, Guid.NewGuid().ToString()}, {m_nTypeId, ParamValue.ToText(nType)}}
        Records.Add(rec)
        m_Curr = New Dictionary(Of Integer, String)(rec)
        Return True
    End Function

    ''' <summary>
    ''' Adds a copy of record sSource under sName with a new uuid and makes it current.
    ''' </summary>
    Public Function Copy(ByVal sSource As String, ByVal sName As String) As Boolean
        Dim source As Dictionary(Of Integer, String) = Find(sSource)
        If source Is Nothing OrElse String.IsNullOrWhiteSpace(sName) OrElse Find(sName) IsNot Nothing Then Return False
        Dim rec As New Dictionary(Of Integer, String)(source)
        rec(m_nNameId) = sName
        rec(m_nUuidId) = Guid.NewGuid().ToString()
        Records.Add(rec)
        m_Curr = New Dictionary(Of Integer, String)(rec)
        Return True
    End Function

    Public Function Remove(ByVal sName As String) As Boolean
        Dim rec As Dictionary(Of Integer, String) = Find(sName)
        If rec Is Nothing Then Return False
        Records.Remove(rec)
        If m_Curr IsNot Nothing AndAlso Param(m_Curr, m_nUuidId) = Param(rec, m_nUuidId) Then m_Curr = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Turns sName into a name no record has: itself when free, else sName_1, sName_2, ...
    ''' </summary>
    Public Function GetNewName(ByRef sName As String) As Boolean
        Dim sBase As String = If(sName, String.Empty)
        Dim n As Integer = 0
        sName = sBase
        While Find(sName) IsNot Nothing
            n += 1
            sName = sBase & "_" & n.ToString(CultureInfo.InvariantCulture)
        End While
        Return True
    End Function

    Public Function GetNameFromUuid(ByVal sUuid As String, ByRef sName As String) As Boolean
        Dim rec As Dictionary(Of Integer, String) = FindUuid(sUuid)
        sName = If(rec Is Nothing, String.Empty, NameOf_(rec))
        Return rec IsNot Nothing
    End Function

    Public Function GetUuidFromName(ByVal sName As String) As String
        Dim rec As Dictionary(Of Integer, String) = Find(sName)
        Return If(rec Is Nothing, String.Empty, Param(rec, m_nUuidId))
    End Function

#End Region

#Region "Import and export"

    ''' <summary>
    ''' The names and types of the records in file sPath.
    ''' </summary>
    Public Function ToBeImported(ByVal sPath As String, ByRef vsNames As String(), ByRef vnTypes As Integer()) As Boolean
        If RecordFile.Read(sPath) Is Nothing Then Return False
        Dim list As List(Of Dictionary(Of Integer, String)) = FromFile(sPath)
        vsNames = list.Select(Function(r) NameOf_(r)).ToArray()
        vnTypes = list.Select(Function(r) TypeOf_(r)).ToArray()
        Return True
    End Function

    ''' <summary>
    ''' Imports from file sPath the records named in vsNames. A record goes in under its own name
    ''' when vsNewNames holds it, replacing a record of that name, or under its name with "_imp"
    ''' and a new uuid when vsNewNames holds that; otherwise it is left out. vsImported gets the
    ''' names given.
    ''' </summary>
    Public Function Import(ByVal sPath As String, ByVal vsNames As String(), ByVal vsNewNames As String(), ByRef vsImported As String()) As Boolean
        Dim imported As New List(Of String)
        Dim newNames As New List(Of String)(If(vsNewNames, New String() {}))
        For Each rec As Dictionary(Of Integer, String) In FromFile(sPath)
            Dim sName As String = NameOf_(rec)
            If vsNames Is Nothing OrElse Not vsNames.Contains(sName) Then Continue For
            If newNames.Contains(sName) Then
                Dim old As Dictionary(Of Integer, String) = Find(sName)
                If old IsNot Nothing Then Records.Remove(old)
            ElseIf newNames.Contains(sName & "_imp") AndAlso Find(sName & "_imp") Is Nothing Then
                sName &= "_imp"
                rec(m_nNameId) = sName
                rec(m_nUuidId) = Guid.NewGuid().ToString()
            Else
                Continue For
            End If
            If FindUuid(Param(rec, m_nUuidId)) IsNot Nothing Then rec(m_nUuidId) = Guid.NewGuid().ToString()
            Records.Add(rec)
            imported.Add(sName)
        Next
        vsImported = imported.ToArray()
        Return imported.Count > 0
    End Function

    ''' <summary>
    ''' Writes the records named in vsNames to file sPath.
    ''' </summary>
    Public Function Export(ByVal vsNames As String(), ByVal sPath As String) As Boolean
        If vsNames Is Nothing Then Return False
        Return ToFile(sPath, Records.Where(Function(r) vsNames.Contains(NameOf_(r))))
    End Function

#End Region

End Class

''' <summary>
''' Parameter values are kept as invariant text; these turn them to and from the caller's type.
''' </summary>
Friend Module ParamValue

    Public Function ToText(ByVal value As Object) As String
        If value Is Nothing Then Return String.Empty
        If TypeOf value Is Boolean Then Return If(CBool(value), "1", "0")
        If TypeOf value Is Double Then Return CDbl(value).ToString("R", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    Public Function ToDouble(ByVal sValue As String) As Double
        Dim dValue As Double
        Double.TryParse(sValue, NumberStyles.Float, CultureInfo.InvariantCulture, dValue)
        Return dValue
    End Function

    Public Function ToInteger(ByVal sValue As String) As Integer
        Dim nValue As Integer
        If Integer.TryParse(sValue, NumberStyles.Integer, CultureInfo.InvariantCulture, nValue) Then Return nValue
        Return CInt(Math.Round(ToDouble(sValue)))
    End Function

    Public Function ToBoolean(ByVal sValue As String) As Boolean
        Return String.Compare(sValue, "True", True) = 0 OrElse ToDouble(sValue) <> 0
    End Function

    ' The typed reads: each passes on bFound, the result of reading sValue, and converts sValue.
    Public Function Read(ByVal bFound As Boolean, ByVal sValue As String, ByRef dValue As Double) As Boolean
        dValue = ToDouble(sValue)
        Return bFound
    End Function

    Public Function Read(ByVal bFound As Boolean, ByVal sValue As String, ByRef nValue As Integer) As Boolean
        nValue = ToInteger(sValue)
        Return bFound
    End Function

    Public Function Read(ByVal bFound As Boolean, ByVal sValue As String, ByRef bValue As Boolean) As Boolean
        bValue = ToBoolean(sValue)
        Return bFound
    End Function

End Module
