Imports System.Globalization
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' The expression evaluator of the calculation window: fee formulas and cell formulas
''' (numbers, quoted text, + - * / \ &amp;, parentheses and the registered custom functions).
''' </summary>
Public Class Jsc
    ''' <summary>Raised for each call of a registered function; the handler sets CFSetResult.</summary>
    Public Event CustomFunction As FunctionHandler
    ''' <summary>Raised when Evaluate can't compute an expression, before it answers Nothing.</summary>
    Public Event [Error] As ErrorHandler

    ' Registered names (any case) to their name as registered and their most arguments.
    Private ReadOnly mFunctions As New Hashtable(StringComparer.OrdinalIgnoreCase)
    Private mResult As Object
    Private mbResultSet As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers a function the formulas may call with 1 to nParams arguments, in any case.
    ''' Registering a name again replaces it.
    ''' </summary>
    Public Sub AddCustomFunction(ByVal name As String, ByVal nParams As Integer)
        mFunctions(name) = New JscFunctionEntry(name, nParams)
    End Sub

    ''' <summary>The value of the current custom call, set by the CustomFunction handler.</summary>
    Public Property CFSetResult() As Object
        Get
            Return mResult
        End Get
        Set(ByVal value As Object)
            mResult = value
            mbResultSet = True
        End Set
    End Property

    ''' <summary>
    ''' Computes an expression: a Double for a number, a String for text, Nothing when it can't be
    ''' computed (syntax error, unknown name, division by zero, a custom call that set no result).
    ''' </summary>
    Public Function Evaluate(ByVal text As String) As Object
        Try
            Dim v As Object = New JscParser(Me, text).ParseAll()
            If TypeOf v Is String Then Return v
            If v Is Nothing OrElse Not JscParser.IsNumber(v) Then Return Nothing
            Dim d As Double = CDbl(v)
            If Double.IsNaN(d) OrElse Double.IsInfinity(d) Then Return Nothing
            Return d
        Catch ex As Exception
            RaiseEvent [Error](Me, New ErrorEventArgs(ex.Message, text))
            Return Nothing
        End Try
    End Function

    ''' <summary>The registered entry for a name, or Nothing.</summary>
    Friend Function FindFunction(ByVal name As String) As JscFunctionEntry
        Return mFunctions(name)
    End Function

    ''' <summary>Raises CustomFunction for one call and returns the result its handler set.</summary>
    Friend Function CallFunction(ByVal oEntry As JscFunctionEntry, ByVal oArgs As ArrayList) As Object
        mResult = Nothing
        mbResultSet = False
        RaiseEvent CustomFunction(Me, New FunctionEventArgs(oEntry.Name, oArgs))
        If Not mbResultSet Then Throw New JscSyntaxException("No result from " & oEntry.Name)
        Return mResult
    End Function
End Class

''' <summary>A registered custom function.</summary>
Friend Class JscFunctionEntry
    Public ReadOnly Name As String
    Public ReadOnly MaxParams As Integer

    Public Sub New(ByVal sName As String, ByVal nParams As Integer)
        Name = sName
        MaxParams = nParams
    End Sub
End Class

''' <summary>Why an expression can't be computed.</summary>
Friend Class JscSyntaxException
    Inherits Exception

    Public Sub New(ByVal sMessage As String)
        MyBase.New(sMessage)
    End Sub
End Class

''' <summary>
''' Recursive descent over one expression, computing as it reads, with VB's operators:
''' concat (&amp;) below additive (+ -) below integer division (\) below term (* /) below unary (- +).
''' </summary>
Friend Class JscParser
    Private ReadOnly moOwner As Jsc
    Private ReadOnly msText As String
    Private miPos As Integer

    Public Sub New(ByVal oOwner As Jsc, ByVal sText As String)
        moOwner = oOwner
        msText = If(sText, "")
    End Sub

    Public Shared Function IsNumber(ByVal v As Object) As Boolean
        Select Case Type.GetTypeCode(v.GetType())
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return True
        End Select
        Return False
    End Function

    Public Function ParseAll() As Object
        Dim v As Object = ParseConcat()
        SkipSpace()
        If miPos < msText.Length Then Fail()
        Return v
    End Function

    Private Function ParseConcat() As Object
        Dim v As Object = ParseAdditive()
        While Accept("&"c)
            v = Operators.ConcatenateObject(v, ParseAdditive())
        End While
        Return v
    End Function

    Private Function ParseAdditive() As Object
        Dim v As Object = ParseIntDiv()
        Do
            If Accept("+"c) Then
                v = Checked(Operators.AddObject(v, ParseIntDiv()))
            ElseIf Accept("-"c) Then
                v = Checked(Operators.SubtractObject(v, ParseIntDiv()))
            Else
                Return v
            End If
        Loop
    End Function

    Private Function ParseIntDiv() As Object
        Dim v As Object = ParseTerm()
        While Accept("\"c)
            v = Operators.IntDivideObject(v, ParseTerm())
        End While
        Return v
    End Function

    Private Function ParseTerm() As Object
        Dim v As Object = ParseUnary()
        Do
            If Accept("*"c) Then
                v = Checked(Operators.MultiplyObject(v, ParseUnary()))
            ElseIf Accept("/"c) Then
                v = Checked(Operators.DivideObject(v, ParseUnary()))
            Else
                Return v
            End If
        Loop
    End Function

    Private Function ParseUnary() As Object
        If Accept("-"c) Then Return Operators.NegateObject(ParseUnary())
        If Accept("+"c) Then Return Operators.PlusObject(ParseUnary())
        Return ParsePrimary()
    End Function

    Private Function ParsePrimary() As Object
        SkipSpace()
        If miPos >= msText.Length Then Fail()
        Dim c As Char = msText(miPos)
        If c = "("c Then
            miPos += 1
            Dim v As Object = ParseConcat()
            Expect(")"c)
            Return v
        ElseIf c = """"c Then
            Return ReadString()
        ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso miPos + 1 < msText.Length AndAlso Char.IsDigit(msText(miPos + 1))) Then
            Return ReadNumber()
        ElseIf Char.IsLetter(c) Then
            Return ReadCall()
        End If
        Fail()
        Return Nothing
    End Function

    ' "..." with "" for a quote inside.
    Private Function ReadString() As String
        Dim sb As New System.Text.StringBuilder
        miPos += 1
        Do
            If miPos >= msText.Length Then Fail()
            If msText(miPos) = """"c Then
                If miPos + 1 < msText.Length AndAlso msText(miPos + 1) = """"c Then
                    sb.Append(""""c)
                    miPos += 2
                Else
                    miPos += 1
                    Return sb.ToString()
                End If
            Else
                sb.Append(msText(miPos))
                miPos += 1
            End If
        Loop
    End Function

    ' digits [. digits] [E [+|-] digits], as CStr writes a Double or Single.
    Private Function ReadNumber() As Double
        Dim iStart As Integer = miPos
        SkipDigits()
        If miPos < msText.Length AndAlso msText(miPos) = "."c Then
            miPos += 1
            SkipDigits()
        End If
        If miPos < msText.Length AndAlso (msText(miPos) = "E"c OrElse msText(miPos) = "e"c) Then
            miPos += 1
            If miPos < msText.Length AndAlso (msText(miPos) = "+"c OrElse msText(miPos) = "-"c) Then miPos += 1
            If miPos >= msText.Length OrElse Not Char.IsDigit(msText(miPos)) Then Fail()
            SkipDigits()
        End If
        Return Double.Parse(msText.Substring(iStart, miPos - iStart), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ' name ( expression {, expression} ) for a registered function; any other name is an error.
    Private Function ReadCall() As Object
        Dim iStart As Integer = miPos
        While miPos < msText.Length AndAlso (Char.IsLetterOrDigit(msText(miPos)) OrElse msText(miPos) = "_"c)
            miPos += 1
        End While
        Dim oEntry As JscFunctionEntry = moOwner.FindFunction(msText.Substring(iStart, miPos - iStart))
        If oEntry Is Nothing Then Fail()
        Expect("("c)
        Dim oArgs As New ArrayList
        Do
            oArgs.Add(ParseConcat())
        Loop While Accept(","c)
        Expect(")"c)
        If oArgs.Count > oEntry.MaxParams Then Fail()
        Return moOwner.CallFunction(oEntry, oArgs)
    End Function

    ' A quotient or product that is not finite (1/0, overflow) is an error, not a value.
    Private Shared Function Checked(ByVal v As Object) As Object
        If TypeOf v Is Double AndAlso (Double.IsNaN(CDbl(v)) OrElse Double.IsInfinity(CDbl(v))) Then
            Throw New JscSyntaxException("Not a finite number")
        End If
        Return v
    End Function

    Private Sub SkipDigits()
        While miPos < msText.Length AndAlso Char.IsDigit(msText(miPos))
            miPos += 1
        End While
    End Sub

    Private Sub SkipSpace()
        While miPos < msText.Length AndAlso Char.IsWhiteSpace(msText(miPos))
            miPos += 1
        End While
    End Sub

    Private Function Accept(ByVal c As Char) As Boolean
        SkipSpace()
        If miPos < msText.Length AndAlso msText(miPos) = c Then
            miPos += 1
            Return True
        End If
        Return False
    End Function

    Private Sub Expect(ByVal c As Char)
        If Not Accept(c) Then Fail()
    End Sub

    Private Sub Fail()
        Throw New JscSyntaxException("Syntax error at " & (miPos + 1) & " in " & msText)
    End Sub
End Class
