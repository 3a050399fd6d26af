' Stand-in for the DataGate client, which no package registry serves: only the members that the
' program calls, written from its callers. The records live in the data sets described here;
' stubs/VisualRPG.vb stores, reads and saves them.

Namespace ASNA.DataGate.Common

    Public Enum AccessMode
        Read = 128      ' IN0000P: read only
        Update = 204    ' AM0065P: read, write, rewrite and delete
    End Enum

    Public Enum ServerCursors
        None = 0
    End Enum

    Public Enum DataTypes
        [Char]
        Zoned
    End Enum

    <AttributeUsage(AttributeTargets.All)>
    Public Class DirectionAttribute : Inherits Attribute
        Public ReadOnly Direction As Integer
        Public Sub New(direction As Integer)
            Me.Direction = direction
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class VectorLengthAttribute : Inherits Attribute
        Public ReadOnly Length As Integer
        Public Sub New(length As Integer)
            Me.Length = length
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class FieldTypeAttribute : Inherits Attribute
        Public ReadOnly FieldType As DataTypes
        Public Sub New(fieldType As DataTypes)
            Me.FieldType = fieldType
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.All)>
    Public Class FixedDecimalAttribute : Inherits Attribute
        Public ReadOnly Precision As Integer
        Public ReadOnly Scale As Integer
        Public Sub New(precision As Integer, scale As Integer)
            Me.Precision = precision
            Me.Scale = scale
        End Sub
    End Class

End Namespace

Namespace ASNA.DataGate.Client

    ''' <summary>
    ''' A file's data set: its format table holds the records, and the format object that
    ''' InitializeFormats makes is the record buffer.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class AdgDataSet : Inherits DataSet

        ' Set by the format object's constructor.
        Friend Format As AdgTable

        Public Sub New(name As String)
            MyBase.New(name)
        End Sub

        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo,
                          context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public MustOverride Sub Initialize()
        Public MustOverride Sub InitializeFormats()
    End Class

    ''' <summary>
    ''' A record format. Row is its record buffer: a new row of the table, so it starts with the
    ''' schema's defaults, and it is never one of the records.
    ''' </summary>
    <Serializable()>
    Public Class AdgTable
        Public ReadOnly Table As DataTable
        Public ReadOnly Row As DataRow

        Public Sub New(table As DataTable, dataSet As AdgDataSet)
            Me.Table = table
            Row = table.NewRow()
            dataSet.Format = Me
        End Sub
    End Class

    ''' <summary>
    ''' A key: Row holds the key fields, and a keyed operation compares the first KeyPartCount.
    ''' </summary>
    <Serializable()>
    Public Class AdgKeyTable
        Public ReadOnly Row As DataRow
        Public KeyPartCount As Integer

        Public Sub New(keyFormat As DataTable)
            Row = keyFormat.NewRow()
            KeyPartCount = keyFormat.Columns.Count
        End Sub
    End Class

End Namespace
