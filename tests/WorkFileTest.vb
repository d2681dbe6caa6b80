Imports System.IO

''' <summary>The project file (.JZP) as frmNewWork writes it and the main window reads it back, and
''' the file kinds the main window opens by.</summary>
Public Class WorkFileTest
    Implements IDisposable

    ''' <summary>
    ''' Checks that a project file written by JWork.WriteWork reads back field for field through
    ''' LoadWork, and that GetFileType sorts paths by extension. Each test gets its own temp folder
    ''' with a work subfolder, made in the constructor and deleted with all its contents in Dispose.
    ''' NewWork fills every field, and the tests write the file and then load it into gWork or a
    ''' fresh JWork. Files cut short and files that are missing must load as -1.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "jzp" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Only the work folder is made; the dek and sheet paths in NewWork are never created, and
        ' the tests compare them only as stored text.
        Directory.CreateDirectory(Path.Combine(mDir, "work"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>The fields as frmNewWork.cmdOK_Click fills them; returns the file it writes.</summary>
    Private Function NewWork(ByVal w As JWork) As String
        With w
            .Name = mDir & "\work\" & "办公楼"
            .DEKpathName = mDir & "\dek\" & "sample.mdb"
            .Explain = "说明"
            .Address = "市区"
            .GCLB = "三类"
            .JGLX = "砖混"
            .GCLX = "装饰工程"
            .GCLX2 = 2
            .DQLB = "六类"
            .DZSV = 2
            .JSDW = "建设单位"
            .JZMJ = 1234.5
            .QFJB = "-1"
            .QFJB2 = 2
            .SGCD = True
            .SGDW = "施工单位"
            .CalcDate = "2003年11月5日"
            .shtBranelix = mDir & "\sheet\工程计价表.sht"
            .shtClhz = mDir & "\sheet\材料汇总表.sht"
            .shtCltc = mDir & "\sheet\材料调差表.sht"
            .shtFyqd = mDir & "\sheet\工程取费表.sht"
            .shtBzsm = mDir & "\sheet\编制说明.sht"
            ' The returned path is Name plus ".JZP", the file both write and read use.
            Return .Name & ".JZP"
        End With
    End Function

    <Fact>
    Public Sub ProjectIsReadBackAsWritten()
        Dim w As New JWork
        Dim s As String = NewWork(w)
        Assert.Equal(0, w.WriteWork(s))

        ' Reset first, so the asserts can't pass on values left in the shared gWork.
        gWork.Reset()
        Assert.Equal(0, gWork.LoadWork(s))
        With gWork
            Assert.Equal(w.Name, .Name)
            Assert.Equal(w.DEKpathName, .DEKpathName)
            Assert.Equal("说明", .Explain)
            Assert.Equal("市区", .Address)
            Assert.Equal("三类", .GCLB)
            Assert.Equal("砖混", .JGLX)
            Assert.Equal("装饰工程", .GCLX)
            Assert.Equal(2S, .GCLX2)
            Assert.Equal("六类", .DQLB)
            Assert.Equal(2S, .DZSV)
            Assert.Equal("建设单位", .JSDW)
            Assert.Equal(1234.5, .JZMJ)
            Assert.Equal("-1", .QFJB)
            Assert.Equal(2S, .QFJB2)
            Assert.True(.SGCD)
            Assert.Equal("施工单位", .SGDW)
            Assert.Equal("2003年11月5日", .CalcDate)
            Assert.Equal(w.shtBranelix, .shtBranelix)
            Assert.Equal(w.shtClhz, .shtClhz)
            Assert.Equal(w.shtCltc, .shtCltc)
            Assert.Equal(w.shtFyqd, .shtFyqd)
            Assert.Equal(w.shtBzsm, .shtBzsm)
            ' NewWork never sets TableName, so it must read back empty.
            Assert.Equal("", .TableName)
        End With
        ' Read again while another program holds it open for reading.
        Using holder As New FileStream(s, FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.Equal(0, New JWork().LoadWork(s))
        End Using
    End Sub

    <Fact>
    Public Sub CutShortProjectFileGivesMinusOne()
        Dim w As New JWork
        Dim s As String = NewWork(w)
        w.WriteWork(s)
        Dim f As String = Path.Combine(mDir, "work", "办公楼.JZP")
        Dim bytes() As Byte = File.ReadAllBytes(f)
        ' ReDim Preserve to Length - 5 keeps indices 0 to Length - 5, dropping the last four
        ' bytes: 100 bytes become 96.
        ReDim Preserve bytes(bytes.Length - 5)
        File.WriteAllBytes(f, bytes)
        Assert.Equal(-1, New JWork().LoadWork(s))
        Assert.Equal(-1, New JWork().LoadWork(mDir & "\work\none.JZP"))
    End Sub

    <Fact>
    Public Sub FileKindIsTheLastThreeLetters()
        ' The extension is "Jzp" in mixed case, yet it gives 3.
        Assert.Equal(3S, GetFileType("D:\work\办公楼.Jzp"))
        Assert.Equal(2S, GetFileType("dek\sample.mdb"))
        Assert.Equal(1S, GetFileType("readme.txt"))
    End Sub

    <Fact>
    Public Sub ANewProjectWithNothingButItsNameIsWrittenAndReadBack()
        Dim w As New JWork, r As New JWork
        w.Name = mDir & "\work\新"
        Dim iWritten As Integer
        ' BoxesDuring closes any modal box shown during the write; "" means none appeared.
        Assert.Equal("", BoxesDuring(Sub() iWritten = w.WriteWork(w.Name & ".JZP")))
        Assert.Equal(0, iWritten)
        Assert.Equal(0, r.LoadWork(w.Name & ".JZP"))
        ' CalcDate and TableName were never set, and both come back empty.
        Assert.Equal({w.Name, "", ""}, {r.Name, r.CalcDate, r.TableName})
    End Sub
End Class
