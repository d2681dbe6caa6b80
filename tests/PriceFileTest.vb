Imports System.IO

''' <summary>The market-price file (dek\New.scj) as the calculation window reads and writes it through
''' GetIniFile / WriteIniFile and the kernel32 profile calls.</summary>
Public Class PriceFileTest
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "scj" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mScj As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(mDir, "dek"))
        mScj = mDir & "\dek\New.scj" ' as FrmJs.LoadAndClose.vb builds msScjName
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    <Fact>
    Public Sub SavedPriceIsReadBack()
        ' WriteData writes every non-zero market price on each save; ReadClScj reads it back.
        WriteIniFile("市场价", "钢筋 Φ10", "4000" & "/" & "t", mScj, 0)
        WriteIniFile("市场价", "钢筋 Φ10", "4100" & "/" & "t", mScj, 0)
        Assert.Equal("4100/t", GetIniFile("市场价", "钢筋 Φ10", "", mScj, 0))
        Assert.Equal(1, Split(File.ReadAllText(Path.Combine(mDir, "dek", "New.scj")), "钢筋").Length - 1)
    End Sub

    <Fact>
    Public Sub MissingPriceGivesDefault()
        Assert.Equal("", GetIniFile("市场价", "水泥", "", mScj, 0)) ' no file yet
        WriteIniFile("单位", "水泥", "kg*1000", mScj, 0)
        Assert.Equal("", GetIniFile("市场价", "水泥", "", mScj, 0)) ' only in another section
    End Sub

    <Fact>
    Public Sub UnitIsFoundWhateverItsCase()
        ' tbbSetDw stores the grid's unit as it is written, CalcClDatas asks for it upper-cased;
        ' were it not found, CalcClDatas would show frmDwChange again.
        WriteIniFile("单位", "t", "kg*1000", mScj, 0)
        Assert.Equal("kg*1000", GetIniFile("单位", "T", "", mScj, 0))
    End Sub
End Class
