''' <summary>
''' What the evaluator reports when an expression can't be computed.
''' </summary>
Public Class ErrorEventArgs
    Inherits EventArgs

    Private ReadOnly msMessage As String
    Private ReadOnly msExpression As String

    Public Sub New(ByVal sMessage As String, ByVal sExpression As String)
        msMessage = sMessage
        msExpression = sExpression
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return msMessage
        End Get
    End Property

    Public ReadOnly Property Expression() As String
        Get
            Return msExpression
        End Get
    End Property
End Class

''' <summary>
''' A call of a registered custom function: its name as registered and its evaluated arguments
''' (0-based; a String for text, a Double for a number).
''' </summary>
Public Class FunctionEventArgs
    Inherits EventArgs

    Private ReadOnly msName As String
    Private ReadOnly mParams As ArrayList

    Public Sub New(ByVal sName As String, ByVal oParams As ArrayList)
        msName = sName
        mParams = oParams
    End Sub

    Public ReadOnly Property FunctionName() As String
        Get
            Return msName
        End Get
    End Property

    Public ReadOnly Property FunctionParameter() As ArrayList
        Get
            Return mParams
        End Get
    End Property

    Public ReadOnly Property ParameterCnt() As Integer
        Get
            Return mParams.Count
        End Get
    End Property
End Class
