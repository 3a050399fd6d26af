' Defines a typed DataGate dataset for the AM0065P1 record format, with four fixed-length Char
' fields: ANUSER, ANNAFN, ANTEGUND and ANLEYFI. Initialize loads the embedded XML schema into the
' dataset, which creates a DataTable named AM0065P1. InitializeFormats then wraps that table in
' the nested AM0065P1 class and exposes it through AM0065P1Row. The row properties read and write
' columns by position, so their indexes depend on the field order in the schema. The nested Key
' class parses a second schema holding only ANUSER, and every Key instance is built over that one
' shared table.
Imports ASNA.DataGate.Common, ASNA.DataGate.Client
Imports System.ComponentModel

Namespace FerliWinServer
''' <summary>
''' Serializable lets the dataset pass through .NET serialization using the protected constructor
''' below, and ToolboxItem(False) keeps it out of the designer toolbox.
''' </summary>
<Serializable(), ToolboxItem(False)> _
Public Class Styring_AM0065P : Inherits AdgDataSet
    ''' <summary>
    ''' The schema defines one record element, AM0065P1, with ANUSER (30), ANNAFN (31), ANTEGUND
    ''' (10) and ANLEYFI (1) as Char fields. Each field's default is a run of spaces equal to its
    ''' length; for example, ANUSER defaults to 30 spaces. ReadXmlSchema turns each maxLength into
    ''' the column's MaxLength, so a longer string set through a property is rejected rather than
    ''' truncated. The escaped msprop:key attribute repeats the key schema that Key parses, with the
    ''' same formatID, so any change to the key fields must be made in both places.
    ''' </summary>
    Public Shared ReadOnly xmlStr As String = "<?xml version=""1.0"" encoding=""utf-16""?>" + ChrW(13) + ChrW(10) + "<xs:schema id=""GenericDataLinkDataSet"" targetNamespace=""http://www.tempuri.org/AMFIL%2FAM0065P.xsd"" xmlns:mstns=""http://www.tempuri.org/AMFIL%2FAM0065P.xsd"" xmlns=""http://www.tempuri.org/AMFIL%2FAM0065P.xsd"" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"" xmlns:msprop=""urn:schemas-microsoft-com:xml-msprop"" attributeFormDefault=""qualified"" elementFormDefault=""qualified"">" + ChrW(13) + ChrW(10) + "  <xs:element name=""GenericDataLinkDataSet"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"" msprop:cFormats=""1"">" + ChrW(13) + ChrW(10) + "    <xs:complexType>" + ChrW(13) + ChrW(10) + "      <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" + ChrW(13) + ChrW(10) + "        <xs:element name=""AM0065P1"" msprop:formatID=""nFLj1jnjALxTOtRzOi8Xjzwh0GA="" msprop:iFormat=""0"" msprop:key=""&lt;?xml version=&quot;1.0&quot; encoding=&quot;utf-16&quot;?&gt;&#xD;&#xA;&lt;xs:schema id=&quot;AM0065P1_key&quot; xmlns=&quot;&quot; xmlns:xs=&quot;http://www.w3.org/2001/XMLSchema&quot; xmlns:msdata=&quot;urn:schemas-microsoft-com:xml-msdata&quot; xmlns:msprop=&quot;urn:schemas-microsoft-com:xml-msprop&quot;&gt;&#xD;&#xA;  &lt;xs:element name=&quot;AM0065P1_key&quot; msdata:IsDataSet=&quot;true&quot; msdata:UseCurrentLocale=&quot;true&quot;&gt;&#xD;&#xA;    &lt;xs:complexType&gt;&#xD;&#xA;      &lt;xs:choice minOccurs=&quot;0&quot; maxOccurs=&quot;unbounded&quot;&gt;&#xD;&#xA;        &lt;xs:element name=&quot;AM0065P1_key&quot; msprop:formatID=&quot;nFLj1jnjALxTOtRzOi8Xjzwh0GA=&quot; msprop:iFormat=&quot;0&quot; msprop:format=&quot;AM0065P1&quot;&gt;&#xD;&#xA;          &lt;xs:complexType&gt;&#xD;&#xA;            &lt;xs:sequence&gt;&#xD;&#xA;              &lt;xs:element name=&quot;ANUSER&quot; msprop:length=&quot;30&quot; msprop:fieldType=&quot;Char&quot; msprop:direction=&quot;6&quot; default=&quot;                              &quot;&gt;&#xD;&#xA;                &lt;xs:simpleType&gt;&#xD;&#xA;                  &lt;xs:restriction base=&quot;xs:string&quot;&gt;&#xD;&#xA;                    &lt;xs:maxLength value=&quot;30&quot; /&gt;&#xD;&#xA;                  &lt;/xs:restriction&gt;&#xD;&#xA;                &lt;/xs:simpleType&gt;&#xD;&#xA;              &lt;/xs:element&gt;&#xD;&#xA;            &lt;/xs:sequence&gt;&#xD;&#xA;          &lt;/xs:complexType&gt;&#xD;&#xA;        &lt;/xs:element&gt;&#xD;&#xA;      &lt;/xs:choice&gt;&#xD;&#xA;    &lt;/xs:complexType&gt;&#xD;&#xA;  &lt;/xs:element&gt;&#xD;&#xA;&lt;/xs:schema&gt;"" msprop:format=""AM0065P1"">" + ChrW(13) + ChrW(10) + "          <xs:complexType>" + ChrW(13) + ChrW(10) + "            <xs:sequence>" + ChrW(13) + ChrW(10) + "              <xs:element name=""ANUSER"" msprop:length=""30"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                              "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""30"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "              <xs:element name=""ANNAFN"" msprop:length=""31"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                               "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""31"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "              <xs:element name=""ANTEGUND"" msprop:length=""10"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""          "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""10"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "              <xs:element name=""ANLEYFI"" msprop:length=""1"" msprop:fieldType=""Char"" msprop:direction=""6"" default="" "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""1"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "            </xs:sequence>" + ChrW(13) + ChrW(10) + "          </xs:complexType>" + ChrW(13) + ChrW(10) + "        </xs:element>" + ChrW(13) + ChrW(10) + "      </xs:choice>" + ChrW(13) + ChrW(10) + "    </xs:complexType>" + ChrW(13) + ChrW(10) + "  </xs:element>" + ChrW(13) + ChrW(10) + "</xs:schema>"
    ''' <summary>
    ''' Wrapper over the AM0065P1 table. It stays Nothing until InitializeFormats runs.
    ''' </summary>
    Public AM0065P1Row As AM0065P1

    Public Sub New()
        MyBase.New("Styring_AM0065P")
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern. It only forwards to the base and
    ''' does not call Initialize or InitializeFormats itself.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Looks the table up by the name AM0065P1, which must match the record element in xmlStr. A
    ''' name that is not in the Tables collection yields Nothing, and the wrapper would then be
    ''' built over Nothing.
    ''' </summary>
    Public Overrides Sub InitializeFormats()
        Me.AM0065P1Row = New AM0065P1(Me.Tables("AM0065P1"), Me)
    End Sub

    Public Overrides Sub Initialize()
        ' ReadXmlSchema must run first, because it is what creates the AM0065P1 table and its
        ' columns that InitializeFormats looks up.
        Me.ReadXmlSchema(New System.IO.StringReader(Styring_AM0065P.xmlStr))
        Me.InitializeFormats()
    End Sub

    ''' <summary>
    ''' Typed view over the AM0065P1 table. Each property maps to a column ordinal in the schema's
    ''' sequence order: 0 ANUSER, 1 ANNAFN, 2 ANTEGUND, 3 ANLEYFI.
    ''' </summary>
    <Serializable()> _
    Public Class AM0065P1
        Inherits AdgTable

        Public Sub New(ByVal table As DataTable, ByVal dataSet As AdgDataSet)
            MyBase.New(table, dataSet)
        End Sub

        ''' <summary>
        ''' These attributes restate the schema's msprop direction, length and fieldType for this
        ''' field. If the length changes, update both this attribute and the maxLength in xmlStr.
        ''' </summary>
        <DirectionAttribute(6), VectorLengthAttribute(30), FieldTypeAttribute(DataTypes.Char)> _
        Public Property ANUSER() As String
            Get
                ' Reads by position, not by name, so reordering the schema's elements would
                ' silently point this getter at another column.
                Return CType(Row(0), String)
            End Get
            Set(ByVal value As String)
                Row(0) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(31), FieldTypeAttribute(DataTypes.Char)> _
        Public Property ANNAFN() As String
            Get
                Return CType(Row(1), String)
            End Get
            Set(ByVal value As String)
                Row(1) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(10), FieldTypeAttribute(DataTypes.Char)> _
        Public Property ANTEGUND() As String
            Get
                ' Ordinal 2 is ANTEGUND only while it stays third in the schema sequence.
                Return CType(Row(2), String)
            End Get
            Set(ByVal value As String)
                Row(2) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(1), FieldTypeAttribute(DataTypes.Char)> _
        Public Property ANLEYFI() As String
            Get
                ' ANLEYFI holds a single character, and its schema default is one space.
                Return CType(Row(3), String)
            End Get
            Set(ByVal value As String)
                Row(3) = value
            End Set
        End Property


        ''' <summary>
        ''' Key table whose only column is ANUSER, the single field of the AM0065P1_key schema.
        ''' </summary>
        <Serializable()> _
        Public Class Key
            Inherits AdgKeyTable

            ''' <summary>
            ''' One table shared by all Key instances. The shared constructor builds it once, before
            ''' the class is first used.
            ''' </summary>
            Private Shared keyFormat As DataTable
            Shared Sub New()
                ' This local DataSet exists only to parse the key schema. Its table is kept, but
                ' the dataset itself is not stored.
                Dim ds As New DataSet("AM0065P1_key")
                ' This schema declares a single record element, AM0065P1_key, so parsing it yields
                ' exactly one table.
                ds.ReadXmlSchema(New System.IO.StringReader("<?xml version=""1.0"" encoding=""utf-16""?>" + ChrW(13) + ChrW(10) + "<xs:schema id=""AM0065P1_key"" xmlns="""" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"" xmlns:msprop=""urn:schemas-microsoft-com:xml-msprop"">" + ChrW(13) + ChrW(10) + "  <xs:element name=""AM0065P1_key"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"">" + ChrW(13) + ChrW(10) + "    <xs:complexType>" + ChrW(13) + ChrW(10) + "      <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" + ChrW(13) + ChrW(10) + "        <xs:element name=""AM0065P1_key"" msprop:formatID=""nFLj1jnjALxTOtRzOi8Xjzwh0GA="" msprop:iFormat=""0"" msprop:format=""AM0065P1"">" + ChrW(13) + ChrW(10) + "          <xs:complexType>" + ChrW(13) + ChrW(10) + "            <xs:sequence>" + ChrW(13) + ChrW(10) + "              <xs:element name=""ANUSER"" msprop:length=""30"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                              "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""30"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "            </xs:sequence>" + ChrW(13) + ChrW(10) + "          </xs:complexType>" + ChrW(13) + ChrW(10) + "        </xs:element>" + ChrW(13) + ChrW(10) + "      </xs:choice>" + ChrW(13) + ChrW(10) + "    </xs:complexType>" + ChrW(13) + ChrW(10) + "  </xs:element>" + ChrW(13) + ChrW(10) + "</xs:schema>"))
                ' Tables(0) is that single AM0065P1_key table, holding the ANUSER column.
                keyFormat = ds.Tables(0)
            End Sub

            Public Sub New()
                ' Every instance receives the same keyFormat reference. The shared constructor
                ' guarantees it is set before this line runs.
                MyBase.New(keyFormat)
            End Sub

            <DirectionAttribute(6), VectorLengthAttribute(30), FieldTypeAttribute(DataTypes.Char)> _
            Public Property ANUSER() As String
                Get
                    ' Converts with CStr where the record properties use CType. Ordinal 0 is the
                    ' key table's only column.
                    Return CStr(Row(0))
                End Get
                Set(ByVal value As String)
                    Row(0) = value
                End Set
            End Property
        End Class
    End Class

End Class
End Namespace
