Imports System.Globalization
Imports System.Xml

' The settings of GesFine: an XML document (XmlDocReference) kept in the file stPathSetting, read and
' written key by key. A key without section sits under the node of the user and machine
' (stPathXmlUserAndMachine); a key of a section (a plug-in's name) sits under its "Plugin" node:
'   <GesFine><User><Machine>
'     <Setting><Key>Font</Key><Value>...</Value></Setting>
'     <Plugin><Setting><Key>Account</Key><Section>SelectAccount</Section><Value>3</Value></Setting></Plugin>
'   </Machine></User></GesFine>
Partial Public Module BddMod

    ''' <summary>The settings in memory; F_Login loads them from stPathSetting, the closing saves them there.</summary>
    Public XmlDocReference As XmlDocument = New_XmlDocReference()
    ''' <summary>The settings file (beside the database).</summary>
    Public stPathSetting As String = String.Empty
    ''' <summary>The text of a new settings file.</summary>
    Public LineEnde As String = "<?xml version=""1.0"" encoding=""utf-8""?><GesFine />"
    ''' <summary>The XPath of the root node of the settings, followed by the user's name.</summary>
    Public RegKeyRoot As String = "/GesFine/"
    ''' <summary>Appended to the machine's node name for a development copy (empty in a release).</summary>
    Public stRegDev As String = String.Empty
    ''' <summary>The XPath of the user's node and of the user and machine node.</summary>
    Public stPathXmlUser As String = RegKeyRoot & Get_XmlName(Environment.UserName)
    Public stPathXmlUserAndMachine As String = stPathXmlUser & "/" & Get_XmlName(Environment.MachineName)

    Private Function New_XmlDocReference() As XmlDocument
        Dim oDoc As New XmlDocument
        oDoc.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><GesFine />")
        Return oDoc
    End Function

    ''' <summary>A user or machine name as an XML node name (its white space removed, an underscore before a leading digit).</summary>
    Public Function Get_XmlName(ByVal stName As String) As String
        stName = Text.RegularExpressions.Regex.Replace(stName, "\s", String.Empty)
        If stName = String.Empty OrElse Not (Char.IsLetter(stName(0)) OrElse stName(0) = "_"c) Then stName = "_" & stName
        Return XmlConvert.EncodeLocalName(stName)
    End Function

    ''' <summary>The XPath of a key of a section: String.Format(Get_PathXmlSearch(), section, key).</summary>
    Public Function Get_PathXmlSearch() As String
        Return stPathXmlUserAndMachine & "/Plugin/Setting[Section=""{0}"" and Key=""{1}""]"
    End Function

    ''' <summary>The Setting node of a key, Nothing when the key was never written.</summary>
    Private Function Get_XmlSettingNode(ByVal oDoc As XmlDocument, ByVal stKey As String, ByVal stSection As String) As XmlNode
        If oDoc Is Nothing OrElse oDoc.DocumentElement Is Nothing Then Return Nothing
        Dim oParent As XmlNode = oDoc.SelectSingleNode(stPathXmlUserAndMachine & If(String.IsNullOrEmpty(stSection), String.Empty, "/Plugin"))
        If oParent Is Nothing Then Return Nothing
        For Each oNode As XmlNode In oParent.ChildNodes
            If oNode.LocalName <> "Setting" Then Continue For
            If oNode.Item("Key") Is Nothing OrElse oNode.Item("Key").InnerText <> stKey Then Continue For
            If Not String.IsNullOrEmpty(stSection) AndAlso (oNode.Item("Section") Is Nothing OrElse oNode.Item("Section").InnerText <> stSection) Then Continue For
            Return oNode
        Next
        Return Nothing
    End Function

    ''' <summary>The node at an XPath of plain steps (/a/b/c), created with its parents when missing.</summary>
    Private Function Get_XmlNodeCreate(ByVal oDoc As XmlDocument, ByVal stPath As String) As XmlNode
        Dim oNode As XmlNode = oDoc
        For Each stStep As String In stPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim oChild As XmlNode = oNode.Item(stStep)
            If oChild Is Nothing Then
                If oNode Is oDoc AndAlso oDoc.DocumentElement IsNot Nothing Then Throw New XmlException("The settings root is " & oDoc.DocumentElement.Name & ", not " & stStep)
                oChild = oNode.AppendChild(oDoc.CreateElement(stStep))
            End If
            oNode = oChild
        Next
        Return oNode
    End Function

    ''' <summary>The text of a key, String.Empty when the key was never written.</summary>
    Public Function GetXml_KeyString(ByVal oDoc As XmlDocument, ByVal stKey As String, Optional ByVal stSection As String = "") As String
        Dim oNode As XmlNode = Get_XmlSettingNode(oDoc, stKey, stSection)
        If oNode Is Nothing OrElse oNode.Item("Value") Is Nothing Then Return String.Empty
        Return oNode.Item("Value").InnerText
    End Function

    ''' <summary>The value of a key as an Integer, 0 when missing or not a number.</summary>
    Public Function GetXml_KeyInteger(ByVal oDoc As XmlDocument, ByVal stKey As String, Optional ByVal stSection As String = "") As Integer
        Dim iValue As Integer
        Integer.TryParse(GetXml_KeyString(oDoc, stKey, stSection), NumberStyles.Integer, CultureInfo.InvariantCulture, iValue)
        Return iValue
    End Function

    ''' <summary>The value of a key as a Boolean, False when missing.</summary>
    Public Function GetXml_KeyBoolean(ByVal oDoc As XmlDocument, ByVal stKey As String, Optional ByVal stSection As String = "") As Boolean
        Dim stValue As String = GetXml_KeyString(oDoc, stKey, stSection)
        Return String.Equals(stValue, "True", StringComparison.OrdinalIgnoreCase) OrElse stValue = "1"
    End Function

    ''' <summary>The value of a key as a Double, 0 when missing.</summary>
    Public Function GetXml_KeyDouble(ByVal oDoc As XmlDocument, ByVal stKey As String, Optional ByVal stSection As String = "") As Double
        Dim dbValue As Double
        Double.TryParse(GetXml_KeyString(oDoc, stKey, stSection), NumberStyles.Float, CultureInfo.InvariantCulture, dbValue)
        Return dbValue
    End Function

    ''' <summary>The value of a key as a Date, Date.MinValue when missing.</summary>
    Public Function GetXml_KeyDate(ByVal oDoc As XmlDocument, ByVal stKey As String, Optional ByVal stSection As String = "") As Date
        Dim dValue As Date
        Date.TryParse(GetXml_KeyString(oDoc, stKey, stSection), CultureInfo.InvariantCulture, DateTimeStyles.None, dValue)
        Return dValue
    End Function

    ''' <summary>Writes a key (numbers and dates in invariant form) in XmlDocReference.</summary>
    Public Sub SetXml_KeyValue(ByVal stKey As String, ByVal oValue As Object, Optional ByVal stSection As String = "")
        SyncLock XmlDocReference
            Dim oNode As XmlNode = Get_XmlSettingNode(XmlDocReference, stKey, stSection)
            If oNode Is Nothing Then
                Dim oParent As XmlNode = Get_XmlNodeCreate(XmlDocReference, stPathXmlUserAndMachine & If(String.IsNullOrEmpty(stSection), String.Empty, "/Plugin"))
                oNode = oParent.AppendChild(XmlDocReference.CreateElement("Setting"))
                oNode.AppendChild(XmlDocReference.CreateElement("Key")).InnerText = stKey
                If Not String.IsNullOrEmpty(stSection) Then oNode.AppendChild(XmlDocReference.CreateElement("Section")).InnerText = stSection
                oNode.AppendChild(XmlDocReference.CreateElement("Value"))
            End If
            Dim stValue As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then
                stValue = String.Empty
            ElseIf TypeOf oValue Is Date Then
                stValue = CDate(oValue).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Else
                stValue = Convert.ToString(oValue, CultureInfo.InvariantCulture)
            End If
            oNode.Item("Value").InnerText = stValue
        End SyncLock
    End Sub

    ''' <summary>Saves XmlDocReference in stPathSetting (when it is set).</summary>
    Public Sub SaveXml_Setting()
        If String.IsNullOrEmpty(stPathSetting) Then Return
        SyncLock XmlDocReference
            XmlDocReference.Save(stPathSetting)
        End SyncLock
    End Sub

End Module
