Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32

''' <summary>
''' Tool > Options (frmOptions) as the user fills it: OK sets the settings globals, the open
''' calculation window follows them, and the main window keeps them for the next start.
''' </summary>
Public Class OptionsTest
    Implements IDisposable

    Private ReadOnly mDir As String = CopySample("opt")
    Private mJs As FrmJs

    Public Sub New()
        gsPathName = mDir
        ResetSettings()
        StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseJs(mJs)
        CloseMain()
        ' The settings saved at close would be the next test's start.
        Registry.CurrentUser.DeleteSubKeyTree(ThisApp, False)
        ResetSettings()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>The settings globals as the program starts without saved settings.</summary>
    Private Shared Sub ResetSettings()
        gsClScj = Nothing : gsNewClScj = Nothing : gTextMode = 0 : giMSGFind = 0
        gbMsgDataAction = False : gbMsgAutoCR = False : gMsgCellBKColor = Color.Empty : giMsgCellBKWidth = 0
        giPrintWordWrap = 0 : gbPrintCellZoomPage = False : gbPrintCellCM = False
        giAddMode = 0 : giAddRow = 0 : gbAddJc = False : gbAddAutoDebh = False : gbAddClDj0 = False
        gbAddDy = False : giAddCljj = 0 : giAutoSaveTimer = 0
        gsUser = Nothing
        For i As Integer = 0 To 5
            gsSheetNo(i) = Nothing
        Next
    End Sub

    ''' <summary>Tool > Options, shown without blocking; the caller sets its controls and clicks OK.</summary>
    Private Function ShowOptions() As frmOptions
        Dim frm As New frmOptions
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>A project with quota 1D0001, whose materials include 标准砖 (千块, 200) in row 3 of msgCl.</summary>
    Private Sub OpenProjectWithBrick()
        mJs = OpenNewProject()
        TypeIn(mJs.msgDe, 2, 1, "1d1")
        TypeIn(mJs.msgDe, 3, 4, "25")
        mJs.TabJs.SelectedIndex = 1
        Application.DoEvents()
        Assert.Equal("标准砖", mJs.msgCl(3, 2))
    End Sub

    <Fact>
    Public Sub TheOpenCalculationFollowsBordersWrapAndQuantityMode()
        mJs = OpenNewProject()
        Dim frm As frmOptions = ShowOptions()
        frm.calcTxtWidth.Text = "2"
        frm.calcPicColor.BackColor = Color.Red
        frm.calcAutoCR.Checked = True
        frm.calcCheck3.Checked = True
        frm.cmdOk.PerformClick()
        Assert.True(frm.IsDisposed)

        For Each g As C1FlexGrid In New C1FlexGrid() {mJs.msgDe, mJs.msgCl, mJs.msgFy, mJs.msgZb, mJs.msgPrint}
            Assert.Equal(2, g.Styles.Normal.Border.Width)
            Assert.Equal(Color.Red.ToArgb(), g.Styles.Normal.Border.Color.ToArgb())
            Assert.Equal(2, g.Styles.Fixed.Border.Width)
            Assert.True(g.Styles.Normal.WordWrap)
        Next
        Dim tbb = CType(frmM.DotNetBar1.GetItem("tbbDataAction"), DevComponents.DotNetBar.ButtonItem)
        Assert.True(tbb.Checked)
        ' The quantity is taken as already divided by the quota's unit (10m3): 25 stays 25.
        TypeIn(mJs.msgDe, 2, 1, "1d1")
        TypeIn(mJs.msgDe, 3, 4, "25")
        Assert.Equal(25.0, CDbl(mJs.msgDe(3, 4)))
        Assert.Equal(25.0 * 1712.8, CDbl(mJs.msgDe(3, 9)), 6)
    End Sub

    <Fact>
    Public Sub TheChosenPriceFileGivesTheMarketPriceOfAMaterialMarked调差()
        OpenProjectWithBrick()
        ' The latest prices (dek\New.scj) hold another price; the chosen file comes first.
        File.WriteAllText(Path.Combine(mDir, "dek", "New.scj"), "[市场价]" & vbCrLf & "标准砖=240/千块" & vbCrLf)
        Dim sScj As String = Path.Combine(mDir, "prices.scj")
        File.WriteAllText(sScj, "[市场价]" & vbCrLf & "标准砖=250/千块" & vbCrLf)
        Dim frm As frmOptions = ShowOptions()
        frm.chkNewSCJ.Checked = True
        frm.chkNewSCJforFile.Checked = True
        frm.lblFileName.Text = sScj ' as the browse button's OpenFileDialog writes it
        frm.cmdOk.PerformClick()
        Assert.Equal(sScj, gsClScj)
        Assert.Equal(mDir & "\dek\New.scj", gsNewClScj)

        TypeIn(mJs.msgCl, 3, 1, "调差")
        Assert.Equal(250.0, CDbl(mJs.msgCl(3, 6)))
        ' A price typed over it keeps the mark.
        TypeIn(mJs.msgCl, 3, 6, "260")
        Assert.Equal("调差", mJs.msgCl(3, 1))
    End Sub

    <Fact>
    Public Sub ReopeningOptionsKeepsTheChosenPriceFile()
        Dim sScj As String = Path.Combine(mDir, "prices.scj")
        Dim frm As frmOptions = ShowOptions()
        frm.chkNewSCJforFile.Checked = True
        frm.lblFileName.Text = sScj
        frm.cmdOk.PerformClick()
        ' Opened again for another setting, the dialog shows the file and OK keeps it.
        frm = ShowOptions()
        Assert.True(frm.chkNewSCJforFile.Checked)
        Assert.Equal(sScj, frm.lblFileName.Text)
        frm.cmdOk.PerformClick()
        Assert.Equal(sScj, gsClScj)
    End Sub

    <Fact>
    Public Sub CustomFeeRatesGiveTheProfitOfTheNextProjects()
        Dim frm As frmOptions = ShowOptions()
        frm.txtName.Text = "某建筑公司"
        frm.oFy2.Checked = True
        frm.txtFy_0.Text = "0.5" : frm.txtFy_1.Text = "1.5" : frm.txtFy_2.Text = "7"
        frm.txtFy_3.Text = "2" : frm.txtFy_4.Text = "6" : frm.txtFy_5.Text = "30"
        frm.cmdOk.PerformClick()
        ' 利润 of a 基价 project (直接费 fees) and of a 装饰工程 project (人工费 fees).
        For Each k As Integer In {0, 5}
            NewProject("p" & k, k)
            mJs = OpenProject(gWork.Name & ".JZP")
            For r As Integer = 1 To mJs.msgFy.Rows.Count - 1
                If CStr(mJs.msgFy(r, 2)) = "利润" Then Assert.Equal(If(k = 0, 7.0, 30.0), CDbl(mJs.msgFy(r, 4)))
            Next
            CloseJs(mJs)
        Next
    End Sub

    <Fact>
    Public Sub SheetsAndUserLineStartTheNextProjectAndOutliveARestart()
        Dim sSheet As String = mDir & "\sheet\材料汇总A.sht"
        Dim frm As frmOptions = ShowOptions()
        frm.txtSheetClhz.Text = sSheet
        frm.txtName.Text = "某建筑公司"
        frm.oLX2.Checked = True ' the user is the contractor (施工单位)
        frm.cboQFJB.Text = "二级取费"
        frm.cboQFJB2.SelectedIndex = 2
        frm.Check2.Checked = True
        frm.Option2.Checked = True
        frm.Combo1.SelectedIndex = 2
        frm.calcAutoSaveTimer.Checked = True
        frm.calcTxtAutoSaveTimer.Text = "5"
        frm.calcTxtWidth.Text = "3"
        frm.calcPicColor.BackColor = Color.Blue
        frm.cmdOk.PerformClick()
        Assert.Equal("某建筑公司,1,二级取费,2,0,0,0,0,0,0,0", File.ReadAllText(Path.Combine(mDir, "user.ini")).TrimEnd())

        For pass As Integer = 1 To 2
            Assert.Equal(sSheet, gsSheetNo(1))
            Assert.True(gbAddJc)
            Assert.Equal(2, giAddMode)
            Assert.Equal(2, giAddRow)
            Assert.Equal(5, giAutoSaveTimer)
            Assert.Equal(3, giMsgCellBKWidth)
            Assert.Equal(Color.Blue.ToArgb(), gMsgCellBKColor.ToArgb())
            NewProject("p" & pass)
            Assert.Equal(sSheet, gWork.shtClhz)
            Assert.Equal("某建筑公司", gWork.SGDW)
            Assert.Equal("二级取费", gWork.QFJB)
            Assert.Equal(3, gWork.QFJB2)
            ' File > Exit, then the program started anew.
            frmM.Close()
            ResetSettings()
            StartMain()
        Next
    End Sub
End Class
