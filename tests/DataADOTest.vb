Imports System.IO
Imports C1.Win.C1FlexGrid

''' <summary>
''' DataADO on a fresh copy of the sample library, as the program uses it: OpenDE refuses the
''' library (its Other row 'Number' has no value), and the work behind the check runs on the
''' connection OpenDE left open.
''' </summary>
Public Class DataADOTest
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test has its own copied folder and its own
    ''' DataADO. Dispose closes the connection and then deletes the folder.
    ''' </summary>
    Private ReadOnly mDir As String
    Private ReadOnly mFile As String
    Private ReadOnly mData As New DataADO

    Public Sub New()
        mDir = CopySample("branelix-data-")
        mFile = Path.Combine(mDir, "dek", "sample.mdb")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the connection that OpenDE leaves open, even after refusing the library, before
        ' the copied folder is removed.
        mData.CloseDataBase()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' Opens the library even though OpenDE refuses it (answering 2), then loads its table sets.
    ''' Every test that queries the JZ tables starts here.
    ''' </summary>
    Private Function TableSet() As DeTableName
        Assert.Equal(2, mData.OpenDE(mFile))
        mData.LoadTables()
        Return mData.Tables("JZ")
    End Function

    <Fact>
    Public Sub OpenDERefusesTheSampleLibraryAndLeavesItsNumberRow()
        Assert.Equal(2, mData.OpenDE(mFile))
        ' After the refusal the flag stays False, yet the query below still runs on the open
        ' connection.
        Assert.False(mData.DataOpenFlag)
        Dim other As DataTable = mData.OpenQueryT("select * from Other")
        Assert.Equal(1, other.Rows.Count)
        Assert.True(IsDBNull(other.Rows(0).Item("O_Value")))
    End Sub

    <Fact>
    Public Sub LoadTablesGivesTheTableSetTheFuLuSetAndTheLibraryName()
        Assert.Equal(2, mData.OpenDE(mFile))
        Assert.Equal(1, mData.LoadTables())
        Assert.Equal(1, mData.Tables.Count)
        Dim t As DeTableName = mData.Tables("JZ")
        Assert.Equal({"DEJZ", "CLJZ", "DATAJZ", "DIRJZ"}, {t.DeTable, t.ClTable, t.DataTable, t.DirTable})
        Assert.True(mData.FuLuTableFlag)
        With mData.FuLuTable
            Assert.Equal({"FuLuDE", "FuLuCL", "FuLuDATA", "FuLuDIR"}, {.DeTable, .ClTable, .DataTable, .DirTable})
            Assert.Equal(0S, .CalcType)
        End With
        Assert.Equal("sample", mData.DekName)
    End Sub

    <Fact>
    Public Sub FindCLandDataFillsTheMaterialsOfAQuotaCode()
        Dim t As DeTableName = TableSet()
        ' The query FrmJs builds when a quota code is typed in (FrmJs.GridEvents.vb).
        Dim s As String = "SELECT " & t.ClTable & ".xmname, " & t.ClTable & ".dy, " & t.ClTable & ".dj, " & t.DataTable & ".data, " & t.DataTable & ".type, " & t.DataTable & ".CLjj, " & t.ClTable & ".Lx FROM " & t.ClTable & "," & t.DataTable & " WHERE(" & t.ClTable & ".clID=" & t.DataTable & ".clID AND " & t.DataTable & ".debh='1D0001')"
        Dim fgCl As New C1FlexGrid
        fgCl.Rows.Count = 2
        fgCl.Cols.Count = 8

        ' Fills fgCl from the query, one grid row per material. It returns the same rows as text:
        ' fields separated by tabs, each row ended by a bar.
        Dim sCl As String = mData.FindCLandData("1D0001", s, fgCl, Nothing)

        Assert.Equal(7, fgCl.Rows.Count)
        Assert.Equal("标准砖", fgCl.Item(2, 1))
        Assert.Equal("千块", fgCl.Item(2, 2))
        Assert.Equal(200.0, fgCl.Item(2, 3))
        Assert.Equal(5.24, fgCl.Item(2, 4))
        Assert.Equal("材料", fgCl.Item(2, 5))
        Assert.Equal("计价", fgCl.Item(2, 6))
        ' The first text row is 综合工日, with its quantity written to two decimals (30.00). Its last
        ' field is empty, just before the bar.
        Assert.StartsWith("综合工日" & vbTab & "工日" & vbTab & "30.00" & vbTab & "12" & vbTab & "人工" & vbTab & "计价" & vbTab & vbTab & "|", sCl)
        ' The quota's price is the sum of its materials' prices times their quantities.
        Dim de As DataTable = mData.OpenQueryT("SELECT * FROM " & t.DeTable & " WHERE(" + t.DeTable + ".debh='1D0001')")
        Dim sum As Double
        ' Multiplies quantity (column 3) by price (column 4) over rows 1 to 5. Row 2 alone adds
        ' 200 × 5.24 = 1048.
        For i As Integer = 1 To 5
            sum += fgCl.Item(i, 3) * fgCl.Item(i, 4)
        Next
        Assert.Equal(CDbl(de.Rows(0).Item("jj")), sum, 6)
    End Sub

    <Fact>
    Public Sub OpenQueryTReadsTheFeeRatesOfANewProject()
        TableSet()
        ' FrmJs.ReadFees.vb's query for the new-project defaults 建筑工程, 三类.
        Dim rs As DataTable = mData.OpenQueryT("SELECT * From FL_GCLB_ZJ WHERE FL_GCLB_ZJ.GCLX='建筑工程三类';")
        Assert.Equal(1, rs.Rows.Count)
        Assert.Equal(3.0, rs.Rows(0).Item("qtzjf1"))
        Assert.Equal(2.0, rs.Rows(0).Item("lsssf"))
    End Sub

    <Fact>
    Public Sub UpDateDataAddsAMaterialThatANewQuerySees()
        Dim t As DeTableName = TableSet()
        ' The way frmAdd adds a material: the new clid is max(clid) + 1.
        Dim sql As String = "SELECT * FROM " & t.ClTable & " ORDER BY xmname ASC"
        Dim ds As New DataSet
        mData.OpenQueryT(sql, ds, "CL")
        ' OpenQuery returns one string per row, with the fields joined by the separator. Element 0
        ' holds the single max value.
        Dim mlClID As Long = CLng(mData.OpenQuery("select max(clid) from " & t.ClTable, "|")(0))
        With ds.Tables("CL").Columns("clid")
            ' Seeded at max(clid) + 1, the added row's clid comes after every stored key.
            .AutoIncrement = True
            .AutoIncrementSeed = mlClID + 1
            .AutoIncrementStep = 1
        End With
        Dim r As DataRow = ds.Tables("CL").NewRow
        r.Item("xmname") = "钢筋"
        r.Item("Dy") = "t"
        r.Item("Dj") = "4100"
        ' As the check below shows, IntCLLx maps 钢材 to 1.
        r.Item("lx") = DataADO.IntCLLx("钢材")
        ds.Tables("CL").Rows.Add(r)

        ' Writes the DataSet's added row back through the select text in sql.
        Assert.True(mData.UpDateData(sql, ds, "CL"))

        Dim seen As String() = mData.OpenQuery("select clid, dy, dj, lx from " & t.ClTable & " where xmname='钢筋'", "|")
        ' If max(clid) were 40, for example, the row would read 41|t|4100|1.
        Assert.Equal({(mlClID + 1) & "|t|4100|1"}, seen)
    End Sub

    <Fact>
    Public Sub TableSetsAddedWithoutAKeyAreKeptByPosition()
        Dim c As New DeTableNames, t As New DeTableName
        c.Add(New DeTableName)
        c.Add(t)
        ' The second item added without a key is item 2, so positions count from 1.
        Assert.Same(t, c(2))
    End Sub
End Class
