' Stand-in for ComponentOne C1FlexGrid, written from the program's callers: cell styles.
' A style holds only what was set on it; the rest comes from its parent (Normal for every other
' style), and Normal falls back to the grid's Font, ForeColor and BackColor.
Imports System.Drawing.Printing
Imports System.Globalization

''' <summary>
''' Each CellStyle resolves its font, colours, alignment, wrap, margins and border through its
''' Parent chain, and the property setters ask the owning collection's grid to repaint. BuildString
''' writes only the settings a style holds, as "Name:value;" pairs. Parse reads the same pairs back
''' with names matched case-insensitively, and skips any item that has no name before its colon.
''' Margins are written as Left,Top,Right,Bottom and reordered into the Margins constructor's
''' Left,Right,Top,Bottom. CellStyleCollection creates Normal first and adds Fixed and Highlight as
''' its children. It then parses each tab-separated entry: a Normal entry is merged into the
''' existing Normal, and any other name replaces or adds a child of Normal. A CellBorder reads each
''' unset part from the border of its owner's parent style.
''' </summary>
Public Class CellStyle
    Friend Parent As CellStyle
    Friend Owner As CellStyleCollection
    Friend mFont As Font
    Friend mFore As Color = Color.Empty
    Friend mBack As Color = Color.Empty
    Friend mAlign As TextAlignEnum?
    Friend mWrap As Boolean?
    Friend mMargins As Margins
    Friend mBorder As CellBorder

    Friend Sub New(parent As CellStyle, owner As CellStyleCollection)
        Me.Parent = parent
        Me.Owner = owner
    End Sub

    Private ReadOnly Property Grid As C1FlexGrid
        Get
            If Owner Is Nothing Then Return Nothing
            Return Owner.Grid
        End Get
    End Property

    ''' <summary>The font in effect, never Nothing.</summary>
    Public Property Font As Font
        Get
            If mFont IsNot Nothing Then Return mFont
            If Parent IsNot Nothing Then Return Parent.Font
            If Grid IsNot Nothing Then Return Grid.Font
            Return Control.DefaultFont
        End Get
        Set(value As Font)
            mFont = value
            Changed()
        End Set
    End Property

    ''' <summary>Color.Empty clears the own colour, so the inherited one shows again.</summary>
    Public Property ForeColor As Color
        Get
            If Not mFore.IsEmpty Then Return mFore
            If Parent IsNot Nothing Then Return Parent.ForeColor
            If Grid IsNot Nothing Then Return Grid.ForeColor
            Return SystemColors.WindowText
        End Get
        Set(value As Color)
            mFore = value
            Changed()
        End Set
    End Property

    Public Property BackColor As Color
        Get
            If Not mBack.IsEmpty Then Return mBack
            If Parent IsNot Nothing Then Return Parent.BackColor
            If Grid IsNot Nothing Then Return Grid.BackColor
            Return SystemColors.Window
        End Get
        Set(value As Color)
            mBack = value
            Changed()
        End Set
    End Property

    Public Property TextAlign As TextAlignEnum
        Get
            If mAlign.HasValue Then Return mAlign.Value
            If Parent IsNot Nothing Then Return Parent.TextAlign
            Return TextAlignEnum.GeneralCenter
        End Get
        Set(value As TextAlignEnum)
            mAlign = value
            Changed()
        End Set
    End Property

    Public Property WordWrap As Boolean
        Get
            If mWrap.HasValue Then Return mWrap.Value
            If Parent IsNot Nothing Then Return Parent.WordWrap
            Return False
        End Get
        Set(value As Boolean)
            mWrap = value
            Changed()
        End Set
    End Property

    ''' <summary>The style's own, live Margins (created from the inherited ones on first use).</summary>
    Public ReadOnly Property Margins As Margins
        Get
            If mMargins Is Nothing Then
                Dim m = EffectiveMargins
                mMargins = New Margins(m.Left, m.Right, m.Top, m.Bottom)
            End If
            Return mMargins
        End Get
    End Property

    Friend ReadOnly Property EffectiveMargins As Margins
        Get
            If mMargins IsNot Nothing Then Return mMargins
            If Parent IsNot Nothing Then Return Parent.EffectiveMargins
            Return New Margins(2, 2, 1, 1)
        End Get
    End Property

    Public ReadOnly Property Border As CellBorder
        Get
            If mBorder Is Nothing Then mBorder = New CellBorder(Me)
            Return mBorder
        End Get
    End Property

    Friend Sub Changed()
        If Grid IsNot Nothing Then Grid.Repaint()
    End Sub

    ''' <summary>The style's own settings as "Name:value;" pairs, the syntax CellStyleCollection reads.</summary>
    Public Function BuildString() As String
        Dim s As New System.Text.StringBuilder
        If mFont IsNot Nothing Then s.Append("Font:").Append(FontText(mFont)).Append(";")
        If Not mBack.IsEmpty Then s.Append("BackColor:").Append(ColorText(mBack)).Append(";")
        If Not mFore.IsEmpty Then s.Append("ForeColor:").Append(ColorText(mFore)).Append(";")
        If mMargins IsNot Nothing Then s.AppendFormat("Margins:{0},{1},{2},{3};", mMargins.Left, mMargins.Top, mMargins.Right, mMargins.Bottom)
        If mWrap.HasValue Then s.Append("WordWrap:").Append(mWrap.Value).Append(";")
        If mBorder IsNot Nothing AndAlso mBorder.IsSet Then
            s.AppendFormat("Border:{0},{1},{2},Both;", mBorder.Style, mBorder.Width, ColorText(mBorder.Color))
        End If
        If mAlign.HasValue Then s.Append("TextAlign:").Append(mAlign.Value.ToString()).Append(";")
        Return s.ToString()
    End Function

    ''' <summary>Takes the settings of a string BuildString wrote (the saved calculation).</summary>
    Public Function ParseString(text As String) As Boolean
        Parse(text)
        Changed()
        Return True
    End Function

    ''' <summary>Reads "Name:value;" pairs as BuildString writes them.</summary>
    Friend Sub Parse(text As String)
        For Each item In text.Split(";"c)
            Dim i = item.IndexOf(":"c)
            If i <= 0 Then Continue For
            Dim v = item.Substring(i + 1).Trim()
            Select Case item.Substring(0, i).Trim().ToLowerInvariant()
                Case "font" : mFont = ParseFont(v)
                Case "backcolor" : mBack = ParseColor(v)
                Case "forecolor" : mFore = ParseColor(v)
                Case "textalign" : mAlign = CType([Enum].Parse(GetType(TextAlignEnum), v, True), TextAlignEnum)
                Case "wordwrap" : mWrap = Boolean.Parse(v)
                Case "margins"
                    Dim p = v.Split(","c)
                    mMargins = New Margins(CInt(p(0)), CInt(p(2)), CInt(p(1)), CInt(p(3)))
                Case "border"
                    Dim p = v.Split(","c)
                    Border.Style = CType([Enum].Parse(GetType(BorderStyleEnum), p(0).Trim(), True), BorderStyleEnum)
                    If p.Length > 1 Then Border.Width = CInt(p(1))
                    If p.Length > 2 Then Border.Color = ParseColor(String.Join(",", p, 2, If(p.Length > 3, p.Length - 3, 1)))
            End Select
        Next
    End Sub

    Private Shared Function FontText(f As Font) As String
        Dim s = f.Name & ", " & f.SizeInPoints.ToString(CultureInfo.InvariantCulture) & "pt"
        If f.Style <> FontStyle.Regular Then s &= ", style=" & f.Style.ToString()
        Return s
    End Function

    Private Shared Function ParseFont(v As String) As Font
        Dim p = v.Split(","c)
        Dim size = Single.Parse(p(1).Trim().Replace("pt", ""), CultureInfo.InvariantCulture)
        Dim st = FontStyle.Regular
        If p.Length > 2 Then st = CType([Enum].Parse(GetType(FontStyle), String.Join(",", p, 2, p.Length - 2).Trim().Replace("style=", "")), FontStyle)
        Return New Font(p(0).Trim(), size, st)
    End Function

    Private Shared Function ColorText(c As Color) As String
        If c.IsKnownColor Then Return c.Name
        If c.A = 255 Then Return String.Format("{0}, {1}, {2}", c.R, c.G, c.B)
        Return String.Format("{0}, {1}, {2}, {3}", c.A, c.R, c.G, c.B)
    End Function

    Private Shared Function ParseColor(v As String) As Color
        Dim p = v.Split(","c)
        If p.Length = 3 Then Return Color.FromArgb(CInt(p(0)), CInt(p(1)), CInt(p(2)))
        If p.Length = 4 Then Return Color.FromArgb(CInt(p(0)), CInt(p(1)), CInt(p(2)), CInt(p(3)))
        Return Color.FromName(v.Trim())
    End Function
End Class

''' <summary>The lines drawn on the right and bottom edge of each cell (CellStyle.Border).</summary>
Public Class CellBorder
    Private ReadOnly mOwner As CellStyle
    Private mStyle As BorderStyleEnum?
    Private mWidth As Integer?
    Private mColor As Color = Color.Empty

    Friend Sub New(owner As CellStyle)
        mOwner = owner
    End Sub

    Friend ReadOnly Property IsSet As Boolean
        Get
            Return mStyle.HasValue OrElse mWidth.HasValue OrElse Not mColor.IsEmpty
        End Get
    End Property

    Private ReadOnly Property Inherited As CellBorder
        Get
            If mOwner.Parent Is Nothing Then Return Nothing
            Return mOwner.Parent.Border
        End Get
    End Property

    Public Property Style As BorderStyleEnum
        Get
            If mStyle.HasValue Then Return mStyle.Value
            If Inherited IsNot Nothing Then Return Inherited.Style
            Return BorderStyleEnum.Flat
        End Get
        Set(value As BorderStyleEnum)
            mStyle = value
            mOwner.Changed()
        End Set
    End Property

    Public Property Width As Integer
        Get
            If mWidth.HasValue Then Return mWidth.Value
            If Inherited IsNot Nothing Then Return Inherited.Width
            Return 1
        End Get
        Set(value As Integer)
            mWidth = value
            mOwner.Changed()
        End Set
    End Property

    Public Property Color As Color
        Get
            If Not mColor.IsEmpty Then Return mColor
            If Inherited IsNot Nothing Then Return Inherited.Color
            Return SystemColors.Control
        End Get
        Set(value As Color)
            mColor = value
            mOwner.Changed()
        End Set
    End Property
End Class

''' <summary>
''' The grid's named styles, built from tab-separated "Name{Prop:value;...}" entries. Normal, Fixed
''' and Highlight always exist; EmptyArea, when given, colours the space past the last cell.
''' </summary>
Public Class CellStyleCollection
    Friend Grid As C1FlexGrid
    Private ReadOnly mStyles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(styles As String)
        Dim normal As New CellStyle(Nothing, Me)
        mStyles("Normal") = normal
        Add("Fixed", "BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;")
        Add("Highlight", "BackColor:Highlight;ForeColor:HighlightText;")
        For Each entry In If(styles, "").Split(ControlChars.Tab)
            Dim i = entry.IndexOf("{"c)
            If i <= 0 Then Continue For
            Dim name = entry.Substring(0, i).Trim()
            Dim body = entry.Substring(i + 1).TrimEnd().TrimEnd("}"c)
            If name.Equals("Normal", StringComparison.OrdinalIgnoreCase) Then
                normal.Parse(body)
            Else
                Add(name, body)
            End If
        Next
    End Sub

    Private Sub Add(name As String, body As String)
        Dim s As New CellStyle(mStyles("Normal"), Me)
        s.Parse(body)
        mStyles(name) = s
    End Sub

    Public ReadOnly Property Normal As CellStyle
        Get
            Return mStyles("Normal")
        End Get
    End Property

    Public ReadOnly Property Fixed As CellStyle
        Get
            Return mStyles("Fixed")
        End Get
    End Property

    Friend Function Find(name As String) As CellStyle
        Dim s As CellStyle = Nothing
        mStyles.TryGetValue(name, s)
        Return s
    End Function
End Class
