' Holds a list of characteristic records and keeps two counters on them. CmdCounter mirrors each
' item's list position, and OrderInFile numbers the items that share a FileNumber 1, 2, 3 in list
' order. Insert places an item after the one whose UID equals its LastUID and then renumbers both
' counters. Remove closes the OrderInFile gap before it removes, and SortAllItems regroups the
' whole list by file and order. The file-count and marking properties skip items whose CmdCounter
' is 0 or whose FileNumber is "N-A". Option Compare Text makes the = and Like tests here
' case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

<Serializable()> Public Class CollectionCharacteristicsData

    Inherits List(Of classCharacteristicData)

    Public Enum EnumDimensionValuesSortFor
        PcdId
        UID
    End Enum

    ''' <summary>
    ''' Read by DimensionValueComparisor on every comparison, so it must hold the wanted key before
    ''' Sort runs.
    ''' </summary>
    Private mySortFor As EnumDimensionValuesSortFor

    Private myActualDimensionValue As classCharacteristicData

    ''' <summary>
    ''' Has the same signature as MatchcodeChecken, so that method can be passed where this delegate
    ''' is expected.
    ''' </summary>
    Public Delegate Function MatchcodeCheckenDelegate(ByVal Matchcode As String) As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
        ByVal collection As ICollection(Of classCharacteristicData))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Returns True on the first item whose UID fits the Like pattern, so wildcards in UID widen
    ''' the match; for example "AB*" finds "ab12" because the comparison is case-insensitive.
    ''' </summary>
    Public Function Search(ByVal UID As String) As Boolean
        Dim charData As classCharacteristicData

        For Each charData In Me
            If charData.UID Like UID Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Function SearchId(ByVal strPcdId As String) As classCharacteristicData

        Dim charData As classCharacteristicData
        ' When no PcdId matches, the caller gets a new empty classCharacteristicData, never
        ' Nothing.
        SearchId = New classCharacteristicData

        For Each charData In Me
            If charData.PcdId Is Nothing Then Continue For
            If charData.PcdId Like strPcdId Then
                SearchId = charData
                Exit For
            End If
        Next

    End Function

    Public Sub SortFor(
        ByVal SortFor As EnumDimensionValuesSortFor)
        ' Stored before sorting because the comparison delegate reads this field instead of taking
        ' it as an argument.
        mySortFor = SortFor
        Me.Sort(AddressOf DimensionValueComparisor)
    End Sub

    ''' <summary>
    ''' String.Compare is culture-sensitive and ignores Option Compare Text. A Nothing PcdId or UID
    ''' sorts first. Any other exception during the comparison gives -1.
    ''' </summary>
    Private Function DimensionValueComparisor(
        ByVal x As classCharacteristicData,
        ByVal y As classCharacteristicData) As Integer

        Try
            Select Case mySortFor
                Case EnumDimensionValuesSortFor.PcdId
                    DimensionValueComparisor = String.Compare(x.PcdId, y.PcdId)
                Case EnumDimensionValuesSortFor.UID
                    DimensionValueComparisor = String.Compare(x.UID, y.UID)
            End Select
        Catch ex As Exception
            DimensionValueComparisor = -1
        End Try

    End Function

    Public Function MatchcodeChecken(
                ByVal Matchcode As String) As Boolean
        Dim charItem As classCharacteristicData

        For Each charItem In Me
            If charItem.PcdId Is Nothing Then Continue For
            ' Exact, case-insensitive equality, not a Like pattern as in SearchId, so "*" here
            ' matches only a literal "*".
            If charItem.PcdId = Matchcode Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns the zero-based list index of the first item whose PcdId equals PcdId.
    ''' </summary>
    Public Function SearchForItem(ByVal PcdId As String) As Integer

        Dim myPos As Integer = 0
        Dim charStaas As classCharacteristicData

        For Each charStaas In Me
            If charStaas.PcdId = PcdId Then
                SearchForItem = myPos
                Exit For
            End If
            ' Incremented only after the test, so myPos always equals the index of the item being
            ' tested.
            myPos += 1
        Next

    End Function

    ''' <summary>
    ''' Collects every item whose FileNumber equals strFileNumber under String.Compare, which is
    ''' case-sensitive. The result is a new collection that holds the same item objects, so changes
    ''' made through it reach this list.
    ''' </summary>
    Public Function SearchItem(ByVal strFileNumber As String) As CollectionCharacteristicsData
        Dim charData As classCharacteristicData
        SearchItem = New CollectionCharacteristicsData
        For Each charData In Me
            If String.Compare(charData.FileNumber, strFileNumber) = 0 Then
                SearchItem.Add(charData)
            End If
        Next
    End Function

    Public Function SearchItem(ByVal strFileNumber As String,
                                ByVal intOrderInFile As Integer) As classCharacteristicData

        Dim charData As classCharacteristicData
        For Each charData In Me
            ' Because And does not short-circuit, OrderInFile is converted for every item and not
            ' only for the items of this file, so each OrderInFile must hold integer text.
            If String.Compare(charData.FileNumber, strFileNumber) = 0 And
                Convert.ToInt32(charData.OrderInFile) = intOrderInFile Then
                Return charData
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts the distinct FileNumber values among the items that pass the filter. For example,
    ''' "1", "1", "2", "ALL" and "N-A" give 3, because "ALL" is counted like any other file number.
    ''' </summary>
    Public ReadOnly Property NumberOfFiles As Integer
        Get
            Dim myCharData As classCharacteristicData
            Dim myArray As New ArrayList
            For Each myCharData In Me
                ' After SortCmdCounter the item at index 0 has CmdCounter 0, so that item never
                ' counts here.
                If myCharData.CmdCounter = 0 Then Continue For
                If myCharData.FileNumber = "N-A" Then Continue For
                ' ArrayList.Contains uses Equals, so "a" and "A" count as two files, even though
                ' the "N-A" test above is case-insensitive.
                If Not myArray.Contains(myCharData.FileNumber) Then
                    myArray.Add(myCharData.FileNumber)
                End If
            Next

            Return myArray.Count
        End Get
    End Property

    ''' <summary>
    ''' True when the filter skips every item, which includes an empty list.
    ''' </summary>
    Public ReadOnly Property MarkedNone As Boolean
        Get
            Dim myCharData As classCharacteristicData
            Dim myArray As New ArrayList
            For Each myCharData In Me
                If myCharData.CmdCounter = 0 Then Continue For
                If myCharData.FileNumber = "N-A" Then Continue For
                Return False
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' True only when at least one item passes the filter and each such item has FileNumber "ALL"
    ''' in any case. For example, "ALL" and "ALL" give True, "ALL" and "1" give False, and no
    ''' counted items give False through MarkedNone.
    ''' </summary>
    Public ReadOnly Property MarkedAll As Boolean
        Get
            Dim myCharData As classCharacteristicData
            Dim myArray As New ArrayList
            For Each myCharData In Me
                If myCharData.CmdCounter = 0 Then Continue For
                If myCharData.FileNumber = "N-A" Then Continue For
                If Not myCharData.FileNumber = "ALL" Then
                    Return False
                End If
            Next
            If MarkedNone Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The numbers follow list position, so an item inserted in the middle of a file pushes the
    ''' later items of that file up by one; for example, the orders 1, 2, 3 become 1, 2, 3, 4 with
    ''' the new item at 2.
    ''' </summary>
    Private Sub SortOrderInFileByFileNumber(ByVal FileNumber As String)

        'This method sets the OrderInFile property of the charData with the  equal FileNumber property to a unique integer value.
        Dim myOrderInFile As Integer = 0
        Dim myCharData As classCharacteristicData
        For Each myCharData In Me
            If myCharData.FileNumber = FileNumber Then
                myOrderInFile += 1
                myCharData.OrderInFile = CStr(myOrderInFile)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the same filter and distinct test as NumberOfFiles and returns the values in order
    ''' of first appearance, so its Count equals NumberOfFiles.
    ''' </summary>
    Public ReadOnly Property ListOfFileName As ArrayList

        Get
            Dim myCharData As classCharacteristicData
            ListOfFileName = New ArrayList
            For Each myCharData In Me
                If myCharData.CmdCounter = 0 Then Continue For
                If myCharData.FileNumber = "N-A" Then Continue For
                If Not ListOfFileName.Contains(myCharData.FileNumber) Then
                    ListOfFileName.Add(myCharData.FileNumber)
                End If
            Next
        End Get

    End Property

    ''' <summary>
    ''' Unlike MarkedAll, this match is case-sensitive and also includes items whose CmdCounter is
    ''' 0.
    ''' </summary>
    Public ReadOnly Property CharacteristicsDataMarkedForAll As CollectionCharacteristicsData

        Get
            Return Me.SearchItem("ALL")
        End Get

    End Property

    Public ReadOnly Property CharacteristicsDataMarkedForNothing As CollectionCharacteristicsData

        Get
            Return Me.SearchItem("N-A")
        End Get

    End Property

    Public Function GetCharacteristicDataNumber(ByVal fileNumber As Integer) As Integer
        ' The integer is turned into its decimal text, so 3 matches FileNumber "3" but not "03".
        Dim myTempColl As CollectionCharacteristicsData = Me.SearchItem(CStr(fileNumber))
        Return myTempColl.Count
    End Function

    ''' <summary>
    ''' Makes CmdCounter equal each item's list index, from 0 for the first item.
    ''' </summary>
    Private Sub SortCmdCounter()

        Dim ii As Integer = 0
        Dim myCharData As classCharacteristicData
        For Each myCharData In Me
            myCharData.CmdCounter = ii
            ii += 1
        Next

    End Sub

    ''' <summary>
    ''' Returns the index that charData is inserted at. For example, with UIDs A, B, C and LastUID
    ''' "B", charData lands at index 2 and 2 is returned; with no LastUID it is appended and 0 is
    ''' returned.
    ''' </summary>
    Public Overloads Function Insert(
        ByVal charData As classCharacteristicData) As Integer

        Dim myPos As Integer = -1
        Dim myCounter As Integer = 0
        Dim search As classCharacteristicData

        If charData.LastUID Is Nothing Then
            'charcteristic is the first one
            Me.Add(charData)
        Else
            'We must search the charcteristic which points at charData
            Do While myCounter < Me.Count
                search = Me.Item(myCounter)
                ' The first UID match wins, because the insert below runs at once and leaves the
                ' loop before the list is scanned further.
                If search.UID = charData.LastUID Then myPos = myCounter
                If myPos <> (-1) Then
                    ' The two-argument call reaches List.Insert and not this one-argument
                    ' overload.
                    Me.Insert(myPos + 1, charData)
                    Exit Do
                End If
                myCounter += 1
            Loop
        End If

        'SortOrderInFileByFileNumber must be after "Me.Add(charData)" or "Me.Insert(myPos + 1, charData)".
        SortCmdCounter()
        SortOrderInFileByFileNumber(charData.FileNumber)
        Return myPos + 1

    End Function

    ''' <summary>
    ''' Appends through List.Add and leaves CmdCounter and OrderInFile as they are, unlike Insert.
    ''' </summary>
    Public Overloads Sub Add(ByVal collCharData As CollectionCharacteristicsData)
        Dim charData As classCharacteristicData

        For Each charData In collCharData
            MyBase.Add(charData)
        Next

    End Sub

    ''' <summary>
    ''' Shadows List.Remove, so the renumbering runs only when the call is made through this type.
    ''' The Boolean from List.Remove is returned boxed as Object.
    ''' </summary>
    Public Shadows Function Remove(
    ByVal charData As classCharacteristicData) As Object

        Dim currentFileNumber As String = charData.FileNumber
        Dim currentOrderInFile As Integer = 0
        ' If OrderInFile is not integer text, currentOrderInFile stays 0.
        Integer.TryParse(charData.OrderInFile, currentOrderInFile)

        For Each myCharData As classCharacteristicData In Me
            If myCharData.CmdCounter = 0 Then Continue For
            Dim iOrderInFile As Integer = 0
            Integer.TryParse(myCharData.OrderInFile, iOrderInFile)
            ' Every later item of the same file moves down by one. For example, if file "2" holds
            ' orders 1, 2, 3 and the item with order 2 is removed, "3" becomes "2".
            If String.Compare(myCharData.FileNumber, currentFileNumber) = 0 And iOrderInFile > currentOrderInFile Then
                myCharData.OrderInFile = CStr(CDbl(myCharData.OrderInFile) - 1.0)
            End If
        Next

        Return MyBase.Remove(charData)
    End Function

    ''' <summary>
    ''' Rebuilds the list file by file, from 1 to NumberOfFiles, and within each file by OrderInFile
    ''' from 1 to its count. This expects file numbers "1" to "n" and unbroken orders. Items that no
    ''' such pair reaches are appended after the files, and a gap in the orders is skipped.
    ''' </summary>
    Public Sub SortAllItems()

        Dim pcdNumber As Integer = NumberOfFiles
        Dim characteristicsNumber As Integer
        Dim myCharacteristicsList As New ArrayList
        Dim myTempColl As New CollectionCharacteristicsData

        If NumberOfFiles = 0 Then
            Exit Sub
        Else
            For ii As Integer = 1 To NumberOfFiles
                myTempColl = New CollectionCharacteristicsData
                ' Each file is visited as its decimal text "1", "2" and so on, with as many order
                ' slots as it has items.
                characteristicsNumber = GetCharacteristicDataNumber(ii)
                For j As Integer = 1 To characteristicsNumber
                    Dim myCharData As classCharacteristicData = SearchItem(CStr(ii), j)
                    If myCharData IsNot Nothing Then myTempColl.Add(myCharData)
                Next

                myCharacteristicsList.Add(myTempColl)
            Next
            Dim myRestColl As New CollectionCharacteristicsData
            For Each myRestData As classCharacteristicData In Me
                Dim isPlaced As Boolean = False
                For kk As Integer = 0 To myCharacteristicsList.Count - 1
                    ' Contains compares with Equals, so an item placed in any file bucket is kept
                    ' out of the rest bucket.
                    If CType(myCharacteristicsList(kk), CollectionCharacteristicsData).Contains(myRestData) Then isPlaced = True
                Next
                If Not isPlaced Then myRestColl.Add(myRestData)
            Next
            myCharacteristicsList.Add(myRestColl)
            ' The list is emptied only after every item has been copied into the buckets; the
            ' one-item Me.Add calls below reach List.Add.
            Me.Clear()
            For k As Integer = 0 To myCharacteristicsList.Count - 1
                myTempColl = CType(myCharacteristicsList(k), CollectionCharacteristicsData)
                For Each myCharData As classCharacteristicData In myTempColl
                    Me.Add(myCharData)
                Next
            Next
        End If

    End Sub

End Class
