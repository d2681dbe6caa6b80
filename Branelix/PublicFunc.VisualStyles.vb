Option Strict Off
Option Explicit On
''' <summary>
''' The other part of PublicFunc: the helpers for Windows XP visual styles that the forms call.
''' </summary>
Partial Module PublicFunc
    ''' <summary>
    ''' True when Windows XP (or later) visual styles are drawn. Then the buttons, check boxes,
    ''' option buttons and frames of frm, at any depth, get FlatStyle.System so that the theme draws
    ''' them. Elsewhere (older Windows, Mono) the form stays as it is.
    ''' </summary>
    Public Function IsXP(ByVal frm As Form) As Boolean
        IsXP = Environment.OSVersion.Platform = PlatformID.Win32NT _
            AndAlso Environment.OSVersion.Version >= New Version(5, 1) _
            AndAlso Application.RenderWithVisualStyles
        If IsXP Then SetSystemStyle(frm.Controls)
    End Function

    Private Sub SetSystemStyle(ByVal ctls As Control.ControlCollection)
        Dim c As Control
        For Each c In ctls
            If TypeOf c Is ButtonBase Then CType(c, ButtonBase).FlatStyle = FlatStyle.System
            If TypeOf c Is GroupBox Then CType(c, GroupBox).FlatStyle = FlatStyle.System
            SetSystemStyle(c.Controls)
        Next
    End Sub

    ''' <summary>
    ''' Gives ctl the focus and repaints it at once, so that a control changed while another had the
    ''' focus does not keep its old picture.
    ''' </summary>
    Public Sub XPFocus(ByVal ctl As Control)
        ctl.Focus()
        ctl.Refresh()
    End Sub
End Module
