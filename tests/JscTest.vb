Public Class JscTest
    <Fact>
    Public Sub FeeFormulaGivesItsAmount()
        ' The text CalcFy hands over for (1+2)*费率, rows 1 and 2 being 50 and 420, rate 3.5 %.
        Dim v As Object = New Calc.Jsc().Evaluate("( 50 + 420 )* 0.035 ")
        Assert.IsType(Of Double)(v)
        Assert.Equal("16.45", v.ToString)
    End Sub

    <Fact>
    Public Sub NumbersAndOperatorsFollowVb()
        Dim oJsc As New Calc.Jsc
        Assert.Equal(0.12, oJsc.Evaluate(" 12000 * 1E-05 "))   ' CStr of a small rate
        Assert.Equal(15.0, oJsc.Evaluate("10--5"))              ' a negative cell after "-"
        Assert.Equal(-10.0, oJsc.Evaluate("2*-5"))
        Assert.Equal(3.0, oJsc.Evaluate("7\2"))                 ' integer division, as a Double
        Assert.Equal(10.0, oJsc.Evaluate("(10+5)*2/3"))
    End Sub

    <Fact>
    Public Sub CellFormulaJoinsText()
        ' What Lchange makes of =B5&C5 and =D5&"吨" with String cells quoted and a number as is.
        Dim oJsc As New Calc.Jsc
        Assert.Equal("砖基础m3", oJsc.Evaluate("""砖基础""&""m3"""))
        Assert.Equal("12.5吨", oJsc.Evaluate("12.5&""吨"""))
    End Sub

    <Fact>
    Public Sub CustomFunctionsAreAnsweredByTheHandler()
        ' Registered and answered as the calculation window does: FIND gives an Integer row,
        ' CELL the cell value of a fee row (columns 2 name, 5 amount).
        Dim oJsc As New Calc.Jsc
        oJsc.AddCustomFunction("CELL", 3)
        oJsc.AddCustomFunction("FIND", 3)
        Dim fees(,) As Object = {{Nothing, Nothing, Nothing, Nothing, Nothing, Nothing},
                                 {Nothing, 1.0, "安全文明施工费", Nothing, Nothing, 100.0},
                                 {Nothing, 2.0, "临时设施费", Nothing, Nothing, 420.0},
                                 {Nothing, 3.0, Nothing, Nothing, Nothing, Nothing}}
        Dim calls As New List(Of String)
        AddHandler oJsc.CustomFunction,
            Sub(sender As Object, e As Calc.FunctionEventArgs)
                calls.Add(e.FunctionName & "/" & e.ParameterCnt & "/" & e.FunctionParameter(0).GetType.Name)
                Try
                    Select Case e.FunctionName
                        Case "CELL"
                            oJsc.CFSetResult = fees(CInt(e.FunctionParameter(0)), CInt(e.FunctionParameter(1)))
                        Case "FIND"
                            Dim r As Integer
                            For r = 1 To fees.GetUpperBound(0)
                                If InStr(fees(r, CInt(e.FunctionParameter(1))).ToString, e.FunctionParameter(0)) <> 0 Then Exit For
                            Next
                            oJsc.CFSetResult = r
                    End Select
                Catch ex As NullReferenceException
                    ' The window shows ShowErrMsg here and sets no result.
                End Try
            End Sub
        Assert.Equal(840.0, oJsc.Evaluate("CELL(FIND(""临时设施费"",2,""FY""),5,""FY"")*2"))
        Assert.Equal(100.0, oJsc.Evaluate("cell( 1 , 5 )"))
        Assert.Equal({"FIND/3/String", "CELL/3/Int32", "CELL/2/Double"}, calls)
        ' FIND reaching an empty name cell sets no result: the whole formula gives Nothing rather
        ' than the value of the call before.
        Assert.Null(oJsc.Evaluate("CELL(FIND(""规费"",2),5)"))
    End Sub

    <Fact>
    Public Sub WhatCannotBeComputedGivesNothingAndRaisesError()
        Dim oJsc As New Calc.Jsc
        Dim heard As New List(Of String)
        AddHandler oJsc.Error, Sub(sender As Object, e As Calc.ErrorEventArgs)
                                   Assert.NotEmpty(e.Message)
                                   heard.Add(e.Expression)
                               End Sub
        Assert.Null(oJsc.Evaluate("总人工费+ 300 "))  ' a fee name CalcFy left unreplaced
        Assert.Null(oJsc.Evaluate("FOO(1)"))          ' a function never registered
        Assert.Null(oJsc.Evaluate("2*(3"))
        Assert.Null(oJsc.Evaluate("1 + "))
        Assert.Null(oJsc.Evaluate("1/0"))
        Assert.Null(oJsc.Evaluate(""))                ' Lchange hands over "" for "="
        Assert.Equal(2.0, oJsc.Evaluate("1 + 1"))
        Assert.Equal({"总人工费+ 300 ", "FOO(1)", "2*(3", "1 + ", "1/0", ""}, heard)
    End Sub
End Class
