Imports System.Collections.Specialized
''' <summary>
''' INI-style store of sections, keys and values kept in an XML file:
''' &lt;sections&gt;&lt;section name="..."&gt;&lt;item key="..." value="..." /&gt;&lt;/section&gt;&lt;/sections&gt;.
''' An item may carry further named attributes.
''' </summary>
Public Class IniFileReader
    ''' <summary>
    ''' Stays Nothing when the constructor found no file; every lookup, SetIniValue and Save then
    ''' throw through CheckInitialized instead of failing on a null tree.
    ''' </summary>
    Private ReadOnly xmlDoc As XDocument

    ''' <summary>
    ''' Save writes here, not to the file that was loaded, so it must be set before saving.
    ''' </summary>
    Public OutputFilename As String

    Public Sub New(ByVal fileName As String)
        Me.New(fileName, False)
    End Sub

    ''' <summary>
    ''' The file is loaded when it exists; ignoreComments drops its XML comments while reading.
    ''' </summary>
    Public Sub New(ByVal fileName As String, ByVal ignoreComments As Boolean)
        If IO.File.Exists(fileName) Then
            ' The whole tree is read into memory, so the reader is disposed and the file released
            ' once Load returns.
            Using reader As Xml.XmlReader = Xml.XmlReader.Create(fileName, New Xml.XmlReaderSettings With {.IgnoreComments = ignoreComments})
                xmlDoc = XDocument.Load(reader)
            End Using
        End If
    End Sub

    Public Function GetIniValue(ByVal section As String, ByVal key As String) As String
        Return GetCustomIniAttribute(section, key, "value")
    End Function

    Public Sub SetIniValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim sectionNode As XElement = FindSection(section)
        If sectionNode Is Nothing Then
            sectionNode = New XElement("section", New XAttribute("name", section))
            ' Appended after the existing sections; FindSection matches the first by name, so with
            ' duplicate names only the first is ever changed.
            xmlDoc.Root.Add(sectionNode)
        End If
        Dim item As XElement = FindItem(sectionNode, key)
        If item Is Nothing Then
            item = New XElement("item", New XAttribute("key", key))
            sectionNode.Add(item)
        End If
        ' Adds or replaces only the value attribute, so other attributes such as an extra one
        ' survive; nothing reaches disk until Save.
        item.SetAttributeValue("value", value)
    End Sub

    Public Function AllKeysInSection(ByVal section As String) As StringCollection
        Return GetItemsInSection(section, IniItemTypeEnum.GetKeys)
    End Function

    Public Function AllValuesInSection(ByVal section As String) As StringCollection
        Return GetItemsInSection(section, IniItemTypeEnum.GetValues)
    End Function

    ''' <summary>
    ''' Nothing when the section, the key or the attribute is missing.
    ''' </summary>
    Public Function GetCustomIniAttribute(ByVal section As String, ByVal key As String, ByVal attributeName As String) As String
        ' Each step passes Nothing on: no section gives no item through FindItem's ?., no item
        ' gives no attribute, and CStr of a missing XAttribute is Nothing.
        Return CStr(FindItem(FindSection(section), key)?.Attribute(attributeName))
    End Function

    Public Sub Save()
        CheckInitialized()
        xmlDoc.Save(OutputFilename)
    End Sub

    Private Function GetItemsInSection(ByVal section As String, ByVal itemType As IniItemTypeEnum) As StringCollection
        Dim items As New StringCollection
        Dim sectionNode As XElement = FindSection(section)
        If sectionNode IsNot Nothing Then
            For Each item As XElement In sectionNode.Elements("item")
                ' An item without the attribute adds Nothing, so keys and values stay one per item
                ' in document order and their indexes line up.
                items.Add(CStr(item.Attribute(If(itemType = IniItemTypeEnum.GetKeys, "key", "value"))))
            Next
        End If
        Return items
    End Function

    Private Function FindSection(ByVal section As String) As XElement
        ' Throws before Root is touched, which is how every public method except the constructors
        ' reports an unloaded file.
        CheckInitialized()
        Return xmlDoc.Root.Elements("section").FirstOrDefault(Function(x) CStr(x.Attribute("name")) = section)
    End Function

    Private Function FindItem(ByVal sectionNode As XElement, ByVal key As String) As XElement
        Return sectionNode?.Elements("item").FirstOrDefault(Function(x) CStr(x.Attribute("key")) = key)
    End Function

    Private Sub CheckInitialized()
        If xmlDoc Is Nothing Then Throw New IniFileReaderNotInitializedException
    End Sub

End Class
