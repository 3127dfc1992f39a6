Imports System.Collections.ObjectModel

''' <summary>
''' Value type: the list indexer returns a copy, so changing a property on List(i) does not
''' change the stored element.
''' </summary>
Public Structure IdNameStruct

    Public Property Id As Integer
    Public Property Name As String
    Public Property Image As String

    Public Sub New(ByVal Id As Integer, ByVal Name As String)
        Me.Id = Id
        Me.Name = Name
    End Sub

    Public Sub New(ByVal Id As Integer, ByVal Name As String, ByVal Image As String)
        Me.Id = Id
        Me.Name = Name
        Me.Image = Image
    End Sub

    ''' <summary> Sovrascrive il tostring usando il campo Name </summary>
    Public Overrides Function ToString() As String
        ' Used as the display text in lists; it is Nothing when Name was never set.
        Return Name
    End Function

    ''' <summary> Restituisce la posizione di un id in una lista (se non trova l'id restituisce 0) </summary>
    Public Shared Function IndFromId(Id As Integer, List As ObservableCollection(Of IdNameStruct)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            If List(ind).Id = Id Then Return ind
        Next
        Return 0
    End Function
    ''' <summary> Restituisce la posizione di un id in una lista (se non trova l'id restituisce 0) </summary>
    Public Shared Function IndFromId(Id As Integer, List As List(Of IdNameStruct)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            If List(ind).Id = Id Then Return ind
        Next
        Return 0
    End Function
    ''' <summary> Restituisce l'id di un idNameStruct in un ObservableCollection </summary>
    Public Shared Function IdFromInd(Ind As Integer, List As ObservableCollection(Of IdNameStruct)) As Integer
        ' No bounds check; an index outside the list throws ArgumentOutOfRangeException.
        Return List(Ind).Id
    End Function
    ''' <summary> Restituisce l'id di un idNameStruct in una List </summary>
    Public Shared Function IdFromInd(Ind As Integer, List As List(Of IdNameStruct)) As Integer
        Return List(Ind).Id
    End Function

    ''' <summary> Restituisce la posizione di un idNameStruct in un ObservableCollection </summary>
    Public Shared Function IndFromId(Id As Integer, List As ObservableCollection(Of Object)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            If TypeOf List(ind) Is IdNameStruct Then
                If CType(List(ind), IdNameStruct).Id = Id Then Return ind
            End If
        Next
        Return 0
    End Function
    ''' <summary> Restituisce la posizione di un idNameStruct in un List </summary>
    Public Shared Function IndFromId(Id As Integer, List As List(Of Object)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            If TypeOf List(ind) Is IdNameStruct Then
                If CType(List(ind), IdNameStruct).Id = Id Then Return ind
            End If
        Next
        Return 0
    End Function
    ''' <summary> Restituisco l'id di un idNameStruct in un ObservableCollection </summary>
    Public Shared Function IdFromInd(Ind As Integer, List As ObservableCollection(Of Object)) As Integer
        ' Out-of-range indexes and non-IdNameStruct items return 0, which is also a valid Id.
        If Ind >= 0 AndAlso Ind < List.Count AndAlso (TypeOf List(Ind) Is IdNameStruct) Then
            Return CType(List(Ind), IdNameStruct).Id
        End If
        Return 0
    End Function
    ''' <summary> Restituisco l'id di un idNameStruct in una List </summary>
    Public Shared Function IdFromInd(Ind As Integer, List As List(Of Object)) As Integer
        If Ind >= 0 AndAlso Ind < List.Count AndAlso (TypeOf List(Ind) Is IdNameStruct) Then
            Return CType(List(Ind), IdNameStruct).Id
        End If
        Return 0
    End Function
    ''' <summary> Restituisco l'id di un idNameStruct a partire dal suo nome in una ObservableCollection </summary>
    Public Shared Function IdFromName(Name As String, List As ObservableCollection(Of Object)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            ' Unlike IndFromId, every item is cast, so a list holding any other type throws
            ' InvalidCastException. Returns 0 when no name matches.
            If CType(List(ind), IdNameStruct).Name = Name Then Return CType(List(ind), IdNameStruct).Id
        Next
        Return 0
    End Function
    ''' <summary> Restituisco l'id di un idNameStruct a partire dal suo nome in una List </summary>
    Public Shared Function IdFromName(Name As String, List As List(Of Object)) As Integer
        Dim ind As Integer
        For ind = 0 To List.Count - 1
            If CType(List(ind), IdNameStruct).Name = Name Then Return CType(List(ind), IdNameStruct).Id
        Next
        Return 0
    End Function

End Structure
