' A dialog that shows a base amount and three part amounts, read from a pipe-delimited string, and
' lets the user scale them by factors. msTzxsData must be set before Load splits it, restores any
' saved factors and keeps each amount divided by its factor in mvFY. The Leave handlers rescale
' the labels from mvFY. OK writes the amounts and tagged factors into msData of the FrmJs form at
' colForms(giFormNum), while cancel, or closing with no result, writes 取消.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmTzxs
    Inherits System.Windows.Forms.Form
    Private txtXs(3) As TextBox
    Private labFY(3) As Label
    ''' <summary>
    ''' Amounts before any factor, so rescaling never compounds: 200 loaded with factor 2 is kept as
    ''' 100, and a later factor of 3 shows 300.00.
    ''' </summary>
    Private mvFY(3) As Double
    Private msTag(3) As String
    Public msTzxsData As String
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim sResult As String
        ' The four amounts always come first, each followed by "|", so the factors land in a fifth
        ' field, which is the layout Load reads back.
        sResult = sResult & LabJj1.Text & "|" & LabFrg1.Text & "|" & LabFcl1.Text & "|" & LabFjx1.Text & "|"
        ' Factors of 0 or 1 are left out. A base factor other than these replaces the three part
        ' factors, because txtJj_Leave has already copied it into them.
        If Val(txtJj.Text) <> 0 And Val(txtJj.Text) <> 1 Then
            sResult = sResult & msTag(0) & txtJj.Text
        Else
            If Val(txtFrg.Text) <> 0 And Val(txtFrg.Text) <> 1 Then
                sResult = sResult & msTag(1) & txtFrg.Text
            End If
            If Val(txtFcl.Text) <> 0 And Val(txtFcl.Text) <> 1 Then
                sResult = sResult & msTag(2) & txtFcl.Text
            End If
            If Val(txtFjx.Text) <> 0 And Val(txtFjx.Text) <> 1 Then
                sResult = sResult & msTag(3) & txtFjx.Text
            End If
        End If
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = sResult
        Me.Close()
    End Sub
    Private Sub cmdC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdC.Click
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "取消"
        Me.Close()
    End Sub

    Private Sub frmTzxs_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        IsXP(Me)
        msTag(0) = "基*"
        msTag(1) = "人*"
        msTag(2) = "材*"
        msTag(3) = "机*"
        txtXs(0) = txtJj
        txtXs(1) = txtFrg
        txtXs(2) = txtFcl
        txtXs(3) = txtFjx
        labFY(0) = LabJj1
        labFY(1) = LabFrg1
        labFY(2) = LabFcl1
        labFY(3) = LabFjx1
        Dim i As Integer, j As Integer, k As Integer, sXs As String
        Dim sFields() As String
        sFields = PublicFunc.Split(msTzxsData, "|", -1, CompareMethod.Binary)
        j = UBound(sFields)
        For i = 0 To 3
            If j = 4 Then
                ' Only a five-field string carries saved factors, in its fifth field, tagged by
                ' msTag.
                sXs = GetSZ(sFields(4), msTag(i), 1, -1)
                If sXs <> "" Then
                    txtXs(i).Text = sXs
                    ' A restored base factor also fills the three part boxes, with k running 1 to
                    ' 3.
                    If i = 0 Then
                        For k = 1 To j - 1
                            txtXs(k).Text = sXs
                        Next
                    End If
                End If
            End If
            labFY(i).Text = sFields(i)
            ' An empty or zero factor counts as 1, so the amount is kept unscaled.
            If Val(txtXs(i).Text) = 0 Then
                mvFY(i) = Val(labFY(i).Text)
            Else
                mvFY(i) = Val(labFY(i).Text) / Val(txtXs(i).Text)
            End If
        Next
    End Sub

    Private Sub frmTzxs_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' msData is still empty here only when neither button has set it, so closing the window is
        ' treated as a cancel.
        If CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "" Then
            Call cmdC_Click(cmdC, New System.EventArgs())
        End If
    End Sub

    Private Sub txtXs_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFrg.KeyDown, txtFjx.KeyDown, txtFcl.KeyDown, txtJj.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        ' Up moves focus back and Return or Down moves it forward. Keys pressed with Shift are
        ' passed over.
        If Not e.Shift Then
            If KeyCode = System.Windows.Forms.Keys.Up Then
                System.Windows.Forms.SendKeys.SendWait("+{TAB}")
            ElseIf KeyCode = System.Windows.Forms.Keys.Return Or KeyCode = System.Windows.Forms.Keys.Down Then
                System.Windows.Forms.SendKeys.SendWait("{TAB}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles only the three part boxes, because the base box has its own handler.
    ''' </summary>
    Private Sub txtXs_Leave(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtFrg.Leave, txtFjx.Leave, txtFcl.Leave

        On Error Resume Next
        Dim mvSum As Double, iTab As Integer, dXs As Double
        dXs = Val(CType(Sender, TextBox).Text)
        If dXs = 0 Then dXs = 1
        iTab = CType(Sender, TextBox).TabIndex
        ' TabIndex minus 8 gives the array slot, so txtFrg, txtFcl and txtFjx need tab indices 9,
        ' 10 and 11.
        labFY(iTab - 8).Text = VB.Format(mvFY(iTab - 8) * dXs, "0.00")
        ' The base label becomes the sum of the three parts.
        mvSum = Val(LabFrg1.Text) + Val(LabFcl1.Text) + Val(LabFjx1.Text)
        LabJj1.Text = VB.Format(mvSum, "0.00")
        ' Once a part factor differs from the base factor, the base factor is reset to 1.00.
        If Val(txtJj.Text) <> dXs Then txtJj.Text = "1.00"
    End Sub

    Private Sub txtJj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJj.Leave
        Dim dXs As Double
        dXs = Val(txtJj.Text)
        ' A zero or non-numeric entry changes nothing. With mvFY(1)=100 and an entry of 1.5,
        ' LabFrg1 shows 150.00.
        If dXs <> 0 Then
            txtJj.Text = VB.Format(dXs, "0.00")
            txtFrg.Text = VB.Format(dXs, "0.00")
            txtFcl.Text = VB.Format(dXs, "0.00")
            txtFjx.Text = VB.Format(dXs, "0.00")
            LabJj1.Text = VB.Format(mvFY(0) * dXs, "0.00")
            LabFrg1.Text = VB.Format(mvFY(1) * dXs, "0.00")
            LabFcl1.Text = VB.Format(mvFY(2) * dXs, "0.00")
            LabFjx1.Text = VB.Format(mvFY(3) * dXs, "0.00")
        End If
    End Sub
End Class
