' Declares a typed DataGate dataset for the IN0000P1 record format, with three Char columns:
' INUSER (30), INNAFN (31) and INNETF (70). Initialize parses xmlStr into the dataset to create
' the IN0000P1 table, then InitializeFormats wraps that table in the nested IN0000P1 class held in
' IN0000P1Row. If InitializeFormats is called before the schema is read, the lookup finds no table
' to wrap. Property accessors index the row by ordinal in schema order. The nested Key class wraps
' a shared one-column INUSER table parsed once from its own schema.
Imports ASNA.DataGate.Common, ASNA.DataGate.Client
Imports System.ComponentModel

Namespace FerliWinServer
''' <summary>
''' Serializable pairs with the protected serialization constructor, and ToolboxItem(False) hides
''' the class from the designer toolbox.
''' </summary>
<Serializable(), ToolboxItem(False)> _
Public Class Styring_IN0000P : Inherits AdgDataSet
    ''' <summary>
    ''' INNETF is the widest field, with a default of 70 spaces. Once the schema is read, each
    ''' maxLength becomes the matching DataColumn's MaxLength. The msprop:key attribute embeds,
    ''' HTML-escaped, the same INUSER-only schema that Key parses, with a matching formatID, so both
    ''' copies must change together.
    ''' </summary>
    Public Shared ReadOnly xmlStr As String = "<?xml version=""1.0"" encoding=""utf-16""?>" + ChrW(13) + ChrW(10) + "<xs:schema id=""GenericDataLinkDataSet"" targetNamespace=""http://www.tempuri.org/IBFIL%2FIN0000P.xsd"" xmlns:mstns=""http://www.tempuri.org/IBFIL%2FIN0000P.xsd"" xmlns=""http://www.tempuri.org/IBFIL%2FIN0000P.xsd"" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"" xmlns:msprop=""urn:schemas-microsoft-com:xml-msprop"" attributeFormDefault=""qualified"" elementFormDefault=""qualified"">" + ChrW(13) + ChrW(10) + "  <xs:element name=""GenericDataLinkDataSet"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"" msprop:cFormats=""1"">" + ChrW(13) + ChrW(10) + "    <xs:complexType>" + ChrW(13) + ChrW(10) + "      <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" + ChrW(13) + ChrW(10) + "        <xs:element name=""IN0000P1"" msprop:formatID=""bNfyLqjTjf/N0cUTzCclRVhR9KM="" msprop:iFormat=""0"" msprop:key=""&lt;?xml version=&quot;1.0&quot; encoding=&quot;utf-16&quot;?&gt;&#xD;&#xA;&lt;xs:schema id=&quot;IN0000P1_key&quot; xmlns=&quot;&quot; xmlns:xs=&quot;http://www.w3.org/2001/XMLSchema&quot; xmlns:msdata=&quot;urn:schemas-microsoft-com:xml-msdata&quot; xmlns:msprop=&quot;urn:schemas-microsoft-com:xml-msprop&quot;&gt;&#xD;&#xA;  &lt;xs:element name=&quot;IN0000P1_key&quot; msdata:IsDataSet=&quot;true&quot; msdata:UseCurrentLocale=&quot;true&quot;&gt;&#xD;&#xA;    &lt;xs:complexType&gt;&#xD;&#xA;      &lt;xs:choice minOccurs=&quot;0&quot; maxOccurs=&quot;unbounded&quot;&gt;&#xD;&#xA;        &lt;xs:element name=&quot;IN0000P1_key&quot; msprop:formatID=&quot;bNfyLqjTjf/N0cUTzCclRVhR9KM=&quot; msprop:iFormat=&quot;0&quot; msprop:format=&quot;IN0000P1&quot;&gt;&#xD;&#xA;          &lt;xs:complexType&gt;&#xD;&#xA;            &lt;xs:sequence&gt;&#xD;&#xA;              &lt;xs:element name=&quot;INUSER&quot; msprop:length=&quot;30&quot; msprop:fieldType=&quot;Char&quot; msprop:direction=&quot;6&quot; default=&quot;                              &quot;&gt;&#xD;&#xA;                &lt;xs:simpleType&gt;&#xD;&#xA;                  &lt;xs:restriction base=&quot;xs:string&quot;&gt;&#xD;&#xA;                    &lt;xs:maxLength value=&quot;30&quot; /&gt;&#xD;&#xA;                  &lt;/xs:restriction&gt;&#xD;&#xA;                &lt;/xs:simpleType&gt;&#xD;&#xA;              &lt;/xs:element&gt;&#xD;&#xA;            &lt;/xs:sequence&gt;&#xD;&#xA;          &lt;/xs:complexType&gt;&#xD;&#xA;        &lt;/xs:element&gt;&#xD;&#xA;      &lt;/xs:choice&gt;&#xD;&#xA;    &lt;/xs:complexType&gt;&#xD;&#xA;  &lt;/xs:element&gt;&#xD;&#xA;&lt;/xs:schema&gt;"" msprop:format=""IN0000P1"">" + ChrW(13) + ChrW(10) + "          <xs:complexType>" + ChrW(13) + ChrW(10) + "            <xs:sequence>" + ChrW(13) + ChrW(10) + "              <xs:element name=""INUSER"" msprop:length=""30"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                              "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""30"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "              <xs:element name=""INNAFN"" msprop:length=""31"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                               "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""31"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "              <xs:element name=""INNETF"" msprop:length=""70"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                                                                      "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""70"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "            </xs:sequence>" + ChrW(13) + ChrW(10) + "          </xs:complexType>" + ChrW(13) + ChrW(10) + "        </xs:element>" + ChrW(13) + ChrW(10) + "      </xs:choice>" + ChrW(13) + ChrW(10) + "    </xs:complexType>" + ChrW(13) + ChrW(10) + "  </xs:element>" + ChrW(13) + ChrW(10) + "</xs:schema>"
    ''' <summary>
    ''' Set only by InitializeFormats, so it is Nothing before that runs.
    ''' </summary>
    Public IN0000P1Row As IN0000P1

    Public Sub New()
        MyBase.New("Styring_IN0000P")
    End Sub

    ''' <summary>
    ''' Used when the dataset is deserialized. It passes the serialization data straight to the base
    ''' and runs no initialization of its own.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    Public Overrides Sub InitializeFormats()
        ' The lookup uses the element name IN0000P1 from xmlStr. Renaming one without the other
        ' leaves IN0000P1Row wrapping Nothing.
        Me.IN0000P1Row = New IN0000P1(Me.Tables("IN0000P1"), Me)
    End Sub

    Public Overrides Sub Initialize()
        ' Order matters here: reading the schema creates the table that InitializeFormats needs.
        Me.ReadXmlSchema(New System.IO.StringReader(Styring_IN0000P.xmlStr))
        Me.InitializeFormats()
    End Sub

    ''' <summary>
    ''' Column ordinals follow the schema sequence: 0 INUSER, 1 INNAFN, 2 INNETF.
    ''' </summary>
    <Serializable()> _
    Public Class IN0000P1
        Inherits AdgTable

        Public Sub New(ByVal table As DataTable, ByVal dataSet As AdgDataSet)
            MyBase.New(table, dataSet)
        End Sub

        ''' <summary>
        ''' These attribute values mirror the schema's msprop length, fieldType and direction for
        ''' INUSER. Keep the two sets equal when editing either.
        ''' </summary>
        <DirectionAttribute(6), VectorLengthAttribute(30), FieldTypeAttribute(DataTypes.Char)> _
        Public Property INUSER() As String
            Get
                ' Positional access means this getter depends on INUSER staying first in the
                ' schema sequence.
                Return CType(Row(0), String)
            End Get
            Set(ByVal value As String)
                Row(0) = value
            End Set
        End Property

        <DirectionAttribute(6), VectorLengthAttribute(31), FieldTypeAttribute(DataTypes.Char)> _
        Public Property INNAFN() As String
            Get
                ' Ordinal 1 is INNAFN, whose length of 31 comes from the schema's maxLength.
                Return CType(Row(1), String)
            End Get
            Set(ByVal value As String)
                Row(1) = value
            End Set
        End Property

        ''' <summary>
        ''' The length 70 here must agree with the maxLength of 70 in xmlStr. The column refuses a
        ''' longer value instead of truncating it.
        ''' </summary>
        <DirectionAttribute(6), VectorLengthAttribute(70), FieldTypeAttribute(DataTypes.Char)> _
        Public Property INNETF() As String
            Get
                ' Ordinal 2 is INNETF only while it stays third in the schema sequence.
                Return CType(Row(2), String)
            End Get
            Set(ByVal value As String)
                Row(2) = value
            End Set
        End Property


        ''' <summary>
        ''' Key table with the single INUSER column, built from the IN0000P1_key schema.
        ''' </summary>
        <Serializable()> _
        Public Class Key
            Inherits AdgKeyTable

            ''' <summary>
            ''' One DataTable for the whole class, assigned once by the shared constructor before
            ''' any Key is created.
            ''' </summary>
            Private Shared keyFormat As DataTable
            Shared Sub New()
                Dim ds As New DataSet("IN0000P1_key")
                ' The key schema declares one record element, so the parsed dataset holds exactly
                ' one table.
                ds.ReadXmlSchema(New System.IO.StringReader("<?xml version=""1.0"" encoding=""utf-16""?>" + ChrW(13) + ChrW(10) + "<xs:schema id=""IN0000P1_key"" xmlns="""" xmlns:xs=""http://www.w3.org/2001/XMLSchema"" xmlns:msdata=""urn:schemas-microsoft-com:xml-msdata"" xmlns:msprop=""urn:schemas-microsoft-com:xml-msprop"">" + ChrW(13) + ChrW(10) + "  <xs:element name=""IN0000P1_key"" msdata:IsDataSet=""true"" msdata:UseCurrentLocale=""true"">" + ChrW(13) + ChrW(10) + "    <xs:complexType>" + ChrW(13) + ChrW(10) + "      <xs:choice minOccurs=""0"" maxOccurs=""unbounded"">" + ChrW(13) + ChrW(10) + "        <xs:element name=""IN0000P1_key"" msprop:formatID=""bNfyLqjTjf/N0cUTzCclRVhR9KM="" msprop:iFormat=""0"" msprop:format=""IN0000P1"">" + ChrW(13) + ChrW(10) + "          <xs:complexType>" + ChrW(13) + ChrW(10) + "            <xs:sequence>" + ChrW(13) + ChrW(10) + "              <xs:element name=""INUSER"" msprop:length=""30"" msprop:fieldType=""Char"" msprop:direction=""6"" default=""                              "">" + ChrW(13) + ChrW(10) + "                <xs:simpleType>" + ChrW(13) + ChrW(10) + "                  <xs:restriction base=""xs:string"">" + ChrW(13) + ChrW(10) + "                    <xs:maxLength value=""30"" />" + ChrW(13) + ChrW(10) + "                  </xs:restriction>" + ChrW(13) + ChrW(10) + "                </xs:simpleType>" + ChrW(13) + ChrW(10) + "              </xs:element>" + ChrW(13) + ChrW(10) + "            </xs:sequence>" + ChrW(13) + ChrW(10) + "          </xs:complexType>" + ChrW(13) + ChrW(10) + "        </xs:element>" + ChrW(13) + ChrW(10) + "      </xs:choice>" + ChrW(13) + ChrW(10) + "    </xs:complexType>" + ChrW(13) + ChrW(10) + "  </xs:element>" + ChrW(13) + ChrW(10) + "</xs:schema>"))
                ' Only the table is kept; the local dataset that parsed it is not stored.
                keyFormat = ds.Tables(0)
            End Sub

            Public Sub New()
                ' Passes the shared keyFormat reference, so every Key starts from the same table
                ' definition.
                MyBase.New(keyFormat)
            End Sub

            ''' <summary>
            ''' Same attribute values as the record's INUSER, listed in a different order, which
            ''' does not change the attribute set.
            ''' </summary>
            <FieldTypeAttribute(DataTypes.Char), VectorLengthAttribute(30), DirectionAttribute(6)> _
            Public Property INUSER() As String
                Get
                    ' Ordinal 0 is the key table's only column.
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
