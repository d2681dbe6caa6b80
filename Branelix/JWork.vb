' Holds the settings of one project and saves them to, or loads them from, a binary file. Most
' members are plain properties; the Name setter also derives NoPathName, the file name without its
' directory. WriteWork writes the persisted fields in a fixed order with BinaryWriter, and
' LoadWork reads them back in the same order with the matching BinaryReader calls, so the two
' lists must always change together. The constructor runs Reset, which sets every written string
' field to "" so a fresh object can be written at once. Both I/O methods return 0 on success and
' -1 for an empty path or any exception.
Imports System.IO
Public Class JWork
    ''' <summary>
    ''' May include a directory; the part after the last separator is kept in mvarNoPathName by the
    ''' Name setter and by LoadWork.
    ''' </summary>
    Private mvarName As String            '添加定额程序中将返回 
    Private mvarDEKpathName As String     '添加定额； 重新命名
    Private mvarshtBranelix As String         '建筑预算
    Private mvarshtClhz As String         '材料汇总
    Private mvarshtCltc As String         '材料汤称
    Private mvarshtFyqd As String         '费用清单
    Private mvarshtBzsm As String         '标准说明
    Private mvarExplain As String         '工程说明
    Private mvarTableName As String       '当前工程标志，
    Private mvarQFJB As String       '当前工程艰苦取费级别
    ''' <summary>
    ''' A Short is written as 2 bytes and read with ReadInt16, so changing this type changes the
    ''' file layout and breaks existing files.
    ''' </summary>
    Private mvarQFJB2 As Short       '当前工程艰苦取费级别 2
    Private mvarJGLX As String       '结构类型
    Private mvarGCLB As String       '工程类型
    Private mvarAddress As String    '建筑地点
    Private mvarJSDW As String       '建设单位
    Private mvarSGDW As String       '施工单位
    Private mvarSGCD As Boolean      '是否施工图
    Private mvarCalcDate As String
    Private mvarDQLB As String
    Private mvarGCLX As String
    Private mvarDZSV As Short
    Private mvarGCLX2 As Short
    ''' <summary>
    ''' Written as an 8-byte Double and read back with ReadDouble.
    ''' </summary>
    Private mvarJZMJ As Double  '建筑面积
    ''' <summary>
    ''' Not stored in the file; it is rebuilt from mvarName whenever Name is set or a file is
    ''' loaded.
    ''' </summary>
    Private mvarNoPathName As String        '不含路径的工程文件名-----属性
    ''' <summary>
    ''' Reset leaves this field unchanged, as it does mvarSGCD, mvarGCLX2 and mvarNoPathName, so
    ''' their values survive a Reset.
    ''' </summary>
    Private mvarCalcType As Short         '关联函数的计算方式--  默认－－0为套定额, 1－－直接录入单位估价-----当前工程有效

    ''' <summary>
    ''' These two public fields are neither written to the file nor cleared by Reset.
    ''' </summary>
    Public JsFormIndex As Integer
    Public DispFormIndex As Integer

    Public Property CalcType() As Short ''关联函数的计算方式--  默认－－0为套定额, 1－－直接录入单位估价-----当前工程有效
        Get
            CalcType = mvarCalcType
        End Get
        Set(ByVal Value As Short)
            mvarCalcType = Value
        End Set
    End Property
    Public Property shtBzsm() As String         '标准说明
        Get
            shtBzsm = mvarshtBzsm
        End Get
        Set(ByVal Value As String)
            mvarshtBzsm = Value
        End Set
    End Property
    Public Property JZMJ() As Double  '建筑面积
        Get
            JZMJ = mvarJZMJ
        End Get
        Set(ByVal Value As Double)
            mvarJZMJ = Value
        End Set
    End Property
    Public Property GCLX2() As Short
        Get
            GCLX2 = mvarGCLX2
        End Get
        Set(ByVal Value As Short)
            mvarGCLX2 = Value
        End Set
    End Property
    Public Property DZSV() As Short
        Get
            DZSV = mvarDZSV
        End Get
        Set(ByVal Value As Short)
            mvarDZSV = Value
        End Set
    End Property
    Public Property GCLX() As String
        Get
            GCLX = mvarGCLX
        End Get
        Set(ByVal Value As String)
            mvarGCLX = Value
        End Set
    End Property
    Public Property DQLB() As String
        Get
            DQLB = mvarDQLB
        End Get
        Set(ByVal Value As String)
            mvarDQLB = Value
        End Set
    End Property
    Public Property CalcDate() As String        '日期
        Get
            CalcDate = mvarCalcDate
        End Get
        Set(ByVal Value As String)
            mvarCalcDate = Value
        End Set
    End Property
    Public Property SGCD() As Boolean       '是否施工图
        Get
            SGCD = mvarSGCD
        End Get
        Set(ByVal Value As Boolean)
            mvarSGCD = Value
        End Set
    End Property
    Public Property SGDW() As String
        Get
            SGDW = mvarSGDW
        End Get
        Set(ByVal Value As String)
            mvarSGDW = Value
        End Set
    End Property
    Public Property JSDW() As String
        Get
            JSDW = mvarJSDW
        End Get
        Set(ByVal Value As String)
            mvarJSDW = Value
        End Set
    End Property
    Public Property Address() As String         '建筑地点
        Get
            Address = mvarAddress
        End Get
        Set(ByVal Value As String)
            mvarAddress = Value
        End Set
    End Property
    Public Property GCLB() As String
        Get
            GCLB = mvarGCLB
        End Get
        Set(ByVal Value As String)
            mvarGCLB = Value
        End Set
    End Property
    Public Property JGLX() As String
        Get
            JGLX = mvarJGLX
        End Get
        Set(ByVal Value As String)
            mvarJGLX = Value
        End Set
    End Property
    Public Property QFJB2() As Short    '当前工程艰苦取费级别
        Get
            QFJB2 = mvarQFJB2
        End Get
        Set(ByVal Value As Short)
            mvarQFJB2 = Value
        End Set
    End Property
    Public Property QFJB() As String    '当前工程艰苦取费级别
        Get
            QFJB = mvarQFJB
        End Get
        Set(ByVal Value As String)
            mvarQFJB = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only because its value always comes from Name; set Name to change it.
    ''' </summary>
    Public ReadOnly Property NoPathName() As String
        Get
            NoPathName = mvarNoPathName
        End Get
    End Property
    Public Property TableName() As String
        Get
            TableName = mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property

    Public Property Explain() As String
        Get
            Explain = mvarExplain
        End Get
        Set(ByVal Value As String)
            mvarExplain = Value
        End Set
    End Property

    Public Property shtFyqd() As String
        Get
            shtFyqd = mvarshtFyqd
        End Get
        Set(ByVal Value As String)
            mvarshtFyqd = Value
        End Set
    End Property

    Public Property shtCltc() As String
        Get
            shtCltc = mvarshtCltc
        End Get
        Set(ByVal Value As String)
            mvarshtCltc = Value
        End Set
    End Property

    Public Property shtClhz() As String
        Get
            shtClhz = mvarshtClhz
        End Get
        Set(ByVal Value As String)
            mvarshtClhz = Value
        End Set
    End Property

    Public Property shtBranelix() As String
        Get
            shtBranelix = mvarshtBranelix
        End Get
        Set(ByVal Value As String)
            mvarshtBranelix = Value
        End Set
    End Property

    Public Property DEKpathName() As String
        Get
            DEKpathName = mvarDEKpathName
        End Get
        Set(ByVal Value As String)
            mvarDEKpathName = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
            '设置windows文件名
            mvarNoPathName = System.IO.Path.GetFileName(Value)
        End Set
    End Property

    ''' <summary>
    ''' FileMode.Create makes a new file or truncates an existing one. Returns 0, the Integer
    ''' default, on success; on failure it shows the error and returns -1.
    ''' </summary>
    Public Function WriteWork(ByVal FilePathName As String) As Integer
        Dim fsOut As FileStream, binOut As BinaryWriter
        ' An empty path returns -1 at once, without touching the disk and without a message.
        If FilePathName <> "" Then
            Try
                fsOut = New FileStream(FilePathName, FileMode.Create)
                binOut = New BinaryWriter(fsOut)
                ' BinaryWriter stores each string with a length prefix and UTF-8 bytes; a string
                ' field holding Nothing makes Write throw, which lands in the Catch.
                binOut.Write(mvarName)
                binOut.Write(mvarDEKpathName)
                binOut.Write(mvarExplain)
                binOut.Write(mvarshtBranelix)
                binOut.Write(mvarshtClhz)
                binOut.Write(mvarshtCltc)
                binOut.Write(mvarshtFyqd)
                binOut.Write(mvarshtBzsm)
                binOut.Write(mvarTableName)
                ' Each Write must have a read of the same type at the same position in LoadWork;
                ' inserting a field in the middle shifts every later value.
                binOut.Write(mvarSGCD)
                binOut.Write(mvarQFJB)
                binOut.Write(mvarQFJB2)
                binOut.Write(mvarJGLX)
                binOut.Write(mvarGCLB)
                binOut.Write(mvarAddress)
                binOut.Write(mvarSGDW)
                binOut.Write(mvarJSDW)
                binOut.Write(mvarCalcDate)
                binOut.Write(mvarJZMJ)
                binOut.Write(mvarDQLB)
                binOut.Write(mvarGCLX)
                binOut.Write(mvarDZSV)
                binOut.Write(mvarGCLX2)
                binOut.Write(mvarCalcType)
                ' Closing the writer flushes it and closes fsOut too; the Close calls after this
                ' one do nothing further.
                binOut.Close()
                fsOut.Close()
            Catch
                ShowErrMsg()
                WriteWork = -1
            Finally
                ' Runs when an exception skipped the Close calls above, so the file handle is
                ' released on every path.
                If fsOut IsNot Nothing Then fsOut.Close()
            End Try
        Else
            WriteWork = -1
        End If
    End Function
    ''' <summary>
    ''' FilePathName is passed ByRef but never changed. A missing or unreadable file returns -1 with
    ''' no message, unlike WriteWork.
    ''' </summary>
    Public Function LoadWork(ByRef FilePathName As String) As Integer
        Dim fsOut As FileStream, binOut As BinaryReader
        If FilePathName <> "" Then
            Try
                fsOut = New FileStream(FilePathName, FileMode.Open, FileAccess.Read)
                binOut = New BinaryReader(fsOut)
                ' The reads mirror the writes in WriteWork one for one, in the same order and of
                ' the same types.
                mvarName = binOut.ReadString
                mvarNoPathName = System.IO.Path.GetFileName(mvarName)
                '只获取不带路径的文件名
                mvarDEKpathName = binOut.ReadString
                mvarExplain = binOut.ReadString
                mvarshtBranelix = binOut.ReadString
                mvarshtClhz = binOut.ReadString
                mvarshtCltc = binOut.ReadString
                mvarshtFyqd = binOut.ReadString
                mvarshtBzsm = binOut.ReadString
                mvarTableName = binOut.ReadString
                mvarSGCD = binOut.ReadBoolean
                mvarQFJB = binOut.ReadString
                mvarQFJB2 = binOut.ReadInt16
                mvarJGLX = binOut.ReadString
                mvarGCLB = binOut.ReadString
                mvarAddress = binOut.ReadString
                mvarSGDW = binOut.ReadString
                mvarJSDW = binOut.ReadString
                mvarCalcDate = binOut.ReadString
                mvarJZMJ = binOut.ReadDouble
                mvarDQLB = binOut.ReadString
                mvarGCLX = binOut.ReadString
                mvarDZSV = binOut.ReadInt16
                mvarGCLX2 = binOut.ReadInt16
                ' A file shorter than this sequence throws EndOfStreamException and returns -1;
                ' fields read before the failure keep their new values, and the rest keep their
                ' old ones.
                mvarCalcType = binOut.ReadInt16

                binOut.Close()
                fsOut.Close()
            Catch
                LoadWork = -1
            Finally
                If fsOut IsNot Nothing Then fsOut.Close()
            End Try
        Else
            LoadWork = -1
        End If
    End Function

    ''' <summary>
    ''' Sets all string fields to "" and QFJB2, DZSV and JZMJ to 0.
    ''' </summary>
    Public Sub Reset()
        mvarName = ""
        mvarDEKpathName = ""
        mvarshtBranelix = ""
        mvarshtClhz = ""
        mvarshtCltc = ""
        mvarshtFyqd = ""
        mvarshtBzsm = ""
        mvarExplain = ""
        mvarTableName = ""
        mvarQFJB = ""
        mvarQFJB2 = 0
        mvarJGLX = ""
        mvarGCLB = ""
        mvarAddress = ""
        mvarJSDW = ""
        mvarSGDW = ""
        mvarDQLB = ""
        mvarGCLX = ""
        mvarCalcDate = ""
        mvarDZSV = 0
        mvarJZMJ = 0
    End Sub
    Public Sub New()
        ' Ensures no written string field is Nothing when WriteWork runs on a new object.
        Reset()
    End Sub
End Class
