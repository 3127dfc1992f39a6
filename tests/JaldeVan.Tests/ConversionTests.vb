Imports Xunit

Public Class ConversionTests

    <Fact>
    Public Sub TextIsEvaluatedAsANumberOrALength()
        Dim dVal As Double
        ' The text is evaluated as an expression: 2*(3+4) gives 14, while an incomplete "2*"
        ' fails.
        Assert.True(StringConversion.StringToDouble("2*(3+4)", dVal))
        Assert.Equal(14.0, dVal)
        Assert.False(StringConversion.StringToDouble("2*", dVal))
        Assert.False(StringConversion.StringToDoubleAdv("1+1", dVal))
        Dim nVal As Integer
        ' 5/2 comes back as the Integer 2, and 2^40 fails because it is outside the Integer range.
        Assert.True(StringConversion.StringToInt("5/2", nVal))
        Assert.Equal(2, nVal)
        Assert.False(StringConversion.StringToInt("2^40", nVal))
        ' A positive digit count trims trailing zeros (100 stays "100"), while a negative one pads
        ' to that many decimals (2.5 becomes "2.500").
        Assert.Equal("100", StringConversion.DoubleToString(100, 3))
        Assert.Equal("2.500", StringConversion.DoubleToString(2.5, -3))
        ' With inch units a length is read and written in inches but held in millimetres: 1/2 inch
        ' is 12.7 and 50.8 is shown as "2"; the Finally restores the default units for later
        ' tests.
        Environment.SetEnvironmentVariable("OBLANOR_UNITS", "inch")
        Try
            Assert.True(StringConversion.StringToLen("1/2", dVal))
            Assert.Equal(12.7, dVal, 9)
            Assert.Equal("2", StringConversion.LenToString(50.8, 3))
        Finally
            Environment.SetEnvironmentVariable("OBLANOR_UNITS", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub FeetInchesAndFractionsBecomeDecimalInches()
        Dim Param As New WjParam(1, "1", "2", "3", "4", "5", "6", "7", "0", "250")
        Dim sDecimal As String = String.Empty
        ' Feet and inches convert to decimal inches: 2' 6" is 2*12+6 = 30, and 2' 6 1/2" is 30.5.
        Assert.True(Param.StringFractionToStringDecimal("2' 6""", sDecimal))
        Assert.Equal("30", sDecimal)
        ' The minus sign covers the whole mixed number, giving -1.5 and not -0.5.
        Assert.True(Param.StringFractionToStringDecimal("-1 1/2", sDecimal))
        Assert.Equal("-1.5", sDecimal)
        Assert.True(Param.StringFractionToStringDecimal("2' 6 1/2""", sDecimal))
        Assert.Equal("30.5", sDecimal)
        Assert.True(Param.StringFractionToStringDecimal("250.001", sDecimal))
        Assert.Equal("250.001", sDecimal)
        Assert.False(Param.StringFractionToStringDecimal("abc", sDecimal))
    End Sub

    <Fact>
    Public Sub RowsSortByTheThicknessTheirFeetInchesOrFractionsGive()
        Dim Rows = {"10", "2 1/2", "2' 6"""}.Select(Function(s) New WjParam(1, s, "2", "3", "4", "5", "6", "7"))
        ' The rows sort by the numeric value (2.5, 10, 30) and not by the text, which would put
        ' "10" before "2 1/2".
        Assert.Equal({"2 1/2", "10", "2' 6"""}, From x In Rows Order By x.dThickness Select x.Thickness)
    End Sub

    <Fact>
    Public Sub EachEditedValueKeepsItsOwnModifiedFlag()
        Dim Param As New WjParam(1, "1", "2", "3", "4", "5", "6", "7", "0", "250")
        Param.Q1 = "2 1/2"
        Assert.Equal("2 1/2", Param.Q1)
        ' Once Q1 has changed, IsModified stays true, and only IsModifiedReset clears it; a later
        ' edit of any field sets it again.
        Param.QExtra = Param.QExtra
        Assert.True(Param.IsModified)
        Param.IsModifiedReset()
        Assert.False(Param.IsModified)
        Param.dAngComp = "5"
        Assert.True(Param.IsModified)
    End Sub

End Class
