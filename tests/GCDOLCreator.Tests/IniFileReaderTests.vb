''' <summary>
''' Checks IniFileReader against a small XML file written to a temporary path before each test: a
''' section s whose item carries an extra attribute, an empty section, and an XML comment. Saved
''' results are checked through a second reader opened on the saved file, so the tests see what Save
''' actually wrote rather than the in-memory tree. Both temporary files are deleted on Dispose.
''' </summary>
Public Class IniFileReaderTests
    Implements IDisposable

    Private ReadOnly configFile As String = Path.GetTempFileName()
    ''' <summary>
    ''' GetTempFileName creates the file, so Save overwrites an existing empty file.
    ''' </summary>
    Private ReadOnly savedFile As String = Path.GetTempFileName()

    Public Sub New()
        File.WriteAllText(configFile, "<?xml version=""1.0""?><!-- note --><sections><section name=""s""><item key=""k"" value=""v"" extra=""x"" /></section><section name=""empty"" /></sections>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(configFile)
        File.Delete(savedFile)
    End Sub

    <Fact>
    Public Sub MissingSectionKeyOrAttributeGivesNothingOrAnEmptyCollection()
        Dim reader As New IniFileReader(configFile, True)

        Assert.Null(reader.GetIniValue("none", "k"))
        Assert.Null(reader.GetIniValue("s", "none"))
        Assert.Null(reader.GetCustomIniAttribute("s", "k", "none"))
        Assert.Equal("x", reader.GetCustomIniAttribute("s", "k", "extra"))
        Assert.Empty(reader.AllKeysInSection("none"))
        ' An existing section with no items also gives an empty collection rather than Nothing.
        Assert.Empty(reader.AllValuesInSection("empty"))
    End Sub

    <Fact>
    Public Sub SetIniValueAddsSectionAndKeyAndSaveWritesThemToOutputFilename()
        Dim reader As New IniFileReader(configFile)
        reader.SetIniValue("new", "n", "1")
        ' Overwrites an existing value in place, so s keeps a single key, and its extra attribute
        ' survives.
        reader.SetIniValue("s", "k", "changed")
        reader.OutputFilename = savedFile
        reader.Save()

        Dim saved As New IniFileReader(savedFile)
        Assert.Equal("1", saved.GetIniValue("new", "n"))
        Assert.Equal({"k"}, saved.AllKeysInSection("s").Cast(Of String)())
        Assert.Equal({"changed"}, saved.AllValuesInSection("s").Cast(Of String)())
        Assert.Equal("x", saved.GetCustomIniAttribute("s", "k", "extra"))
    End Sub

    <Theory>
    <InlineData(False, True)>
    <InlineData(True, False)>
    Public Sub CommentsAreKeptUnlessTheFlagDropsThem(ignoreComments As Boolean, kept As Boolean)
        Dim reader As New IniFileReader(configFile, ignoreComments)
        reader.OutputFilename = savedFile
        reader.Save()

        Assert.Equal(kept, File.ReadAllText(savedFile).Contains("<!-- note -->"))
    End Sub

    <Fact>
    Public Sub AFileThatDidNotExistThrowsNotInitialized()
        ' No file at this path, so the constructor leaves the reader unloaded without throwing.
        Dim reader As New IniFileReader(configFile & ".missing")
        reader.OutputFilename = savedFile

        Assert.Throws(Of IniFileReaderNotInitializedException)(Function() reader.GetIniValue("s", "k"))
        Assert.Throws(Of IniFileReaderNotInitializedException)(Sub() reader.SetIniValue("s", "k", "v"))
        Assert.Throws(Of IniFileReaderNotInitializedException)(Function() reader.AllKeysInSection("s"))
        Assert.Throws(Of IniFileReaderNotInitializedException)(Sub() reader.Save())
    End Sub

End Class
