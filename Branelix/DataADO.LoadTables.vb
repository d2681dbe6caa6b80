Option Strict Off
Option Explicit On


Partial Public Class DataADO

    ''' <summary>
    ''' Reads the table sets of the library OpenDE opened. FuLuTable gets FuLuDE, FuLuCL,
    ''' FuLuDATA and FuLuDIR, and FuLuTableFlag is True when all four exist. Tables gets one
    ''' DeTableName per complete DE/CL/DATA/DIR set, keyed by the suffix after "DE" (DEJZ gives
    ''' "JZ"), the text that heads the calculation window's title. DekName is the first row of
    ''' Sub.DekName. Returns the number of sets.
    ''' </summary>
    Public Function LoadTables() As Integer
        Dim tbl As DataTable
        Dim sTBLName() As String
        Dim sTBLSets(,) As String
        Dim iA, i, iOk As Integer
        Dim bSub As Boolean
        Dim sT As String
        Dim sDek() As String
        Dim tn As DeTableName

        tbl = nDataConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        iA = tbl.Rows.Count - 1
        ReDim sTBLName(iA)
        ' The appendix set is filled first: SetDETableName marks it CalcType -1 when one of its
        ' four names is missing.
        mFuLuTable = New DeTableName
        For i = 0 To iA
            sT = tbl.Rows(i).Item("TABLE_NAME")
            sTBLName(i) = sT
            Select Case UCase(sT)
                Case "FULUDE"
                    mFuLuTable.DeTable = sT
                Case "FULUCL"
                    mFuLuTable.ClTable = sT
                Case "FULUDATA"
                    mFuLuTable.DataTable = sT
                Case "FULUDIR"
                    mFuLuTable.DirTable = sT
                Case "SUB"
                    bSub = True
            End Select
        Next
        mFuLuTableFlag = mFuLuTable.DeTable <> "" And mFuLuTable.ClTable <> "" And mFuLuTable.DataTable <> "" And mFuLuTable.DirTable <> ""

        ReDim sTBLSets(iA, 3)
        iOk = SetDETableName(sTBLName, sTBLSets, iA)
        mTables = New DeTableNames
        For i = 0 To iOk
            tn = New DeTableName
            tn.DeTable = sTBLSets(i, 0)
            tn.ClTable = sTBLSets(i, 1)
            tn.DataTable = sTBLSets(i, 2)
            tn.DirTable = sTBLSets(i, 3)
            mTables.Add(tn, Mid(tn.DeTable, 3))
        Next

        mvarDekName = ""
        If bSub Then
            sDek = OpenQuery("select Sub.DekName from Sub", "|")
            If Not sDek Is Nothing Then mvarDekName = sDek(0)
        End If
        Return iOk + 1
    End Function

End Class
