' Opens a password-protected Jet database over OLE DB and runs queries, schema reads and
' write-backs on one shared command object; companion classes hold groups of table names. OpenDE
' must run first: it creates the connection and catCMD, which every query method reuses by
' overwriting CommandText, so calls must not overlap. OpenDE also reads the 'Number' row of the
' Other table, passes its stored value through PublicFunc.DES2 and compares the result with a
' fixed cutoff date; only when that check passes does it write back a fresh value and set the open
' flag. Query and update methods catch their own errors, report them through ShowErrMsg and return
' Nothing, False or partial results instead of throwing. FindCLandData turns a query result into
' tab-separated text and can optionally copy it into a grid and a string array.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid


Public Class DataADO


    Dim msDataBaseName As String
    Dim mbDataOpenFlag As Boolean
    ''' <summary>
    ''' Created empty in New so the Tables property does not return Nothing before a caller assigns
    ''' one.
    ''' </summary>
    Private mTables As DeTableNames '定额表名
    ''' <summary>
    ''' SetDETableName sets its CalcType to -1 when any of its four table names is empty.
    ''' </summary>
    Private mFuLuTable As DeTableName
    Private mFuLuTableFlag As Boolean
    ''' <summary>
    ''' Created in OpenDE; CloseDataBase closes it.
    ''' </summary>
    Private nDataConn As OleDb.OleDbConnection
    ''' <summary>
    ''' Stays Nothing until OpenDE creates it, so a query method called earlier throws inside its
    ''' outer Try and only reports the error.
    ''' </summary>
    Private catCMD As OleDb.OleDbCommand
    ''' <summary>
    ''' Used only by OpenQuery, which closes it after reading.
    ''' </summary>
    Private myReader As OleDb.OleDbDataReader
    ''' <summary>
    ''' Rebuilt on every query or update call and set back to Nothing afterwards.
    ''' </summary>
    Private Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds the DataSet only while OpenQueryT fills it.
    ''' </summary>
    Private mQuerySet As DataSet
    Private mTable As DataTable
    Private mvarDekName As String

    '返回和设置定额库是否分包括记录。如果为真，则分包时询问定额的记录。
    Public ReadOnly Property FuLuTableFlag() As Boolean
        Get
            Return mFuLuTableFlag
        End Get
    End Property

    ''' <summary>
    ''' Data source that OpenDE uses when it is called without an argument; cleared when opening
    ''' fails with an OleDbException.
    ''' </summary>
    Public Property DataBaseName() As String
        Get
            Return msDataBaseName
        End Get
        Set(ByVal Value As String)
            msDataBaseName = Value
        End Set
    End Property
    ''' <summary>
    ''' True only after OpenDE reaches its success path; CloseDataBase clears it.
    ''' </summary>
    Public ReadOnly Property DataOpenFlag() As Boolean
        Get
            Return mbDataOpenFlag
        End Get
    End Property

    '定额表名
    Public Property Tables() As DeTableNames
        Get
            Return mTables
        End Get
        Set(ByVal Value As DeTableNames)
            mTables = Value
        End Set
    End Property

    Public Property FuLuTable() As DeTableName
        Get
            Return mFuLuTable
        End Get
        Set(ByVal Value As DeTableName)
            mFuLuTable = Value
        End Set
    End Property

    Public ReadOnly Property DekName() As String

        Get
            Return mvarDekName
        End Get

    End Property
    '打开数据库，参数 DataName(有缺省值，为当前数据库名称）
    Public Function OpenDE(Optional ByVal DataName As String = "") As Integer

        Dim i As Integer
        Dim sDataConn As String '连接数据库的命令
        Dim Num As Date
        Dim MenDate As Date
        Dim tbl As DataTable
        Dim rw() As DataRow
        Dim xingshi As String
        Dim S As String
        Dim sDate As String
        Dim O_Str As String
        Dim obj As Object
        '-----------------------------------------------------

        If DataName = "" Then DataName = msDataBaseName

        ' The initial 1 survives only when one of the Catch blocks runs; every other path returns
        ' 2 or sets 0.
        i = 1 '定额元义: 0 为正常，1表示 不是定额数据库
        ' gsDataPass is global and is rewritten in place into a connection-string fragment. The
        ' rewritten value is far longer than 13 characters, so later calls do not wrap it a second
        ' time.
        If Len(gsDataPass) < 13 Then
            gsDataPass = ";jet oledb:database Password=" & gsDataPass & "a" & "8"
            gsDataPass = gsDataPass & "SS;"
        End If
        sDataConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName & gsDataPass
        '打开定额库
        Try
            nDataConn = New OleDb.OleDbConnection(sDataConn)
            ' The command is created before Open so that OpenQueryT at the next step can use it.
            catCMD = nDataConn.CreateCommand()
            nDataConn.Open()
            S = "select * from Other"
            tbl = Me.OpenQueryT(S)
            sDate = "O_Name='Number'"
            ' Select returns an array; with no matching row UBound gives -1 and OpenDE returns 2.
            rw = tbl.Select(sDate)
            MenDate = CDate("12/01/2003")

            '--------------------- 下面
            sDate = DateString
            If UBound(rw) >= 0 Then
                obj = rw(0).Item("O_Value")
                ' A Null value, or text that CDate cannot parse, falls back to Today, which is
                ' then compared against the cutoff like a decoded date.
                If IsDBNull(obj) Then
                    Num = Today
                Else
                    O_Str = obj.ToString
                    S = PublicFunc.DES2(O_Str)
                    Try
                        Num = CDate(S)
                    Catch
                        Num = Today
                    End Try
                End If
                ' A later date returns 2 at once, without updating the row or setting
                ' DataOpenFlag.
                If Num > MenDate Then
                    i = 2
                    Return i
                Else
                    xingshi = PublicFunc.DES1(sDate)
                    ' OLE DB binds '?' by position, so the name given to the parameter below is
                    ' only a label.
                    S = "Update Other Set o_value=? where o_name='number'"
                    Dim StupdateComm As New OleDb.OleDbCommand(S, nDataConn)
                    StupdateComm.Parameters.AddWithValue("o_value", xingshi)
                    StupdateComm.ExecuteNonQuery()
                End If
            Else
                i = 2
                Return i
            End If
            i = 0
            mbDataOpenFlag = True
        Catch ex As System.IndexOutOfRangeException
            ' An IndexOutOfRangeException is reported as the database already being open; the
            ' function then returns 1.
            MessageBox.Show("数据库已经打开!")
        Catch ex As OleDb.OleDbException
            MessageBox.Show("不能打开数据库" & DataName & " !" & vbCrLf & ex.Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Clearing the name makes a later OpenDE() call with no argument use an empty data
            ' source.
            msDataBaseName = ""
        Catch
            ShowErrMsg()
        End Try
        Return i
    End Function

    '设置定额表内容,返回分了几个表
    Private Function SetDETableName(ByVal sTBLName As String(), ByVal sTBLSets As String(,), ByVal iA As Integer) As Integer
        Dim bP2 As Boolean
        Dim iI, iT, iJ, iK, iOk As Integer
        Dim tLen As Integer
        Dim oLen As Integer
        Dim sO As String
        Dim sT As String

        tLen = Len("DE")
        iT = 0
        iOk = -1
        ' The appendix group counts as incomplete when any of its four names is empty, and is
        ' marked with CalcType -1.
        If mFuLuTable.DeTable = "" Or mFuLuTable.ClTable = "" Or mFuLuTable.DataTable = "" Or mFuLuTable.DirTable = "" Then
            mFuLuTable.CalcType = -1
        End If
        For iI = 0 To iA

            If sTBLName(iI) <> "" Then
                If Left(sTBLName(iI), tLen) = "DE" Then '存在记录
                    sTBLSets(iT, 0) = sTBLName(iI)
                    ' iJ counts the DE name itself plus each suffix match found below, so a full
                    ' set reaches 4; it relies on being reset to 0 at the end of each group.
                    iJ = iJ + 1
                    '下面的体现定额名
                    sO = Right(sTBLName(iI), Len(sTBLName(iI)) - tLen)
                    oLen = Len(sO)
                    ' Blanking the DE name stops it from matching its own suffix in the inner scan
                    ' and from starting a second group.
                    sTBLName(iI) = ""

                    bP2 = False
                    For iK = 0 To iA
                        If sTBLName(iK) <> "" Then
                            ' For suffix "2000", "DATA2000" ends with it and leaves the prefix
                            ' "DATA", which selects column 2.
                            If Right(sTBLName(iK), oLen) = sO Then

                                sT = Left(sTBLName(iK), Len(sTBLName(iK)) - oLen)
                                Select Case sT
                                    Case "CL"
                                        sTBLSets(iT, 1) = sTBLName(iK)
                                        bP2 = True
                                    Case "DATA"
                                        sTBLSets(iT, 2) = sTBLName(iK)
                                    Case "DIR"
                                        sTBLSets(iT, 3) = sTBLName(iK)
                                    Case Else
                                        ' A same-suffix name with any other prefix jumps past the
                                        ' iJ increment, so it does not count toward the set.
                                        GoTo bp3
                                End Select

                                iJ = iJ + 1
                            End If
                        End If
bp3:
                    Next
                    ' Only complete sets advance iT; an incomplete set leaves iT unchanged, so the
                    ' next DE name writes into the same row.
                    If iJ = 4 Then
                        iOk = iOk + 1
                        iT = iT + 1
                    ElseIf iJ = 3 And bP2 = False Then
                        For iK = 0 To iA
                            If Left(sTBLName(iK), 2) = "CL" Then
                                If InStr(sTBLName(iK), sO) <> 0 Then
                                    sTBLSets(iT, 1) = sTBLName(iK)
                                    iOk = iOk + 1
                                    iT = iT + 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    iJ = 0
                End If
            End If
        Next
        SetDETableName = iOk
    End Function

    '打开一个查询；返回查询到的记录的字符串数组。(包括字段名称)
    Public Function OpenQuery(ByVal sCommandText As String, Optional ByVal sFGF As String = "|") As String()
        Dim sCo As String() ' "|"表示分隔符
        Dim i, j As Integer
        Dim sT, sO As String
        Try
            catCMD.CommandText = sCommandText
            Try
                myReader = catCMD.ExecuteReader()
                ' i is the last field index; the loop below joins fields 0 to i-1 with the
                ' separator, and the last field is appended without one.
                i = myReader.FieldCount - 1
                '逐条记录赋值。
                Dim k As Integer
                k = 0
                While myReader.Read()
                    '添加一个空数组
                    ReDim Preserve sCo(k)
                    sO = ""
                    For j = 0 To i - 1
                        If myReader.IsDBNull(j) Then
                            '为空
                            sT = ""
                        Else
                            sT = myReader.Item(j)
                        End If
                        sO = sO & sT & sFGF
                    Next
                    ' After the For loop j equals i, so this reads the last field; with a single
                    ' field the loop is skipped and j stays 0.
                    If myReader.IsDBNull(j) Then
                        '为空
                        sT = ""
                    Else
                        sT = myReader.Item(j)
                    End If
                    sO = sO & sT '不加入分隔符
                    sCo(k) = sO
                    k = k + 1
                End While

            Catch
                ' If reading fails midway, the rows collected so far are still returned.
                ShowErrMsg()
            End Try
            If Not myReader Is Nothing Then myReader.Close()
            Return sCo
        Catch
            ShowErrMsg()
            Exit Function
        End Try
    End Function
    '完成一个查询；返回表。
    Public Function OpenQueryT(ByVal sCommandText As String) As DataTable
        Dim rtn As DataTable

        Try
            catCMD.CommandText = sCommandText
            Try
                Adapter = New OleDb.OleDbDataAdapter
                Adapter.SelectCommand = catCMD
                mQuerySet = New DataSet()
                Adapter.Fill(mQuerySet)
                rtn = mQuerySet.Tables(0)
            Catch
                ShowErrMsg()
            End Try
        Catch
            ShowErrMsg()
        End Try
        ' Only the class's own references are cleared; the returned table stays usable by the
        ' caller.
        mQuerySet = Nothing
        Adapter = Nothing
        Return rtn
    End Function

    '完成一个查询; sName表名称，是可选的。
    Public Sub OpenQueryT(ByVal sCommandText As String, ByVal mDataSet As DataSet, Optional ByVal sName As String = "")

        Try
            catCMD.CommandText = sCommandText
            Try
                Adapter = New OleDb.OleDbDataAdapter
                Adapter.SelectCommand = catCMD
                If sName = "" Then
                    Adapter.Fill(mDataSet)
                Else
                    Adapter.Fill(mDataSet, sName)
                End If
            Catch
                ShowErrMsg()
            End Try
        Catch
            ShowErrMsg()
        End Try
        Adapter = Nothing
    End Sub

    ''' <summary>
    ''' FillSchema with SchemaType.Mapped returns a table that has columns and key information but
    ''' no rows; it returns Nothing on failure.
    ''' </summary>
    Public Function GetTableSchema(ByVal sCommandText As String) As DataTable
        Dim rtn As DataTable

        Try
            catCMD.CommandText = sCommandText
            Try
                Adapter = New OleDb.OleDbDataAdapter
                Adapter.SelectCommand = catCMD
                Dim mDataTable As New DataTable
                rtn = Adapter.FillSchema(mDataTable, SchemaType.Mapped)
            Catch
                ShowErrMsg()
            End Try
        Catch
            ShowErrMsg()
        End Try
        Adapter = Nothing
        Return rtn
    End Function


    ''' <summary>
    ''' sCommandText must be the SELECT that produced mDataTable, because OleDbCommandBuilder
    ''' derives the INSERT, UPDATE and DELETE commands from it, and that needs a primary key or
    ''' unique column. Rows are written according to their RowState, and the function returns True
    ''' only if Update finishes.
    ''' </summary>
    Public Function UpDateData(ByVal sCommandText As String, ByVal mDataTable As DataTable) As Boolean
        Dim rtn As Boolean
        Dim mCB As OleDb.OleDbCommandBuilder
        Try
            catCMD.CommandText = sCommandText
            Try
                '为写入给ADO 赋值。
                Adapter = New OleDb.OleDbDataAdapter(catCMD)
                mCB = New OleDb.OleDbCommandBuilder(Adapter)
                Adapter.Update(mDataTable)
                rtn = True

            Catch
                ShowErrMsg()
            End Try
        Catch
            ShowErrMsg()
        End Try
        Adapter = Nothing
        Return rtn
    End Function

    '完成一个查询。
    Public Function UpDateData(ByVal sCommandText As String, ByVal mDataSet As DataSet, ByVal sName As String) As Boolean
        Dim rtn As Boolean
        Dim mCB As OleDb.OleDbCommandBuilder

        Try
            catCMD.CommandText = sCommandText
            Try
                Adapter = New OleDb.OleDbDataAdapter(catCMD)
                mCB = New OleDb.OleDbCommandBuilder(Adapter)
                Adapter.Update(mDataSet, sName)
                rtn = True
            Catch
                ShowErrMsg()
            End Try
        Catch
            ShowErrMsg()
        End Try
        Adapter = Nothing
        Return rtn
    End Function

    ''' <summary>
    ''' Only 0 and 2 have their own labels; every other code, including 1, gives the third label.
    ''' IntCLType maps that label back to 1, so a code such as 5 comes back as 1.
    ''' </summary>
    Public Shared Function StrCLType(ByVal iType As Integer) As String
        Select Case iType
            Case (0)
                Return ("人工")
            Case (2)
                Return ("机械")
            Case Else
                Return ("材料")
        End Select
    End Function

    ''' <summary>
    ''' Inverse of StrCLType: any unrecognised text maps to 1.
    ''' </summary>
    Public Shared Function IntCLType(ByVal sStr As String) As Integer
        Select Case sStr
            Case ("人工")
                Return (0)
            Case ("机械")
                Return (2)
            Case Else
                Return (1)
        End Select
    End Function

    ''' <summary>
    ''' Codes 1 to 4 map to material labels; anything else gives an empty string, which IntCLLx maps
    ''' back to 0.
    ''' </summary>
    Public Shared Function StrCLLx(ByVal iType As Integer) As String
        Select Case iType
            Case (1)
                Return ("钢材")
            Case (2)
                Return ("木材")
            Case (3)
                Return ("圆木")
            Case (4)
                Return ("水泥")
            Case Else
                Return ("")
        End Select
    End Function

    ''' <summary>
    ''' Inverse of StrCLLx: any text other than the four labels, including an empty string, maps to
    ''' 0.
    ''' </summary>
    Public Shared Function IntCLLx(ByVal sStr As String) As Integer
        Select Case sStr
            Case ("钢材")
                Return (1)
            Case ("木材")
                Return (2)
            Case ("圆木")
                Return (3)
            Case ("水泥")
                Return (4)
            Case Else
                Return (0)
        End Select
    End Function


    '依据standard 在定额库中查询定额编号，并把查到的定额用材料的信息赋值到fgcl 上。
    Public Function FindCLandData(ByVal sDebh As String, ByVal sQuery As String, _
    Optional ByRef fgCl As C1FlexGrid = Nothing, _
    Optional ByRef msCl As String() = Nothing) As String
        ' Returns every record of sQuery as fields ending in tabs, with records joined by "|". It
        ' returns Nothing when sDebh or sQuery is empty, and "|" when the query fails.
        Dim i, j As Integer
        Dim s, sT As String
        Dim sO, sOt As String
        Dim iT As Int16
        Dim iB As Integer
        Dim bP As Boolean
        Dim mrows As Integer
        Dim bP1, bP2 As Boolean
        Dim tbl As DataTable
        Dim obj As Object
        Dim row As DataRow
        Dim iNeed As Integer  '控制呈现什么信息。
        '第1位,控制 fgCl赋值
        '第2位,控制 msCl赋值。

        If sDebh = "" Then Exit Function
        If sQuery = "" Then Exit Function
        bP1 = False
        bP2 = False
        iNeed = 0
        If Not fgCl Is Nothing Then iNeed = iNeed + 1
        ' iNeed is a bitmask: bit 1 fills the grid and bit 2 fills the array, so passing Nothing
        ' for either one skips it.
        If Not msCl Is Nothing Then iNeed = iNeed + 2

        '----

        tbl = Me.OpenQueryT(sQuery)

        ' Replaces the caller's array through ByRef; when the query returns no rows it is left
        ' with a single Nothing element.
        If (iNeed And 2) <> 0 Then ReDim msCl(0)
        If Not tbl Is Nothing Then
            With tbl
                mrows = .Rows.Count
                For i = 0 To mrows - 1
                    '把一个记录完全填入fgCL与msCl()  
                    '数量、经调、未计价、材料类型
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 0) = i + 1
                    '名称
                    obj = .Rows(i)("xmname")
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 1) = obj
                    s = s & obj & vbTab
                    '单位
                    obj = .Rows(i)("dy")
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 2) = obj
                    s = s & obj & vbTab
                    '单价
                    obj = .Rows(i)("dj")
                    If IsDBNull(obj) Then
                        sT = "0.00"
                    Else
                        ' Only the text form is rounded to two decimals; the grid receives the raw
                        ' value.
                        sT = Format(obj, "0.00")
                    End If
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 3) = obj
                    s = s & sT & vbTab
                    '定额用量
                    obj = .Rows(i)("data")
                    If IsDBNull(obj) Then
                        sT = "0.000"
                    Else
                        sT = obj
                    End If
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 4) = obj
                    s = s & sT & vbTab
                    '材料类型
                    obj = .Rows(i)("type")
                    ' A Null type becomes 1, so StrCLType gives the material label.
                    If IsDBNull(obj) Then obj = 1
                    sT = StrCLType(obj)
                    If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 5) = sT
                    s = s & sT & vbTab
                    '未计价
                    If bP1 = False Then
                        Try
                            ' A missing column makes the DataRow indexer throw ArgumentException;
                            ' bP1 then skips this column for every later row, and the failing row
                            ' gets no entry for it.
                            obj = .Rows(i)("CLjj")
                            If IsDBNull(obj) OrElse CInt(obj) = 0 Then
                                sT = "计价"
                            Else
                                sT = "未计价"
                            End If
                            If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 6) = sT
                            s = s & sT & vbTab
                        Catch ex As System.ArgumentException
                            bP1 = True
                        End Try
                    End If

                    '材料类型
                    If bP2 = False Then
                        Try
                            ' Handled the same way as CLjj above, using bP2.
                            obj = .Rows(i)("Lx")
                            If IsDBNull(obj) Then
                                sT = ""
                            Else
                                sT = StrCLLx(obj)
                            End If
                            If (iNeed And 1) <> 0 Then fgCl.Item(i + 1, 7) = sT
                            s = s & sT & vbTab
                        Catch ex As System.ArgumentException
                            bP2 = True
                        End Try
                    End If
                    ' Appends a grid row so that row i + 2 exists for the next record.
                    If (iNeed And 1) <> 0 Then fgCl.AddItem("")
                    If (iNeed And 2) <> 0 Then
                        ReDim Preserve msCl(i)
                        msCl(i) = s
                    End If
                    ' Worked example: xmname "X", dy "m", dj 3.5, Null data, type 0 and no CLjj or
                    ' Lx columns give "X", "m", "3.50", "0.000" and the type label, each followed
                    ' by a tab, and then "|".
                    sO = sO & s & "|"
                    s = ""
                Next
            End With
            Return sO
        Else
            Return "|"
        End If
    End Function

    Public Sub CloseDataBase()
        ' Errors are ignored, so calling this before OpenDE, while nDataConn is still Nothing,
        ' still clears the flag.
        On Error Resume Next

        nDataConn.Close()
        mbDataOpenFlag = False
    End Sub

    ''' <summary>
    ''' Creates empty name holders; the connection and command stay Nothing until OpenDE runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mbDataOpenFlag = False
        mTables = New DeTableNames
        mFuLuTable = New DeTableName
    End Sub


End Class


''' <summary>
''' 该类用来管理一组表名称的定额，在这种情况下，完成一个定额。
''' </summary>
Public Class DeTableName
    Private msClTable As String ' 材料表
    Private msDeTable As String ' 定额表
    Private msDataTable As String ' 数据表
    Private msDirTable As String ' 目录表
    Private msDescription As String ' 描述
    ''' <summary>
    ''' SetDETableName sets this to -1 on the appendix group when any of its four table names is
    ''' empty.
    ''' </summary>
    Private mshCalcType As Int16 '按那种计算模式
    Private mbOpenFlag As Boolean '该定额是不是工作定额组

    Public Property ClTable() As String
        Get
            Return msClTable
        End Get
        Set(ByVal Value As String)
            msClTable = Value
        End Set
    End Property
    Public Property DeTable() As String
        Get
            Return msDeTable
        End Get
        Set(ByVal Value As String)
            msDeTable = Value
        End Set
    End Property
    Public Property DataTable() As String
        Get
            Return msDataTable
        End Get
        Set(ByVal Value As String)
            msDataTable = Value
        End Set
    End Property
    Public Property DirTable() As String
        Get
            Return msDirTable
        End Get
        Set(ByVal Value As String)
            msDirTable = Value
        End Set
    End Property
    Public Property CalcType() As Int16
        Get
            Return mshCalcType
        End Get
        Set(ByVal Value As Int16)
            mshCalcType = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return msDescription
        End Get
        Set(ByVal Value As String)
            msDescription = Value
        End Set
    End Property
    Public Property OpenFlag() As Boolean
        Get
            Return mbOpenFlag
        End Get
        Set(ByVal Value As Boolean)
            mbOpenFlag = Value
        End Set
    End Property

End Class
''' <summary>
''' The same keyed, one-based Collection wrapper as CollForms, but for DeTableName groups; a
''' duplicate key throws on Add.
''' </summary>
Public Class DeTableNames
    Dim collDeTableName As New Collection
    Public Sub Add(ByVal DeTableName As DeTableName, Optional ByVal index As String = Nothing)
        collDeTableName.Add(DeTableName, index)
    End Sub
    Public Sub Remove(ByVal index As Integer)
        collDeTableName.Remove(index)
    End Sub
    Public Sub Remove(ByVal index As String)
        collDeTableName.Remove(index)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As DeTableName
        Get
            Item = collDeTableName.Item(index)
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal index As String) As DeTableName
        Get
            Item = collDeTableName.Item(index)
        End Get
    End Property
    ReadOnly Property Count() As Integer
        Get
            Count = collDeTableName.Count
        End Get
    End Property

End Class
