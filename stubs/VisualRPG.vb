' Stand-in for the Visual RPG runtime and its DataGate database server, which no package registry
' serves: only the members that the program calls, written from its callers. A database is a
' folder, a file is an XML file in it as DataSet.WriteXml writes it, and every change is saved
' at once.
Imports System.Threading
Imports ASNA.DataGate.Client

Namespace ASNA.VisualRPG.Runtime

    Public Enum VirtualTerminal
        None = 0
    End Enum

    Public Enum OpenAccessDspF
        None = 0
    End Enum

    <AttributeUsage(AttributeTargets.All)>
    Public Class IndicatorTypeAttribute : Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class DimArrayTypeAttribute : Inherits Attribute
        Public ReadOnly Dimensions As Integer()
        Public Sub New(dimensions As Integer())
            Me.Dimensions = dimensions
        End Sub
    End Class

    ''' <summary>
    ''' "*Public/FERLI-WinServer" is the folder FERLI-WinServer in the folder that DATAGATE_DATA
    ''' names, else in ./data.
    ''' </summary>
    Public Class Database
        Private ReadOnly name As String
        Friend Folder As String

        Public Sub New(name As String, terminal As VirtualTerminal, display As OpenAccessDspF)
            Me.name = name
        End Sub

        Public Sub Open()
            Dim root As String = If(Environment.GetEnvironmentVariable("DATAGATE_DATA"), "data")
            Folder = IO.Path.Combine(root, name.Substring(name.IndexOf("/"c) + 1))
            If Not IO.Directory.Exists(Folder) Then Throw New IO.DirectoryNotFoundException(Folder)
        End Sub
    End Class

    ''' <summary>
    ''' A file: its records are the rows of the format table of the data set that allocateBuffer
    ''' returns. An operation with a ByRef error Char sets it to "1" on failure instead of throwing.
    ''' </summary>
    Public MustInherit Class RpgFile
        Protected ReadOnly FileName As String
        Protected Records As DataTable
        Protected RecordBuffer As AdgTable
        Protected KeyFields As DataColumnCollection
        Protected Current As Integer = -1 ' the record last read
        Protected NextRecord As Integer   ' the record that the next read takes
        Public IsEof As Boolean

        Protected Sub New(fileName As String)
            Me.FileName = fileName
        End Sub

        Protected MustOverride Function allocateBuffer() As AdgDataSet
        Protected MustOverride Sub populateBuffer(recordFormat As String)
        Protected MustOverride Sub populateBufferWithFields(recordFormat As String, mods As String())
        Protected MustOverride Sub populateFields()

        ' Only so that the file classes can override them; the stand-in never calls them.
        Friend Overridable Sub ClearAM0065P1(pastPOR As Boolean, futurePOR As Boolean)
        End Sub
        Friend Overridable Sub ClearIN0000P1(pastPOR As Boolean, futurePOR As Boolean)
        End Sub
        Friend Overridable Sub ClearMemFileFmt(pastPOR As Boolean, futurePOR As Boolean)
        End Sub

        Protected Sub OpenBuffer()
            Dim data As AdgDataSet = allocateBuffer()
            data.Initialize()
            RecordBuffer = data.Format
            Records = RecordBuffer.Table
            If Records.ExtendedProperties.Contains("key") Then
                Dim keySchema As New DataSet()
                keySchema.ReadXmlSchema(New IO.StringReader(CStr(Records.ExtendedProperties("key"))))
                KeyFields = keySchema.Tables(0).Columns
            End If
            Current = -1
            NextRecord = 0
            IsEof = False
        End Sub

        Public Sub Close()
            Records = Nothing
        End Sub

        Protected Overridable Sub Save()
        End Sub

        Protected Shared Sub Fail(ex As Exception, ByRef errorFlag As Char)
            If errorFlag = Nothing Then Throw ex
            errorFlag = "1"c
        End Sub

        ''' <summary>Compares a record's first key fields with the key's values.</summary>
        Protected Function CompareKey(record As DataRow, key As Object(), parts As Integer) As Integer
            For i As Integer = 0 To parts - 1
                Dim result As Integer = HelperFunctions.CompareStrings(CStr(record(KeyFields(i).ColumnName)), CStr(key(i)))
                If result <> 0 Then Return result
            Next
            Return 0
        End Function

        ''' <summary>Whether there is a record at index and its key equals the key.</summary>
        Protected Function KeyEquals(index As Integer, key As AdgKeyTable) As Boolean
            Return index < Records.Rows.Count AndAlso
                CompareKey(Records.Rows(index), key.Row.ItemArray, key.KeyPartCount) = 0
        End Function

        ''' <summary>The first record whose key is not less than the key (greater, with after).</summary>
        Protected Function FindKey(key As Object(), parts As Integer, after As Boolean) As Integer
            Dim i As Integer = 0
            Do While i < Records.Rows.Count
                Dim result As Integer = CompareKey(Records.Rows(i), key, parts)
                If result > 0 OrElse (result = 0 AndAlso Not after) Then Exit Do
                i += 1
            Loop
            Return i
        End Function

        ''' <summary>Adds a record: in key order after its equals, or last where there is no key.</summary>
        Protected Function Insert(values As Object()) As DataRow
            Dim record As DataRow = Records.NewRow()
            record.ItemArray = values
            Dim at As Integer = Records.Rows.Count
            If KeyFields IsNot Nothing Then
                at = FindKey(KeyFields.Cast(Of DataColumn).Select(Function(c) record(c.ColumnName)).ToArray(), KeyFields.Count, True)
            End If
            Records.Rows.InsertAt(record, at)
            Return record
        End Function

        Protected Sub ReadRecord(index As Integer)
            Current = index
            NextRecord = index + 1
            RecordBuffer.Row.ItemArray = Records.Rows(index).ItemArray
            populateFields()
        End Sub

        Public Sub Write(recordFormat As String, indicators As Char(), Optional ByRef writeError As Char = Nothing)
            Dim record As DataRow = Nothing
            Try
                populateBuffer(recordFormat)
                record = Insert(RecordBuffer.Row.ItemArray)
                Save()
            Catch ex As Exception
                If record IsNot Nothing Then Records.Rows.Remove(record)
                Fail(ex, writeError)
            End Try
        End Sub

        ''' <summary>Rewrites the record last read.</summary>
        Public Sub Update(recordFormat As String, indicators As Char(), Optional ByRef updateError As Char = Nothing)
            Try
                populateBuffer(recordFormat)
                Records.Rows(Current).ItemArray = RecordBuffer.Row.ItemArray
                Save()
            Catch ex As Exception
                Fail(ex, updateError)
            End Try
        End Sub

        ''' <summary>Reads the first record whose key equals the key, and sets %notfound.</summary>
        Public Sub ChainKey(recordFormat As String, key As AdgKeyTable, lockRecord As Boolean)
            Dim index As Integer = FindKey(key.Row.ItemArray, key.KeyPartCount, False)
            Dim found As Boolean = KeyEquals(index, key)
            Thread.SetData(Thread.GetNamedDataSlot("%notfound"), Not found)
            If found Then ReadRecord(index)
        End Sub

        ''' <summary>Reads the rrn-th record, from 1, in write order, and sets %notfound.</summary>
        Public Sub ChainRRN(recordFormat As String, rrn As Integer, lockRecord As Boolean)
            Dim found As Boolean = rrn >= 1 AndAlso rrn <= Records.Rows.Count
            Thread.SetData(Thread.GetNamedDataSlot("%notfound"), Not found)
            If found Then ReadRecord(rrn - 1)
        End Sub
    End Class

    ''' <summary>A database file, kept in key order; records with equal keys stay in write order.</summary>
    Public MustInherit Class DBFile : Inherits RpgFile
        Private path As String

        Protected Sub New(name As String, fileName As String, openStatus As String,
            recordLength As Integer, recordFormat As String, commitControl As Boolean,
            waitTime As Integer, intraTransactionMode As String, extraTransactionMode As String,
            closeOptions As String, unique As Boolean, rpgIO As Boolean,
            buildKeySchema As System.Action)
            MyBase.New(fileName)
        End Sub

        ''' <summary>Reads the file; a file that isn't there is an open error.</summary>
        Public Sub Open(database As Database, mode As ASNA.DataGate.Common.AccessMode, shareRead As Boolean,
                        blockRead As Boolean, cursors As ASNA.DataGate.Common.ServerCursors, Optional ByRef openError As Char = Nothing)
            Try
                path = IO.Path.Combine(database.Folder, FileName & ".xml")
                OpenBuffer()
                Dim stored As DataSet = Records.DataSet.Clone()
                stored.ReadXml(path, XmlReadMode.IgnoreSchema)
                For Each record As DataRow In stored.Tables(Records.TableName).Rows
                    Insert(record.ItemArray)
                Next
            Catch ex As Exception
                Records = Nothing
                Fail(ex, openError)
            End Try
        End Sub

        Protected Overrides Sub Save()
            Records.DataSet.WriteXml(path)
        End Sub

        ''' <summary>Positions before the first record whose key is not less than the key.</summary>
        Public Sub Seek(recordFormat As String, key As AdgKeyTable, mode As Integer, Optional ByRef seekError As Char = Nothing)
            Try
                NextRecord = FindKey(key.Row.ItemArray, key.KeyPartCount, False)
                Current = -1
            Catch ex As Exception
                Fail(ex, seekError)
            End Try
        End Sub

        Public Sub ReadSeq(recordFormat As String, lockRecord As Boolean, waitForRecord As Boolean)
            IsEof = NextRecord >= Records.Rows.Count
            If Not IsEof Then ReadRecord(NextRecord)
        End Sub

        ''' <summary>Reads the next record if its key equals the key, else sets %eof.</summary>
        Public Sub ReadEqualKey(recordFormat As String, key As AdgKeyTable, lockRecord As Boolean, waitForRecord As Boolean)
            Dim found As Boolean = KeyEquals(NextRecord, key)
            Thread.SetData(Thread.GetNamedDataSlot("%eof"), Not found)
            If found Then ReadRecord(NextRecord)
        End Sub

        ''' <summary>Deletes the record last read; the next read takes the one after it.</summary>
        Public Sub DeleteCurrent(recordFormat As String)
            Records.Rows.RemoveAt(Current)
            NextRecord = Current
            Current = -1
            Save()
        End Sub

        ''' <summary>The stand-in takes no record locks.</summary>
        Public Sub Unlock()
        End Sub
    End Class

    ''' <summary>A memory file: its records stay in write order, and DataSet can be bound to a grid.</summary>
    Public MustInherit Class MemoryFile : Inherits RpgFile

        Protected Sub New(name As String)
            MyBase.New(name)
        End Sub

        Public Sub Open()
            OpenBuffer()
        End Sub

        Public ReadOnly Property DataSet As DataSet
            Get
                Return Records.DataSet
            End Get
        End Property
    End Class

    Public NotInheritable Class FixedString
        ''' <summary>Left-justified: padded with blanks or cut on the right to length.</summary>
        Public Shared Function AdjustRightLength(value As String, length As Integer) As String
            If value.Length > length Then Return value.Substring(0, length)
            Return value.PadRight(length)
        End Function
    End Class

    Public NotInheritable Class FixedDecimal
        ''' <summary>
        ''' Keeps scale decimals and the low-order precision - scale whole digits. The callers pass
        ''' False for the last argument, and the stand-in never rounds.
        ''' </summary>
        Public Shared Function Truncate(value As Decimal, precision As Integer, scale As Integer, round As Boolean) As Decimal
            Dim factor As Decimal = CDec(10 ^ scale)
            Return Decimal.Remainder(Decimal.Truncate(value * factor), CDec(10 ^ precision)) / factor
        End Function
    End Class

    Public NotInheritable Class AVRConvert
        Public Shared Function ToDecimal(value As Object) As Decimal
            Return Convert.ToDecimal(value)
        End Function

        Public Shared Function ToInt32(value As Decimal) As Integer
            Return Decimal.ToInt32(value)
        End Function
    End Class

    Public NotInheritable Class HelperFunctions
        ''' <summary>Compares with the shorter padded with blanks: negative, 0 or positive.</summary>
        Public Shared Function CompareStrings(a As String, b As String) As Integer
            Dim length As Integer = Math.Max(a.Length, b.Length)
            Return String.CompareOrdinal(a.PadRight(length), b.PadRight(length))
        End Function
    End Class

End Namespace
