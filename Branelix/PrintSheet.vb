' Converts a cell's text and formatting to and from one string, and loads a printable sheet layout
' from a binary file. msgFormat reads text, font, colors and alignment from a C1FlexGrid cell or a
' TextBox and packs them into seven Chr(255)-separated pieces. It can also unpack such a string
' into its own fields, a grid cell or a TextBox. PrintSheet.OpenSheet reads strings and integers
' in a fixed order. It builds msgFormat objects for the caption, header and footer, fills the size
' and text arrays, and then derives the header and footer heights from their fonts.
Imports System.IO

Public Class msgFormat
 'error
 Private mErrors As Integer
 Public Property Errors() As Integer
  Get
   Return mErrors
  End Get
  Set(ByVal Value As Integer)
   mErrors = Value
  End Set
 End Property

 'font
 Private mFont As Drawing.Font
 Public Property CellFont() As Drawing.Font
  Get
   Return mFont
  End Get
  Set(ByVal Value As Drawing.Font)
   mFont = Value
  End Set
 End Property

 'Alignment
 Private mAlignment As Integer
 Public Property CellAlignment() As Integer
  Get
   Return mAlignment
  End Get
  Set(ByVal Value As Integer)
   mAlignment = Value
  End Set
 End Property

 'fore color
 Private mForeColor As System.Drawing.Color
 Public Property CellColor() As Drawing.Color
  Get
   Return mForeColor
  End Get
  Set(ByVal Value As Drawing.Color)
   mForeColor = Value
  End Set
 End Property

 'back color
 Private mBackColor As System.Drawing.Color
 Public Property BackColor() As Drawing.Color
  Get
   Return mBackColor
  End Get
  Set(ByVal Value As Drawing.Color)
   mBackColor = Value
  End Set
 End Property

 'text 
 Private mText As String
 Public Property Text() As String
  Get
   Return mText
  End Get
  Set(ByVal Value As String)
   mText = Value
  End Set
 End Property

 ''' <summary>
 ''' Field separator for the packed string; text that itself contains this character would shift
 ''' every later piece when split.
 ''' </summary>
 Private mcFGX As Char = Chr(255)
 ''' <summary>
 ''' Row and Col default to -1, meaning the grid's current cursor cell. Pieces are text, font name,
 ''' size, style, fore ARGB, back ARGB and alignment; a bold underlined font gives style 1 Or 4 = 5.
 ''' </summary>
 Public Function GetCell(ByVal Obj As Object, Optional ByVal Row As Integer = -1, Optional ByVal Col As Integer = -1) As String
  ' An object that is neither a grid nor a TextBox returns "" and leaves every field unchanged.
  GetCell = ""
  ' Style starts at Regular (0), and each set flag is ORed in below.
  Dim Style As FontStyle
  Dim Bold As Boolean, Italic As Boolean, UnderLine As Boolean, StrikeOut As Boolean
  Dim sName As String
  Dim iSize As Single
  Dim iBack As Integer, iFore As Integer
  Try
   If TypeOf Obj Is C1.Win.C1FlexGrid.C1FlexGrid Then
    Dim Flex As C1.Win.C1FlexGrid.C1FlexGrid
    Flex = Obj
    If Row = -1 Then Row = Flex.Row
    If Col = -1 Then Col = Flex.Col
    Dim sty As C1.Win.C1FlexGrid.CellStyle
    sty = Flex.GetCellStyle(Row, Col)
    mText = Flex.Item(Row, Col)
    If sty IsNot Nothing Then
     sName = sty.Font.Name
     iSize = sty.Font.Size
     Bold = sty.Font.Bold
     If Bold Then Style = FontStyle.Bold
     Italic = sty.Font.Italic
     If Italic Then Style = Style Or FontStyle.Italic
     StrikeOut = sty.Font.Strikeout
     If StrikeOut Then Style = Style Or FontStyle.Strikeout
     UnderLine = sty.Font.Underline
     If UnderLine Then Style = Style Or FontStyle.Underline
     ' Rebuilds the font with the same family and size and the combined style flags.
     mFont = New Drawing.Font(sty.Font, Style)
     mForeColor = sty.ForeColor
     iFore = mForeColor.ToArgb
     mBackColor = sty.BackColor
     iBack = mBackColor.ToArgb
     mAlignment = sty.TextAlign
     GetCell = mText & mcFGX & sName & mcFGX & iSize & mcFGX & Style & mcFGX & iFore & mcFGX & iBack & mcFGX & mAlignment
    Else
     ' A cell without a style packs only its text and one separator, so unpacking sees an empty
     ' font name and skips the formatting.
     GetCell = mText & mcFGX
    End If
   ElseIf TypeOf Obj Is System.Windows.Forms.TextBox Then
    Dim tb As Windows.Forms.TextBox
    tb = Obj
    mText = tb.Text
    sName = tb.Font.Name
    iSize = tb.Font.Size
    Bold = tb.Font.Bold
    If Bold Then Style = FontStyle.Bold
    Italic = tb.Font.Italic
    If Italic Then Style = Style Or FontStyle.Italic
    StrikeOut = tb.Font.Strikeout
    If StrikeOut Then Style = Style Or FontStyle.Strikeout
    UnderLine = tb.Font.Underline
    If UnderLine Then Style = Style Or FontStyle.Underline
    mFont = New Drawing.Font(tb.Font, Style)
    mForeColor = tb.ForeColor
    mBackColor = tb.BackColor
    mAlignment = tb.TextAlign
    GetCell = mText & mcFGX & sName & mcFGX & iSize & mcFGX & Style & mcFGX & mForeColor.ToArgb() & mcFGX & mBackColor.ToArgb() & mcFGX & mAlignment
   End If
  Catch
   ' Any exception returns "Err"; fields assigned before the failure keep their new values.
   Return "Err"
  End Try
 End Function
 ''' <summary>
 ''' Unpacks a GetCell string into the fields only; an empty string changes nothing, and On Error
 ''' Resume Next keeps errors from short or malformed pieces from leaving the method.
 ''' </summary>
 Public Sub PutCell(ByVal sText As String)
  If sText <> "" Then
   On Error Resume Next
   Dim ss() As String
   ss = Split(sText, mcFGX)
   If ss IsNot Nothing Then
    mText = ss(0)
    ' An empty second piece marks a text-only cell, so font, colors and alignment keep their
    ' current values.
    If ss(1) <> "" Then
     mFont = New System.Drawing.Font(ss(1), CSng(ss(2)), CType(CInt(ss(3)), FontStyle))
     mForeColor = System.Drawing.Color.FromArgb(CInt(ss(4)))
     mBackColor = System.Drawing.Color.FromArgb(CInt(ss(5)))
     mAlignment = CInt(ss(6))
    End If
   End If
  End If
 End Sub
 ''' <summary>
 ''' Writes the unpacked text and formatting to the grid cell or TextBox, and then stores the same
 ''' values in the fields, as the single-string overload does.
 ''' </summary>
 Public Sub PutCell(ByVal Obj As Object, ByVal sText As String, Optional ByVal Row As Integer = -1, Optional ByVal Col As Integer = -1)
  If sText <> "" Then
   On Error Resume Next
   Dim ss() As String
   ss = Split(sText, mcFGX)
   If ss IsNot Nothing Then
    If TypeOf Obj Is C1.Win.C1FlexGrid.C1FlexGrid Then
     Dim Flex As C1.Win.C1FlexGrid.C1FlexGrid, rg As C1.Win.C1FlexGrid.CellRange
     Flex = Obj
     If Row = -1 Then Row = Flex.Row
     If Col = -1 Then Col = Flex.Col
     Flex.Item(Row, Col) = ss(0)
     If ss(1) <> "" Then
      ' Formatting goes through this one cell's range style rather than a shared grid style.
      rg = Flex.GetCellRange(Row, Col)
      rg.StyleNew.Font = New Drawing.Font(ss(1), CSng(ss(2)), CType(CInt(ss(3)), FontStyle))
      rg.StyleNew.ForeColor = Drawing.Color.FromArgb(CInt(ss(4)))
      rg.StyleNew.BackColor = Drawing.Color.FromArgb(CInt(ss(5)))
      rg.StyleNew.TextAlign = CInt(ss(6))
     End If
    ElseIf TypeOf Obj Is System.Windows.Forms.TextBox Then
     Dim tb As Windows.Forms.TextBox
     tb = Obj
     tb.Text = ss(0)
     tb.Font = New Drawing.Font(ss(1), CSng(ss(2)), CType(CInt(ss(3)), FontStyle))
     tb.ForeColor = Drawing.Color.FromArgb(CInt(ss(4)))
     tb.BackColor = Drawing.Color.FromArgb(CInt(ss(5)))
     tb.TextAlign = CInt(ss(6))
    End If
    mText = ss(0)
    If ss(1) <> "" Then
     mFont = New System.Drawing.Font(ss(1), CSng(ss(2)), CType(CInt(ss(3)), FontStyle))
     mForeColor = System.Drawing.Color.FromArgb(CInt(ss(4)))
     mBackColor = System.Drawing.Color.FromArgb(CInt(ss(5)))
     mAlignment = CInt(ss(6))
    End If
   End If
  End If
 End Sub
 ''' <summary>
 ''' Copies the stored fields onto the control, skipping any field still at its Clear marker. After
 ''' New("abc" &amp; Chr(255)) only the text "abc" is written, because the font is Nothing, both
 ''' colors are Empty and the alignment is -1.
 ''' </summary>
 Public Sub PutCell(ByVal Obj As Object, Optional ByVal Row As Integer = -1, Optional ByVal Col As Integer = -1)
  If TypeOf Obj Is C1.Win.C1FlexGrid.C1FlexGrid Then
   Dim Flex As C1.Win.C1FlexGrid.C1FlexGrid, rg As C1.Win.C1FlexGrid.CellRange
   Flex = Obj
   If Row = -1 Then Row = Flex.Row
   If Col = -1 Then Col = Flex.Col
   rg = Flex.GetCellRange(Row, Col)
   Flex.Item(Row, Col) = mText
   If mFont IsNot Nothing Then rg.StyleNew.Font = mFont
   If Not System.Drawing.Color.Equals(mForeColor, System.Drawing.Color.Empty) Then rg.StyleNew.ForeColor = mForeColor
   If Not System.Drawing.Color.Equals(mBackColor, System.Drawing.Color.Empty) Then rg.StyleNew.BackColor = mBackColor
   If mAlignment <> -1 Then rg.StyleNew.TextAlign = CType(mAlignment, C1.Win.C1FlexGrid.TextAlignEnum)
  ElseIf TypeOf Obj Is Windows.Forms.TextBox Then
   Dim tb As Windows.Forms.TextBox
   tb = Obj
   tb.Text = mText
   If mFont IsNot Nothing Then tb.Font = mFont
   If Not System.Drawing.Color.Equals(mForeColor, System.Drawing.Color.Empty) Then tb.ForeColor = mForeColor
   If Not System.Drawing.Color.Equals(mBackColor, System.Drawing.Color.Empty) Then tb.BackColor = mBackColor
   If mAlignment <> -1 Then tb.TextAlign = CType(mAlignment, Windows.Forms.HorizontalAlignment)
  End If
 End Sub
 ''' <summary>
 ''' Sets the markers that PutCell(Obj) treats as unset: Nothing font, Color.Empty colors and
 ''' alignment -1.
 ''' </summary>
 Public Sub Clear()
  mErrors = 0
  mFont = Nothing
  mForeColor = System.Drawing.Color.Empty
  mBackColor = System.Drawing.Color.Empty
  mAlignment = -1
  mText = ""
 End Sub
 Public Sub New(ByVal sText As String)
  Clear()
  PutCell(sText)
 End Sub
 ''' <summary>
 ''' Reads from a grid cell or TextBox; a failed read leaves Errors at 1.
 ''' </summary>
 Public Sub New(ByVal Obj As Object, Optional ByVal Row As Integer = -1, Optional ByVal Col As Integer = -1)
  Clear()
  If GetCell(Obj, Row, Col) = "Err" Then mErrors = 1
 End Sub
 Public Sub New()
  Clear()
 End Sub
End Class
Public Class PrintSheet
 Public Caption As msgFormat
 ''' <summary>
 ''' cDir and cEnd each hold three entries, indexes 0 to 2.
 ''' </summary>
 Public cDir(2) As msgFormat
 ''' <summary>
 ''' Raised in OpenSheet to the tallest cDir font height and only ever increased there, starting
 ''' from its current value.
 ''' </summary>
 Public DirHeight As Single
 Public msHead(,) As String, msAry(,) As String
 Public Index1 As String, index2 As String
 Public cEnd(2) As msgFormat
 Public EndHeight As Single
 Public miType As Integer
 Public miType1 As Integer
 Public OneTwo As Integer
 Public LeftToRight As Boolean
 Public CellNoBK As Boolean
 Public miSheetCols As Integer
 Public miSheetRows, miSheetRows1 As Integer
 Public miSheetHeight() As Integer, miSheetHeight1() As Integer
 Public miSheetWidth() As Integer
 ''' <summary>
 ''' The file must hold the values in exactly the order read here. The function returns a layout
 ''' code 0 to 3, or -1 when anything fails.
 ''' </summary>
 Public Function OpenSheet(ByVal sName As String) As Integer
  Dim fl As FileStream
  Dim sr As BinaryReader
  Dim s As String, sParts() As String
  Dim i As Integer, j As Integer, k As Integer
  Try
   fl = New FileStream(sName, FileMode.Open, FileAccess.Read)
   sr = New BinaryReader(fl)
   ' The first stored string is read and discarded.
   s = sr.ReadString()
   s = sr.ReadString()
   Caption = New msgFormat(s)
   s = sr.ReadString()
   cDir(0) = New msgFormat(s)
   s = sr.ReadString()
   cDir(1) = New msgFormat(s)
   s = sr.ReadString()
   cDir(2) = New msgFormat(s)
   s = sr.ReadString()
   cEnd(0) = New msgFormat(s)
   s = sr.ReadString()
   cEnd(1) = New msgFormat(s)
   s = sr.ReadString()
   cEnd(2) = New msgFormat(s)
   miType = sr.ReadInt32()
   Dim boo As Boolean = False
   miType1 = 0
   ' Types 0, 4 and 6 map to 0, types 1 and 5 map to 1, and type 3 also sets miType1 so body text
   ' keeps its case. Any other value returns the Integer default 0.
   Select Case miType
    Case 0, 4, 6
     OpenSheet = 0
    Case 1, 5
     OpenSheet = 1
    Case 2
     OpenSheet = 2
    Case 3
     OpenSheet = 3
     miType1 = 1
   End Select
   OneTwo = sr.ReadInt32()
   LeftToRight = sr.ReadBoolean()
   miSheetRows = sr.ReadInt32()
   miSheetCols = sr.ReadInt32()
   Dim nRows As Integer = miSheetRows, nCols As Integer = miSheetCols
   ' With zero rows or columns the bound is -1, giving an empty array.
   ReDim msHead(nRows - 1, nCols - 1)
   ReDim miSheetHeight(nRows - 1)
   For i = 1 To nRows
    miSheetHeight(i - 1) = sr.ReadInt32()
   Next
   ReDim miSheetWidth(nCols - 1)
   For i = 1 To nCols
    miSheetWidth(i - 1) = sr.ReadInt32()
   Next
   s = sr.ReadString()
   ' The header string must split into at least nRows * nCols pieces, or indexing throws into the
   ' Catch.
   sParts = PublicFunc.Split(s, "|", -1, CompareMethod.Binary)
   k = 0
   ' Header pieces are taken row by row, k = i * nCols + j. Example: 2 rows by 3 columns use pieces
   ' 0 to 5.
   For i = 0 To nRows - 1
    For j = 0 To nCols - 1
     msHead(i, j) = sParts(k)
     k += 1
    Next
   Next
   ' Body rows reuse the header's column count nCols.
   miSheetRows1 = sr.ReadInt32()
   nRows = miSheetRows1
   ReDim miSheetHeight1(nRows - 1)
   For i = 1 To nRows
    miSheetHeight1(i - 1) = sr.ReadInt32()
   Next
   s = sr.ReadString()
   sParts = PublicFunc.Split(s, "|", -1, CompareMethod.Binary)
   k = 0
   ' With zero body rows msAry is not reallocated and keeps whatever it held before.
   If nRows > 0 Then
    ReDim msAry(nRows - 1, nCols - 1)
    For i = 0 To nRows - 1
     For j = 0 To nCols - 1
      ' Body text is uppercased unless miType is 3; for example, "abc" is stored as "ABC".
      If miType1 = 1 Then msAry(i, j) = sParts(k) Else msAry(i, j) = UCase(sParts(k))
      k += 1
     Next
    Next
   End If
   ' Each header and footer entry needs a font, so its stored string must carry formatting; a
   ' text-only entry leaves CellFont as Nothing and the call throws.
   For i = 0 To CType(cDir, Array).Length - 1
    If DirHeight < cDir(i).CellFont.GetHeight() Then DirHeight = cDir(i).CellFont.GetHeight()
   Next
   For i = 0 To CType(cEnd, Array).Length - 1
    If EndHeight < cEnd(i).CellFont.GetHeight() Then EndHeight = cEnd(i).CellFont.GetHeight()
   Next
   ' This is the last value in the file; any earlier failure leaves it unread.
   CellNoBK = sr.ReadBoolean()
  Catch
   ' On any failure a message is shown, and fields already assigned keep their new values.
   ShowErrMsg()
   Return -1
  Finally
   ' Closes the reader and then the stream, whether the load succeeded or failed.
   If sr IsNot Nothing Then sr.Close()
   If fl IsNot Nothing Then fl.Close()
  End Try
 End Function
End Class
