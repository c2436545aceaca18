' Holds one catalog (a name, numbered sub catalogs, numbered catalog values and process parameter
' values) and saves or loads it as XML with XmlSerializer. The shared importer reads a keyed text
' file line by line. It splits each line starting with K4 into a five-character key, a position
' number and a text value, and routes the line by key into one of sixteen catalog objects it
' builds locally. Lines of one key family that share a position number merge into one value
' object, but a line that appends to a sub catalog or value list needs the line that creates that
' entry to come first. At the end it saves each catalog into the target folder, or deletes a plain
' catalog's file when that catalog gathered no values.
Option Compare Text

Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' All four properties are public read/write and the class has a public parameterless constructor,
''' which is what XmlSerializer needs to write the object and rebuild it; a property left Nothing
''' produces no element in the XML.
''' </summary>
Public Class classWeldetroMainCatalog

#Region "Fields"
    ''' <summary>
    ''' Backing field for MainCatalogName. The importer sets it from a line whose key ends in 0: for
    ''' most families any position number sets it, but for K4120, K4220 and K4240 only position 0
    ''' does. A later name line of the same key overwrites an earlier one.
    ''' </summary>
    Protected strMainCatalogName As String
    ''' <summary>
    ''' Backing field for SubCatalog. It stays Nothing unless the two-argument constructor or the
    ''' setter supplies a collection, so code that calls SubCatalog.Add must assign one first, as
    ''' the importer does for K4220 and K4240.
    ''' </summary>
    Protected classSubCatalog As CollectionWeldetroSubCatalogs
    ''' <summary>
    ''' Backing field for CatalogValues: entries told apart by their Number, each holding the texts
    ''' of several key lines that share that number.
    ''' </summary>
    Protected collectionCatalogValues As CollectionWeldetroCatalogValues
    ''' <summary>
    ''' Backing field for ProcessParameterValue. The importer fills it only for K4240, through
    ''' digits 5 and 6 in ValuesLesen, and leaves it Nothing for every other catalog.
    ''' </summary>
    Protected collectionPPValues As CollectionWeldetroCatalogProcessParameterValues
#End Region

#Region "Enumerator"
    ''' <summary>
    ''' The importer uses the member names, not their numbers: ToString on a member builds the
    ''' output file name. No_Catalog_Selected is 0 and the others take 1, 2, 3 and so on in
    ''' declaration order, so inserting a member renumbers every member after it.
    ''' </summary>
    Public Enum EnumWeldetroCatalogNames
        No_Catalog_Selected = 0
        K4000
        K4010
        K4020
        K4030
        K4040
        K4050
        K4060
        K4070
        K4080
        K4090
        K4100
        K4120
        K4220
        K4240
        K4250
    End Enum
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field Nothing. The importer creates each of its catalogs this way and then
    ''' fills only the parts that its key family uses.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only the name and the sub catalog collection; CatalogValues and ProcessParameterValue
    ''' stay Nothing until they are assigned.
    ''' </summary>
    Public Sub New(ByVal MainCatalogName As String, ByVal Catalog As CollectionWeldetroSubCatalogs)
        strMainCatalogName = MainCatalogName
        classSubCatalog = Catalog
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Like the other three properties, this one is Overridable, so a derived class can replace how
    ''' the value is stored or returned.
    ''' </summary>
    Public Overridable Property MainCatalogName() As String
        Get
            Return strMainCatalogName
        End Get
        Set(ByVal value As String)
            strMainCatalogName = value
        End Set
    End Property

    ''' <summary>
    ''' The importer calls Add on this collection for K4220 and K4240 lines and iterates it for
    ''' K4221 and K4241 lines, so it must be non-Nothing before those lines are read.
    ''' </summary>
    Public Overridable Property SubCatalog() As CollectionWeldetroSubCatalogs
        Get
            Return classSubCatalog
        End Get
        Set(ByVal value As CollectionWeldetroSubCatalogs)
            classSubCatalog = value
        End Set
    End Property

    ''' <summary>
    ''' For plain catalogs the importer assigns the whole collection after parsing, and only when it
    ''' has entries. K4220 and K4240 create it on their first value line, so for those two it can
    ''' still be Nothing if no value line appears, and K4249 lines then have nothing to append to.
    ''' </summary>
    Public Overridable Property CatalogValues() As CollectionWeldetroCatalogValues
        Get
            Return collectionCatalogValues
        End Get
        Set(ByVal value As CollectionWeldetroCatalogValues)
            collectionCatalogValues = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until ValuesLesen creates it on the first process parameter line. In catalogs
    ''' written by the importer it is therefore Nothing for every catalog except K4240.
    ''' </summary>
    Public Overridable Property ProcessParameterValue() As CollectionWeldetroCatalogProcessParameterValues
        Get
            Return collectionPPValues
        End Get
        Set(ByVal value As CollectionWeldetroCatalogProcessParameterValues)
            collectionPPValues = value
        End Set
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' Writes this instance as XML to fileName, creating the file or overwriting an existing one,
    ''' because StreamWriter opens the path without append. The writer is opened before the Try, so
    ''' a missing folder or a locked file throws straight to the caller.
    ''' </summary>
    Public Sub XMLSerializeclassWeldetroMainCatalog(ByVal fileName As String)
        Dim xmlSer As New XmlSerializer(GetType(classWeldetroMainCatalog))
        Dim writer As New StreamWriter(fileName)
        Dim ex As Exception
        Try
            ' Serializes Me as the root element. If this throws, the StreamWriter has already
            ' created the file; the Finally still closes it and the exception is rethrown to the
            ' caller.
            xmlSer.Serialize(writer, Me)
            ' Flush pushes the buffered XML to the file before Dispose on the success path. The
            ' Close in Finally then runs on an already disposed writer, and it also covers the
            ' path where Serialize throws.
            writer.Flush()
            writer.Dispose()
        Catch ex
            Throw ex
        Finally
            ' Runs on success and on failure, so the target file is not left open when the
            ' importer writes the next catalog.
            writer.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a catalog saved by XMLSerializeclassWeldetroMainCatalog. Malformed XML or a different root
    ''' element makes Deserialize throw InvalidOperationException.
    ''' </summary>
    Public Shared Function XmlDeserializeclassWeldetroMainCatalog(ByVal FileName As String) As classWeldetroMainCatalog
        ' Deserialization creates the object with the public parameterless constructor and then
        ' sets each property found in the XML, so a property absent from the file stays Nothing in
        ' the result.
        Dim serialNotReleased As New XmlSerializer(GetType(classWeldetroMainCatalog))
        ' Opened before the Try, so a missing file throws FileNotFoundException to the caller
        ' without running the Finally.
        Dim objStreamReader As New StreamReader(FileName)

        Try
            Dim objOrderDetail As Object
            objOrderDetail = serialNotReleased.Deserialize(objStreamReader)
            ' Deserialize returns Object. A serializer built for this type either yields an
            ' instance of it or throws, so the cast does not change the outcome.
            Return DirectCast(objOrderDetail, classWeldetroMainCatalog)
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs after both success and failure, so the file handle is released before the
            ' caller sees the result or the exception.
            objStreamReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Parses strFileName and writes one XML file per catalog into strTargetFolder, named after the
    ''' key, such as "K4000.WeldetroCatalog.xml". Existing files there are overwritten or, for empty
    ''' plain catalogs, deleted.
    ''' </summary>
    Public Shared Function fctImportWeldetroCatalog(ByVal strFileName As String, ByVal strTargetFolder As String) As Boolean
        Dim aFile As FileStream
        ' One value collection per plain catalog. Parsed values gather here and are attached to
        ' their catalog only if the collection is non-empty when the file ends. K4220 and K4240
        ' have no such collection, because their value lines write straight into the catalog's own
        ' CatalogValues.
        Dim MainCatalogValues_K4000 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4010 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4020 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4030 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4040 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4050 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4060 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4070 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4080 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4090 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4100 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4110 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4120 As New CollectionWeldetroCatalogValues
        Dim MainCatalogValues_K4250 As New CollectionWeldetroCatalogValues

        ' One catalog per key family. Every key routed below shares its first four characters with
        ' the catalog it fills; for example, K4070 to K4074 all fill the K4070 catalog.
        Dim WeldetroMainCatalog_K4000 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4010 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4020 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4030 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4040 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4050 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4060 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4070 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4080 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4090 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4100 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4110 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4120 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4220 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4240 As New classWeldetroMainCatalog
        Dim WeldetroMainCatalog_K4250 As New classWeldetroMainCatalog

        ' These two catalogs get a sub catalog collection before parsing because their K4220 and
        ' K4240 lines call SubCatalog.Add. On the Nothing left by the parameterless constructor,
        ' that call would throw NullReferenceException.
        Dim CollectionClassWeldetroSubCatalogs_K4220 As New CollectionWeldetroSubCatalogs
        Dim CollectionClassWeldetroSubCatalogs_K4240 As New CollectionWeldetroSubCatalogs

        WeldetroMainCatalog_K4220.SubCatalog = CollectionClassWeldetroSubCatalogs_K4220
        WeldetroMainCatalog_K4240.SubCatalog = CollectionClassWeldetroSubCatalogs_K4240

        ' FileShare.None keeps other processes from opening the source while it is read, and the
        ' open fails if another process already has it open. It sits outside the Try, so a failed
        ' open reaches the caller directly, and the Finally that closes sr and aFile never runs
        ' with them unset.
        aFile = New FileStream(strFileName, FileMode.Open, FileAccess.Read, FileShare.None)
        ' Text is decoded with Encoding.Default unless the file starts with a byte order mark,
        ' which this StreamReader constructor detects and then uses instead.
        Dim sr As StreamReader = New StreamReader(aFile, System.Text.Encoding.Default)
        Try
            ' Per-line parts. strKey is the first five characters and intPosNumber the number
            ' after the key. intBlank is the 1-based position of the first space, and strKeyValue
            ' is the trimmed text after that space.
            Dim strKey As String
            Dim intPosNumber As Integer
            Dim strKeyValue As String
            Dim intBlank As Integer

            ' Temporaries for building one new sub catalog at a time. Once a sub catalog is added
            ' to the collection it is not read through these again; K4221 and K4241 lines find
            ' their sub catalog by searching the collection.
            Dim classWeldetroSubCatalog_K4220 As classWeldetroSubCatalog
            Dim classWeldetroSubCatalog_K4240 As classWeldetroSubCatalog

            ' The body runs once before EndOfStream is tested. For an empty file, ReadLine returns
            ' Nothing, which the guard below skips; the plain catalog files are then deleted, and
            ' K4220 and K4240 are written empty.
            Do
                Dim LineReadString As String = sr.ReadLine()
                ' Lines shorter than two characters, including blank lines, are skipped.
                If LineReadString IsNot Nothing AndAlso LineReadString.Length >= 2 Then
                    ' Only lines starting with K4 are parsed and everything else is ignored. Under
                    ' Option Compare Text this test and the Select Case below ignore case, so a
                    ' line starting with "k4002" is routed like "K4002".
                    If LineReadString.Substring(0, 2) = "K4" Then
                        ' A line that starts with K4 but has fewer than five characters makes
                        ' Substring throw, which ends the whole import with that exception before
                        ' any file is written.
                        strKey = LineReadString.Substring(0, 5)
                        ' InStr counts from 1 and returns 0 when the line has no space; the next
                        ' line then asks Substring for a negative length and throws.
                        intBlank = InStr(LineReadString, " ", CompareMethod.Text)
                        ' The number sits between index 6 and the first space, and whatever single
                        ' character is at index 5 is skipped. Example: with the key in characters
                        ' 0 to 4, any separator at 5, "12" at 6 and 7 and the first space at 8,
                        ' InStr returns 9, Substring(6, 3) yields "12 " and CInt gives 12. A space
                        ' at index 5 gives length 0, and CInt of the empty string throws.
                        intPosNumber = CInt(LineReadString.Substring(6, intBlank - 6))
                        ' Everything after the first space, trimmed at both ends; it may itself
                        ' contain spaces and may be empty.
                        strKeyValue = LineReadString.Substring(intBlank, LineReadString.Length - intBlank).Trim

                        ' Keys not listed here, such as K4001 or K4121, match no Case, and the
                        ' line is dropped without any error.
                        Select Case strKey
                            ' Name line for K4000; any position number is accepted and ignored.
                            Case "K4000"
                                WeldetroMainCatalog_K4000.MainCatalogName = strKeyValue
                            ' Upsert by position number. The code treats False from
                            ' MatchcodeChecken as meaning there is no entry with this number yet,
                            ' and adds a new value. Otherwise it fetches the existing entry with
                            ' Search and overwrites only Kxxx2, so fields set by earlier lines of
                            ' that number are kept, while a repeated K4002 line for the same
                            ' number replaces the earlier text.
                            Case "K4002"
                                If Not MainCatalogValues_K4000.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4000.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4000.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            ' Same upsert as K4002 but filling Kxxx3. Example: a K4002 line and a
                            ' K4003 line for position 7, with values A and B, leave one entry
                            ' numbered 7 with Kxxx2 A and Kxxx3 B. In reverse order, the K4003
                            ' line creates the entry and the K4002 line completes it.
                            Case "K4003"
                                If Not MainCatalogValues_K4000.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4000.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4000.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            ' Keys K4010 to K4013 repeat the K4000 scheme against the K4010
                            ' catalog and collection, and each family through K4110 does the same
                            ' with its own pair of objects.
                            Case "K4010"
                                WeldetroMainCatalog_K4010.MainCatalogName = strKeyValue
                            Case "K4012"
                                If Not MainCatalogValues_K4010.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4010.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4010.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4013"
                                If Not MainCatalogValues_K4010.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4010.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4010.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4020"
                                WeldetroMainCatalog_K4020.MainCatalogName = strKeyValue
                            Case "K4022"
                                If Not MainCatalogValues_K4020.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4020.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4020.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4023"
                                If Not MainCatalogValues_K4020.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4020.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4020.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4030"
                                WeldetroMainCatalog_K4030.MainCatalogName = strKeyValue
                            Case "K4032"
                                If Not MainCatalogValues_K4030.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4030.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4030.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4033"
                                If Not MainCatalogValues_K4030.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4030.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4030.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4040"
                                WeldetroMainCatalog_K4040.MainCatalogName = strKeyValue
                            Case "K4042"
                                If Not MainCatalogValues_K4040.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4040.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4040.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4043"
                                If Not MainCatalogValues_K4040.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4040.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4040.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4050"
                                WeldetroMainCatalog_K4050.MainCatalogName = strKeyValue
                            Case "K4052"
                                If Not MainCatalogValues_K4050.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4050.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4050.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4053"
                                If Not MainCatalogValues_K4050.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4050.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4050.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4060"
                                WeldetroMainCatalog_K4060.MainCatalogName = strKeyValue
                            Case "K4062"
                                If Not MainCatalogValues_K4060.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4060.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4060.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4063"
                                If Not MainCatalogValues_K4060.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4060.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4060.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4070"
                                WeldetroMainCatalog_K4070.MainCatalogName = strKeyValue
                            Case "K4072"
                                If Not MainCatalogValues_K4070.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4070.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4070.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4073"
                                If Not MainCatalogValues_K4070.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4070.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4070.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            ' Only the K4070 family has a third value line; it fills Kxxx4 of the
                            ' same numbered entry that K4072 and K4073 use.
                            Case "K4074"
                                If Not MainCatalogValues_K4070.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx4 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4070.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4070.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx4 = strKeyValue
                                End If
                            Case "K4080"
                                WeldetroMainCatalog_K4080.MainCatalogName = strKeyValue
                            Case "K4082"
                                If Not MainCatalogValues_K4080.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4080.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4080.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4083"
                                If Not MainCatalogValues_K4080.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4080.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4080.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4090"
                                WeldetroMainCatalog_K4090.MainCatalogName = strKeyValue
                            Case "K4092"
                                If Not MainCatalogValues_K4090.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4090.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4090.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4093"
                                If Not MainCatalogValues_K4090.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4090.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4090.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4100"
                                WeldetroMainCatalog_K4100.MainCatalogName = strKeyValue
                            Case "K4102"
                                If Not MainCatalogValues_K4100.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4100.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4100.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4103"
                                If Not MainCatalogValues_K4100.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4100.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4100.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            Case "K4110"
                                WeldetroMainCatalog_K4110.MainCatalogName = strKeyValue
                            Case "K4112"
                                If Not MainCatalogValues_K4110.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4110.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4110.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4113"
                                If Not MainCatalogValues_K4110.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4110.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4110.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            ' For K4120 only position 0 carries the catalog name; K4120 lines with
                            ' any other position leave the catalog unchanged.
                            Case "K4120"
                                If intPosNumber = 0 Then
                                    WeldetroMainCatalog_K4120.MainCatalogName = strKeyValue
                                Else
                                    Dim classWeldetroSubCatalog_K4120 As New classWeldetroSubCatalog
                                End If

                            ' K4122 and K4123 use the plain value collection, so K4120 is written
                            ' or deleted at the end by the same rule as K4000 to K4110.
                            Case "K4122"
                                If Not MainCatalogValues_K4120.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4120.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4120.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4123"
                                If Not MainCatalogValues_K4120.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4120.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4120.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            ' K4220 lines split by position: 0 is the catalog name, and any other
                            ' number starts a sub catalog with that number and the line's text as
                            ' its name.
                            Case "K4220"
                                If intPosNumber = 0 Then
                                    WeldetroMainCatalog_K4220.MainCatalogName = strKeyValue
                                Else
                                    classWeldetroSubCatalog_K4220 = New classWeldetroSubCatalog
                                    classWeldetroSubCatalog_K4220.SubCatalogNumber = intPosNumber
                                    classWeldetroSubCatalog_K4220.CatalogName = strKeyValue
                                    ' A second K4220 line with the same number adds another sub
                                    ' catalog rather than replacing the first. The K4221 search
                                    ' stops at the first match, so the later duplicate never
                                    ' receives items.
                                    WeldetroMainCatalog_K4220.SubCatalog.Add(classWeldetroSubCatalog_K4220)

                                End If

                            ' Appends the line's integer value to the item list of the sub catalog
                            ' whose number equals this line's position. If no K4220 line with that
                            ' number came earlier, nothing matches and the item is dropped.
                            Case "K4221"
                                Dim SubCatalogList As New List(Of Integer)
                                For Each classSubCatalog As classWeldetroSubCatalog In WeldetroMainCatalog_K4220.SubCatalog
                                    If classSubCatalog.SubCatalogNumber = intPosNumber Then
                                        ' An existing item list is reused and extended in place.
                                        ' The fresh list is used only for a sub catalog's first
                                        ' item, and the assignment after Add attaches it.
                                        If Not classSubCatalog.SubCatalogItems Is Nothing Then
                                            SubCatalogList = classSubCatalog.SubCatalogItems
                                        End If
                                        ' CInt of non-numeric item text throws and aborts the
                                        ' whole import, but only when a matching sub catalog was
                                        ' found.
                                        SubCatalogList.Add(CInt(strKeyValue))
                                        classSubCatalog.SubCatalogItems = SubCatalogList
                                        Exit For
                                    End If
                                Next
                            ' Unlike the plain families, K4220 values go straight into the
                            ' catalog's own CatalogValues, which is created on the first value
                            ' line. The catalog therefore keeps them even though no separate
                            ' collection is attached at the end.
                            Case "K4222"
                                If WeldetroMainCatalog_K4220.CatalogValues Is Nothing Then
                                    Dim tempValues As New CollectionWeldetroCatalogValues
                                    WeldetroMainCatalog_K4220.CatalogValues = tempValues
                                End If
                                If Not WeldetroMainCatalog_K4220.CatalogValues.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    WeldetroMainCatalog_K4220.CatalogValues.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = WeldetroMainCatalog_K4220.CatalogValues.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            ' Same as K4222 but for Kxxx3. Either line may create the entry for a
                            ' number, and the other then fills the remaining field.
                            Case "K4223"
                                If WeldetroMainCatalog_K4220.CatalogValues Is Nothing Then
                                    Dim tempValues As New CollectionWeldetroCatalogValues
                                    WeldetroMainCatalog_K4220.CatalogValues = tempValues
                                End If
                                If Not WeldetroMainCatalog_K4220.CatalogValues.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    WeldetroMainCatalog_K4220.CatalogValues.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = WeldetroMainCatalog_K4220.CatalogValues.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                            ' K4240 follows the K4220 scheme for its name and its numbered sub
                            ' catalogs.
                            Case "K4240"
                                If intPosNumber = 0 Then
                                    WeldetroMainCatalog_K4240.MainCatalogName = strKeyValue
                                Else
                                    classWeldetroSubCatalog_K4240 = New classWeldetroSubCatalog
                                    classWeldetroSubCatalog_K4240.SubCatalogNumber = intPosNumber
                                    classWeldetroSubCatalog_K4240.CatalogName = strKeyValue
                                    WeldetroMainCatalog_K4240.SubCatalog.Add(classWeldetroSubCatalog_K4240)

                                End If

                            ' Same item append as K4221, but against K4240's sub catalogs. Items
                            ' keep file order, and duplicate values are kept because the List of
                            ' Integer is appended without checks.
                            Case "K4241"
                                Dim SubCatalogList As New List(Of Integer)
                                For Each classSubCatalog As classWeldetroSubCatalog In WeldetroMainCatalog_K4240.SubCatalog
                                    If classSubCatalog.SubCatalogNumber = intPosNumber Then
                                        If Not classSubCatalog.SubCatalogItems Is Nothing Then
                                            SubCatalogList = classSubCatalog.SubCatalogItems
                                        End If
                                        SubCatalogList.Add(CInt(strKeyValue))
                                        classSubCatalog.SubCatalogItems = SubCatalogList
                                        Exit For
                                    End If
                                Next
                            ' The fifth character of the key picks the target field. For "K4245",
                            ' Substring(4, 1) is "5", so ValuesLesen gets 5 and writes Kxxx5 of a
                            ' process parameter entry; digits 2 to 4 go to CatalogValues instead.
                            Case "K4242", "K4243", "K4244", "K4245", "K4246"
                                ValuesLesen(WeldetroMainCatalog_K4240, intPosNumber, strKeyValue, CInt(strKey.Substring(4, 1)))
                            ' Appends an integer to the ValueList of the K4240 value entry with
                            ' this position number. That entry must already exist from a K4242,
                            ' K4243 or K4244 line; if CatalogValues is still Nothing or no number
                            ' matches, the line is dropped. K4245 and K4246 entries do not count,
                            ' because they live in ProcessParameterValue.
                            Case "K4249"
                                Dim tempValues As New List(Of Integer)
                                If Not WeldetroMainCatalog_K4240.CatalogValues Is Nothing Then
                                    For Each classWeldetroCatalogValue As classWeldetroCatalogValue In WeldetroMainCatalog_K4240.CatalogValues
                                        If classWeldetroCatalogValue.Number = intPosNumber Then
                                            ' The first value creates the list; later K4249 lines
                                            ' for the same number extend it in file order.
                                            If Not classWeldetroCatalogValue.ValueList Is Nothing Then
                                                tempValues = classWeldetroCatalogValue.ValueList
                                            End If
                                            ' CInt throws on a non-numeric value, but only once a
                                            ' matching entry has been found.
                                            tempValues.Add(CInt(strKeyValue))

                                            classWeldetroCatalogValue.ValueList = tempValues
                                            Exit For
                                        End If
                                    Next
                                End If

                            Case "K4250"
                                WeldetroMainCatalog_K4250.MainCatalogName = strKeyValue
                            Case "K4252"
                                If Not MainCatalogValues_K4250.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4250.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4250.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx2 = strKeyValue
                                End If
                            Case "K4253"
                                If Not MainCatalogValues_K4250.MatchcodeChecken(intPosNumber) Then
                                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                    _classWeldetroCatalogValue.Number = intPosNumber
                                    MainCatalogValues_K4250.Add(_classWeldetroCatalogValue)
                                Else
                                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = MainCatalogValues_K4250.Search(intPosNumber)
                                    _classWeldetroCatalogValue.Kxxx3 = strKeyValue
                                End If
                        End Select
                    End If
                End If
            Loop While Not sr.EndOfStream

            ' A plain catalog is saved only if it gathered at least one value. A catalog that had
            ' only a name line counts as empty, and any file of that name from an earlier import
            ' is deleted instead.
            If MainCatalogValues_K4000.Count > 0 Then
                ' The collection is attached just before writing, so the serialized catalog
                ' carries both its name and its values.
                WeldetroMainCatalog_K4000.CatalogValues = MainCatalogValues_K4000
                WeldetroMainCatalog_K4000.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4000.ToString & ".WeldetroCatalog.xml")
            Else
                ' File.Delete does not throw when the file is absent, so an import into a folder
                ' without earlier files still proceeds.
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4000.ToString & ".WeldetroCatalog.xml")
            End If

            If MainCatalogValues_K4010.Count > 0 Then
                WeldetroMainCatalog_K4010.CatalogValues = MainCatalogValues_K4010
                WeldetroMainCatalog_K4010.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4010.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4010.ToString & ".WeldetroCatalog.xml")
            End If

            If MainCatalogValues_K4020.Count > 0 Then
                WeldetroMainCatalog_K4020.CatalogValues = MainCatalogValues_K4020
                WeldetroMainCatalog_K4020.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4020.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4020.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4030.Count > 0 Then
                WeldetroMainCatalog_K4030.CatalogValues = MainCatalogValues_K4030
                WeldetroMainCatalog_K4030.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4030.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4030.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4040.Count > 0 Then
                WeldetroMainCatalog_K4040.CatalogValues = MainCatalogValues_K4040
                WeldetroMainCatalog_K4040.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4040.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4040.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4050.Count > 0 Then
                WeldetroMainCatalog_K4050.CatalogValues = MainCatalogValues_K4050
                WeldetroMainCatalog_K4050.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4050.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4050.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4060.Count > 0 Then
                WeldetroMainCatalog_K4060.CatalogValues = MainCatalogValues_K4060
                WeldetroMainCatalog_K4060.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4060.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4060.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4070.Count > 0 Then
                WeldetroMainCatalog_K4070.CatalogValues = MainCatalogValues_K4070
                WeldetroMainCatalog_K4070.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4070.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4070.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4080.Count > 0 Then
                WeldetroMainCatalog_K4080.CatalogValues = MainCatalogValues_K4080
                WeldetroMainCatalog_K4080.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4080.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4080.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4090.Count > 0 Then
                WeldetroMainCatalog_K4090.CatalogValues = MainCatalogValues_K4090
                WeldetroMainCatalog_K4090.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4090.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4090.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4100.Count > 0 Then
                WeldetroMainCatalog_K4100.CatalogValues = MainCatalogValues_K4100
                WeldetroMainCatalog_K4100.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4100.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4100.ToString & ".WeldetroCatalog.xml")
            End If
            If MainCatalogValues_K4110.Count > 0 Then
                WeldetroMainCatalog_K4110.CatalogValues = MainCatalogValues_K4110
                ' The enum has no K4110 member, so this file name is written literally rather than
                ' built from EnumWeldetroCatalogNames.
                WeldetroMainCatalog_K4110.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\K4110.WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\K4110.WeldetroCatalog.xml")
            End If
            ' K4120 is judged only by its K4122 and K4123 values; its position-0 name alone does
            ' not keep the file.
            If MainCatalogValues_K4120.Count > 0 Then
                WeldetroMainCatalog_K4120.CatalogValues = MainCatalogValues_K4120
                WeldetroMainCatalog_K4120.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4120.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4120.ToString & ".WeldetroCatalog.xml")
            End If

            ' K4220 and K4240 are always written, even with no name, sub catalogs or values, and
            ' their files are never deleted. Their content already sits on the catalog objects, so
            ' nothing has to be attached first.
            WeldetroMainCatalog_K4220.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4220.ToString & ".WeldetroCatalog.xml")
            WeldetroMainCatalog_K4240.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4240.ToString & ".WeldetroCatalog.xml")

            If MainCatalogValues_K4250.Count > 0 Then
                WeldetroMainCatalog_K4250.CatalogValues = MainCatalogValues_K4250
                WeldetroMainCatalog_K4250.XMLSerializeclassWeldetroMainCatalog(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4250.ToString & ".WeldetroCatalog.xml")
            Else
                File.Delete(strTargetFolder & "\" & EnumWeldetroCatalogNames.K4250.ToString & ".WeldetroCatalog.xml")
            End If
            ' Reached only when parsing and every write succeed. All failures are rethrown below,
            ' so the function either returns True or throws; it never returns False.
            Return True
        Catch eX As Exception
            ' The Finally closes the reader and the source file before the exception reaches the
            ' caller. Catalog files written before a failure stay on disk, and a failure during
            ' parsing means none are written.
            Throw eX
        Finally
            ' Runs on every exit, releasing the exclusive FileShare.None hold on the source file.
            sr.Close()
            aFile.Close()
        End Try
    End Function

    ''' <summary>
    ''' Upserts one numbered entry of curMainCatalog for the key digit intKeyNumber: 2 to 4 fill
    ''' Kxxx2 to Kxxx4 in CatalogValues, and 5 and 6 fill Kxxx5 and Kxxx6 in ProcessParameterValue.
    ''' Each target collection is created on first use. Any other digit matches no Case and changes
    ''' nothing, and the catalog is changed through its properties without the reference itself
    ''' being reassigned.
    ''' </summary>
    Private Shared Sub ValuesLesen(ByRef curMainCatalog As classWeldetroMainCatalog, ByVal intNumber As Integer, ByVal strValue As String, ByVal intKeyNumber As Integer)
        Select Case intKeyNumber
            ' Digits 2 to 4 share entries. A K4242 line and a K4244 line for number 3 end up in
            ' one entry with both Kxxx2 and Kxxx4 set, whichever comes first.
            Case 2
                If curMainCatalog.CatalogValues Is Nothing Then
                    Dim tempValues As New CollectionWeldetroCatalogValues
                    curMainCatalog.CatalogValues = tempValues
                End If
                If Not curMainCatalog.CatalogValues.MatchcodeChecken(intNumber) Then
                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                    _classWeldetroCatalogValue.Number = intNumber
                    _classWeldetroCatalogValue.Kxxx2 = strValue
                    curMainCatalog.CatalogValues.Add(_classWeldetroCatalogValue)
                Else
                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = curMainCatalog.CatalogValues.Search(intNumber)
                    _classWeldetroCatalogValue.Kxxx2 = strValue
                End If
            ' Also creates CatalogValues when a K4243 line is the first value line this catalog
            ' sees.
            Case 3
                If curMainCatalog.CatalogValues Is Nothing Then
                    Dim tempValues As New CollectionWeldetroCatalogValues
                    curMainCatalog.CatalogValues = tempValues
                End If
                If Not curMainCatalog.CatalogValues.MatchcodeChecken(intNumber) Then
                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                    _classWeldetroCatalogValue.Number = intNumber
                    _classWeldetroCatalogValue.Kxxx3 = strValue
                    curMainCatalog.CatalogValues.Add(_classWeldetroCatalogValue)
                Else
                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = curMainCatalog.CatalogValues.Search(intNumber)
                    _classWeldetroCatalogValue.Kxxx3 = strValue
                End If

            ' Kxxx4 uses the same entry as digits 2 and 3, so a later K4249 list can attach to an
            ' entry created by any of the three.
            Case 4
                If curMainCatalog.CatalogValues Is Nothing Then
                    Dim tempValues As New CollectionWeldetroCatalogValues
                    curMainCatalog.CatalogValues = tempValues
                End If
                If Not curMainCatalog.CatalogValues.MatchcodeChecken(intNumber) Then
                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogValue
                    _classWeldetroCatalogValue.Number = intNumber
                    _classWeldetroCatalogValue.Kxxx4 = strValue
                    curMainCatalog.CatalogValues.Add(_classWeldetroCatalogValue)
                Else
                    Dim _classWeldetroCatalogValue As classWeldetroCatalogValue = curMainCatalog.CatalogValues.Search(intNumber)
                    _classWeldetroCatalogValue.Kxxx4 = strValue
                End If

            ' Process parameters live in their own collection of
            ' classWeldetroCatalogProcessParameterValue. A number used here does not collide with the
            ' same number in CatalogValues.
            Case 5
                If curMainCatalog.ProcessParameterValue Is Nothing Then
                    Dim tempValues As New CollectionWeldetroCatalogProcessParameterValues
                    curMainCatalog.ProcessParameterValue = tempValues
                End If
                If Not curMainCatalog.ProcessParameterValue.MatchcodeChecken(intNumber) Then
                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogProcessParameterValue
                    _classWeldetroCatalogValue.Number = intNumber
                    _classWeldetroCatalogValue.Kxxx5 = strValue
                    curMainCatalog.ProcessParameterValue.Add(_classWeldetroCatalogValue)
                Else
                    Dim _classWeldetroCatalogValue As classWeldetroCatalogProcessParameterValue = curMainCatalog.ProcessParameterValue.Search(intNumber)
                    _classWeldetroCatalogValue.Kxxx5 = strValue
                End If

            ' Digit 6 shares entries with digit 5. K4245 and K4246 lines for the same number fill
            ' Kxxx5 and Kxxx6 of one process parameter object, in either order.
            Case 6
                If curMainCatalog.ProcessParameterValue Is Nothing Then
                    Dim tempValues As New CollectionWeldetroCatalogProcessParameterValues
                    curMainCatalog.ProcessParameterValue = tempValues
                End If
                If Not curMainCatalog.ProcessParameterValue.MatchcodeChecken(intNumber) Then
                    Dim _classWeldetroCatalogValue As New classWeldetroCatalogProcessParameterValue
                    _classWeldetroCatalogValue.Number = intNumber
                    _classWeldetroCatalogValue.Kxxx6 = strValue
                    curMainCatalog.ProcessParameterValue.Add(_classWeldetroCatalogValue)
                Else
                    Dim _classWeldetroCatalogValue As classWeldetroCatalogProcessParameterValue = curMainCatalog.ProcessParameterValue.Search(intNumber)
                    _classWeldetroCatalogValue.Kxxx6 = strValue
                End If
        End Select
    End Sub


#End Region

End Class
