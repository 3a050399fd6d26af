' Declares a typed dataset with one record format, MemFileFmt. Its five columns are four Char
' fields (mANUSER, mANNAFN, mANTEGUND and mANLEYFI) plus a Zoned decimal, mRRN1. Initialize reads
' xmlStr to create the MemFileFmt table, then InitializeFormats wraps that table in MemFileFmtRow.
' The properties reach the columns by ordinals 0 to 4, in declaration order. Unlike the DataFiles
' datasets, this one has no Key class and its schema declares no target namespace.
Imports ASNA.DataGate.Common, ASNA.DataGate.Client
Imports System.ComponentModel

Namespace MemoryFiles
''' <summary>
''' Serializable pairs with the protected serialization constructor, and ToolboxItem(False) keeps
''' the class off the designer toolbox.
''' </summary>
<Serializable(), ToolboxItem(False)> _
Public Class Styring_MemLEYFI : Inherits AdgDataSet
    ''' <summary>
    ''' Fields are declared as required xs:attribute items, so ReadXmlSchema maps them to attribute
    ''' columns. None of them carries a default, unlike the space-filled defaults in the record
    ''' schemas. mRRN1 is an xs:decimal with precision 5 and scale 0, meaning whole numbers of up to
    ''' five digits, such as 12345.
    ''' </summary>
    Public Shared ReadOnly xmlStr As String = "<?xml version=""1.0"" encoding=""utf-16""?>" + ChrW(13) + ChrW(10) + "<xs:schema id=""MemLEYFI"" xmlns="""" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"" xmlns:msprop=""urn:schemas-microsoft-com:xml-msprop"">" + ChrW(13) + ChrW(10) + "  <xs:element name=""MemLEYFI"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"" msprop:cFormats=""1"">" + ChrW(13) + ChrW(10) + "    <xs:complexType>" + ChrW(13) + ChrW(10) + "      <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" + ChrW(13) + ChrW(10) + "        <xs:element name=""MemFileFmt"" msprop:format=""MemFileFmt"" msprop:iFormat=""0"">" + ChrW(13) + ChrW(10) + "          <xs:complexType>" + ChrW(13) + ChrW(10) + "            <xs:attribute name=""mANUSER"" msprop:direction=""6"" msprop:length=""30"" msprop:fieldType=""Char"" use=""required"">" + ChrW(13) + ChrW(10) + "              <xs:simpleType>" + ChrW(13) + ChrW(10) + "                <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                  <xs:maxLength value=""30"" />" + ChrW(13) + ChrW(10) + "                </xs:restriction>" + ChrW(13) + ChrW(10) + "              </xs:simpleType>" + ChrW(13) + ChrW(10) + "            </xs:attribute>" + ChrW(13) + ChrW(10) + "            <xs:attribute name=""mANNAFN"" msprop:direction=""6"" msprop:length=""31"" msprop:fieldType=""Char"" use=""required"">" + ChrW(13) + ChrW(10) + "              <xs:simpleType>" + ChrW(13) + ChrW(10) + "                <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                  <xs:maxLength value=""31"" />" + ChrW(13) + ChrW(10) + "                </xs:restriction>" + ChrW(13) + ChrW(10) + "              </xs:simpleType>" + ChrW(13) + ChrW(10) + "            </xs:attribute>" + ChrW(13) + ChrW(10) + "            <xs:attribute name=""mANTEGUND"" msprop:direction=""6"" msprop:length=""10"" msprop:fieldType=""Char"" use=""required"">" + ChrW(13) + ChrW(10) + "              <xs:simpleType>" + ChrW(13) + ChrW(10) + "                <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                  <xs:maxLength value=""10"" />" + ChrW(13) + ChrW(10) + "                </xs:restriction>" + ChrW(13) + ChrW(10) + "              </xs:simpleType>" + ChrW(13) + ChrW(10) + "            </xs:attribute>" + ChrW(13) + ChrW(10) + "            <xs:attribute name=""mANLEYFI"" msprop:direction=""6"" msprop:length=""1"" msprop:fieldType=""Char"" use=""required"">" + ChrW(13) + ChrW(10) + "              <xs:simpleType>" + ChrW(13) + ChrW(10) + "                <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                  <xs:maxLength value=""1"" />" + ChrW(13) + ChrW(10) + "                </xs:restriction>" + ChrW(13) + ChrW(10) + "              </xs:simpleType>" + ChrW(13) + ChrW(10) + "            </xs:attribute>" + ChrW(13) + ChrW(10) + "            <xs:attribute name=""mRRN1"" msprop:dgtype=""Zoned"" msprop:direction=""6"" msprop:fieldType=""Zoned"" msprop:scale=""0"" msprop:precision=""5"" type=""xs:decimal"" use=""required"" />" + ChrW(13) + ChrW(10) + "          </xs:complexType>" + ChrW(13) + ChrW(10) + "        </xs:element>" + ChrW(13) + ChrW(10) + "      </xs:choice>" + ChrW(13) + ChrW(10) + "    </xs:complexType>" + ChrW(13) + ChrW(10) + "  </xs:element>" + ChrW(13) + ChrW(10) + "</xs:schema>"
    ''' <summary>
    ''' Wraps the MemFileFmt table once InitializeFormats has run; it is Nothing before that.
    ''' </summary>
    Public MemFileFmtRow As MemFileFmt

    Public Sub New()
        MyBase.New("Styring_MemLEYFI")
    End Sub

    ''' <summary>
    ''' Deserialization path. It only forwards to the base and does not call Initialize.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    Public Overrides Sub InitializeFormats()
        ' The table name MemFileFmt must match the element name in xmlStr, or the lookup yields
        ' Nothing.
        Me.MemFileFmtRow = New MemFileFmt(Me.Tables("MemFileFmt"), Me)
    End Sub

    Public Overrides Sub Initialize()
        ' Reading the schema first creates the table that InitializeFormats looks up.
        Me.ReadXmlSchema(New System.IO.StringReader(Styring_MemLEYFI.xmlStr))
        Me.InitializeFormats()
    End Sub

    ''' <summary>
    ''' Ordinals follow the attribute order in xmlStr: 0 mANUSER, 1 mANNAFN, 2 mANTEGUND, 3
    ''' mANLEYFI, 4 mRRN1.
    ''' </summary>
    <Serializable()> _
    Public Class MemFileFmt
        Inherits AdgTable

        Public Sub New(ByVal table As DataTable, ByVal dataSet As AdgDataSet)
            MyBase.New(table, dataSet)
        End Sub

        ''' <summary>
        ''' The attribute values restate the schema's direction, length and fieldType, so both must
        ''' change together.
        ''' </summary>
        <DirectionAttribute(6), VectorLengthAttribute(30), FieldTypeAttribute(DataTypes.Char)> _
        Public Property mANUSER() As String
            Get
                Return CType(Row(0), String)
            End Get
            Set(ByVal value As String)
                Row(0) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(31), FieldTypeAttribute(DataTypes.Char)> _
        Public Property mANNAFN() As String
            Get
                Return CType(Row(1), String)
            End Get
            Set(ByVal value As String)
                Row(1) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(10), FieldTypeAttribute(DataTypes.Char)> _
        Public Property mANTEGUND() As String
            Get
                Return CType(Row(2), String)
            End Get
            Set(ByVal value As String)
                Row(2) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(1), FieldTypeAttribute(DataTypes.Char)> _
        Public Property mANLEYFI() As String
            Get
                Return CType(Row(3), String)
            End Get
            Set(ByVal value As String)
                Row(3) = value
            End Set
        End Property

        ''' <summary>
        ''' FixedDecimalAttribute(5, 0) restates the schema's precision of 5 and scale of 0. For
        ''' example, 99999 fits the format, while 123.4 has a fractional digit for which the format
        ''' has no room.
        ''' </summary>
        <FixedDecimalAttribute(5, 0), DirectionAttribute(6), FieldTypeAttribute(DataTypes.Zoned)> _
        Public Property mRRN1() As Decimal
            Get
                ' The column is typed xs:decimal, so any non-null value stored here is already a
                ' Decimal and CType only unboxes it.
                Return CType(Row(4), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Row(4) = value
            End Set
        End Property

    End Class

End Class
End Namespace
