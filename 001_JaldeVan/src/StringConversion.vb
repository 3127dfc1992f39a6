' Converts between text and numbers for the UI. Doubles are formatted with the invariant culture.
' Text is parsed either by the interface's evaluation call or by Double.TryParse, and the bEval
' flag picks which one in the Adv variants. The length functions add a conversion between internal
' and UI units on top of these.
Imports OblanorUILib
Imports System.Globalization

''' <summary>
''' Modulo per conversione tra stringhe e double.
''' Utilizza le impostazioni previste per i pezzi
''' </summary>
Public Module StringConversion
    ''' <summary>
    ''' da double a stringa
    ''' </summary>
    Public Function DoubleToString(ByVal dVal As Double, ByVal nNumDec As Integer) As String
        Dim ntype As String
        Dim nval As String
        ' Creo format
        ntype = "F" + Math.Abs(nNumDec).ToString
        nval = dVal.ToString(ntype, CultureInfo.InvariantCulture)
        ' Trailing zeros, then a trailing point, are trimmed only when the decimal count is
        ' positive: 2.5 with 3 decimals gives "2.500" and then "2.5", and 3.0 gives "3". With 0
        ' decimals, 100 stays "100", since trimming zeros would cut it to "1". Negative counts
        ' keep all their Abs digits, untrimmed.
        If (nNumDec > 0) Then
            Return nval.TrimEnd("0".ToCharArray).TrimEnd(".".ToCharArray)
        Else
            Return nval
        End If

    End Function

    Public Function StringToDouble(ByVal sVal As String, ByRef dVal As Double) As Boolean
        Return OblanorInterface.OblanorLuaEvalNumExpr(sVal, dVal)
    End Function

    Public Function StringToDoubleAdv(ByVal sVal As String, ByRef dVal As Double, Optional ByVal bEval As Boolean = False) As Boolean
        If bEval Then
            Return OblanorInterface.OblanorLuaEvalNumExpr(sVal, dVal)
        Else
            ' With the Float style and the invariant culture, a dot is the decimal separator and
            ' signs and exponents are accepted, so "1,5" fails. On failure dVal becomes 0.
            Return Double.TryParse(sVal, NumberStyles.Float, CultureInfo.InvariantCulture.NumberFormat, dVal)
        End If
    End Function

    Public Function StringToInt(ByVal sVal As String, ByRef nVal As Integer) As Boolean
        Dim dVal As Double = 0
        If Not StringToDouble(sVal, dVal) Then
            Return False
        End If
        ' CInt rounds half to even (2.5 gives 2, 3.5 gives 4); values outside the Integer
        ' range, or not a number, make the parse fail.
        If Double.IsNaN(dVal) OrElse Math.Round(dVal) < Integer.MinValue OrElse Math.Round(dVal) > Integer.MaxValue Then
            Return False
        End If
        nVal = CInt(dVal)
        Return True
    End Function

    ''' <summary>
    ''' Converts from internal units to UI units before formatting. StringToLen and StringToLenAdv
    ''' do the reverse, and only after a successful parse.
    ''' </summary>
    Public Function LenToString(ByVal dVal As Double, ByVal nNumDec As Integer) As String
        Return DoubleToString(OblanorInterface.OblanorToUiUnits(dVal), nNumDec)
    End Function

    Public Function StringToLen(ByVal sVal As String, ByRef dVal As Double) As Boolean
        If OblanorInterface.OblanorLuaEvalNumExpr(sVal, dVal) Then
            dVal = OblanorInterface.OblanorFromUiUnits(dVal)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function StringToLenAdv(ByVal sVal As String, ByRef dVal As Double, Optional ByVal bEval As Boolean = False) As Boolean
        If bEval Then
            If OblanorInterface.OblanorLuaEvalNumExpr(sVal, dVal) Then
                dVal = OblanorInterface.OblanorFromUiUnits(dVal)
                Return True
            Else
                Return False
            End If
        Else
            If Double.TryParse(sVal, NumberStyles.Float, CultureInfo.InvariantCulture.NumberFormat, dVal) Then
                dVal = OblanorInterface.OblanorFromUiUnits(dVal)
                Return True
            Else
                Return False
            End If
        End If
    End Function
End Module
