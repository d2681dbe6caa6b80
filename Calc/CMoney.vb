''' <summary>
''' Converts a positive amount, given as a Double or a string, into Chinese uppercase currency text.
''' Both ChMoney overloads pass the default unit lists to TheMoney, which does all the work.
''' TheMoney cuts the integer part into four-digit groups from the left, spells each nonzero digit
''' with its in-group unit, and adds a group unit after each group. It then spells up to two decimal
''' digits as jiao and fen, or appends 整 when there is no decimal point.
''' </summary>
Public Class CMoney

Function ChMoney(ByVal dMoney As Double) As String
    ChMoney = TheMoney(dMoney, ",拾,佰,仟", ",万,亿,兆,万兆", "元", "角", "分")
End Function

Function ChMoney(ByVal sMoney As String) As String
    ChMoney = TheMoney(sMoney, ",拾,佰,仟", ",万,亿,兆,万兆", "元", "角", "分")
End Function

Function TheMoney(ByVal sNum As String, Optional ByVal BITs As String = ",拾,佰,仟", Optional ByVal UNITs As String = ",万,亿,兆,万兆", Optional ByVal Yuan As String = "元", Optional ByVal Jiao As String = "角", Optional ByVal Fen As String = "分") As String
    'BITs 千单位列表，左起依次需要加上的汉字，缺省值:"拾,佰,仟"
    'UNITs 节单位列表，左起依次需要加上的汉字，缺省值:"万,亿,兆,万兆"
    'Yuan 中文元，缺省值:"元"
    'Jiao 中文角，缺省值:"角"
    'Fen 中文分，缺省值:"分"
    Dim sChinese As String
    If Val(Trim(sNum)) > 0 Then
        Dim i, k, m, J, l As Integer
        Dim sDigitUnits() As String
        Dim sInteger As String
        Dim sDecimalUnits(2), sGroup As String
        sDigitUnits = Split(BITs, ",")
        Dim sGroupUnits() As String
        sGroupUnits = Split(UNITs, ",")
        sDecimalUnits(0) = Fen
        sDecimalUnits(1) = Jiao
        If InStr(Trim(sNum), ".") > 0 Then
            sInteger = Left(Trim(sNum), InStr(Trim(sNum), ".") - 1)
        Else
            sInteger = Trim(sNum)
        End If
        ' Counts the four-digit groups; for "123456" the length is 6, so 6 \ 4 + 1 gives 2 groups.
        k = IIf(Len(sInteger) Mod 4 <> 0, Len(Trim(sInteger)) \ 4 + 1, Len(Trim(sInteger)) \ 4)
        l = 1
        For m = k To 1 Step -1
            ' Only the leftmost group can be short, so "123456" splits into "12" and "3456".
            If m = k And Len(Trim(sInteger)) Mod 4 <> 0 Then
                J = Len(Trim(sInteger)) Mod 4
            Else
                J = 4
            End If
            sGroup = Mid(Trim(sInteger), l, J)
            For i = 1 To Len(Trim(sGroup))
                If Val(Mid(sGroup, i, 1)) <> 0 Then
                    ' sDigitUnits(0) is empty from the leading comma, so a group's last digit gets no unit.
                    sChinese = sChinese & Choose(Val(Mid(sGroup, i, 1)), "壹", "贰", "叁", "肆", "伍", "陆", "柒", "捌", "玖") & sDigitUnits(Len(Trim(sGroup)) - i)
                Else
                    ' A zero adds 零 only before a nonzero digit; past the group's end Mid returns
                    ' an empty string, whose Val is 0, so trailing zeros add nothing.
                    If Val(Mid(sGroup, i + 1, 1)) <> 0 Then sChinese = sChinese & "零"
                End If
            Next
            l = l + J
            If m < k Then
                ' A later group whose four digits are all zero gets no group unit.
                If Not (Val(Mid(sGroup, Len(Trim(sGroup)), 1)) = 0) Or Not (Val(Mid(sGroup, Len(Trim(sGroup)) - 1, 1)) = 0) Or Not (Val(Mid(sGroup, Len(Trim(sGroup)) - 2, 1)) = 0) Or Not (Val(Mid(sGroup, Len(Trim(sGroup)) - 3, 1)) = 0) Then
                    If m < UBound(sGroupUnits) + 1 Then
                        sChinese = sChinese & sGroupUnits(m - 1)
                    End If
                End If
            Else
                ' The leftmost group always takes its unit; for "123456" this gives 壹拾贰万 and then
                ' 叁仟肆佰伍拾陆.
                sChinese = sChinese & sGroupUnits(m - 1)
            End If
        Next
        ' Yuan is added only when the integer part produced text, so "0.5" yields just 伍角.
        If Len(Trim(sChinese)) > 0 Then sChinese = sChinese & Yuan
        If InStr(1, Trim(sNum), ".") <> 0 Then
            Dim sDecimals As String
            sDecimals = Right(Trim(sNum), Len(Trim(sNum)) - InStr(1, Trim(sNum), "."))
            ' Digits after the second decimal place are ignored, not rounded.
            For m = 1 To Math.Min(Len(Trim(sDecimals)), 2)
                If Val(Mid(Trim(sDecimals), m, 1)) <> 0 Then
                    sChinese = sChinese & Choose(Val(Mid(Trim(sDecimals), m, 1)), "壹", "贰", "叁", "肆", "伍", "陆", "柒", "捌", "玖")
                    ' Index 2 - m maps the first decimal to Jiao and the second to Fen.
                    sChinese = sChinese & sDecimalUnits(2 - m)
                    If m >= 2 Then Exit For
                Else
                    ' A zero jiao adds 零 only before a nonzero fen, as in the integer part.
                    If Len(Trim(sChinese)) > 0 And m = 1 And Val(Mid(Trim(sDecimals), 2, 1)) <> 0 Then sChinese = sChinese & "零"
                End If
            Next
        Else
            sChinese = sChinese & "整"
        End If
    Else
        ' Zero, negative or non-numeric input reaches this branch.
        sChinese = "零" & Yuan
    End If
    TheMoney = sChinese

End Function

End Class

Public Delegate Sub ErrorHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
Public Delegate Sub FunctionHandler(ByVal sender As Object, ByVal e As FunctionEventArgs)
