Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports Xunit

''' <summary>
''' The catalog import job of 001's command line (WeldetroCatalogFileParser catalog.dfd folder):
''' modMain creates the folder, then hands both paths to classWeldetroMainCatalog.fctImportWeldetroCatalog.
''' </summary>
Public Class CatalogImportTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, named with a GUID in "N" format
    ''' (32 hex digits, no dashes), so repeated or parallel runs never share catalog or output
    ''' files.
    ''' </summary>
    Private ReadOnly strTempFolder As String = Path.Combine(Path.GetTempPath(), "CatalogFileParserTests_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs once per test and every test starts
    ''' with an empty folder of its own.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strTempFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The True flag deletes the whole tree: the catalog file and every destination folder a
        ' test made inside the temp folder.
        Directory.Delete(strTempFolder, True)
    End Sub

    ''' <summary>Writes the catalog file and runs the import as modMain does, into a new folder.</summary>
    Private Function Import(ByVal strCatalog As String, ByVal strDestination As String) As Boolean
        ' The catalog always goes to the same file name, so a second Import in one test overwrites
        ' the catalog the first one wrote.
        Dim strCatalogFile As String = Path.Combine(strTempFolder, "catalog.dfd")
        File.WriteAllText(strCatalogFile, strCatalog)
        ' The destination is created only when missing, so files a test put there beforehand
        ' survive until the import runs; the stale and earlier file checks depend on that.
        If Directory.Exists(strDestination) = False Then Directory.CreateDirectory(strDestination)
        ' The Boolean result is passed straight back, and exceptions are not caught here, so a
        ' test can observe a failing import with Assert.ThrowsAny.
        Return classWeldetroMainCatalog.fctImportWeldetroCatalog(strCatalogFile, strDestination)
    End Function

    Private Shared Function Load(ByVal strFolder As String, ByVal strKey As String) As classWeldetroMainCatalog
        ' Each catalog is read back from "<key>.WeldetroCatalog.xml" in the destination; for
        ' example, key K4220 reads K4220.WeldetroCatalog.xml.
        Return classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(Path.Combine(strFolder, strKey & ".WeldetroCatalog.xml"))
    End Function

    <Fact>
    Public Sub CommandLineImport_WritesOneXmlFilePerCatalog()
        Dim strDestination As String = Path.Combine(strTempFolder, "out")
        ' The folder is made before the import so the stale K4010 file can be placed in it first.
        Directory.CreateDirectory(strDestination)
        ' A plain catalog without entries in the file loses the file an earlier import wrote.
        File.WriteAllText(Path.Combine(strDestination, "K4010.WeldetroCatalog.xml"), "stale")

        ' The lines have the form "Kxxxx/position text", with a blank line between two catalogs;
        ' the K4000 group deliberately interleaves K4003 and K4002 lines of different positions.
        Assert.True(Import(String.Join(vbCrLf,
            "K4000/0 Machines",
            "K4003/2 Welding cell 2",
            "K4002/1 M01",
            "K4003/1 Welding cell 1",
            "K4002/2 M02",
            "",
            "K4220/0 Features",
            "K4220/1 Group A",
            "K4221/1 1",
            "K4221/1 2",
            "K4240/0 Process values",
            "K4240/1 Weld values",
            "K4241/1 1",
            "K4242/1 Current",
            "K4243/1 A",
            "K4244/1 Weld current",
            "K4245/1 I",
            "K4246/1 200",
            "K4249/1 5",
            "K4249/1 6"), strDestination))

        ' The names are sorted so the comparison does not depend on the order in which the
        ' directory is enumerated.
        Dim files As String() = Directory.GetFiles(strDestination).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
        ' Exactly these three names are expected, so no file besides the three parsed catalogs may
        ' remain or be written.
        Assert.Equal({"K4000.WeldetroCatalog.xml", "K4220.WeldetroCatalog.xml", "K4240.WeldetroCatalog.xml"}, files)

        Dim k4000 As classWeldetroMainCatalog = Load(strDestination, "K4000")
        Assert.Equal("Machines", k4000.MainCatalogName)
        ' Values come in the order their positions first appear (position 2 through K4003/2 on the
        ' second line). Each value joins the K4002 text and the K4003 text of the same position,
        ' although those lines are apart; for example, 2 pairs M02 with Welding cell 2.
        Assert.Equal({"2:M02:Welding cell 2", "1:M01:Welding cell 1"},
                     k4000.CatalogValues.Select(Function(v) v.Number & ":" & v.Kxxx2 & ":" & v.Kxxx3).ToArray())

        Dim k4220 As classWeldetroMainCatalog = Load(strDestination, "K4220")
        Assert.Equal("Features", k4220.MainCatalogName)
        ' K4220/1 opens subcatalog number 1, and both K4221/1 lines add their text as integer
        ' items 1 and 2.
        Dim group As classWeldetroSubCatalog = Assert.Single(k4220.SubCatalog)
        Assert.Equal("Group A", group.CatalogName)
        Assert.Equal(1, group.SubCatalogNumber)
        Assert.Equal({1, 2}, group.SubCatalogItems)

        Dim k4240 As classWeldetroMainCatalog = Load(strDestination, "K4240")
        Assert.Equal("Process values", k4240.MainCatalogName)
        ' The K4241/1 line gives this catalog's single subcatalog its only item, 1.
        Assert.Equal({1}, Assert.Single(k4240.SubCatalog).SubCatalogItems)
        Dim value As classWeldetroCatalogValue = Assert.Single(k4240.CatalogValues)
        ' K4242, K4243 and K4244 at position 1 fill one value's Kxxx2 to Kxxx4, and both K4249/1
        ' lines add to its ValueList as 5 and 6.
        Assert.Equal({"Current", "A", "Weld current"}, {value.Kxxx2, value.Kxxx3, value.Kxxx4})
        Assert.Equal({5, 6}, value.ValueList)
        ' The K4245 and K4246 texts are expected in a separate process parameter entry, not in the
        ' catalog value.
        Dim parameter As classWeldetroCatalogProcessParameterValue = Assert.Single(k4240.ProcessParameterValue)
        Assert.Equal({"I", "200"}, {parameter.Kxxx5, parameter.Kxxx6})
    End Sub

    ''' <summary>
    ''' The theory runs once per InlineData: first with "x" where a numeric position belongs, then
    ''' with a K4002 line that has no text after its position.
    ''' </summary>
    <Theory>
    <InlineData("K4000/0 Machines" & vbCrLf & "K4002/x M01")>
    <InlineData("K4000/0 Machines" & vbCrLf & "K4002/1")>
    Public Sub RejectedFile_ThrowsAndLeavesTheFolderAlone(ByVal strCatalog As String)
        ' A malformed K4 line (position not a number, no value) stops the import before any
        ' catalog file is written or deleted; modMain shows the exception's message.
        Dim strDestination As String = Path.Combine(strTempFolder, "out")
        Directory.CreateDirectory(strDestination)
        ' The earlier K4000 file has the same name the input would produce, so the checks below
        ' show that a failed import neither replaces nor deletes it.
        File.WriteAllText(Path.Combine(strDestination, "K4000.WeldetroCatalog.xml"), "earlier")

        ' ThrowsAny accepts any exception type, derived ones included, since only the failure
        ' itself matters here.
        Assert.ThrowsAny(Of Exception)(Function() Import(strCatalog, strDestination))

        Assert.Equal({"K4000.WeldetroCatalog.xml"}, Directory.GetFiles(strDestination).Select(Function(f) Path.GetFileName(f)).ToArray())
        Assert.Equal("earlier", File.ReadAllText(Path.Combine(strDestination, "K4000.WeldetroCatalog.xml")))
    End Sub

    <Fact>
    Public Sub EmptyFile_IsImportedLikeAFileWithoutCatalogLines()
        ' No folder is created here, so the Import helper makes it.
        Dim strDestination As String = Path.Combine(strTempFolder, "out")

        ' Empty input is expected to succeed; K4220 and K4240 files are still written without
        ' lines, while K4000 gets no file.
        Assert.True(Import("", strDestination))

        Assert.Equal({"K4220.WeldetroCatalog.xml", "K4240.WeldetroCatalog.xml"}, Directory.GetFiles(strDestination).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
    End Sub

    <Fact>
    Public Sub ItemsBeforeTheirCatalog_AreDropped()
        Dim strDestination As String = Path.Combine(strTempFolder, "out")

        ' An item or value line that comes before the line opening its catalog is expected to be
        ' ignored. K4221/1 7 precedes K4220/1, so only 8 remains, and K4249/1 5 precedes K4242/1
        ' Current, so only 6 reaches the value list.
        Assert.True(Import(String.Join(vbCrLf,
            "K4221/1 7",
            "K4220/1 Group A",
            "K4221/1 8",
            "K4249/1 5",
            "K4242/1 Current",
            "K4249/1 6"), strDestination))

        Assert.Equal({8}, Assert.Single(Load(strDestination, "K4220").SubCatalog).SubCatalogItems)
        Assert.Equal({6}, Assert.Single(Load(strDestination, "K4240").CatalogValues).ValueList)
    End Sub

    <Fact>
    Public Sub Messages_AreFoundUnderTheNameModMainAsksFor()
        ' The base name is the program's root namespace plus "strings", and the assembly is found
        ' through FormMain; GetString returns null for a key that is absent.
        Dim resources As New System.Resources.ResourceManager("WeldetroCatalogFileParser.strings", GetType(WeldetroCatalogFileParser.FormMain).Assembly)
        For Each strKey As String In {"CatalogNotExist", "CatalogFileParser", "FailedToParse", "sError", "WeldetroCatalogFile", "AllFiles", "CatalogFileParsed"}
            ' The key is passed as the failure message, so a missing entry is reported by name.
            Assert.False(String.IsNullOrEmpty(resources.GetString(strKey)), strKey)
        Next
    End Sub

End Class
