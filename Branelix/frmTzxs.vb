Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmTzxs
    Inherits System.Windows.Forms.Form
    Private Text1(3) As TextBox
    Private Label2(3) As Label
    Private mvFY(3) As Double
    Private msStr(3) As String
    Public msTzxsData As String
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim mvTemp As String
        ' Result is the four shown amounts, each followed by "|", then factor tags. A base factor
        ' other than 0 or 1 covers all three costs, so only its tag is written; e.g.
        ' "110.00|44.00|55.00|11.00|基*1.1".
        mvTemp = mvTemp & LabJj1.Text & "|" & LabFrg1.Text & "|" & LabFcl1.Text & "|" & LabFjx1.Text & "|"
        If Val(txtJj.Text) <> 0 And Val(txtJj.Text) <> 1 Then
            mvTemp = mvTemp & msStr(0) & txtJj.Text
        Else
            If Val(txtFrg.Text) <> 0 And Val(txtFrg.Text) <> 1 Then
                mvTemp = mvTemp & msStr(1) & txtFrg.Text
            End If
            If Val(txtFcl.Text) <> 0 And Val(txtFcl.Text) <> 1 Then
                mvTemp = mvTemp & msStr(2) & txtFcl.Text
            End If
            If Val(txtFjx.Text) <> 0 And Val(txtFjx.Text) <> 1 Then
                mvTemp = mvTemp & msStr(3) & txtFjx.Text
            End If
        End If
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = mvTemp
        Me.Close()
    End Sub
    Private Sub cmdC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdC.Click
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "取消"
        Me.Close()
    End Sub

    Private Sub frmTzxs_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        IsXP(Me)
        msStr(0) = "基*"
        msStr(1) = "人*"
        msStr(2) = "材*"
        msStr(3) = "机*"
        Text1(0) = txtJj
        Text1(1) = txtFrg
        Text1(2) = txtFcl
        Text1(3) = txtFjx
        Label2(0) = LabJj1
        Label2(1) = LabFrg1
        Label2(2) = LabFcl1
        Label2(3) = LabFjx1
        Dim i As Integer, j As Integer, k As Integer, str As String
        Dim tmpData() As String
        tmpData = PublicFunc.Split(msTzxsData, "|", -1, CompareMethod.Binary)
        j = UBound(tmpData)
        For i = 0 To 3
            If j = 4 Then
                ' Only a five-field string carries saved factors, in its fifth field, tagged by
                ' msStr.
                str = GetSZ(tmpData(4), msStr(i), 1, -1)
                If str <> "" Then
                    Text1(i).Text = str
                    ' A saved base factor is copied to all three cost factors.
                    If i = 0 Then
                        For k = 1 To j - 1
                            Text1(k).Text = str
                        Next
                    End If
                End If
            End If
            Label2(i).Text = tmpData(i)
            If Val(Text1(i).Text) = 0 Then
                mvFY(i) = Val(Label2(i).Text)
            Else
                ' mvFY holds the unadjusted amount: shown 110 with factor 1.1 gives 100.
                mvFY(i) = Val(Label2(i).Text) / Val(Text1(i).Text)
            End If
        Next
    End Sub

    Private Sub frmTzxs_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Empty data means neither button ran, so closing the window reports a cancel.
        If CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "" Then
            Call cmdC_Click(cmdC, New System.EventArgs())
        End If
    End Sub

    Private Sub Text1_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFrg.KeyDown, txtFjx.KeyDown, txtFcl.KeyDown, txtJj.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        If Not e.Shift Then
            If KeyCode = System.Windows.Forms.Keys.Up Then
                System.Windows.Forms.SendKeys.SendWait("+{TAB}")
            ElseIf KeyCode = System.Windows.Forms.Keys.Return Or KeyCode = System.Windows.Forms.Keys.Down Then
                System.Windows.Forms.SendKeys.SendWait("{TAB}")
            End If
        End If
    End Sub

    Private Sub Text1_Leave(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtFrg.Leave, txtFjx.Leave, txtFcl.Leave

        On Error Resume Next
        Dim mvSum As Double, ii As Integer, jj As Double
        jj = Val(CType(Sender, TextBox).Text)
        ' A blank or zero factor counts as 1.
        If jj = 0 Then jj = 1
        ii = CType(Sender, TextBox).TabIndex
        ' TabIndex 9 to 11 maps to slots 1 to 3; changing tab order breaks this.
        Label2(ii - 8).Text = VB.Format(mvFY(ii - 8) * jj, "0.00")
        mvSum = Val(LabFrg1.Text) + Val(LabFcl1.Text) + Val(LabFjx1.Text)
        LabJj1.Text = VB.Format(mvSum, "0.00")
        ' Mixed component factors leave no single base factor, so it is reset to 1.00.
        If Val(txtJj.Text) <> jj Then txtJj.Text = "1.00"
    End Sub

    Private Sub txtJj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJj.Leave
        Dim ff As Double
        ff = Val(txtJj.Text)
        ' A blank or zero base factor leaves every field as it was.
        If ff <> 0 Then
            txtJj.Text = VB.Format(ff, "0.00")
            txtFrg.Text = VB.Format(ff, "0.00")
            txtFcl.Text = VB.Format(ff, "0.00")
            txtFjx.Text = VB.Format(ff, "0.00")
            LabJj1.Text = VB.Format(mvFY(0) * ff, "0.00")
            LabFrg1.Text = VB.Format(mvFY(1) * ff, "0.00")
            LabFcl1.Text = VB.Format(mvFY(2) * ff, "0.00")
            LabFjx1.Text = VB.Format(mvFY(3) * ff, "0.00")
        End If
    End Sub
End Class
