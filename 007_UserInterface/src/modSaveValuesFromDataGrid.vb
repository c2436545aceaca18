' Stores one key/value string pair from the user interface into shared global data objects, and
' writes those objects to a file on request. SaveValuesInList sends part-level keys to gMyPartData
' and returns at once. All other keys go to elements of gMyCharacteristicsDataSettings, and
' gEnumActiveStudyType decides which elements. Keys that match no case change nothing.
' SerializeWeldetroData then attaches both objects to gMyWeldetroData and serializes it, so it
' must run after every SaveValuesInList call it should include. Option Compare Text makes every
' Select Case key match case-insensitive, so "k0001" is treated like "K0001".
Option Compare Text

''' <summary>
''' Both procedures are Friend, so they can be called only from within this assembly. The module
''' holds no fields of its own, and every value it writes lives in globals declared outside it.
''' </summary>
Module modSaveValuesFromDataGrid
    'Methode zum Sammeln der String-Daten aus der Benutzeroberfläche in eine Liste oder in ein Objekt. 
    'Sie soll so unabhängig wie möglich von der grafischen Visualisierung werden.
    '-------------------------------------------------------------------------------------------
    Friend Sub SaveValuesInList(ByVal locKey As String, ByVal locValue As String)
        '---------------------------------------------
        'General Variables
        '---------------------------------------------
        Dim myDataSaved As Boolean = False
        ' Despite the g prefix, these two are locals. The first is set once to the element at
        ' index 0. It receives the K2xxx, K5xxx and K8xxx keys for every study type, plus the
        ' K00xx keys outside the Four_Mt study types. The second points at each element from index
        ' 1 onward in turn while the loop runs.
        Dim gMyObjectOfCharacteristicData, gMyObjectOfCharacteristicDataInLoop As PcdWeldetro_ObjectLibrary.classCharacteristicData
        ' Local loop index over gMyCharacteristicsDataSettings; it starts at 1, so the loop never
        ' visits element 0.
        Dim gMyIndex As Integer

        '-------------------------------------------------------
        'Get the correct definition of the key, no mapping needed
        '-------------------------------------------------------


        '------------------------------------------------
        'Save Keys to PartData Object, only parts not to characteristics
        'Values will be saved with the correct keys to the partdata object
        '------------------------------------------------
        Select Case locKey
            ' Part-level keys are matched first. Each case assigns locValue unchanged to the
            ' property of the same name, with no parsing, trimming or range check, so any
            ' conversion must happen in the part data object or in its consumers.
            Case "K1001"
                ' A later call with the same key overwrites this value; only the string from the
                ' last call is kept.
                gMyPartData.K1001 = locValue
                ' This flag lets the check after End Select return early. Part keys therefore
                ' never reach the characteristics list, and they work even when that list has no
                ' elements.
                myDataSaved = True

            Case "K1002"
                gMyPartData.K1002 = locValue
                myDataSaved = True

            Case "K1003"
                gMyPartData.K1003 = locValue
                myDataSaved = True

            Case "K1004"
                gMyPartData.K1004 = locValue
                myDataSaved = True

            Case "K1005"
                gMyPartData.K1005 = locValue
                myDataSaved = True

            Case "K1007"
                gMyPartData.K1007 = locValue
                myDataSaved = True

            Case "K1022"
                gMyPartData.K1022 = locValue
                myDataSaved = True

            Case "K1041"
                gMyPartData.K1041 = locValue
                myDataSaved = True

            Case "K1042"
                gMyPartData.K1042 = locValue
                myDataSaved = True

            Case "K1053"
                gMyPartData.K1053 = locValue
                myDataSaved = True

            Case "K1081"
                gMyPartData.K1081 = locValue
                myDataSaved = True

            Case "K1082"
                gMyPartData.K1082 = locValue
                myDataSaved = True

            Case "K1085"
                gMyPartData.K1085 = locValue
                myDataSaved = True

            Case "K1086"
                gMyPartData.K1086 = locValue
                myDataSaved = True

            Case "K1087"
                gMyPartData.K1087 = locValue
                myDataSaved = True

            ' The list of part keys is fixed. A K1xxx key that is not listed, such as K1006, is
            ' not treated as a part key. It falls through to the characteristic blocks, where it
            ' matches nothing and is discarded.
            Case "K1100"
                gMyPartData.K1100 = locValue
                myDataSaved = True

            Case "K1101"
                gMyPartData.K1101 = locValue
                myDataSaved = True

            Case "K1103"
                gMyPartData.K1103 = locValue
                myDataSaved = True

            Case "K1201"
                gMyPartData.K1201 = locValue
                myDataSaved = True

            Case "K1202"
                gMyPartData.K1202 = locValue
                myDataSaved = True

            Case "K1203"
                gMyPartData.K1203 = locValue
                myDataSaved = True

            Case "K1206"
                gMyPartData.K1206 = locValue
                myDataSaved = True

            Case "K1209"
                gMyPartData.K1209 = locValue
                myDataSaved = True

            Case "K1231"
                gMyPartData.K1231 = locValue
                myDataSaved = True

            Case "K1232"
                gMyPartData.K1232 = locValue
                myDataSaved = True

            Case "K1303"
                gMyPartData.K1303 = locValue
                myDataSaved = True

            Case "K1343"
                gMyPartData.K1343 = locValue
                myDataSaved = True

            Case "K1344"
                gMyPartData.K1344 = locValue
                myDataSaved = True

            Case "K1802"
                gMyPartData.K1802 = locValue
                myDataSaved = True

            Case "K1900"
                gMyPartData.K1900 = locValue
                myDataSaved = True

        End Select

        ' Only part keys leave here. Every other key, unknown ones included, goes on to read
        ' Item(0) in the next step. gMyCharacteristicsDataSettings must therefore already hold an
        ' element at index 0 before any non-part key is passed in, whether or not that key is
        ' later matched.
        If myDataSaved = True Then Exit Sub

        'Ab hier handelt es sich um die Daten zu den jeweiligen Merkmalen
        '----------------------------------------------------------------
        'Get Characteristic from List and do the setting there
        '----------------------------------------------------------------
        gMyObjectOfCharacteristicData = gMyCharacteristicsDataSettings.Item(0)

        'Get the correct element of the list depending on the active study type
        '---------------------------------------------------------------
        If gEnumActiveStudyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Four_MtCD _
        Or gEnumActiveStudyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Four_MtHD _
        Or gEnumActiveStudyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.Four_MtKD Then

            ' Reached only for the Four_MtCD, Four_MtHD and Four_MtKD study types. The same value
            ' is assigned to every element from index 1 to Count - 1, and element 0 is skipped.
            ' Example: with Count = 4, elements 1, 2 and 3 receive the value and element 0 keeps
            ' its old one. With Count = 1 the range 1 To 0 is empty, and the value is stored
            ' nowhere.
            For gMyIndex = 1 To gMyCharacteristicsDataSettings.Count - 1
                ' The upper bound Count - 1 is evaluated once when the loop starts. The key is the
                ' same on every pass, so the same case matches each time; the loop only changes
                ' which element is written.
                gMyObjectOfCharacteristicDataInLoop = gMyCharacteristicsDataSettings.Item(gMyIndex)

                ' This key list must stay identical to the one in the Else branch. A K00xx key
                ' added to only one of the two blocks would be saved for one group of study types
                ' and silently dropped for the other.
                Select Case locKey
                    ' Keys between the listed ones, such as K0003 or K0018, appear in neither
                    ' K00xx block nor in the later list, so they are discarded like any unknown
                    ' key.
                    Case "K0001"
                        ' For these study types this is the only place K00xx values are written. A
                        ' reader that takes K0001 from element 0 sees whatever that element held
                        ' before, not the value passed here.
                        gMyObjectOfCharacteristicDataInLoop.K0001 = locValue
                        myDataSaved = True

                    Case "K0002"
                        gMyObjectOfCharacteristicDataInLoop.K0002 = locValue
                        myDataSaved = True

                    Case "K0004"
                        gMyObjectOfCharacteristicDataInLoop.K0004 = locValue
                        myDataSaved = True

                    Case "K0005"
                        gMyObjectOfCharacteristicDataInLoop.K0005 = locValue
                        myDataSaved = True

                    Case "K0006"
                        gMyObjectOfCharacteristicDataInLoop.K0006 = locValue
                        myDataSaved = True

                    Case "K0007"
                        gMyObjectOfCharacteristicDataInLoop.K0007 = locValue
                        myDataSaved = True

                    Case "K0008"
                        gMyObjectOfCharacteristicDataInLoop.K0008 = locValue
                        myDataSaved = True

                    Case "K0009"
                        gMyObjectOfCharacteristicDataInLoop.K0009 = locValue
                        myDataSaved = True

                    Case "K0010"
                        gMyObjectOfCharacteristicDataInLoop.K0010 = locValue
                        myDataSaved = True

                    Case "K0011"
                        gMyObjectOfCharacteristicDataInLoop.K0011 = locValue
                        myDataSaved = True

                    Case "K0012"
                        gMyObjectOfCharacteristicDataInLoop.K0012 = locValue
                        myDataSaved = True

                    Case "K0013"
                        gMyObjectOfCharacteristicDataInLoop.K0013 = locValue
                        myDataSaved = True

                    Case "K0014"
                        gMyObjectOfCharacteristicDataInLoop.K0014 = locValue
                        myDataSaved = True

                    Case "K0015"
                        gMyObjectOfCharacteristicDataInLoop.K0015 = locValue
                        myDataSaved = True

                    Case "K0016"
                        gMyObjectOfCharacteristicDataInLoop.K0016 = locValue
                        myDataSaved = True

                    Case "K0017"
                        gMyObjectOfCharacteristicDataInLoop.K0017 = locValue
                        myDataSaved = True

                    Case "K0020"
                        gMyObjectOfCharacteristicDataInLoop.K0020 = locValue
                        myDataSaved = True

                    Case "K0021"
                        gMyObjectOfCharacteristicDataInLoop.K0021 = locValue
                        myDataSaved = True

                    Case "K0053"
                        gMyObjectOfCharacteristicDataInLoop.K0053 = locValue
                        myDataSaved = True

                    Case "K0054"
                        gMyObjectOfCharacteristicDataInLoop.K0054 = locValue
                        myDataSaved = True

                    Case "K0055"
                        gMyObjectOfCharacteristicDataInLoop.K0055 = locValue
                        myDataSaved = True

                    Case "K0056"
                        gMyObjectOfCharacteristicDataInLoop.K0056 = locValue
                        myDataSaved = True

                    Case "K0057"
                        gMyObjectOfCharacteristicDataInLoop.K0057 = locValue
                        myDataSaved = True

                    Case "K0058"
                        gMyObjectOfCharacteristicDataInLoop.K0058 = locValue
                        myDataSaved = True

                    Case "K0059"
                        gMyObjectOfCharacteristicDataInLoop.K0059 = locValue
                        myDataSaved = True

                    Case "K0060"
                        gMyObjectOfCharacteristicDataInLoop.K0060 = locValue
                        myDataSaved = True

                    Case "K0061"
                        gMyObjectOfCharacteristicDataInLoop.K0061 = locValue
                        myDataSaved = True

                    Case "K0062"
                        gMyObjectOfCharacteristicDataInLoop.K0062 = locValue
                        myDataSaved = True

                    Case "K0063"
                        gMyObjectOfCharacteristicDataInLoop.K0063 = locValue
                        myDataSaved = True

                End Select

            Next
        Else

            ' Every other study type lands here, including any value of gEnumActiveStudyType not
            ' named in the If. K00xx values then go to element 0 only, the same element that takes
            ' the K2xxx to K8xxx keys below. Example: with key "K0002", element 0's K0002 is set
            ' and elements 1 onward stay unchanged.
            Select Case locKey
                Case "K0001"
                    ' Compare this with the loop branch. Here one element is written once, so the
                    ' number of elements in the list does not matter as long as index 0 exists.
                    gMyObjectOfCharacteristicData.K0001 = locValue
                    myDataSaved = True

                Case "K0002"
                    gMyObjectOfCharacteristicData.K0002 = locValue
                    myDataSaved = True

                Case "K0004"
                    gMyObjectOfCharacteristicData.K0004 = locValue
                    myDataSaved = True

                Case "K0005"
                    gMyObjectOfCharacteristicData.K0005 = locValue
                    myDataSaved = True

                Case "K0006"
                    gMyObjectOfCharacteristicData.K0006 = locValue
                    myDataSaved = True

                Case "K0007"
                    gMyObjectOfCharacteristicData.K0007 = locValue
                    myDataSaved = True

                Case "K0008"
                    gMyObjectOfCharacteristicData.K0008 = locValue
                    myDataSaved = True

                Case "K0009"
                    gMyObjectOfCharacteristicData.K0009 = locValue
                    myDataSaved = True

                Case "K0010"
                    gMyObjectOfCharacteristicData.K0010 = locValue
                    myDataSaved = True

                Case "K0011"
                    gMyObjectOfCharacteristicData.K0011 = locValue
                    myDataSaved = True

                Case "K0012"
                    gMyObjectOfCharacteristicData.K0012 = locValue
                    myDataSaved = True

                Case "K0013"
                    gMyObjectOfCharacteristicData.K0013 = locValue
                    myDataSaved = True

                Case "K0014"
                    gMyObjectOfCharacteristicData.K0014 = locValue
                    myDataSaved = True

                Case "K0015"
                    gMyObjectOfCharacteristicData.K0015 = locValue
                    myDataSaved = True

                Case "K0016"
                    gMyObjectOfCharacteristicData.K0016 = locValue
                    myDataSaved = True

                Case "K0017"
                    gMyObjectOfCharacteristicData.K0017 = locValue
                    myDataSaved = True

                Case "K0020"
                    gMyObjectOfCharacteristicData.K0020 = locValue
                    myDataSaved = True

                Case "K0021"
                    gMyObjectOfCharacteristicData.K0021 = locValue
                    myDataSaved = True

                Case "K0053"
                    gMyObjectOfCharacteristicData.K0053 = locValue
                    myDataSaved = True

                Case "K0054"
                    gMyObjectOfCharacteristicData.K0054 = locValue
                    myDataSaved = True

                Case "K0055"
                    gMyObjectOfCharacteristicData.K0055 = locValue
                    myDataSaved = True

                Case "K0056"
                    gMyObjectOfCharacteristicData.K0056 = locValue
                    myDataSaved = True

                Case "K0057"
                    gMyObjectOfCharacteristicData.K0057 = locValue
                    myDataSaved = True

                Case "K0058"
                    gMyObjectOfCharacteristicData.K0058 = locValue
                    myDataSaved = True

                Case "K0059"
                    gMyObjectOfCharacteristicData.K0059 = locValue
                    myDataSaved = True

                Case "K0060"
                    gMyObjectOfCharacteristicData.K0060 = locValue
                    myDataSaved = True

                Case "K0061"
                    gMyObjectOfCharacteristicData.K0061 = locValue
                    myDataSaved = True

                Case "K0062"
                    gMyObjectOfCharacteristicData.K0062 = locValue
                    myDataSaved = True

                ' This is the last K00xx case. A key that is not a K00xx key leaves this If block
                ' with nothing written and is tested against the next list.
                Case "K0063"
                    gMyObjectOfCharacteristicData.K0063 = locValue
                    myDataSaved = True

            End Select
        End If


        ' Runs for every non-part key after the K00xx handling, whatever the study type. These
        ' keys always go to element 0, even for the Four_Mt study types, where the K00xx values
        ' went to the other elements. No K00xx key appears among these cases, so no value is
        ' written twice.
        Select Case locKey
            ' Example: key "K2001" with value "12" is not a part key and matches nothing in either
            ' K00xx block. Here it sets element 0's K2001 to "12", and this block never touches
            ' elements 1 onward.
            Case "K2001"
                ' Unlike the blocks above, these cases set no flag, because nothing after End
                ' Select depends on whether a key matched.
                gMyObjectOfCharacteristicData.K2001 = locValue

            Case "K2002"
                gMyObjectOfCharacteristicData.K2002 = locValue

            Case "K2003"
                gMyObjectOfCharacteristicData.K2003 = locValue

            Case "K2004"
                gMyObjectOfCharacteristicData.K2004 = locValue

            Case "K2005"
                gMyObjectOfCharacteristicData.K2005 = locValue

            Case "K2006"
                gMyObjectOfCharacteristicData.K2006 = locValue

            Case "K2007"
                gMyObjectOfCharacteristicData.K2007 = locValue

            Case "K2008"
                gMyObjectOfCharacteristicData.K2008 = locValue

            Case "K2009"
                gMyObjectOfCharacteristicData.K2009 = locValue

            Case "K2015"
                gMyObjectOfCharacteristicData.K2015 = locValue

            Case "K2022"
                gMyObjectOfCharacteristicData.K2022 = locValue

            Case "K2030"
                gMyObjectOfCharacteristicData.K2030 = locValue

            Case "K2031"
                gMyObjectOfCharacteristicData.K2031 = locValue

            Case "K2043"
                gMyObjectOfCharacteristicData.K2043 = locValue

            Case "K2060"
                gMyObjectOfCharacteristicData.K2060 = locValue

            Case "K2061"
                gMyObjectOfCharacteristicData.K2061 = locValue

            Case "K2093"
                gMyObjectOfCharacteristicData.K2093 = locValue

            Case "K2100"
                gMyObjectOfCharacteristicData.K2100 = locValue

            Case "K2101"
                gMyObjectOfCharacteristicData.K2101 = locValue

            Case "K2110"
                gMyObjectOfCharacteristicData.K2110 = locValue

            Case "K2111"
                gMyObjectOfCharacteristicData.K2111 = locValue

            Case "K2112"
                gMyObjectOfCharacteristicData.K2112 = locValue

            Case "K2113"
                gMyObjectOfCharacteristicData.K2113 = locValue

            Case "K2114"
                gMyObjectOfCharacteristicData.K2114 = locValue

            Case "K2115"
                gMyObjectOfCharacteristicData.K2115 = locValue

            Case "K2120"
                gMyObjectOfCharacteristicData.K2120 = locValue

            Case "K2121"
                gMyObjectOfCharacteristicData.K2121 = locValue

            Case "K2130"
                gMyObjectOfCharacteristicData.K2130 = locValue

            Case "K2131"
                gMyObjectOfCharacteristicData.K2131 = locValue

            Case "K2142"
                gMyObjectOfCharacteristicData.K2142 = locValue

            Case "K2202"
                gMyObjectOfCharacteristicData.K2202 = locValue

            Case "K2205"
                gMyObjectOfCharacteristicData.K2205 = locValue

            Case "K2211"
                gMyObjectOfCharacteristicData.K2211 = locValue

            Case "K2212"
                gMyObjectOfCharacteristicData.K2212 = locValue

            Case "K2213"
                gMyObjectOfCharacteristicData.K2213 = locValue

            Case "K2220"
                gMyObjectOfCharacteristicData.K2220 = locValue

            Case "K2221"
                gMyObjectOfCharacteristicData.K2221 = locValue

            Case "K2222"
                gMyObjectOfCharacteristicData.K2222 = locValue

            Case "K2281"
                gMyObjectOfCharacteristicData.K2281 = locValue

            Case "K2301"
                gMyObjectOfCharacteristicData.K2301 = locValue

            Case "K2302"
                gMyObjectOfCharacteristicData.K2302 = locValue

            Case "K2303"
                gMyObjectOfCharacteristicData.K2303 = locValue

            Case "K2311"
                gMyObjectOfCharacteristicData.K2311 = locValue

            Case "K2312"
                gMyObjectOfCharacteristicData.K2312 = locValue

            Case "K2320"
                gMyObjectOfCharacteristicData.K2320 = locValue

            Case "K2401"
                gMyObjectOfCharacteristicData.K2401 = locValue

            Case "K2402"
                gMyObjectOfCharacteristicData.K2402 = locValue

            Case "K2404"
                gMyObjectOfCharacteristicData.K2404 = locValue

            Case "K2406"
                gMyObjectOfCharacteristicData.K2406 = locValue

            Case "K2407"
                gMyObjectOfCharacteristicData.K2407 = locValue

            Case "K2408"
                gMyObjectOfCharacteristicData.K2408 = locValue

            Case "K2409"
                gMyObjectOfCharacteristicData.K2409 = locValue

            Case "K2410"
                gMyObjectOfCharacteristicData.K2410 = locValue

            Case "K2411"
                gMyObjectOfCharacteristicData.K2411 = locValue

            Case "K2415"
                gMyObjectOfCharacteristicData.K2415 = locValue

            Case "K2630"
                gMyObjectOfCharacteristicData.K2630 = locValue

            Case "K2900"
                gMyObjectOfCharacteristicData.K2900 = locValue

            ' K5xxx keys follow the same rule as the K2xxx keys: element 0 only, with the value
            ' assigned as passed.
            Case "K5001"
                gMyObjectOfCharacteristicData.K5001 = locValue

            Case "K5002"
                gMyObjectOfCharacteristicData.K5002 = locValue

            Case "K5101"
                gMyObjectOfCharacteristicData.K5101 = locValue

            Case "K5102"
                gMyObjectOfCharacteristicData.K5102 = locValue

            Case "K5103"
                gMyObjectOfCharacteristicData.K5103 = locValue

            Case "K5111"
                gMyObjectOfCharacteristicData.K5111 = locValue

            Case "K5112"
                gMyObjectOfCharacteristicData.K5112 = locValue

            Case "K5113"
                gMyObjectOfCharacteristicData.K5113 = locValue

            ' The K8xxx keys are handled the same way. Every case here targets element 0, so
            ' calling SaveValuesInList with these keys for several characteristics overwrites one
            ' element again and again rather than filling several.
            Case "K8010"
                gMyObjectOfCharacteristicData.K8010 = locValue

            Case "K8011"
                gMyObjectOfCharacteristicData.K8011 = locValue

            Case "K8012"
                gMyObjectOfCharacteristicData.K8012 = locValue

            Case "K8013"
                gMyObjectOfCharacteristicData.K8013 = locValue

            Case "K8014"
                gMyObjectOfCharacteristicData.K8014 = locValue

            Case "K8015"
                gMyObjectOfCharacteristicData.K8015 = locValue

            Case "K8110"
                gMyObjectOfCharacteristicData.K8110 = locValue

            Case "K8111"
                gMyObjectOfCharacteristicData.K8111 = locValue

            Case "K8112"
                gMyObjectOfCharacteristicData.K8112 = locValue

            Case "K8113"
                gMyObjectOfCharacteristicData.K8113 = locValue

            Case "K8114"
                gMyObjectOfCharacteristicData.K8114 = locValue

            Case "K8115"
                gMyObjectOfCharacteristicData.K8115 = locValue

            ' K8500 to K8505 and K8520 to K8523 are separate properties. A key between the two
            ' ranges, such as K8510, matches nothing.
            Case "K8500"
                gMyObjectOfCharacteristicData.K8500 = locValue

            Case "K8501"
                gMyObjectOfCharacteristicData.K8501 = locValue

            Case "K8502"
                gMyObjectOfCharacteristicData.K8502 = locValue

            Case "K8503"
                gMyObjectOfCharacteristicData.K8503 = locValue

            Case "K8504"
                gMyObjectOfCharacteristicData.K8504 = locValue

            Case "K8505"
                gMyObjectOfCharacteristicData.K8505 = locValue

            Case "K8520"
                gMyObjectOfCharacteristicData.K8520 = locValue

            Case "K8521"
                gMyObjectOfCharacteristicData.K8521 = locValue

            Case "K8522"
                gMyObjectOfCharacteristicData.K8522 = locValue

            Case "K8523"
                gMyObjectOfCharacteristicData.K8523 = locValue

            Case "K8600"
                gMyObjectOfCharacteristicData.K8600 = locValue

            Case "K8610"
                gMyObjectOfCharacteristicData.K8610 = locValue

            Case "K8611"
                gMyObjectOfCharacteristicData.K8611 = locValue

            Case "K8612"
                gMyObjectOfCharacteristicData.K8612 = locValue
            ' This is the last key handled. A key outside all three Select blocks, such as
            ' "K9999", reaches End Sub with nothing changed and no error raised, so a mistyped key
            ' from the caller is lost without notice.
            Case "K8613"
                gMyObjectOfCharacteristicData.K8613 = locValue

        End Select

    End Sub

    ''' <summary>
    ''' Writes the collected data to FileName. The part object and the characteristics list are
    ''' attached to gMyWeldetroData first, so the file reflects every SaveValuesInList call made up to
    ''' this point. Values set afterwards reach the file only if this is called again.
    ''' </summary>
    Friend Sub SerializeWeldetroData(ByVal FileName As String)
        '-------------------------------------------------
        'Connect Data for serialisation
        '-------------------------------------------------
        gMyWeldetroData.PartData = gMyPartData
        ' Both assignments must come before XMLSerializeWeldetroData. Otherwise the file would be
        ' written from whatever gMyWeldetroData held earlier.
        gMyWeldetroData.CharacteristicsData = gMyCharacteristicsDataSettings

        '-------------------------------------------------
        'Serialize Data 
        '-------------------------------------------------
        gMyWeldetroData.XMLSerializeWeldetroData(FileName)
    End Sub


End Module
