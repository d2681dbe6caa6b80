Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Provides INI file reading and writing through kernel32 profile functions, a few string scanners,
''' and a pair of DES routines. GetIniFile and WriteIniFile pick among several declarations of the
''' same Win32 entry points by an iType code. Passing Integer 0 where the API takes a string pointer
''' sends a null, which asks for key lists or section lists, or deletes entries. DES1 and DES2
''' derive key and IV from an MD5 hash of getVol's C:\ volume serial, so text from DES1 decrypts
''' with DES2 only on a volume with the same serial. The scanners use 1-based VB positions, except
''' GetLetter, which uses 0-based .NET indexes.
''' </summary>
Module PublicFunc

    ''' <summary>
    ''' Only the volume serial number is passed ByRef and read back; getVol uses just that value.
    ''' </summary>
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByVal lpMaximumComponentLength As Integer, ByVal lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    '常量
    Const BufferSize As Integer = 32000
    '读取ini文件中所有的段落名称
    '可一次获取32KB的内容，超过这么多的段落就读取不到了。因为它有缓冲，
    'keyname在ini文件里一定要存在，不然就取到下一个key的内容。
    'iType
    '0:读keyname为strkeyname的内容
    '1:读应用程序为strname的所有keyname
    '2:读所有段落名称
    '3:读应用程序段落name为strname的内容返回ReturnedString(iType=0有效)返回代码为读到的字符数
    Declare Function GetPrivateProfileSection Lib "kernel32" _
        Alias "GetPrivateProfileSectionA" _
    (ByVal lpAppName As String, ByVal lpReturnedString As String, _
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Replaces a whole section with the given text; WriteIniFile uses it for iType 3.
    ''' </summary>
    Declare Function WritePrivateProfileSection Lib "kernel32" _
            Alias "WritePrivateProfileSectionA" _
            (ByVal lpAppName As String, ByVal lpString As String, _
            ByVal lpFileName As String) As Integer

    '提取ini文件字符串
    Declare Function GetPrivateProfileString Lib "kernel32" _
        Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpszKey As String, _
    ByVal lpszDefault As String, ByVal lpszReturnBuffer As String, _
    ByVal cchReturnBuffer As Integer, ByVal lpszFile As String) _
    As Integer

    '写ini文件字符串
    Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpKeyName _
    As String, ByVal lpString As String, ByVal lplFileName As String) _
    As Integer

    '读应用程序为strname的所有keyname
    Declare Function GetPrivateProfileStringKeys Lib "kernel32" _
            Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpszKey As Integer, _
    ByVal lpszDefault As String, ByVal lpszReturnBuffer As String, _
    ByVal cchReturnBuffer As Integer, ByVal lpszFile As String) _
    As Integer

    '读所有段落名称
    Declare Function GetPrivateProfileStringSections Lib "kernel32" _
            Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As Integer, _
            ByVal lpszKey As Integer, ByVal lpszDefault As String, _
            ByVal lpszReturnBuffer As String, ByVal cchReturnBuffer As Integer, _
            ByVal lpszFile As String) As Integer

    '删除应用程序为strname的段落strkeyname
    Declare Function WritePrivateProfileStringToDelKey Lib "kernel32" _
            Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpKeyName _
    As String, ByVal lpString As Integer, ByVal lplFileName As String) _
    As Integer

    '删除应用程序为strname的所有相关信息
    Declare Function WritePrivateProfileStringToDelSection Lib "kernel32" _
            Alias "WritePrivateProfileStringA" _
            (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, _
            ByVal lpString As Integer, ByVal lplFileName As String) As Integer

    '4.2	判断文件名中是否包含文件路径
    '输入参数:	FileName:文件路径名

    '一个文件路径字符串
    '返回：Boolean 是一个布尔量，
    'true=它有一个文件路径，
    'fasle=它没有一个文件路径。
    Public Function FileNameHasPath(ByVal FileName As String) As Boolean
        ' InStr returns 0 when no backslash is present, so a name containing only forward slashes
        ' counts as having no path.
        If InStr(FileName, "\") = 0 Then
            FileNameHasPath = False

        Else
            FileNameHasPath = True

        End If
    End Function
    Public Function GetIniFile(ByVal strName As String, ByVal strKeyName As String, ByVal strDefault As String, ByVal strIniName As String, Optional ByVal iType As Integer = 0) As String
        Dim lReturn As Integer
        ' Nothing converted to Char is Chr(0), so the buffer starts as 32000 null characters; a VB
        ' Declare passes a ByVal String as a writable buffer, so the API's output appears in
        ' strReturnedString.
        Dim ch As Char = Nothing
        Dim strReturnedString As String = New String(ch, BufferSize)
        Dim lPos As Integer
        Dim lpszKey As Integer
        Dim lpszDefault As String
        '用于分割并返回值
        If strIniName = "" Then
            GetIniFile = ""
            Exit Function
        End If
        '返回代码为读到的字符数
        Select Case iType
            Case 0 '读keyname为strkeyname的内容strname=strkeyname\0strReturnedString  
                ' The "~NO" default lets a missing key be told apart from a key whose value is
                ' empty.
                lpszDefault = "~NO"
                lReturn = GetPrivateProfileString(strName, strKeyName, lpszDefault, strReturnedString, BufferSize, strIniName)
            Case 1 '读应用程序为strname的所有keyname
                ' Integer 0 for the key is a null pointer, which makes the API return every key
                ' name in section strName.
                lpszKey = 0
                lpszDefault = "~NO"
                lReturn = GetPrivateProfileStringKeys(strName, lpszKey, lpszDefault, strReturnedString, BufferSize, strIniName)
            Case 2 '读所有段落名称
                lpszKey = 0
                lpszDefault = "~NO"
                ' A null section and a null key make the API return every section name in the
                ' file.
                lReturn = GetPrivateProfileStringSections(0, lpszKey, lpszDefault, strReturnedString, BufferSize, strIniName)
            Case 3 '读应用程序段落name为strname的内容返回ReturnedString(iType=0有效)返回代码为读到的字符数
                ' This call takes no default, so a missing section leaves lReturn at 0 and the
                ' result is "" rather than strDefault; an iType outside 0 to 3 also ends up
                ' returning "".
                lReturn = GetPrivateProfileSection(strName, strReturnedString, BufferSize, strIniName)
        End Select
        If Left(strReturnedString, 3) <> "~NO" Then '读到内容
            If iType = 0 Then
                ' A single value ends at the first null; for the value "abc", lPos is 4 and the
                ' result is Left(…, 3), trimmed.
                lPos = InStr(strReturnedString, Chr(0))
                GetIniFile = Trim(Left(strReturnedString, lPos - 1))
            Else
                ' Key and section lists come back as names separated by Chr(0), and lReturn gives
                ' the number of characters written, so only that much of the buffer is kept.
                GetIniFile = Left(strReturnedString, lReturn)
            End If
        Else
            GetIniFile = strDefault
        End If
    End Function
    ''' <summary>
    ''' Returns -1 for an empty file name, 0 for an iType outside 0 to 3, and otherwise the API's
    ''' result, which is nonzero on success.
    ''' </summary>
    Public Function WriteIniFile(ByVal strName As String, ByVal strKeyName As String, ByVal strString As String, ByVal strIniName As String, Optional ByVal iType As Integer = 0) As Integer
        Dim lReturn As Integer
        If strIniName = "" Then
            WriteIniFile = -1
            Exit Function
        End If
        Select Case iType
            Case 0 'strname=strkeyname\0strstring  
                lReturn = WritePrivateProfileString(strName, strKeyName, strString, strIniName)
            Case 1 '删除应用程序为strname的段落strkeyname
                ' Integer 0 as the value is a null pointer, which deletes key strKeyName from
                ' section strName.
                lReturn = WritePrivateProfileStringToDelKey(strName, strKeyName, 0, strIniName)
            Case 2 '删除应用程序为strname的所有相关信息
                ' A null key and a null value delete the whole section strName.
                lReturn = WritePrivateProfileStringToDelSection(strName, 0, 0, strIniName)
            Case 3
                ' strString must hold key=value entries separated by Chr(0); they replace the
                ' section's current contents.
                lReturn = WritePrivateProfileSection(strName, strString, strIniName)
        End Select
        WriteIniFile = lReturn
    End Function
    ''' <summary>
    ''' Returns the run of digits, '-' and '.' that starts at position l. When b is given, the run
    ''' starts right after the first b found, searching from lStart unless lStart is -1, and "" is
    ''' returned if b is absent. Example: a="x=12.5kg", b="=" gives InStr 2, so l is 3 and the
    ''' result is "12.5", stopping at "k".
    ''' </summary>
    Public Function GetSZ(ByVal a As String, Optional ByVal b As String = "", Optional ByVal l As Integer = 1, Optional ByVal lStart As Integer = -1) As String
        Dim sReturn As String
        Dim i As Integer
        Dim lLenB As Integer
        Dim sChar As String
        lLenB = Len(a)
        If b <> "" Then
            If lStart = -1 Then
                l = InStr(a, b)
            Else
                l = InStr(lStart, a, b)
            End If
            If l = 0 Then
                GetSZ = ""
                Exit Function
            Else
                l = l + Len(b)
            End If
        End If
        ' With l past the end no scan runs and sReturn stays Nothing, which VB compares as equal
        ' to "".
        If l > lLenB Then
            l = 0
        Else
            For i = l To lLenB
                sChar = Mid(a, i, 1)
                If (sChar >= "0" And sChar <= "9") Or sChar = "-" Or sChar = "." Then
                    sReturn = sReturn & sChar
                Else
                    Exit For
                End If
            Next
        End If
        GetSZ = sReturn
    End Function
    ''' <summary>
    ''' Scans an uppercased copy from lStart and returns the 1-based position where a run of digits
    ''' and '.' meets a run of other characters. It returns 0 when the rest is all non-numeric and
    ''' -1 when it is all numeric or empty. Example: "AB12" stops at i=3 and returns 3; "ABC"
    ''' returns 0; "123" returns -1.
    ''' </summary>
    Public Function StringType(ByVal sStr As String, Optional ByVal lStart As Integer = 1) As Integer
        Dim iType As Integer = 0
        Dim i As Integer
        Dim sChar As String, sRight As String
        Dim iLenB As Integer
        sStr = UCase(sStr)
        iLenB = Len(sStr)
        For i = lStart To iLenB
            sChar = Mid(sStr, i, 1)
            If (sChar >= "0" And sChar <= "9") Or sChar = "." Then
                If iType <> 0 And iType <> 2 Then
                    Exit For
                End If
                iType = 2
            ElseIf sChar = "-" Then
                If iType = 2 Then
                    Exit For
                End If
                ' A trailing '-' is stepped past, so i exceeds iLenB and the run kind decides the
                ' result; "AB-" gives 0.
                If iLenB = i Then
                    i = i + 1
                    Exit For
                ElseIf iLenB - i >= 1 Then
                    ' A "--" pair lets the scan go on, while a single '-' before other text stops
                    ' at the '-'; "AB-C" returns 3 and "-5" returns 1.
                    sRight = Mid(sStr, i + 1, 1)
                    If sRight <> "-" Then
                        Exit For
                    End If
                End If
            Else
                If iType <> 0 And iType <> 1 Then
                    Exit For
                End If
                iType = 1
            End If
        Next
        If i <= iLenB Then
            StringType = i
        ElseIf iType = 1 Then
            StringType = 0
        Else
            StringType = -1
        End If
    End Function

    '取出sData字符中 一段字母字符.
    '<param name="sData">截取的字符串</param>
    '<param name="Start">开始位置默认为首字符</param>
    '<returns>返回一段读到的字符</returns>
    Public Function GetLetter(ByVal sData As String, Optional ByRef Start As Integer = -1) As String
        ' Start is ByRef: it is set to the 0-based index of the first non-letter and left
        ' unchanged when letters reach the end. Example: "abc123" with Start -1 returns "abc" and
        ' sets Start to 3. Char.IsLetter accepts any Unicode letter, not only A to Z.
        Dim lStartA As Integer
        Dim i As Integer
        Dim lLenB As Integer
        lLenB = sData.Length - 1
        lStartA = 0
        If Start = -1 Then
            lStartA = 0
        Else
            lStartA = Start
        End If
        For i = lStartA To lLenB
            If Not Char.IsLetter(sData, i) Then
                Start = i
                GetLetter = sData.Substring(lStartA, i - lStartA)
                Exit For
            End If
        Next
        ' A completed loop leaves i at lLenB+1; for an empty sData, lLenB is -1, so Substring(0)
        ' returns "".
        If i > lLenB Then
            GetLetter = sData.Substring(lStartA)
        End If
    End Function

    '取出sData中l位置起两个delimiter之间的字符
    '<param name="sData">截取的字符串</param>
    '<param name="delimiter">截取的终点标识符</param>
    '<param name="l">开始位置</param>
    '<returns>返回一段读到的字符</returns>
    Public Function GetIncludeText(ByVal sData As String, ByVal delimiter As String, Optional ByRef l As Integer = 1) As String
        ' Example: "say 'hi' now" with delimiter "'" finds 5 and 8, returns "hi" and sets l to 8,
        ' the closing delimiter's position. The +1 offsets step over exactly one character, so the
        ' delimiter is treated as a single character.
        Dim nStart As Integer
        Dim nEnd As Integer
        nStart = InStr(l, sData, delimiter)
        If nStart Then
            nEnd = InStr(nStart + 1, sData, delimiter)
            If nEnd Then
                GetIncludeText = Mid(sData, nStart + 1, nEnd - nStart - 1)
                l = nEnd
                Exit Function
            End If
        End If
        GetIncludeText = ""
    End Function
    '分离出一段片段
    Public Function Split(ByVal StrExp As String, Optional ByVal Delimiter As String = " ", Optional ByVal Limit As Integer = -1, Optional ByVal Compare As Microsoft.VisualBasic.CompareMethod = Microsoft.VisualBasic.CompareMethod.Binary) As String()
        Dim lenD As Integer

        ' One trailing delimiter is dropped before splitting, so "a,b," with "," gives two
        ' elements rather than ending with an empty one.
        lenD = Len(Delimiter)
        If Right(StrExp, lenD) = Delimiter Then
            StrExp = Left(StrExp, Len(StrExp) - lenD)
        End If
        Split = Strings.Split(StrExp, Delimiter, Limit, Compare)
    End Function
    ''' <summary>
    ''' Returns the leading run of A to Z only; "ABc" gives "AB", and a first character outside A to
    ''' Z gives Nothing.
    ''' </summary>
    Public Function FindASC(ByVal sA As String) As String
        Dim sR As String, sc As String, i As Integer
        For i = 1 To Len(sA)
            sc = Mid(sA, i, 1)
            If sc >= "A" And sc <= "Z" Then
                sR = sR & sc
            Else
                Exit For
            End If
        Next
        FindASC = sR
    End Function
    '加密字符串s，返回16进制结果
    Public Function DES1(ByVal sText As String) As String
        ' Text is turned into bytes with Encoding.Default, the system ANSI code page, then
        ' encrypted with DES using the provider's default mode and padding. Each cipher byte is
        ' written as two uppercase hex digits.
        Dim bc As MD5CryptoServiceProvider
        Dim bd() As Byte, be() As Byte
        Dim DESCrypto As CryptoStream
        Dim DESKey() As Byte, DESIV() As Byte, str As String
        Dim DESProvider As New DESCryptoServiceProvider()
        Dim n As Int32
        Dim DESByte() As Byte = System.Text.Encoding.Default.GetBytes(sText)
        ' The hex text of the serial minus this offset is what gets hashed, so DES2 must compute
        ' it the same way.
        n = getVol() - 78117
        str = Hex(n)
        bc = New MD5CryptoServiceProvider()

        bd = System.Text.Encoding.Default.GetBytes(str)
        be = bc.ComputeHash(bd)

        ReDim DESKey(7)
        ReDim DESIV(7)

        Dim i As Int32
        ' MD5 yields 16 bytes: the first 8 become the DES key and the last 8 the IV, and DES2
        ' splits them identically.
        For i = 0 To 7
            DESKey(i) = be(i)
            DESIV(i) = be(i + 8)
        Next i
        DESProvider.Key = DESKey
        DESProvider.IV = DESIV
        Dim DESMemoryStream As New MemoryStream

        DESCrypto = New CryptoStream(DESMemoryStream, DESProvider.CreateEncryptor(), CryptoStreamMode.Write)
        DESCrypto.Write(DESByte, 0, DESByte.Length)
        ' FlushFinalBlock pads and writes the last block; without it the stream would lack the
        ' final bytes.
        DESCrypto.FlushFinalBlock()
        Dim sb As New StringBuilder
        Dim b As Byte

        For Each b In DESMemoryStream.ToArray()
            sb.AppendFormat("{0:X2}", b)
        Next b

        DES1 = sb.ToString()
    End Function
    '解密字符串
    Public Function DES2(ByVal sText As String) As String
        ' With On Error Resume Next, errors from bad hex, a wrong key or bad padding do not
        ' propagate; execution continues at the next statement.
        On Error Resume Next
        Dim n As Int32
        ' "/" is floating division rounded into Int32, so even-length hex from DES1 maps to
        ' exactly Length/2 bytes.
        Dim bytLength As Int32 = sText.Length / 2
        Dim bc As MD5CryptoServiceProvider
        Dim bd() As Byte, be() As Byte
        Dim DESCrypto As CryptoStream
        Dim DESKey() As Byte, DESIV() As Byte, str As String
        Dim DESProvider As New DESCryptoServiceProvider()
        Dim DESByte(bytLength - 1) As Byte

        For k As Int32 = 0 To bytLength - 1
            ' Each pair of hex digits is parsed in base 16 into one byte.
            DESByte(k) = System.Convert.ToInt32(sText.Substring(k * 2, 2), 16)
        Next k
        n = getVol() - 78117
        str = Hex(n)

        bc = New MD5CryptoServiceProvider()
        bd = System.Text.Encoding.Default.GetBytes(str)
        be = bc.ComputeHash(bd)

        ReDim DESKey(7)
        ReDim DESIV(7)

        Dim i As Int32
        For i = 0 To 7
            DESKey(i) = be(i)
            DESIV(i) = be(i + 8)
        Next i
        DESProvider.Key = DESKey
        DESProvider.IV = DESIV
        Dim DESMemoryStream As New MemoryStream

        DESCrypto = New CryptoStream(DESMemoryStream, DESProvider.CreateDecryptor(), CryptoStreamMode.Write)
        DESCrypto.Write(DESByte, 0, DESByte.Length)
        DESCrypto.FlushFinalBlock()

        ' Decoded with the same Encoding.Default that DES1 used to encode.
        DES2 = System.Text.Encoding.Default.GetString(DESMemoryStream.ToArray())
    End Function
    Public Function getVol() As Int32
        ' Returns the C:\ volume serial as a signed Int32, so serials above 7FFFFFFF in hex come
        ' out negative; if the call fails, a stays 0.
        Dim I As Integer
        Dim volumeinfo As String = New String(Chr(0), 256)
        Dim a As Integer, intlen As Integer, ret As Integer
        Dim b As String = New String(Chr(0), 256)
        Dim c As String = "C:\"
        I = GetVolumeInformation(c, volumeinfo, 256, a, intlen, ret, b, 256)
        getVol = a
    End Function
End Module
