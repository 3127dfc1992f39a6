' Builds a three-level model of materials, sub-materials and parameter rows for data binding, with
' all row values held as text. Selecting a sub-material also selects its first row. Each row
' setter converts feet, inch and fraction notation to a decimal length and compares it with the
' previous value within 0.01. It then raises that field's modified flag if the change is larger
' and stores the text as typed. Thickness additionally refuses a value that is already present
' among the rows of the sub-material reached through LibMap.refWaterjetDbWindowVM. Flags
' accumulate until IsModifiedReset, and the Set* methods write fields with no checks, for
' restoring values.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports OblanorBase
Imports OblanorGeomKernel
Imports OblanorUILib
''' <summary>
''' A named material with its sub-materials. The one-argument constructor leaves SubMaterialList as
''' Nothing.
''' </summary>
Public Class WjMaterial
    Inherits VMBase
    Public Sub New(ByVal sName As String, ByVal SubMatList As ObservableCollection(Of WjSubMaterial))
        m_Name = sName
        m_SubMaterialList = SubMatList
    End Sub

    Public Sub New(ByVal sName As String)
        m_Name = sName
    End Sub

    Private m_Name As String
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Private m_SubMaterialList As ObservableCollection(Of WjSubMaterial)
    Public Property SubMaterialList As ObservableCollection(Of WjSubMaterial)
        Get
            Return m_SubMaterialList
        End Get
        Set(ByVal value As ObservableCollection(Of WjSubMaterial))
            m_SubMaterialList = value
        End Set
    End Property

    Private WithEvents m_SelSubMaterial As WjSubMaterial
    Public Property SelSubMaterial As WjSubMaterial
        Get
            Return m_SelSubMaterial
        End Get
        Set(ByVal value As WjSubMaterial)
            m_SelSubMaterial = value
            ' A sub-material that has rows gets its first row selected. A Nothing sub-material, or
            ' one with an empty or Nothing list, keeps whatever SelWjParam it already had.
            If Not IsNothing(m_SelSubMaterial) AndAlso Not IsNothing(m_SelSubMaterial.ParamList) AndAlso m_SelSubMaterial.ParamList.Count > 0 Then
                m_SelSubMaterial.SelWjParam = m_SelSubMaterial.ParamList(0)
            End If
        End Set
    End Property

End Class

''' <summary>
''' A named sub-material that owns the parameter rows. The one-argument constructor leaves ParamList
''' as Nothing: the WjMaterial.SelSubMaterial setter tolerates that, but IsThicknessAlreadyPresent
''' throws on it.
''' </summary>
Public Class WjSubMaterial
    Inherits VMBase

    Public Sub New(ByVal sName As String, ByVal ParamList As ObservableCollection(Of WjParam))
        m_Name = sName
        m_ParamList = ParamList
    End Sub

    Public Sub New(ByVal sName As String)
        m_Name = sName
    End Sub

    Private m_Name As String
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Private m_ParamList As ObservableCollection(Of WjParam)
    Public Property ParamList As ObservableCollection(Of WjParam)
        Get
            Return m_ParamList
        End Get
        Set(ByVal value As ObservableCollection(Of WjParam))
            m_ParamList = value
        End Set
    End Property

    Private WithEvents m_SelWjParam As WjParam
    Public Property SelWjParam As WjParam
        Get
            Return m_SelWjParam
        End Get
        Set(ByVal value As WjParam)
            m_SelWjParam = value
        End Set
    End Property

End Class

''' <summary>
''' One parameter row, with every value kept as text. The property setters check for and flag
''' changes, while the Set* methods write only the field.
''' </summary>
Public Class WjParam
    ''' <summary>
    ''' Stores every argument exactly as given. Flux and angle compensation stay Nothing.
    ''' </summary>
    Public Sub New(ByVal nId As Integer,
                   ByVal dThickness As String,
                   ByVal dQ1 As String,
                   ByVal dQ2 As String,
                   ByVal dQ3 As String,
                   ByVal dQ4 As String,
                   ByVal dQ5 As String,
                   ByVal dQExtra As String)

        m_Id = nId
        m_Thickness = dThickness
        m_Q1 = dQ1
        m_Q2 = dQ2
        m_Q3 = dQ3
        m_Q4 = dQ4
        m_Q5 = dQ5
        m_QExtra = dQExtra
    End Sub

    ''' <summary>
    ''' Thickness and the six Q values are parsed and rewritten by LenToString with 3 decimals.
    ''' Angle compensation and flux are kept exactly as passed, and no flag is touched, so a new row
    ''' reports IsModified False.
    ''' </summary>
    Public Sub New(ByVal nId As Integer,
                   ByVal dThickness As String,
                   ByVal dQ1 As String,
                   ByVal dQ2 As String,
                   ByVal dQ3 As String,
                   ByVal dQ4 As String,
                   ByVal dQ5 As String,
                   ByVal dQExtra As String,
                   ByVal dAngComp As String,
                   ByVal dFlux As String)

        m_Id = nId
        Dim dVal As Double = 0
        StringToDouble(dThickness, dVal)
        m_Thickness = LenToString(dVal, 3)

        StringToDouble(dQ1, dVal)
        m_Q1 = LenToString(dVal, 3)

        StringToDouble(dQ2, dVal)
        m_Q2 = LenToString(dVal, 3)

        StringToDouble(dQ3, dVal)
        m_Q3 = LenToString(dVal, 3)

        StringToDouble(dQ4, dVal)
        m_Q4 = LenToString(dVal, 3)

        StringToDouble(dQ5, dVal)
        m_Q5 = LenToString(dVal, 3)

        StringToDouble(dQExtra, dVal)
        m_QExtra = LenToString(dVal, 3)
        m_dAngComp = dAngComp
        m_Flux = dFlux
    End Sub

    Private m_Id As Integer
    Public Property Id As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    ''' <summary>
    ''' This flag and the eight others feed IsModified.
    ''' </summary>
    Private m_IsModifiedThickness As Boolean = False
    Private m_Thickness As String
    Public Property Thickness As String
        Get
            Return m_Thickness
        End Get
        Set(ByVal value As String)
            Dim dOldValue As Double = 0
            Dim dNewValue As Double = 0
            Dim sThicknessOld As String = value
            ' value is passed ByRef, so it now holds the decimal form, while sThicknessOld keeps
            ' the typed text that is stored at the end.
            StringFractionToStringDecimal(sThicknessOld, value)

            Dim sThicknessOldConverted As String = m_Thickness
            ' sThicknessOldConverted keeps the previous raw text for restoring it. The field is
            ' briefly overwritten with its decimal form so that the old value can be parsed.
            StringFractionToStringDecimal(sThicknessOldConverted, m_Thickness)
            StringToLen(value, dNewValue)
            StringToLen(m_Thickness, dOldValue)
            ' The check runs against every row of the selected sub-material, including this row if
            ' it is in that list. For example, with rows at 10 and 12, typing 12.005 is refused,
            ' the flag is cleared and the previous text is put back.
            If IsThicknessAlreadyPresent(dNewValue) Then
                m_IsModifiedThickness = False
                m_Thickness = sThicknessOldConverted
                Return
            End If

            ' The comparison is against the value just before this assignment, not the loaded one.
            ' The typed text is stored, so typing 2' leaves Thickness reading 2' while the
            ' comparison used 24.
            m_IsModifiedThickness = (Math.Abs(dNewValue - dOldValue) > 0.01)
            m_Thickness = sThicknessOld
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Thickness without action (used for cancel operation)
    '''</summary>
    Public Sub SetThickness(ByVal sVal As String)
        m_Thickness = sVal
    End Sub

    ''' <summary>
    ''' Parsed from the Thickness text, feet, inches and fractions made decimal first, on every read.
    ''' Nothing is cached.
    ''' </summary>
    Public ReadOnly Property dThickness As Double
        Get
            Dim dVal As Double = 0
            Dim sDecimal As String = "0"
            ' The initial "0" in sDecimal is always replaced, because the conversion first copies
            ' its input into its output.
            StringFractionToStringDecimal(Thickness, sDecimal)
            StringToLen(sDecimal, dVal)
            Return dVal
        End Get
    End Property

    Private m_Flux As String
    Public Property Flux As String
        Get
            Return m_Flux
        End Get
        Set(ByVal value As String)
            ' Flux is compared as a converted length through ManageFraction, unlike dAngComp,
            ' which uses a plain number parse.
            ManageFraction(value, m_Flux, m_IsModifiedFlux)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Flux without action (used for cancel operation)
    '''</summary>
    Public Sub SetFlux(ByVal Flux As String)
        m_Flux = Flux
    End Sub

    ''' <summary>
    ''' Q1 to Q5 and QExtra all follow the same pattern: a setter that goes through ManageFraction
    ''' with its own flag, and a Set method that writes the raw field.
    ''' </summary>
    Private m_Q1 As String
    Public Property Q1 As String
        Get
            Return m_Q1
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_Q1, m_IsModifiedQ1)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Q1 without action (used for cancel operation)
    '''</summary>
    Public Sub SetQ1(ByVal sVal As String)
        m_Q1 = sVal
    End Sub

    Private m_Q2 As String
    Public Property Q2 As String
        Get
            Return m_Q2
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_Q2, m_IsModifiedQ2)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Q2 without action (used for cancel operation)
    '''</summary>
    Public Sub SetQ2(ByVal sVal As String)
        m_Q2 = sVal
    End Sub

    Private m_Q3 As String
    Public Property Q3 As String
        Get
            Return m_Q3
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_Q3, m_IsModifiedQ3)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Q3 without action (used for cancel operation)
    '''</summary>
    Public Sub SetQ3(ByVal sVal As String)
        m_Q3 = sVal
    End Sub

    Private m_Q4 As String
    Public Property Q4 As String
        Get
            Return m_Q4
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_Q4, m_IsModifiedQ4)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Q4 without action (used for cancel operation)
    '''</summary>
    Public Sub SetQ4(ByVal sVal As String)
        m_Q4 = sVal
    End Sub

    Private m_Q5 As String
    Public Property Q5 As String
        Get
            Return m_Q5
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_Q5, m_IsModifiedQ5)
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of Q5 without action (used for cancel operation)
    '''</summary>
    Public Sub SetQ5(ByVal sVal As String)
        m_Q5 = sVal
    End Sub

    Private m_IsModifiedQExtra As Boolean = False
    Private m_QExtra As String
    Public Property QExtra As String
        Get
            Return m_QExtra
        End Get
        Set(ByVal value As String)
            ManageFraction(value, m_QExtra, m_IsModifiedQExtra)
        End Set
    End Property


    '''<summary>
    '''Set menbervariable of QExtra without action (used for cancel operation)
    '''</summary>
    Public Sub SetQExtra(ByVal sVal As String)
        m_QExtra = sVal
    End Sub

    Private m_IsModifiedAngComp As Boolean = False
    Private m_dAngComp As String
    Public Property dAngComp As String
        Get
            Return m_dAngComp
        End Get
        Set(ByVal value As String)

            Dim dOldValue As Double = 0
            Dim dNewValue As Double = 0
            ' No fraction or feet conversion is done here, but the threshold is the same 0.01. For
            ' example, 45 to 45.005 leaves the flag False but still stores 45.005.
            StringToDouble(value, dNewValue)
            StringToDouble(m_dAngComp, dOldValue)
            m_IsModifiedAngComp = (Math.Abs(dNewValue - dOldValue) > 0.01)
            m_dAngComp = value
        End Set
    End Property

    '''<summary>
    '''Set menbervariable of AngComp without action (used for cancel operation)
    '''</summary>
    Public Sub SetAngComp(ByVal sVal As String)
        m_dAngComp = sVal
    End Sub

    Public ReadOnly Property IsModified As Boolean
        Get
            ' Each flag reflects only the last assignment to its own field. For example, 2 to 3
            ' sets it, and a following 3 to 3 clears it again.
            Return m_IsModifiedThickness OrElse m_IsModifiedFlux OrElse m_IsModifiedQ1 OrElse m_IsModifiedQ2 OrElse m_IsModifiedQ3 OrElse m_IsModifiedQ4 OrElse m_IsModifiedQ5 OrElse m_IsModifiedQExtra OrElse m_IsModifiedAngComp
        End Get
    End Property

    Public Sub IsModifiedReset()
        ' All nine flags are cleared, and the stored texts stay as they are.
        m_IsModifiedThickness = False
        m_IsModifiedFlux = False
        m_IsModifiedQ1 = False
        m_IsModifiedQ2 = False
        m_IsModifiedQ3 = False
        m_IsModifiedQ4 = False
        m_IsModifiedQ5 = False
        m_IsModifiedQExtra = False
        m_IsModifiedAngComp = False
    End Sub

    Private m_IsModifiedFlux As Boolean = False
    Private m_IsModifiedQ1 As Boolean = False
    Private m_IsModifiedQ2 As Boolean = False
    Private m_IsModifiedQ3 As Boolean = False
    Private m_IsModifiedQ4 As Boolean = False
    Private m_IsModifiedQ5 As Boolean = False

#Region "private functions"
    ''' <summary>
    ''' Splits the text into a feet part before ', a part up to ", and a trailing part, then returns
    ''' feet times 12 plus the other two with 4 decimals. If any part fails to parse, it splits at
    ''' whitespace instead. For example, 2' gives 24, and 2.0, which has neither mark, is parsed
    ''' whole as 2.
    ''' </summary>
    Public Function OldStringFractionToStringDecimal(ByVal sVal As String, ByRef sValConverted As String) As Boolean
        Dim dVal As Double = 0
        Dim sNewVal As String = String.Empty

        'feet/inches format is ' ' 
        'fraction format is 1/2
        Dim sPatternIniFtInch As String = "(.*?)(?=')"
        Dim dIniFtCheck As Double = 0
        Dim bIniFtIsNum As Boolean = True
        Dim bIniFtIsPresent As Boolean = False
        Dim sTempCopy As String = String.Empty
        Dim sPatternFracFtInch As String = "(?<=')(.*?)(?="")"
        Dim sPatternFracFt As String = "(.*?)(?="")"
        Dim sPatternFracInch As String = "(.*?)(?=\s+)"
        Dim dFracFtCheck As Double = 0
        Dim bFracFtIsNum As Boolean = True
        Dim bFracFtIsPresent As Boolean = False
        Dim sPatternFracInchFrac As String = "(?<="")(.*)"
        Dim sPatternFracInchDouble As String = "(?<=')(.*)"
        Dim sPatternFracInchInt As String = "(?<=\s+)(.*)"
        Dim dFracInchCheck As Double = 0
        Dim bFracInchIsNum As Boolean = True

        Dim IniFt As String = Text.RegularExpressions.Regex.Match(sVal, sPatternIniFtInch).Groups.Item(1).Value
        ' Whitespace-only text counts as present here, because Not IsNullOrEmpty is already True
        ' for it.
        If Not String.IsNullOrEmpty(IniFt) Or Not String.IsNullOrWhiteSpace(IniFt) Then
            bIniFtIsNum = StringToDouble(IniFt.Trim, dIniFtCheck)
            bIniFtIsPresent = True
        End If

        ' When a feet part was found, the second part lies between ' and "; otherwise it is
        ' everything before ".
        If bIniFtIsPresent Then
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracFtInch).Groups.Item(1).Value
        Else
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracFt).Groups.Item(1).Value
        End If
        If Not String.IsNullOrEmpty(IniFt) Or Not String.IsNullOrWhiteSpace(IniFt) Then
            bFracFtIsNum = StringToDouble(IniFt.Trim, dFracFtCheck)
            bFracFtIsPresent = True
        End If

        If bFracFtIsPresent Then
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracInchFrac).Groups.Item(1).Value
        ElseIf bIniFtIsPresent And Not bFracFtIsPresent Then
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracInchDouble).Groups.Item(1).Value
        ElseIf Not bIniFtIsPresent And Not bFracFtIsPresent Then
            'format was 2.0
            IniFt = sVal
        End If
        If Not String.IsNullOrEmpty(IniFt) Or Not String.IsNullOrWhiteSpace(IniFt) Then
            bFracInchIsNum = StringToDouble(IniFt, dFracInchCheck)
        End If

        'format is 2 1/2" o 2 1.5" o 2.0' 1/2" o 2.0'
        If Not bIniFtIsNum Or Not bFracFtIsNum Or Not bFracInchIsNum Then
            bIniFtIsNum = True
            bFracFtIsNum = True
            bFracInchIsNum = True

            'format is 2 1/2" o 2 1.5" 
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracInch).Groups.Item(1).Value
            If Not String.IsNullOrEmpty(IniFt) Or Not String.IsNullOrWhiteSpace(IniFt) Then
                bFracFtIsNum = StringToDouble(IniFt.Trim, dFracFtCheck)
                bFracFtIsPresent = True
            End If

            'format is o 2.0' 1/2" o 2.0'
            IniFt = Text.RegularExpressions.Regex.Match(sVal, sPatternFracInchInt).Groups.Item(1).Value

            If Not String.IsNullOrEmpty(IniFt) Or Not String.IsNullOrWhiteSpace(IniFt) Then
                bFracInchIsNum = StringToDouble(IniFt, dFracInchCheck)
            End If
        End If

        ' sValConverted is assigned only on success. On failure it keeps the caller's text and
        ' False is returned.
        If bIniFtIsNum And bFracFtIsNum And bFracInchIsNum Then
            dVal = dIniFtCheck * 12 + dFracFtCheck + dFracInchCheck
            sValConverted = DoubleToString(dVal, 4)
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Replaces each run of signed feet, inch and fraction notation with its decimal inch value:
    ''' feet times 12 plus the first inch term plus the second, with 4 decimals. The whole result
    ''' must then parse as one number. For example, 2' becomes 24 and -2' becomes -24. On False,
    ''' sValConverted keeps the partly replaced text, and callers in this file ignore the result.
    ''' </summary>
    Public Function StringFractionToStringDecimal(ByVal sVal As String, ByRef sValConverted As String) As Boolean
        sValConverted = sVal
        'to have the string feet inch into 2 1/2" was 2' 1/2"

        Dim sPattern As String = "(?<![\d.])(-?) *(\d */? *\d*')?( *(?(?=\d+ */ *\d+)\d+ */ *\d+|\d+)""?)*"

        Dim matches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(sVal, sPattern)
        ' The pattern can match empty text, so many of these matches are blank.
        For Each m As System.Text.RegularExpressions.Match In matches
            Dim bIsFracMatch As Boolean = False
            Dim bIsNegativeVal As Boolean = False
            Dim dFtVal As Double = 0
            Dim bFtOk As Boolean = True
            Dim dInch As Double = 0
            Dim bInchOk As Boolean = True
            Dim dFrac As Double = 0
            Dim bFracOk As Boolean = True
            Dim sOrigString As String = String.Empty
            Dim sConvVal As String = String.Empty
            Dim dVal As Double = 0
            For gr = 0 To m.Groups.Count - 1
                Dim grp As System.Text.RegularExpressions.Group = m.Groups(gr)
                Dim sGrVal As String = grp.Value
                ' Empty groups are skipped. A whitespace-only whole match leaves the group loop
                ' with bIsFracMatch False, so nothing is replaced for it.
                If Not String.IsNullOrEmpty(sGrVal) Or Not String.IsNullOrWhiteSpace(sGrVal) Then
                    Select Case gr
                        Case 0
                            If Not (String.IsNullOrEmpty(sGrVal.Trim) Or String.IsNullOrWhiteSpace(sGrVal.Trim)) Then
                                sOrigString = sGrVal
                                bIsFracMatch = True
                            Else
                                Exit For
                            End If
                        Case 1
                            bIsNegativeVal = True
                        Case 2
                            sGrVal = sGrVal.Replace("'", "")
                            bFtOk = StringToDouble(sGrVal, dFtVal)
                        Case 3
                            ' Only the first two captures are read, the first as whole inches and
                            ' the second added to it; any later terms are ignored.
                            For c = 0 To grp.Captures.Count - 1
                                Dim sCpVal As String = grp.Captures(c).Value
                                Select Case c
                                    Case 0
                                        sCpVal = sCpVal.Replace("""", "")
                                        bInchOk = StringToDouble(sCpVal, dInch)
                                    Case 1
                                        sCpVal = sCpVal.Replace("""", "")
                                        bFracOk = StringToDouble(sCpVal, dFrac)
                                End Select
                            Next
                    End Select
                End If
            Next
            If bIsFracMatch And bFtOk And bInchOk And bFracOk Then
                dVal = dFtVal * 12 + dInch + dFrac
                If bIsNegativeVal Then
                    dVal = -dVal
                End If
                sConvVal = DoubleToString(dVal, 4)

                ' The search runs over the running result, which earlier replacements may have
                ' changed in length, so positions from the match itself cannot be reused.
                Dim i As Integer = sValConverted.IndexOf(sOrigString)
                sValConverted = sValConverted.Remove(i, sOrigString.Count).Insert(i, sConvVal)
            End If
        Next
        Dim dConv As Double = 0
        ' For example, text such as 24 abc fails this parse even after its numbers were converted.
        If StringToDouble(sValConverted, dConv) Then
            sValConverted = DoubleToString(dConv, 4)
        Else
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Compares old and new values as lengths after fraction conversion, with 0.01 tolerance, sets
    ''' the field's own flag bIsModified from that and stores the new text as typed. The Boolean
    ''' result is always True.
    ''' </summary>
    Public Function ManageFraction(ByVal value As String, ByRef sParam As String, ByRef bIsModified As Boolean) As Boolean

        Dim dOldValue As Double = 0
        Dim dNewValue As Double = 0
        Dim sNewValue As String = value
        ' value and sParam are both ByRef. value receives the decimal form of the new text, and
        ' the field briefly holds the decimal form of its old text before the typed text is
        ' stored. For example, old 2 and new 2.005 differ by 0.005, so the flag stays False but
        ' 2.005 is still stored.
        StringFractionToStringDecimal(sNewValue, value)

        Dim sOldValue As String = sParam
        StringFractionToStringDecimal(sOldValue, sParam)
        StringToLen(value, dNewValue)
        StringToLen(sParam, dOldValue)
        bIsModified = (Math.Abs(dNewValue - dOldValue) > 0.01)
        sParam = sNewValue
        Return True

    End Function
#End Region
End Class

''' <summary>
''' The check reaches the open view model through LibMap.refWaterjetDbWindowVM. A material and a
''' sub-material must be selected and ParamList must not be Nothing, otherwise the member access
''' throws NullReferenceException.
''' </summary>
Module WaterjetDbUtility
    Public Function IsThicknessAlreadyPresent(ByVal value As Double) As Boolean
        For Each param As WjParam In LibMap.refWaterjetDbWindowVM.SelMaterial.SelSubMaterial.ParamList
            Dim dThic As Double = 0
            StringToLen(param.Thickness, dThic)
            ' The tolerance is an inclusive 0.01, the complement of the greater-than-0.01 test
            ' behind the modified flags, so values exactly 0.01 apart count as equal in both
            ' places.
            If Math.Abs(value - dThic) <= 0.01 Then
                Return True
            End If
        Next
        ' This is also reached when ParamList is empty.
        Return False
    End Function

End Module
