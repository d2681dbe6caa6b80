Public Class CMoney

Function ChMoney(ByVal N1 As Double) As String
    ChMoney = TheMoney(N1, ",拾,佰,仟", ",万,亿,兆,万兆", "元", "角", "分")
End Function

Function ChMoney(ByVal N1 As String) As String
    ChMoney = TheMoney(N1, ",拾,佰,仟", ",万,亿,兆,万兆", "元", "角", "分")
End Function

Function TheMoney(ByVal sNum As String, Optional ByVal BITs As String = ",拾,佰,仟", Optional ByVal UNITs As String = ",万,亿,兆,万兆", Optional ByVal Yuan As String = "元", Optional ByVal Jiao As String = "角", Optional ByVal Fen As String = "分") As String
    'BITs 千单位列表，左起依次需要加上的汉字，缺省值:"拾,佰,仟"
    'UNITs 节单位列表，左起依次需要加上的汉字，缺省值:"万,亿,兆,万兆"
    'Yuan 中文元，缺省值:"元"
    'Jiao 中文角，缺省值:"角"
    'Fen 中文分，缺省值:"分"
    Dim JuAnDate As String
    ' Zero, negative or non-numeric text yields 零元.
    If Val(Trim(sNum)) > 0 Then
        Dim i, k, m, J, l As Integer
        Dim M1() As String
        Dim temp As String
        Dim IncalCu(2), Cents As String
        M1 = Split(BITs, ",")
        Dim M2() As String
        M2 = Split(UNITs, ",")
        IncalCu(0) = Fen
        IncalCu(1) = Jiao
        If InStr(Trim(sNum), ".") > 0 Then
            temp = Left(Trim(sNum), InStr(Trim(sNum), ".") - 1)
        Else
            temp = Trim(sNum)
        End If
        ' Number of four-digit groups; "123456" gives k = 2, the first group being "12".
        k = IIf(Len(temp) Mod 4 <> 0, Len(Trim(temp)) \ 4 + 1, Len(Trim(temp)) \ 4)
        l = 1
        For m = k To 1 Step -1
            If m = k And Len(Trim(temp)) Mod 4 <> 0 Then
                J = Len(Trim(temp)) Mod 4
            Else
                J = 4
            End If
            Cents = Mid(Trim(temp), l, J)
            For i = 1 To Len(Trim(Cents))
                If Val(Mid(Cents, i, 1)) <> 0 Then
                    ' M1(0) is empty from the leading comma, so a group's last digit gets no unit.
                    JuAnDate = JuAnDate & Choose(Val(Mid(Cents, i, 1)), "壹", "贰", "叁", "肆", "伍", "陆", "柒", "捌", "玖") & M1(Len(Trim(Cents)) - i)
                Else
                    ' Mid past the end yields "", and Val("") is 0, so a zero adds 零 only before a
                    ' nonzero digit; trailing zeros in a group add nothing.
                    If Val(Mid(Cents, i + 1, 1)) <> 0 Then JuAnDate = JuAnDate & "零"
                End If
            Next
            l = l + J
            If m < k Then
                ' Inner groups always hold four digits and get their group unit only if one of
                ' them is nonzero.
                If Not (Val(Mid(Cents, Len(Trim(Cents)), 1)) = 0) Or Not (Val(Mid(Cents, Len(Trim(Cents)) - 1, 1)) = 0) Or Not (Val(Mid(Cents, Len(Trim(Cents)) - 2, 1)) = 0) Or Not (Val(Mid(Cents, Len(Trim(Cents)) - 3, 1)) = 0) Then
                    If m < UBound(M2) + 1 Then
                        JuAnDate = JuAnDate & M2(m - 1)
                    End If
                End If
            Else
                JuAnDate = JuAnDate & M2(m - 1)
            End If
        Next
        If Len(Trim(JuAnDate)) > 0 Then JuAnDate = JuAnDate & Yuan
        If InStr(1, Trim(sNum), ".") <> 0 Then
            Dim tmpv As String
            tmpv = Right(Trim(sNum), Len(Trim(sNum)) - InStr(1, Trim(sNum), "."))
            ' Only two decimals are read; further digits are dropped, not rounded.
            For m = 1 To Math.Min(Len(Trim(tmpv)), 2)
                If Val(Mid(Trim(tmpv), m, 1)) <> 0 Then
                    JuAnDate = JuAnDate & Choose(Val(Mid(Trim(tmpv), m, 1)), "壹", "贰", "叁", "肆", "伍", "陆", "柒", "捌", "玖")
                    ' m = 1 picks Jiao, m = 2 picks Fen.
                    JuAnDate = JuAnDate & IncalCu(2 - m)
                    If m >= 2 Then Exit For
                Else
                    ' A zero jiao adds 零 only before a nonzero fen, as in the integer part.
                    If Len(Trim(JuAnDate)) > 0 And m = 1 And Val(Mid(Trim(tmpv), 2, 1)) <> 0 Then JuAnDate = JuAnDate & "零"
                End If
            Next
        Else
            ' Only input without a decimal point gets 整, so "5.00" does not.
            JuAnDate = JuAnDate & "整"
        End If
    Else
        JuAnDate = "零" & Yuan
    End If
    TheMoney = JuAnDate

End Function

End Class

Public Delegate Sub ErrorHandler(ByVal sender As Object, ByVal e As ErrorEventArgs)
Public Delegate Sub FunctionHandler(ByVal sender As Object, ByVal e As FunctionEventArgs)
