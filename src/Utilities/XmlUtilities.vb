Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Writes objects into the program's XML files and reads them back, by reflection over their
''' properties. A property takes part when it is public, can be read and written, has no index
''' and is marked Browsable(True); unmarked helper properties (EditMyFont and the like) and those
''' marked Browsable(False) are left out. Each property becomes one element named like it.
''' Strings, Booleans, numbers, dates, enumerations (by name), Color, Font, Image (Base64 PNG)
''' and every type with a string TypeConverter are supported; other types are skipped.
''' </summary>
Public Module XmlUtilities

    ''' <summary>The namespace the program's elements are written in (the one TCollection reads).</summary>
    Public Const ZallaLorNamespace As String = "http://www.zallalor.com"

#Region "Program information"

    ''' <summary>The product name of this program (from its assembly, whoever started it).</summary>
    Friend ReadOnly Property ProgramName() As String
        Get
            Dim product As AssemblyProductAttribute = CType(Attribute.GetCustomAttribute(GetType(XmlUtilities).Assembly, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
            If product IsNot Nothing AndAlso product.Product.Length > 0 Then Return product.Product
            Return GetType(XmlUtilities).Assembly.GetName().Name
        End Get
    End Property

    ''' <summary>The version of this program.</summary>
    Friend ReadOnly Property ProgramVersion() As Version
        Get
            Return GetType(XmlUtilities).Assembly.GetName().Version
        End Get
    End Property

    Private ReadOnly Property ProgramCompany() As String
        Get
            Dim company As AssemblyCompanyAttribute = CType(Attribute.GetCustomAttribute(GetType(XmlUtilities).Assembly, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
            If company IsNot Nothing Then Return company.Company
            Return String.Empty
        End Get
    End Property

#End Region

#Region "Documents"

    ''' <summary>Starts the document (XML declaration and comments) and indents what follows.</summary>
    Public Function WriteXmlDocHeader(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then Return Nothing
        writer.Formatting = Formatting.Indented
        writer.Indentation = 4
        writer.WriteStartDocument()
        WriteComments(writer)
        Return writer
    End Function

    ''' <summary>A comment telling which program wrote the file.</summary>
    Public Sub WriteComments(ByVal writer As XmlWriter)
        If writer Is Nothing Then Return
        writer.WriteComment(String.Format(CultureInfo.InvariantCulture, " {0} {1} - {2} ", ProgramName, ProgramVersion.ToString(), ProgramCompany))
    End Sub

    ''' <summary>
    ''' Writes which program and version made the file, and the kind of file, so GetFileVersionInfo
    ''' can tell a compatible file before it is read.
    ''' </summary>
    Public Function WriteApplicationInfo(ByVal writer As XmlTextWriter, ByVal fileType As String) As XmlTextWriter
        If writer Is Nothing Then Return Nothing
        Dim version As Version = ProgramVersion
        writer.WriteStartElement("ApplicationInfo", ZallaLorNamespace)
        writer.WriteElementString("ApplicationName", ZallaLorNamespace, ProgramName)
        writer.WriteElementString("Version", ZallaLorNamespace, version.ToString())
        writer.WriteElementString("MajorVersion", ZallaLorNamespace, version.Major.ToString(CultureInfo.InvariantCulture))
        writer.WriteElementString("FileType", ZallaLorNamespace, If(fileType, String.Empty))
        writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>
    ''' The program and version a file was written by. Nothing when the file cannot be read as
    ''' XML; empty fields when it holds no application information.
    ''' </summary>
    Public Function GetFileVersionInfo(ByVal filePath As String) As FileVersionInfo
        Dim doc As XmlDocument = GetNewXmlDocumentForRead(filePath)
        If doc Is Nothing Then Return Nothing
        Dim info As New FileVersionInfo
        Dim infoNode As XPathNavigator = FindElement(doc.CreateNavigator(), "ApplicationInfo", True)
        If infoNode Is Nothing Then Return info
        Dim node As XPathNavigator = FindElement(infoNode, "ApplicationName", False)
        If node IsNot Nothing Then info.ApplicationName = node.Value
        node = FindElement(infoNode, "Version", False)
        If node IsNot Nothing Then info.Version = node.Value
        node = FindElement(infoNode, "MajorVersion", False)
        Dim major As Integer
        If node IsNot Nothing AndAlso Integer.TryParse(node.Value, NumberStyles.Integer, CultureInfo.InvariantCulture, major) Then
            info.MajorVersion = major
        ElseIf info.Version.Length > 0 Then
            Dim parsed As Version = Nothing
            If System.Version.TryParse(info.Version, parsed) Then info.MajorVersion = parsed.Major
        End If
        node = FindElement(infoNode, "FileType", False)
        If node IsNot Nothing Then info.FileType = node.Value
        Return info
    End Function

    ''' <summary>
    ''' Loads an XML file for reading without resolving external entities. Nothing when the file
    ''' is missing or is not well-formed XML.
    ''' </summary>
    Public Function GetNewXmlDocumentForRead(ByVal filePath As String) As XmlDocument
        If String.IsNullOrEmpty(filePath) OrElse Not IO.File.Exists(filePath) Then Return Nothing
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        Try
            Using fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                doc.Load(fs)
            End Using
        Catch ex As XmlException
            Return Nothing
        Catch ex As IO.IOException
            Return Nothing
        Catch ex As UnauthorizedAccessException
            Return Nothing
        Catch ex As ArgumentException
            Return Nothing
        Catch ex As NotSupportedException
            Return Nothing
        End Try
        Return doc
    End Function

    ''' <summary>
    ''' The texts of a custom text file (epigraphs, riddles, quotations): one entry per Epigraph
    ''' element, as DesignElements.Epigraph writes it, leaving out inactive and empty entries.
    ''' Nothing when the file cannot be read.
    ''' </summary>
    Public Function GetCustomTextCollection(ByVal filePath As String) As ArrayList
        Dim doc As XmlDocument = GetNewXmlDocumentForRead(filePath)
        If doc Is Nothing Then Return Nothing
        Dim texts As New ArrayList
        Dim nodes As XPathNodeIterator = doc.CreateNavigator().Select("//*[local-name()='Epigraph']")
        While nodes.MoveNext()
            Dim item As New DesignElements.Epigraph
            item.ReadXml(nodes.Clone())
            If item.Active AndAlso Not String.IsNullOrEmpty(item.Text) Then texts.Add(item.Text)
        End While
        Return texts
    End Function

    ''' <summary>
    ''' The text without the characters XML 1.0 cannot hold. replacement 0 drops them; any other
    ''' value is the character code put in their place.
    ''' </summary>
    Public Function ToValidXmlCharactersString(ByVal text As String, ByVal replacement As Integer) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty
        Dim result As New Text.StringBuilder(text.Length)
        Dim i As Integer = 0
        While i < text.Length
            Dim c As Char = text(i)
            If Char.IsHighSurrogate(c) AndAlso i + 1 < text.Length AndAlso Char.IsLowSurrogate(text(i + 1)) Then
                result.Append(c).Append(text(i + 1))
                i += 2
                Continue While
            End If
            If XmlConvert.IsXmlChar(c) Then
                result.Append(c)
            ElseIf replacement <> 0 Then
                result.Append(ChrW(replacement))
            End If
            i += 1
        End While
        Return result.ToString()
    End Function

#End Region

#Region "WriteProperties / ReadProperties"

    ''' <summary>
    ''' Writes the object's properties inside an element named sectionName, or straight into the
    ''' open element when sectionName is empty. Returns the writer for the next call.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter, ByVal obj As Object, ByVal sectionName As String) As XmlTextWriter
        If writer Is Nothing OrElse obj Is Nothing Then Return writer
        Dim hasSection As Boolean = Not String.IsNullOrEmpty(sectionName)
        If hasSection Then writer.WriteStartElement(sectionName, ZallaLorNamespace)

        For Each prop As PropertyInfo In GetPersistedProperties(obj.GetType())
            Dim value As Object
            Try
                value = prop.GetValue(obj, Nothing)
            Catch ex As TargetInvocationException
                Continue For
            End Try
            WriteValue(writer, prop.Name, prop.PropertyType, value)
        Next

        If hasSection Then writer.WriteEndElement()
        Return writer
    End Function

    ''' <summary>Reads the properties from the children of the element the iterator stands on.</summary>
    Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator, ByVal obj As Object)
        ReadProperties(myIterator, obj, String.Empty)
    End Sub

    ''' <summary>
    ''' Reads the properties written under sectionName: the first such element among the children
    ''' of the iterator's current element, else the first below it (or the element itself). Values
    ''' missing from the file, or that cannot be read, keep what the object has.
    ''' </summary>
    Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator, ByVal obj As Object, ByVal sectionName As String)
        If myIterator Is Nothing OrElse obj Is Nothing OrElse myIterator.Current Is Nothing Then Return
        Dim section As XPathNavigator = myIterator.Current.Clone()
        If section.NodeType = XPathNodeType.Root Then
            If Not section.MoveToFirstChild() Then Return
            While section.NodeType <> XPathNodeType.Element
                If Not section.MoveToNext() Then Return
            End While
        End If
        If Not String.IsNullOrEmpty(sectionName) Then
            If section.LocalName = sectionName AndAlso Not HasChildElement(section, sectionName) Then
                ' The iterator already stands on the section.
            Else
                section = If(FindElement(section, sectionName, False), FindElement(section, sectionName, True))
                If section Is Nothing Then Return
            End If
        End If

        For Each prop As PropertyInfo In GetPersistedProperties(obj.GetType())
            Dim node As XPathNavigator = FindElement(section, prop.Name, False)
            If node Is Nothing Then node = FindElement(section, prop.Name, True)
            If node Is Nothing Then Continue For
            Try
                Dim value As Object = Nothing
                If ReadValue(node, prop.PropertyType, value) Then
                    prop.SetValue(obj, value, Nothing)
                End If
            Catch ex As TargetInvocationException
            Catch ex As FormatException
            Catch ex As ArgumentException
            Catch ex As OverflowException
            Catch ex As InvalidCastException
            Catch ex As NotSupportedException
            End Try
        Next
    End Sub

#End Region

#Region "Helpers"

    Private ReadOnly m_propertyCache As New Dictionary(Of Type, List(Of PropertyInfo))

    ''' <summary>The properties WriteProperties/ReadProperties handle, in declaration order.</summary>
    Private Function GetPersistedProperties(ByVal objType As Type) As List(Of PropertyInfo)
        SyncLock m_propertyCache
            Dim result As List(Of PropertyInfo) = Nothing
            If m_propertyCache.TryGetValue(objType, result) Then Return result
            result = New List(Of PropertyInfo)
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each prop As PropertyInfo In objType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not prop.CanRead OrElse Not prop.CanWrite Then Continue For
                If prop.GetIndexParameters().Length > 0 Then Continue For
                If prop.GetGetMethod() Is Nothing OrElse prop.GetSetMethod() Is Nothing Then Continue For
                Dim browsable As BrowsableAttribute = CType(Attribute.GetCustomAttribute(prop, GetType(BrowsableAttribute), True), BrowsableAttribute)
                If browsable Is Nothing OrElse Not browsable.Browsable Then Continue For
                If Not IsSupportedType(prop.PropertyType) Then Continue For
                ' A property redeclared with Shadows appears twice; the first (most derived) wins.
                If Not names.Add(prop.Name) Then Continue For
                result.Add(prop)
            Next
            m_propertyCache(objType) = result
            Return result
        End SyncLock
    End Function

    Private Function IsSupportedType(ByVal t As Type) As Boolean
        If t Is GetType(String) OrElse t.IsPrimitive OrElse t.IsEnum Then Return True
        If t Is GetType(Decimal) OrElse t Is GetType(Date) Then Return True
        If t Is GetType(Color) OrElse t Is GetType(Font) OrElse GetType(Image).IsAssignableFrom(t) Then Return True
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(t)
        Return converter IsNot Nothing AndAlso converter.GetType() IsNot GetType(TypeConverter) _
            AndAlso converter.CanConvertTo(GetType(String)) AndAlso converter.CanConvertFrom(GetType(String))
    End Function

    Private Sub WriteValue(ByVal writer As XmlTextWriter, ByVal name As String, ByVal t As Type, ByVal value As Object)
        If t Is GetType(Font) Then
            Dim f As Font = TryCast(value, Font)
            If f Is Nothing Then Return
            writer.WriteStartElement(name, ZallaLorNamespace)
            writer.WriteAttributeString("Name", f.Name)
            writer.WriteAttributeString("Size", f.Size.ToString("R", CultureInfo.InvariantCulture))
            writer.WriteAttributeString("Style", f.Style.ToString())
            writer.WriteAttributeString("Unit", f.Unit.ToString())
            writer.WriteEndElement()
            Return
        End If
        If GetType(Image).IsAssignableFrom(t) Then
            Dim img As Image = TryCast(value, Image)
            If img Is Nothing Then Return
            writer.WriteElementString(name, ZallaLorNamespace, ImageUtilities.ImageToBase64String(img))
            Return
        End If
        writer.WriteElementString(name, ZallaLorNamespace, ToXmlString(t, value))
    End Sub

    Private Function ToXmlString(ByVal t As Type, ByVal value As Object) As String
        If value Is Nothing Then Return String.Empty
        If t Is GetType(String) Then Return ToValidXmlCharactersString(CStr(value), 0)
        If t.IsEnum Then Return value.ToString()
        If t Is GetType(Boolean) Then Return If(CBool(value), "True", "False")
        If t Is GetType(Date) Then Return CDate(value).ToString("o", CultureInfo.InvariantCulture)
        If t Is GetType(Single) Then Return CSng(value).ToString("R", CultureInfo.InvariantCulture)
        If t Is GetType(Double) Then Return CDbl(value).ToString("R", CultureInfo.InvariantCulture)
        If t Is GetType(Color) Then
            Dim c As Color = CType(value, Color)
            If c.IsEmpty Then Return String.Empty
            If c.IsNamedColor Then Return c.Name
            Return c.ToArgb().ToString(CultureInfo.InvariantCulture)
        End If
        Dim formattable As IFormattable = TryCast(value, IFormattable)
        If formattable IsNot Nothing Then Return formattable.ToString(Nothing, CultureInfo.InvariantCulture)
        If t.IsPrimitive Then Return Convert.ToString(value, CultureInfo.InvariantCulture)
        Return TypeDescriptor.GetConverter(t).ConvertToInvariantString(value)
    End Function

    ''' <summary>Turns the element into a value of type t; False when it holds none.</summary>
    Private Function ReadValue(ByVal node As XPathNavigator, ByVal t As Type, ByRef value As Object) As Boolean
        If t Is GetType(Font) Then
            Dim fontName As String = node.GetAttribute("Name", String.Empty)
            If fontName.Length > 0 Then
                Dim size As Single = Single.Parse(node.GetAttribute("Size", String.Empty), CultureInfo.InvariantCulture)
                Dim style As FontStyle = FontStyle.Regular
                Dim styleText As String = node.GetAttribute("Style", String.Empty)
                If styleText.Length > 0 Then style = CType([Enum].Parse(GetType(FontStyle), styleText, True), FontStyle)
                Dim unit As GraphicsUnit = GraphicsUnit.Point
                Dim unitText As String = node.GetAttribute("Unit", String.Empty)
                If unitText.Length > 0 Then unit = CType([Enum].Parse(GetType(GraphicsUnit), unitText, True), GraphicsUnit)
                value = New Font(fontName, size, style, unit)
                Return True
            End If
            ' Text form "Name, Size, Style" as EditMyFont shows it.
            value = FontUtilities.GetFontFromString(node.Value)
            Return value IsNot Nothing
        End If

        Dim text As String = node.Value
        If GetType(Image).IsAssignableFrom(t) Then
            If text.Trim().Length = 0 Then Return False
            value = ImageUtilities.ImageFromBase64String(text.Trim())
            Return value IsNot Nothing
        End If
        If t Is GetType(String) Then
            value = text
            Return True
        End If
        text = text.Trim()
        If t.IsEnum Then
            If text.Length = 0 Then Return False
            value = [Enum].Parse(t, text, True)
            Return True
        End If
        If t Is GetType(Boolean) Then
            If text.Length = 0 Then Return False
            value = (text.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse text = "1")
            Return True
        End If
        If t Is GetType(Color) Then
            If text.Length = 0 Then Return False
            Dim argb As Integer
            If Integer.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, argb) Then
                value = Color.FromArgb(argb)
            ElseIf text.StartsWith("#", StringComparison.Ordinal) Then
                value = ColorTranslator.FromHtml(text)
            Else
                value = Color.FromName(text)
            End If
            Return True
        End If
        If t Is GetType(Date) Then
            If text.Length = 0 Then Return False
            value = Date.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            Return True
        End If
        If t.IsPrimitive OrElse t Is GetType(Decimal) Then
            If text.Length = 0 Then Return False
            value = Convert.ChangeType(text, t, CultureInfo.InvariantCulture)
            Return True
        End If
        If text.Length = 0 Then Return False
        value = TypeDescriptor.GetConverter(t).ConvertFromInvariantString(text)
        Return True
    End Function

    Private Function HasChildElement(ByVal parent As XPathNavigator, ByVal localName As String) As Boolean
        Return FindElement(parent, localName, False) IsNot Nothing
    End Function

    ''' <summary>
    ''' The first element with the local name (in any namespace) among the children of parent,
    ''' or, with deep, below parent in document order (parent itself included).
    ''' </summary>
    Private Function FindElement(ByVal parent As XPathNavigator, ByVal localName As String, ByVal deep As Boolean) As XPathNavigator
        If parent Is Nothing Then Return Nothing
        If deep AndAlso parent.NodeType = XPathNodeType.Element AndAlso parent.LocalName = localName Then Return parent.Clone()
        Dim nodes As XPathNodeIterator
        If deep Then
            nodes = parent.SelectDescendants(XPathNodeType.Element, False)
        Else
            nodes = parent.SelectChildren(XPathNodeType.Element)
        End If
        While nodes.MoveNext()
            If nodes.Current.LocalName = localName Then Return nodes.Current.Clone()
        End While
        Return Nothing
    End Function

#End Region

End Module
