''' <summary>
''' Checks that CMoney.ChMoney writes amounts, given as text or as a number, in Chinese capital
''' numerals. The cases cover inner zeros, a lone fen and trailing zero decimals, and show that
''' negative or non-numeric input gives 零元.
''' </summary>
Public Class CMoneyTest
    <Fact>
    Public Sub ChMoneyWritesChineseAmounts()
        Dim m As New Calc.CMoney
        Assert.Equal("零元", m.ChMoney("0"))
        Assert.Equal("伍元整", m.ChMoney("5"))
        Assert.Equal("壹佰元伍角", m.ChMoney("100.5"))
        Assert.Equal("壹仟贰佰叁拾肆元伍角陆分", m.ChMoney(1234.56))
        ' The three empty places between 万 and the final 壹 collapse into a single 零.
        Assert.Equal("壹万零壹元整", m.ChMoney("10001"))
        Assert.Equal("壹仟贰佰叁拾肆万伍仟陆佰柒拾捌元玖角", m.ChMoney("12345678.9"))
        Assert.Equal("柒分", m.ChMoney("0.07"))
        ' A zero fen, or zero decimals, add no 零; a zero jiao before a fen does.
        Assert.Equal("伍元伍角", m.ChMoney("5.50"))
        Assert.Equal("伍元", m.ChMoney("5.00"))
        Assert.Equal("壹拾元零伍分", m.ChMoney("10.05"))
    End Sub

    <Fact>
    Public Sub ChMoneyGivesZeroForNegativeOrText()
        Dim m As New Calc.CMoney
        Assert.Equal("零元", m.ChMoney("-3"))
        Assert.Equal("零元", m.ChMoney("abc"))
    End Sub
End Class
