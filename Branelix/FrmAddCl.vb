Option Strict Off
Option Explicit On
''' <summary>
''' Chooses a material of the library's material table, or takes one typed in, for FrmJs.AddCL
''' and ChangeCL. mData brings the row to change (7 tab-separated fields and a trailing tab). The
''' answer goes to the calculation window's msData as the 7 fields name, unit, price, quantity,
''' 人工/材料/机械, 计价/未计价 and 分类, separated by tabs; "取消" on cancel.
''' </summary>
Public Class FrmAddCl
    Inherits System.Windows.Forms.Form
    Public mData As String
    Private msClTable As String
    Private mdtCl As DataTable
    Private mbOK As Boolean

    Public Sub New(ByVal sClTable As String)
        MyBase.New()
        InitializeComponent()
        msClTable = sClTable
    End Sub

    Private Sub FrmAddCl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, sFields() As String
        IsXP(Me)
        mdtCl = gData.OpenQueryT("SELECT xmname, dy, dj FROM " & msClTable & " ORDER BY xmname ASC")
        If mdtCl IsNot Nothing Then
            For i = 0 To mdtCl.Rows.Count - 1
                lstCl.Items.Add(mdtCl.Rows(i).Item(0) & "  " & mdtCl.Rows(i).Item(1) & "  " & Format(mdtCl.Rows(i).Item(2), "0.00"))
            Next
        End If
        cboLx.SelectedIndex = 1
        cboJj.SelectedIndex = 0
        cboFl.SelectedIndex = 0
        If mData <> "" Then
            sFields = Split(mData, vbTab)
            txtName.Text = sFields(0)
            txtDw.Text = sFields(1)
            txtDj.Text = sFields(2)
            txtSl.Text = sFields(3)
            cboLx.Text = sFields(4)
            cboJj.Text = sFields(5)
            cboFl.Text = sFields(6)
        End If
    End Sub

    Private Sub lstCl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCl.SelectedIndexChanged
        If lstCl.SelectedIndex < 0 Then Exit Sub
        With mdtCl.Rows(lstCl.SelectedIndex)
            txtName.Text = .Item(0)
            txtDw.Text = .Item(1)
            txtDj.Text = Format(.Item(2), "0.00")
        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = Trim(txtName.Text) & vbTab & Trim(txtDw.Text) & vbTab & Val(txtDj.Text) & vbTab & _
            Val(txtSl.Text) & vbTab & cboLx.Text & vbTab & cboJj.Text & vbTab & cboFl.Text
        mbOK = True
        Me.Close()
    End Sub

    Private Sub FrmAddCl_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not mbOK Then CType(MainModule.colForms(MainModule.giFormNum), FrmJs).msData = "取消"
    End Sub
End Class
