' Handles printing, toolbar commands, script functions and autosave for the form. When msgPrint
' prints, each page gets a title, three header texts and three footer texts around the margin box,
' plus a border sized from the current page's height; PrintOutEnd then restores the margins and
' empties the print grid. ExecuteCommand turns toolbar command strings into calls to the form's
' edit routines. oJsc_CustomFunction answers the script functions CELL and FIND by reading the
' data grids, using IntMSG to turn area codes into grid indexes. The autosave timer counts ticks
' and saves after a configured number of them.
Imports System.Drawing.Printing
Imports System.Threading
Imports Microsoft.Win32

Imports Calc

Partial Public Class FrmJs
    Inherits System.Windows.Forms.Form

#Region "---------------------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Puts back the top and bottom margins saved by the caller and cuts msgPrint down to one row
    ''' and one column, dropping what was loaded into it for printing.
    ''' </summary>
    Private Sub PrintOutEnd(ByVal MSG As C1.Win.C1FlexGrid.C1FlexGrid, ByVal oldTop As Integer, ByVal oldBottom As Integer)
        Me.msgPageSetting.Margins.Top = oldTop
        Me.msgPageSetting.Margins.Bottom = oldBottom
        With Me.msgPrint
            .Cols.Count = 1
            .Rows.Count = 1
        End With
    End Sub

    Private Sub msgprint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles msgPrint.PrintPage
        Dim title As msgFormat, mrectf As RectangleF, mformat As StringFormat, i, iAlign As Integer, x, y, mx, my As Single
        Dim mRect1 As Rectangle, penColor As Color, penWidth As Integer
        '打印标题
        title = Me.mPrintSheet.Caption
        ' The title goes above the margin box, with the header row below it. For example, with Top
        ' 100, a font height of 20 and a DirHeight of 15, the title starts at 100-20-10-15=55 and
        ' the header row at 55+30=85.
        mx = e.MarginBounds.Left : my = e.MarginBounds.Top - title.CellFont.GetHeight - 10 - Me.mPrintSheet.DirHeight
        mrectf = New RectangleF(mx, my, e.MarginBounds.Width - 10, e.MarginBounds.Height)
        mformat = New StringFormat
        iAlign = title.CellAlignment
        'DrawString(string, font, brush, layoutRectangle, format)
        Me.miPages = Me.msgPrint.PrintParameters.PageCount
        ' PageNumber is 1-based, so the border below reads mPageHeight(miThePage - 1).
        Me.miThePage = Me.msgPrint.PrintParameters.PageNumber
        ' Swaps 1 and 2 before the value is used as a StringAlignment (0 Near, 1 Center, 2 Far),
        ' so a cell alignment of 1 prints Far and 2 prints Center; other values pass through
        ' unchanged.
        If iAlign = 1 Then
            iAlign = 2
        ElseIf iAlign = 2 Then
            iAlign = 1
        End If
        mformat.Alignment = iAlign
        Using br As New SolidBrush(title.CellColor)
            e.Graphics.DrawString(OutText(title.Text, Nothing), title.CellFont, br, mrectf, mformat)
        End Using
        '方向
        my += title.CellFont.GetHeight + 10
        mrectf.Y = my
        ' The loop counter doubles as the StringAlignment: item 0 is drawn at the left, 1 in the
        ' centre and 2 at the right, all in the same rectangle.
        For i = 0 To 2
            mformat.Alignment = i
            Using br As New SolidBrush(Me.mPrintSheet.cDir(i).CellColor)
                e.Graphics.DrawString(OutText(Me.mPrintSheet.cDir(i).Text, Nothing), Me.mPrintSheet.cDir(i).CellFont, br, mrectf, mformat)
            End Using
        Next
        ' The footer texts start at MarginBounds.Bottom, so they print below the margin box.
        my = e.MarginBounds.Bottom
        mrectf.Y = my
        For i = 0 To 2
            mformat.Alignment = i
            Using br As New SolidBrush(Me.mPrintSheet.cEnd(i).CellColor)
                e.Graphics.DrawString(OutText(Me.mPrintSheet.cEnd(i).Text, Nothing), Me.mPrintSheet.cEnd(i).CellFont, br, mrectf, mformat)
            End Using
        Next
        '画边框线
        mRect1 = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, Me.mSheetWidths, Me.mPageHeight(Me.miThePage - 1))
        ' With CellNoBK set, the border is drawn in white and one unit wider than the configured
        ' width. Otherwise a width of zero or less falls back to a 1-wide black pen.
        If Me.mPrintSheet.CellNoBK Then
            penColor = Color.White : penWidth = giMsgCellBKWidth + 1
        Else
            If giMsgCellBKWidth <= 0 Then
                penColor = Color.Black : penWidth = 1
            Else
                penColor = gMsgCellBKColor : penWidth = giMsgCellBKWidth
            End If
        End If
        Using pn As New Pen(penColor, penWidth)
            ' The half-unit offset puts the line on pixel centres. The box is as wide as the sheet
            ' and as tall as the current page's rows.
            e.Graphics.DrawRectangle(pn, e.MarginBounds.X + 0.5F, e.MarginBounds.Y + 0.5F, Me.mSheetWidths, Me.mPageHeight(Me.miThePage - 1))
        End Using

    End Sub
#End Region
    Private Structure DirRowType
        ''' <summary>
        ''' VBFixedString only affects VB file I/O and marshalling. In memory sDir is an ordinary
        ''' String.
        ''' </summary>
        <VBFixedString(1)> Public sDir As String
        Public sStart As String
        Public sName As String
        Public DirRow As Integer
        Public XjRow As Integer
        Public Flag As Short
    End Structure

    '自动调整行高
    Private Sub msgDisp_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles msgDe.AfterResizeColumn, fgCl.AfterResizeColumn, msgCl.AfterResizeColumn, msgFy.AfterResizeColumn, msgZb.AfterResizeColumn, fgLy.AfterResizeColumn
        ' One handler serves six grids through sender. Turning Redraw off stops the grid
        ' repainting for every row that AutoSizeRows changes.
        If gbMsgAutoCR Then
            With CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
                .Redraw = False
                .AutoSizeRows()
                .Redraw = True
            End With
        End If
    End Sub


#Region "-------------------------------菜单事件-------------------------------------"

    ''' <summary>
    ''' 摘录菜单的执行方法
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Public Sub ExecuteCommand(ByVal cmd As String, ByVal data As Object)

        ' Command strings not listed here are ignored.
        Select Case cmd
            Case "tbbDelDe"
                Call DelDe()
            Case "tbbPasteDe"
                ' Edit > Paste into the entry row's code cell: quotas are added there and go into
                ' their sections (pasted over a quota's code they would replace it).
                msgDe.Select(msgDe.Rows.Count - 2, 1)
                frmM.EditCommand(S_mnuEditPaste)
            Case "tbbSetGJ"
                ' The codes do not follow the case order: GJ is 1, JS is 2, MM is 3 and cancel is
                ' 0.
                Call SetZZSType(1)
            Case "tbbSetMM"
                Call SetZZSType(3)
            Case "tbbSetJS"
                Call SetZZSType(2)
            Case "tbbSetCanel"
                Call SetZZSType(0)

            ' tbbAllCanel goes through ClAllHZ(0), while tbbAllTC and tbbAllHZTC both call
            ' ClAllTC, with 0 and 1.
            Case "tbbAllHZ"
                Call ClAllHZ(1)
            Case "tbbAllTC"
                Call ClAllTC(0)
            Case "tbbAllHZTC"
                Call ClAllTC(1)
            Case "tbbAllCanel"
                Call ClAllHZ(0)
            Case "tbbSetGC"
                ' The first argument picks the kind, 0 to 4, with 4 for cancel. The second is -1
                ' for every toolbar call.
                Call SetClDatas(0, -1)
            Case "tbbSetJC"
                Call SetClDatas(1, -1)
            Case "tbbSetYM"
                Call SetClDatas(2, -1)
            Case "tbbSetSN"
                Call SetClDatas(3, -1)
            Case "tbbSetCanelFN"
                Call SetClDatas(4, -1)
            Case "tbbSetDw"
                ' The current material row's unit is passed to the dialog. msData is read after
                ' the dialog closes, and when it is non-empty the pair old unit → msData is
                ' written to the 单位 section of the ini file.
                Dim sOldDw As String = msgCl.Item(msgCl.Row, iCL_Dw).ToString()
                Dim oForm As New frmDwChange(sOldDw, "")
                oForm.ShowDialog()
                If Me.msData <> "" Then
                    WriteIniFile("单位", sOldDw, msData, Me.msScjName, 0)
                End If
            Case "tbbAddCl"
                AddCL()
            Case "tbbDelCl"
                DelCL()
            Case "tbbChangeCl"
                ChangeCL()
            Case "tbbClZH"
                Call CLZH()
        End Select
    End Sub


#End Region


#Region "--------------------------脚本翻译函数----------------------------------------------"
    ''' <summary>
    ''' 自定义其他内置函数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub oJsc_CustomFunction(ByVal sender As Object, ByVal e As Calc.FunctionEventArgs) Handles oJsc.CustomFunction
        ' Any exception in either function shows the error message, and CFSetResult is left
        ' unchanged.
        Try
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid
            Dim miCol As Integer, miRow As Integer, msValue As String, ic As Integer

            Select Case e.FunctionName
                Case "CELL"
                    'cell(1,"现价",3)，表示读取第2行第1行第4列表格中的单元格
                    'cell(ML,1,4)
                    If e.FunctionParameter.Count = 2 Then
                        grid = Me.msgDisp(Me.miSSTab)
                    Else
                        If e.FunctionParameter(2).GetType.ToString() = GetType(String).ToString Then
                            grid = Me.msgDisp(Me.IntMSG(e.FunctionParameter(2).ToString))
                        Else
                            grid = Me.msgDisp(e.FunctionParameter(2))
                        End If
                    End If
                    ' A text column parameter selects the column by name, and a number selects it
                    ' by index. The row is always converted with CInt.
                    If e.FunctionParameter(1).GetType.ToString = GetType(String).ToString Then
                        Me.oJsc.CFSetResult = grid(CInt(e.FunctionParameter(0)), CStr(e.FunctionParameter(1)))
                    Else
                        Me.oJsc.CFSetResult = grid(CInt(e.FunctionParameter(0)), CInt(e.FunctionParameter(1)))
                    End If
                Case "FIND"
                    If e.ParameterCnt = 2 Then
                        grid = Me.msgDisp(Me.miSSTab)
                    Else
                        If e.FunctionParameter(2).GetType.ToString() = GetType(String).ToString Then
                            grid = Me.msgDisp(Me.IntMSG(e.FunctionParameter(2).ToString))
                        Else
                            grid = Me.msgDisp(e.FunctionParameter(2))
                        End If
                    End If
                    If e.FunctionParameter(1).GetType.ToString() = GetType(String).ToString Then
                        miCol = grid.Cols(CStr(e.FunctionParameter(1))).Index
                    Else
                        miCol = e.FunctionParameter(1)
                    End If
                    msValue = e.FunctionParameter(0)
                    ' The scan starts at the first non-fixed row and stops at the first cell that
                    ' contains msValue anywhere in its text. If nothing matches, the result is one
                    ' past the last row; with 1 fixed row and 5 rows, that is 5.
                    For miRow = grid.Rows.Fixed To grid.Rows.Count - 1
                        ' An empty cell reads as empty text and does not match.
                        ic = InStr(CStr(grid(miRow, miCol)), msValue)
                        If ic <> 0 Then Exit For
                    Next
                    Me.oJsc.CFSetResult = miRow
            End Select
        Catch ex As Exception
            ShowErrMsg()
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' 根据的类型返回算量数据区符号
    ''' </summary>
    ''' <param name="iType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function StrMSG(ByVal iType As Integer) As String
        ' StrMSG and IntMSG are inverses over 0 DE, 1 CL, 2 FY and 3 ZB. IntMSG ignores case
        ' through UCase, and unmatched input gives "" and -1.
        Select Case iType
            Case 0 : Return "DE"
            Case 1 : Return "CL"
            Case 2 : Return "FY"
            Case 3 : Return "ZB"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' 根据的类型返回算量数据区符号
    ''' </summary>
    ''' <param name="msgName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function IntMSG(ByVal msgName As String) As Integer
        Select Case UCase(msgName)
            Case "DE" : Return 0
            Case "CL" : Return 1
            Case "FY" : Return 2
            Case "ZB" : Return 3
            Case Else : Return -1
        End Select
    End Function

    Private Sub timerAutoSave_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerAutoSave.Tick
        ' c is Static, so the count survives between ticks. The timer is stopped while WriteData
        ' runs so that a slow save cannot start a second tick. giAutoSaveTimer is a number of
        ' ticks: with a value of 5, WriteData(2) runs on every fifth tick. A value of 0 stops the
        ' counting, but the timer keeps running.
        Static c As Integer
        timerAutoSave.Stop()
        If giAutoSaveTimer <> 0 Then
            c = c + 1
            If c >= giAutoSaveTimer Then
                WriteData(2)
                c = 0
            End If
        End If
        timerAutoSave.Start()
    End Sub
End Class
