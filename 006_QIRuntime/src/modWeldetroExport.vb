' Turns the data set read from an XML file into key-coded text files: a .dfd header of part and
' characteristic keys, a .dfx value file, and, for the DFQ file type, one .dfq that joins the two.
' CreateWeldetroAsciiFile loads MyWeldetroDataList, sets the study type on entry 0, and then picks
' a path. It takes the one-set path when CharacteristicsData is MarkedAll and the per-file-number
' path otherwise. Each path builds the base name once through CreateFileName and then runs
' CreateDFD, CreateDFX, and CreateDFQ or CreateFinalDFX in that order, because each later step
' reads files the earlier ones wrote. Every key line passes through one of three writers, which
' resolve catalog values and drop any value CheckFormat rejects.
Option Explicit On
Imports QI_Runtime.modGlobalDeclarations
Imports System.Text

''' <summary>
''' Every routine here shares the two fields below, and each export overwrites them. A second export
''' started before the first one finishes would therefore send the first export's remaining writes
''' to the second one's name and data.
''' </summary>
Module modWeldetroExport

    ''' <summary>
    ''' Full output path without an extension, set by CreateFileName through either path routine.
    ''' The writers append ".dfd", ".dfx.tmp", ".dfq" and the like, and the per-file overloads
    ''' insert "_" and the file number first. Example: base "&lt;folder&gt;\P1_S7" gives
    ''' "&lt;folder&gt;\P1_S7.dfd", or "&lt;folder&gt;\P1_S7_2.dfd" for file number 2. An empty
    ''' value is treated as failure before any writer runs.
    ''' </summary>
    Private WeldetroAsciiFileNameWithoutExtName As String
    ''' <summary>
    ''' Set by CreateWeldetroAsciiFile from the XML file. Every private routine here reads it, so none
    ''' of them work before that call.
    ''' </summary>
    Private MyWeldetroDataList As PcdWeldetro_ObjectLibrary.classWeldetroData

    ''' <summary>
    ''' InitializeStudyTypeForWeldetroData
    ''' </summary>
    ''' <param name="weldetroData"></param>
    ''' <param name="studyType"></param>
    ''' <remarks></remarks>
    Private Sub InitializeStudyTypeForWeldetroData(ByRef weldetroData As PcdWeldetro_ObjectLibrary.classWeldetroData, ByVal studyType As String)

        ' K2202 is set on entry 0 only, and only when it has no value yet, so a study type already
        ' present in the data wins. Study types not listed here, including StandardProduction, leave K2202
        ' untouched. The codes are written as text because the key writers work on string values.
        Select Case studyType
            ' Each Case compares studyType with the enum member's name as ToString returns it. The
            ' argument must carry exactly that text to match, and any other string falls through
            ' every Case and leaves K2202 as it was.
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CHECKING_VERIFICATION_SCRAP_RECUT.ToString 'CheckingVerificationScrapRecut
                ' Only Nothing counts as unset. An empty string already stored in K2202 is kept,
                ' and the writers later skip it because they drop blank values. A code set here is
                ' still checked by CheckFormat against K2202's field type before it reaches the
                ' file.
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "1"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.SETTING_AND_RESETTING_CALIBRATING.ToString 'SettingAndResettingCalibrating
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "2"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.REWORK_REPAIR.ToString 'ReworkRepair
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "3"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_CHECKLIST.ToString 'CheckListStudy
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "81"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_GO_NO_GO_GAGE.ToString 'GoNoGoGauge
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "72"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_PASS_NOT_PASS_GAGE.ToString 'PPNGoNoGoGauge
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "73"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.PGE_LTS_TO_MOVE_A_MODEL.ToString 'LTSToMoveAModel
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "94"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_ASSEMBLY_CHECK.ToString 'AssemblyCheck
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "93"
                End If
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_DIMENSIONAL_PATTERN.ToString 'DimPattern
                If weldetroData.CharacteristicsData(0).K2202 Is Nothing Then
                    weldetroData.CharacteristicsData(0).K2202 = "95"
                End If
        End Select

    End Sub

    ''' <summary>
    ''' CreateWeldetroAsciiFileForSingleMarked
    ''' </summary>
    ''' <param name="weldetroAsciiFileFolder"></param>
    ''' <param name="studyType"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateWeldetroAsciiFileForSingleMarked(weldetroAsciiFileFolder As String,
                                                        studyType As String,
                                                        isSuccessful As Boolean,
                                                        ByVal encoding As Encoding) _
        As Boolean

        ' Writes one file set for the whole data list. It builds the name first, then writes the
        ' .dfd, then the .dfx.tmp, then either the joined .dfq or the final .dfx, and finally
        ' deletes the intermediates. Each step runs only if the step before it returned True, and
        ' a failing step has already shown its own message. The function still returns True in
        ' that case. Only a missing file name gives False, and any exception reaches the caller
        ' through the Throw below.
        Try
            With MyFormMain
                ' The tray balloon and the label tell the user that writing has started. The two
                ' Refresh calls repaint the label and the form right away, without waiting for the
                ' next paint cycle.
                .NotifyIcon1.ShowBalloonTip(5000, "", gRM.GetString("sCreatingWeldetroFile"), ToolTipIcon.Info)

                .lblMessage.Text = gRM.GetString("sCreatingWeldetroFile")
                .lblMessage.Refresh()
                .Refresh()
            End With

            ' CreateFileName gives Nothing after an exception and an empty string when no naming
            ' rule applies. IsNullOrEmpty below catches both, so no file is opened under a missing
            ' name.
            WeldetroAsciiFileNameWithoutExtName = CreateFileName(weldetroAsciiFileFolder)
            If String.IsNullOrEmpty(WeldetroAsciiFileNameWithoutExtName) Then
                MyFormMain.NotifyIcon1.ShowBalloonTip(5000, "", gRM.GetString("sUnableCreateFileName"), ToolTipIcon.Info)
                SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Unable to create a file name.")
                ' The user sees a blocking message box in addition to the balloon and the
                ' status-bar text. After it is dismissed, the method returns False without having
                ' written any file.
                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sUnableCreateFileName"),
                                "CreateWeldetroAsciiFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' CreateDFD writes the header from MyWeldetroDataList under the base name. Its .dfd or
            ' .dfd____temp must exist before CreateDFQ opens it for reading, and it is the first
            ' file a set produces.
            If CreateDFD(isSuccessful, encoding) Then
                'last step to append dfx after dfd before the first string "*G0   "
                If CreateDFX(isSuccessful, encoding) Then
                    ' This test reads the studyType argument, while CreateFileName decides its
                    ' naming branch from gCmdLineArgs(1). The deletion and the naming rule match
                    ' only when the caller passes the same study type in both places.
                    If studyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction.ToString Then
                        'delete the original dfd file
                        System.IO.File.Delete(myNewWeldetroDataFileName)
                    End If
                    ' WeldetroFileType chooses the output form. DFQ merges header and values into
                    ' one file and removes the .dfd. Any other type keeps the .dfd on disk and
                    ' turns the temporary value file into the final .dfx.
                    If MyWeldetroDataList.InterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ Then
                        If CreateDFQ(isSuccessful, encoding) Then
                            ' The header that was copied into the .dfq is removed. Which name gets
                            ' deleted follows isSuccessful, matching the name CreateDFD wrote with
                            ' the same flag. File.Delete does not throw when the file is already
                            ' missing.
                            If Not isSuccessful Then
                                'delete the dfd file
                                System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfd____temp")
                            Else
                                System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfd")
                            End If
                            'delete the dfx file
                            System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp")

                            ' Success is reported only after the joined file exists and both
                            ' intermediates are gone. If CreateDFQ returned False, the
                            ' intermediates stay on disk and no success message appears.
                            SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                            MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                            MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")

                            MyFormMain.lblMessage.Refresh()
                        End If
                    Else
                        ' In this branch the .dfd remains beside the .dfx. Only the temporary
                        ' value file is removed, after CreateFinalDFX has copied or appended its
                        ' lines.
                        If CreateFinalDFX(isSuccessful, encoding) Then
                            System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp")
                            SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                            MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                            MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")
                            MyFormMain.lblMessage.Refresh()
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ' Rethrowing leaves the message box and the False result to the Catch in
            ' CreateWeldetroAsciiFile, so the user sees the exception text only once for this
            ' path.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' CreateWeldetroAsciiFileForMultipleMarked
    ''' </summary>
    ''' <param name="weldetroAsciiFileFolder"></param>
    ''' <param name="studyType"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateWeldetroAsciiFileForMultipleMarked(weldetroAsciiFileFolder As String,
                                                          studyType As String,
                                                          isSuccessful As Boolean,
                                                           ByVal encoding As Encoding) _
        As Boolean

        Dim i As Integer

        ' Writes one file set per file number when OutputFileCount is above 1, each named from the
        ' base, "_" and the number. Otherwise it runs the same single-set chain as
        ' CreateWeldetroAsciiFileForSingleMarked. As in that routine, a failing step stops the
        ' chain for that set, and the function still returns True unless no name could be built.
        Try
            With MyFormMain
                .NotifyIcon1.ShowBalloonTip(5000, "", gRM.GetString("sCreatingWeldetroFile"), ToolTipIcon.Info)

                .lblMessage.Text = gRM.GetString("sCreatingWeldetroFile")
                .lblMessage.Refresh()
                .Refresh()
            End With

            ' The base name is built once, before any file number is handled. Every set in the
            ' loop reuses it and differs only by its number suffix.
            WeldetroAsciiFileNameWithoutExtName = CreateFileName(weldetroAsciiFileFolder)
            If String.IsNullOrEmpty(WeldetroAsciiFileNameWithoutExtName) Then
                MyFormMain.NotifyIcon1.ShowBalloonTip(5000, "", gRM.GetString("sUnableCreateFileName"), ToolTipIcon.Info)
                SendMessageToPcdmisStatusBar("QI_Runtime throws error message: Unable to create a file name.")
                MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & gRM.GetString("sUnableCreateFileName"),
                                "CreateWeldetroAsciiFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If


            ' With one output file or none, the per-number loop is skipped. The whole data list
            ' then goes out as one set through the same overloads the single path uses, under the
            ' base name without a suffix.
            If MyWeldetroDataList.OutputFileCount > 1 Then
                Dim tempCharacteristicsList As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
                Dim tempMarkedCharacteristicsList As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
                ' currentFileNumber is declared As Object, so its comparison with "ALL" and its
                ' use in string concatenation are resolved at run time. The value is whatever
                ' ListOfFileName holds at that position.
                Dim currentFileNumber As Object
                ' ListOfFileName is indexed from 0 to OutputFileCount - 1, so it must hold at
                ' least that many names. Example: OutputFileCount 3 reads positions 0, 1 and 2.
                For i = 0 To MyWeldetroDataList.OutputFileCount - 1
                    currentFileNumber = MyWeldetroDataList.CharacteristicsData.ListOfFileName(i)
                    ' An entry named "ALL" gets no file of its own. Every other number's set
                    ' instead receives CharacteristicsDataMarkedForAll in the list built below.
                    If currentFileNumber = "ALL" Then
                        Continue For
                    Else
                        ' SearchItem returns the characteristics of this file number. The
                        ' marked-for-all group is fetched again on every pass, so every numbered
                        ' file carries the same shared group after its header entry.
                        tempCharacteristicsList = MyWeldetroDataList.CharacteristicsData.SearchItem(currentFileNumber)
                        tempMarkedCharacteristicsList = MyWeldetroDataList.CharacteristicsData.CharacteristicsDataMarkedForAll

                        ' A new list for each file number keeps one set's entries out of the next.
                        ' Entry 0 goes first because CreateDFD and CreateDFX treat position 0 as
                        ' the header entry: they write it even when it is not executed and give it
                        ' index 0.
                        Dim dataListToBeExported As New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
                        dataListToBeExported.Add(MyWeldetroDataList.CharacteristicsData(0))
                        dataListToBeExported.Add(tempMarkedCharacteristicsList)
                        dataListToBeExported.Add(tempCharacteristicsList)
                        ' The per-file overloads read the list built above, not
                        ' MyWeldetroDataList.CharacteristicsData. Part keys still come from
                        ' MyWeldetroDataList through WriteKeyPartData.
                        If CreateDFD(currentFileNumber, MyWeldetroDataList.PartData, dataListToBeExported, MyWeldetroDataList.KeyFieldSettings, isSuccessful, encoding) Then
                            ' CreateDFX must follow CreateDFD for the same number. CreateDFQ and
                            ' CreateFinalDFX then read the ".dfx.tmp" it wrote under the base, "_"
                            ' and the number.
                            If CreateDFX(currentFileNumber, dataListToBeExported, MyWeldetroDataList.KeyFieldSettings, isSuccessful, encoding) Then
                                ' This deletion runs inside the loop, once per file number. After
                                ' the first pass the file is already gone, and File.Delete finds
                                ' nothing to remove and returns without error.
                                If studyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction.ToString Then
                                    'delete the original dfd file
                                    System.IO.File.Delete(myNewWeldetroDataFileName)
                                End If
                                If MyWeldetroDataList.InterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ Then
                                    If CreateDFQ(currentFileNumber, isSuccessful, encoding) Then
                                        ' The deleted names carry the same "_" and number suffix
                                        ' that CreateDFD and CreateDFX used, so each pass removes
                                        ' only its own intermediates and leaves other numbers'
                                        ' files alone.
                                        If Not isSuccessful Then
                                            'delete the dfd file
                                            System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName + "_" + currentFileNumber + ".dfd____temp")
                                        Else
                                            System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName + "_" + currentFileNumber + ".dfd")
                                        End If

                                        'delete the dfx file
                                        System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName + "_" + currentFileNumber + ".dfx.tmp")

                                        ' The status bar, balloon and label are updated once per
                                        ' file number, so with several numbers the same success
                                        ' message appears several times.
                                        SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                                        MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                                        MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")
                                        MyFormMain.lblMessage.Refresh()

                                    End If
                                Else
                                    ' For file types other than DFQ, each number's .dfd stays on
                                    ' disk and its value lines go to that number's own final .dfx.
                                    If CreateFinalDFX(currentFileNumber, isSuccessful, encoding) Then
                                        System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName + "_" + currentFileNumber + ".dfx.tmp")
                                        SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                                        MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                                        MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")
                                        MyFormMain.lblMessage.Refresh()
                                    End If
                                End If

                            End If
                        End If
                    End If
                Next
            Else
                ' This branch follows the single-set chain step for step, including the
                ' StandardProduction deletion and the choice between DFQ and .dfx output.
                If CreateDFD(isSuccessful, encoding) Then
                    'last step to append dfx after dfd before the first string "*G0   "
                    If CreateDFX(isSuccessful, encoding) Then
                        If studyType = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction.ToString Then
                            'delete the original dfd file
                            System.IO.File.Delete(myNewWeldetroDataFileName)
                        End If
                        If MyWeldetroDataList.InterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ Then
                            If CreateDFQ(isSuccessful, encoding) Then
                                If Not isSuccessful Then
                                    'delete the dfd file
                                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfd____temp")
                                Else
                                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfd")
                                End If

                                'delete the dfx file
                                System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp")

                                SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                                MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                                MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")

                                MyFormMain.lblMessage.Refresh()
                            End If
                        Else
                            If CreateFinalDFX(isSuccessful, encoding) Then
                                System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp")
                                SendMessageToPcdmisStatusBar("Q-DAS file is generated.")
                                MyFormMain.NotifyIcon1.ShowBalloonTip(8000, "", gRM.GetString("sWeldetroFileGenerated"), ToolTipIcon.Info)
                                MyFormMain.lblMessage.Text = gRM.GetString("sWeldetroFileGenerated")
                                MyFormMain.lblMessage.Refresh()
                            End If
                        End If

                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ' As in the single path, rethrowing hands the exception to CreateWeldetroAsciiFile,
            ' which reports it and returns False.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' CreateWeldetroAsciiFile
    ''' </summary>
    ''' <param name="xmlFileName"></param>
    ''' <param name="weldetroAsciiFileFolder"></param>
    ''' <param name="studyType"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateWeldetroAsciiFile(ByVal xmlFileName As String,
                                        weldetroAsciiFileFolder As String, studyType As String,
                                        isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean
        ' Returns False only after showing a message for an exception raised here or rethrown by
        ' the two path routines. Otherwise it passes on their result.
        Try

            'Deserialize step by step
            MyWeldetroDataList = PcdWeldetro_ObjectLibrary.classWeldetroData.XmlDeserializeWeldetroData(xmlFileName)
            ' Having nothing to export counts as success. A Nothing result from the deserializer
            ' and a list with nothing marked both return True without touching the disk or the
            ' form. OrElse keeps CharacteristicsData from being read when the list is Nothing.
            If MyWeldetroDataList Is Nothing OrElse MyWeldetroDataList.CharacteristicsData.MarkedNone Then
                Return True
            Else
                'CheckingVerificationScrapRecut
                'SettingAndResettingCalibrating
                'ReworkRepair
                'CheckListStudy
                'GoNoGoGauge
                'PPNGoNoGoGauge
                'LTSToMoveAModel
                'AssemblyCheck
                'DimPattern
                'initialize study type
                InitializeStudyTypeForWeldetroData(MyWeldetroDataList, studyType)
                ' MarkedAll selects the one-set path. Any other state that is not MarkedNone goes
                ' to the per-number path, which itself falls back to one set when OutputFileCount
                ' is 1 or less.
                If MyWeldetroDataList.CharacteristicsData.MarkedAll Then
                    Return CreateWeldetroAsciiFileForSingleMarked(weldetroAsciiFileFolder, studyType, isSuccessful, encoding)
                Else
                    Return CreateWeldetroAsciiFileForMultipleMarked(weldetroAsciiFileFolder, studyType, isSuccessful, encoding)
                End If
            End If

        Catch ex As Exception
            ' The text goes both to the host status bar and to a blocking message box. Files
            ' already written before the exception are left as they are.
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateWeldetroAsciiFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' convertFileNameSegmentToString
    ''' </summary>
    ''' <param name="enumFileNameSegment"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function convertFileNameSegmentToString(ByVal enumFileNameSegment As PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName) As String

        ' Maps one configured segment to text for CreateFileName. Date_ gives "yyyy-MM-dd", and
        ' Time_ gives "HH-mm-ss", so a time of 14:05:09 becomes "14-05-09"; the hyphen form keeps
        ' the text usable in a file name, where a colon is not allowed. Any other enum value
        ' leaves the empty string, which CreateFileName treats as an absent segment.
        Dim sRetVal As String = String.Empty

        Select Case enumFileNameSegment
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Date_
                sRetVal = Now.Date.ToString("yyyy-MM-dd")
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.PartName
                ' A PartName, RevisionNumber or SerialNumber that is Nothing or empty also drops
                ' out of the name, because CreateFileName tests each result with IsNullOrEmpty.
                sRetVal = gPcdPart.PartName
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.RevisionNumber
                sRetVal = gPcdPart.RevisionNumber
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.SerialNumber
                sRetVal = gPcdPart.SerialNumber
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
                sRetVal = Now.ToString("HH-mm-ss")
        End Select

        Return sRetVal

    End Function

    ''' <summary>
    ''' convertFileNameSeparatorToString
    ''' </summary>
    ''' <param name="enumFileNameSeparator"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function convertFileNameSeparatorToString(ByVal enumFileNameSeparator As PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator) As String

        ' Turns the configured separator into one to three hyphens or underscores. Any other value
        ' yields "", and the segments are then joined with nothing between them, so "P1" and "S7"
        ' become "P1S7".
        Dim sRetVal As String

        Select Case enumFileNameSeparator
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneHyphen
                sRetVal = "-"
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoHyphens
                sRetVal = "--"
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeHyphens
                sRetVal = "---"
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneUnderline
                sRetVal = "_"
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoUnderlines
                sRetVal = "__"
            Case PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeUnderlines
                sRetVal = "___"
            Case Else
                sRetVal = ""
        End Select

        Return sRetVal

    End Function

    ''' <summary>
    ''' build file name in part program output folder
    ''' file name in interface settings
    ''' default: ProductionOrderNumber@YYMMDDhhmmss.DFQ
    ''' </summary>
    ''' <param name="weldetroAsciiFileFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateFileName(weldetroAsciiFileFolder As String) As String

        ' Builds the output path without an extension in three stages: resolve the folder, make
        ' sure it exists, then apply the naming rule. The result is Nothing after an exception. It
        ' is "" when, in a standard-production run, none of the interface, trace-field or GM rules
        ' is on. Callers treat both as failure.
        Dim sRetVal As String = ""

        Dim partFileInfo As System.IO.FileInfo
        Dim seg1Str As String = ""
        Dim seg2Str As String = ""
        Dim seg3Str As String = ""
        Dim seg4Str As String = ""
        Dim seg5Str As String = ""
        Dim sepStr As String = ""
        ' seg12345 is only tested for emptiness. When all five segments are empty, the counter is
        ' forced on, so the name never consists of the folder alone.
        Dim seg12345 As String
        ' Runs from 1 to 9999 and is formatted with four digits, "0001" to "9999", so the counter
        ' part of a name always has the same width.
        Dim fileCounter As Integer
        Dim FileName As String
        Dim strEnds As String
        Dim strCounter As String
        Try
            'Part Program Exporter and QI_Runtime Trace
            'only part program exporter

            Select Case weldetroAsciiFileFolder
                Case ""
                    ' An empty folder argument means the folder comes from the interface settings.
                    ' PartProgramFolder and TraceFolderLocation both resolve to gPartProgFolder,
                    ' and only if that directory exists.
                    If MyWeldetroDataList.InterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.DefaultFolder Then
                        ' DefaultFolder is taken as stored. If it is empty or does not exist, the
                        ' existence check below either creates it or switches to the data folder.
                        weldetroAsciiFileFolder = MyWeldetroDataList.InterfaceSettings.DefaultFolder
                    ElseIf MyWeldetroDataList.InterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.PartProgramFolder Then
                        'gets the directory in which the part program is located
                        If System.IO.Directory.Exists(gPartProgFolder) Then
                            ' If gPartProgFolder does not exist, the folder stays empty and
                            ' reaches the creation step. CreateDirectory throws on an empty path,
                            ' so the data folder is used instead.
                            weldetroAsciiFileFolder = gPartProgFolder
                        End If
                    ElseIf MyWeldetroDataList.InterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.TraceFolderLocation Then
                        If System.IO.Directory.Exists(gPartProgFolder) Then
                            weldetroAsciiFileFolder = gPartProgFolder
                        End If
                    End If
            End Select

            'Create the folder if missing; on failure fall back to the data directory
            If Not System.IO.Directory.Exists(weldetroAsciiFileFolder) Then
                ' CreateDirectory throws for an empty, invalid or inaccessible path. The bare
                ' Catch then switches to "\Data" under GetSystemVisibleDataPath and creates that
                ' folder when it is missing. A failure while creating the fallback folder is
                ' outside this inner Try, so it reaches the outer Catch, which returns Nothing.
                Try
                    System.IO.Directory.CreateDirectory(weldetroAsciiFileFolder)
                Catch
                    If Not (System.IO.Directory.Exists(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath() & "\Data")) Then
                        System.IO.Directory.CreateDirectory(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath() & "\Data")
                    End If

                    ' The fallback path is rebuilt with String.Concat and equals the one tested
                    ' and created just above.
                    weldetroAsciiFileFolder = String.Concat(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath(), "\Data")
                End Try
            End If

            'For a general study the name is built from the interface settings
            If gCmdLineArgs(1) = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction.ToString Then
                ' This branch runs only when the second command-line argument is
                ' StandardProduction. The interface, trace-field and GM rules are tried in that
                ' order, and the first one that is True wins. The GM rule appends "_" and a
                ' ten-digit month, day, hour, minute and second stamp to the trace value, or puts
                ' the stamp alone in the folder when the trace value is blank.
                If MyWeldetroDataList.InterfaceSettings.InterfaceFileNameRule Then 'if it is true, then get the value from Interface button. Otherwise goes to Trace
                    'Get the name and leave it alone
                    sRetVal = weldetroAsciiFileFolder & "\"

                    ' All five segments are converted up front. Empty ones are skipped one by one
                    ' below, without leaving a separator behind.
                    seg1Str = convertFileNameSegmentToString(MyWeldetroDataList.InterfaceSettings.FileNameSegment1)
                    seg2Str = convertFileNameSegmentToString(MyWeldetroDataList.InterfaceSettings.FileNameSegment2)
                    seg3Str = convertFileNameSegmentToString(MyWeldetroDataList.InterfaceSettings.FileNameSegment3)
                    seg4Str = convertFileNameSegmentToString(MyWeldetroDataList.InterfaceSettings.FileNameSegment4)
                    seg5Str = convertFileNameSegmentToString(MyWeldetroDataList.InterfaceSettings.FileNameSegment5)
                    sepStr = convertFileNameSeparatorToString(MyWeldetroDataList.InterfaceSettings.FileNameSeparator)

                    'assemble file name here
                    If Not String.IsNullOrEmpty(seg1Str) Then
                        ' The first segment never gets a separator because it comes straight after
                        ' the folder's "\".
                        sRetVal &= seg1Str
                    End If

                    If Not String.IsNullOrEmpty(seg2Str) Then
                        ' A separator goes in only when something already follows the folder's
                        ' trailing "\". So empty segments never leave doubled or leading
                        ' separators. Example: with separator "_", segments PartName "P1", an
                        ' empty one and SerialNumber "S7", the name becomes "<folder>\P1_S7".
                        If sRetVal.Substring(sRetVal.Length - 1, 1) <> "\" Then
                            sRetVal &= sepStr
                        End If
                        sRetVal &= seg2Str
                    End If

                    ' Segments three to five follow the same rule as segment two. A separator goes
                    ' in only when the name already has text after the "\", so any mix of empty
                    ' and filled segments gives single separators.
                    If Not String.IsNullOrEmpty(seg3Str) Then
                        If sRetVal.Substring(sRetVal.Length - 1, 1) <> "\" Then
                            sRetVal &= sepStr
                        End If
                        sRetVal &= seg3Str
                    End If

                    If Not String.IsNullOrEmpty(seg4Str) Then
                        If sRetVal.Substring(sRetVal.Length - 1, 1) <> "\" Then
                            sRetVal &= sepStr
                        End If
                        sRetVal &= seg4Str
                    End If

                    If (Not String.IsNullOrEmpty(seg5Str)) Then
                        If sRetVal.Substring(sRetVal.Length - 1, 1) <> "\" Then
                            sRetVal &= sepStr
                        End If
                        sRetVal &= seg5Str
                    End If

                    seg12345 = seg1Str & seg2Str & seg3Str & seg4Str & seg5Str
                    ' The counter is added when Use4DigitsCounter is on or when every segment is
                    ' empty. The separator before it is left out while the name still ends in "\",
                    ' so the all-empty case yields "<folder>\0001".
                    If MyWeldetroDataList.InterfaceSettings.Use4DigitsCounter Or String.IsNullOrEmpty(seg12345) Then
                        If sRetVal.Substring(sRetVal.Length - 1, 1) <> "\" Then
                            sRetVal &= sepStr
                        End If
                        ' Counters are tried in order, and the first one whose file does not exist
                        ' yet is kept. Example: with "<folder>\P1_S7_0001.dfq" present and 0002
                        ' free, the base becomes "<folder>\P1_S7_0002". If all 9999 exist, the
                        ' loop ends without a counter, and the name ends with the separator.
                        For fileCounter = 1 To 9999
                            strCounter = fileCounter.ToString("0000")
                            ' The probe uses ".dfq" unless the type is DFD_DFX, which probes
                            ' ".dfx". The other files of a set, such as the .dfd, are not checked
                            ' when choosing the counter.
                            strEnds = ".dfq"
                            If (MyWeldetroDataList.InterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ) Then
                                strEnds = ".dfq"
                            Else
                                If (MyWeldetroDataList.InterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFD_DFX) Then
                                    strEnds = ".dfx"
                                End If
                            End If
                            ' FileName is only a probe. The value kept is the name without an
                            ' extension, which the writers extend later.
                            FileName = sRetVal & strCounter & strEnds
                            If Not (System.IO.File.Exists(FileName)) Then
                                sRetVal &= strCounter
                                Exit For
                            End If
                        Next
                    End If
                ElseIf MyWeldetroDataList.InterfaceSettings.TracefieldFileNameRule Then
                    ' The trace value replaces the whole result, and the folder resolved and
                    ' created above is not added to it.
                    sRetVal = gWeldetroFullFileNameFromTrace
                ElseIf MyWeldetroDataList.InterfaceSettings.GMFileNameRule Then
                    'Build the name in a "GM format"
                    If Trim(gWeldetroFullFileNameFromTrace) <> "" Then
                        'gets the name from the trace field
                        sRetVal = gWeldetroFullFileNameFromTrace & "_" & Now.Date.ToString("MMdd") & Now.ToString("HHmmss")
                    Else
                        'no information was provided... just use the time stamp
                        sRetVal = weldetroAsciiFileFolder & "\" & Now.Date.ToString("MMdd") & Now.ToString("HHmmss")
                    End If
                End If
            Else
                ' FileInfo is used only to take the file name from the first command-line
                ' argument. Its directory is ignored, and the folder resolved above is put in
                ' front instead.
                partFileInfo = New System.IO.FileInfo(gCmdLineArgs(0))
                ' Outside a general study the name is the part file named in the first
                ' command-line argument, minus its last 17 characters, placed in the chosen
                ' folder. A file name shorter than 17 characters makes Substring throw; the Catch
                ' below then reports it and returns Nothing.
                sRetVal = weldetroAsciiFileFolder & "\" & partFileInfo.Name.Substring(0, partFileInfo.Name.Length - 17)
            End If

            Return sRetVal

        Catch ex As Exception
            ' Any failure, such as a part file name that is too short or an error creating the
            ' fallback folder, shows this box and yields Nothing. Both path routines then report a
            ' second message, "unable to create a file name", before returning False.
            System.Windows.Forms.MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateFileName", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' WriteKeyPartData
    ''' </summary>
    ''' <param name="sw"></param>
    ''' <param name="sKey"></param>
    ''' <remarks></remarks>
    Private Sub WriteKeyPartData(sw As System.IO.StreamWriter, sKey As String)

        ' Writes one part-level line, key then value, for example "K1001 P-100". It writes only
        ' when the part has a value and the key's setting has Status True. A predefined key with a
        ' missing or blank catalog takes the first "|" option, and one with a filled catalog
        ' writes nothing. A free key takes the stored value and, if a catalog is filled, extracts
        ' the code from its "(code) text" form.
        Dim sTemp As String
        Dim sDummy As String = ""

        ' And evaluates both operands, so the key-field lookup runs even when the part has no
        ' value for the key. Search is called again for each property tested below, and every call
        ' looks the key up anew.
        If (MyWeldetroDataList.PartData.GetPropertyValue(sKey) IsNot Nothing) And (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Status = True) Then

            If MyWeldetroDataList.KeyFieldSettings.Search(sKey).PredefinedValue Then
                If (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog Is Nothing) Then
                    'INSERT A NEW CATALOG - Take the first only
                    sDummy = MyWeldetroDataList.PartData.GetPropertyValue(sKey).Split("|")(0).Trim()
                Else
                    'KEEP THE EXISTING CATALOG
                    If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() = "" Then
                        'Verify Only Once per catalog
                        sDummy = MyWeldetroDataList.PartData.GetPropertyValue(sKey).Split("|")(0).Trim()
                    End If
                End If
            Else
                ' Without a predefined list, the stored value is used untrimmed. The blank test,
                ' CheckFormat and the written line all see any surrounding spaces.
                sDummy = MyWeldetroDataList.PartData.GetPropertyValue(sKey)
                If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog IsNot Nothing Then
                    If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() <> "" Then
                        ' Example: a stored "(12) Lathe" becomes "12". A value without a leading
                        ' parenthesis is kept as it is.
                        sDummy = parseValueFromCatalogValueString(sDummy)
                    End If
                End If
            End If

            ' An empty result produces no line at all. That includes the predefined case with a
            ' filled catalog, where sDummy stays "".
            If (sDummy.Trim <> "") Then
                'checking format before writing to the file
                If CheckFormat(sKey, sDummy) Then
                    ' Part keys carry no index, so the line is the key, one space and the value,
                    ' and it is written in whatever order the caller calls for keys.
                    sTemp = sKey & " " & sDummy
                    sw.WriteLine(sTemp)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' WriteKeyCharacteristicData
    ''' </summary>
    ''' <param name="sw"></param>
    ''' <param name="charData"></param>
    ''' <param name="displayIndex"></param>
    ''' <param name="sKey"></param>
    ''' <remarks></remarks>
    Private Sub WriteKeyCharacteristicData(sw As System.IO.StreamWriter,
                                           charData As PcdWeldetro_ObjectLibrary.classCharacteristicData,
                                           displayIndex As Integer,
                                           sKey As String)

        ' Uses the same value rules as WriteKeyPartData, but reads the value from one
        ' characteristic entry and adds that entry's display index after a slash. The index ties
        ' this header line to the entry's value lines in the .dfx, so callers must number entries
        ' the same way in both files.
        Dim sTemp As String
        Dim sDummy As String = ""

        If (charData.GetPropertyValue(sKey) IsNot Nothing) And (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Status = True) Then

            If MyWeldetroDataList.KeyFieldSettings.Search(sKey).PredefinedValue Then
                If (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog Is Nothing) Then
                    'INSERT A NEW CATALOG - Take the first only
                    sDummy = charData.GetPropertyValue(sKey).Split("|")(0).Trim()
                Else
                    'KEEP THE EXISTING CATALOG
                    If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() = "" Then
                        'Verify Only Once per catalog
                        sDummy = charData.GetPropertyValue(sKey).Split("|")(0).Trim()
                    End If
                End If
            Else
                sDummy = charData.GetPropertyValue(sKey)
                If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog IsNot Nothing Then
                    If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() <> "" Then
                        sDummy = parseValueFromCatalogValueString(sDummy)
                    End If
                End If
            End If

            If (sDummy.Trim <> "") Then
                'checking format before writing to the file
                If CheckFormat(sKey, sDummy) Then
                    ' Example: key K2002, displayIndex 3 and value "Bore" give "K2002/3 Bore".
                    ' Index 0 belongs to the header entry at position 0 of the list.
                    sTemp = sKey & "/" & displayIndex.ToString & " " & sDummy
                    sw.WriteLine(sTemp)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' WriteKeyValueData
    ''' </summary>
    ''' <param name="sw"></param>
    ''' <param name="charData"></param>
    ''' <param name="displayIndex"></param>
    ''' <param name="sKey"></param>
    ''' <param name="sStudyPrefix"></param>
    ''' <remarks></remarks>
    Private Sub WriteKeyValueData(sw As System.IO.StreamWriter,
                                  charData As PcdWeldetro_ObjectLibrary.classCharacteristicData,
                                  displayIndex As Integer,
                                  sKey As String, sStudyPrefix As String)

        ' Writes one value line for the .dfx: key, "/", display index, the prefix from
        ' CreateStudyPrefix, a space and the trimmed value. Example: K0001, index 3, prefix
        ' "/0/2/1/1" and value " 12.5 " give "K0001/3/0/2/1/1 12.5". With the empty prefix of
        ' standard production, the same call gives "K0001/3 12.5".
        Dim sTemp As String
        Dim sDummy As String = ""

        ' Status False in the key settings suppresses the key for every entry, whatever value the
        ' entry holds, so a value can be turned off without changing the data.
        If (charData.GetPropertyValue(sKey) IsNot Nothing) And (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Status = True) Then

            ' As in the two other writers, a predefined key with a missing or blank catalog is
            ' written with the first option only.
            If (MyWeldetroDataList.KeyFieldSettings.Search(sKey).PredefinedValue = True And (MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog Is Nothing OrElse MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() = "")) Then
                'INSERT A NEW CATALOG - Take the first only
                sDummy = charData.GetPropertyValue(sKey).Split("|")(0).Trim()
            Else
                'KEEP THE EXISTING CATALOG
                sDummy = charData.GetPropertyValue(sKey)
                ' Predefined keys whose catalog is filled also come through this branch. The two
                ' other writers leave such a value blank and skip it, but this one writes the
                ' stored value, reduced to its code by the parse below.
                If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog IsNot Nothing Then
                    If MyWeldetroDataList.KeyFieldSettings.Search(sKey).Catalog.Trim() <> "" Then
                        sDummy = parseValueFromCatalogValueString(sDummy)
                    End If
                End If
            End If

            If (sDummy.Trim <> "") Then
                'checking format before writing to the file
                If CheckFormat(sKey, sDummy) Then
                    ' Only this writer trims the written value. CheckFormat still receives it
                    ' untrimmed, so a length limit counts surrounding spaces: " 123" is four
                    ' characters and fails an I3 field whose MaxLength is 3.
                    sTemp = sKey & "/" & displayIndex.ToString & sStudyPrefix & " " & sDummy.Trim
                    sw.WriteLine(sTemp)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Create DFD file based on given file No
    ''' CreateDFD2
    ''' </summary>
    ''' <param name="strFileNumber"></param>
    ''' <param name="partData"></param>
    ''' <param name="characteristicDataList"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFD(strFileNumber As String,
                               partData As PcdWeldetro_ObjectLibrary.classPartData,
                               characteristicDataList As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData,
                               keyFieldSettings As PcdWeldetro_ObjectLibrary.CollectionKeyFields,
                               isSuccessful As Boolean,
                               ByVal encoding As Encoding) _
        As Boolean

        ' Writes the header for one file number from the list the caller assembled. The file is
        ' the base, "_" and the number, with ".dfd" or ".dfd____temp" chosen by isSuccessful.
        ' Output order is K0100 with the executed count, then the part keys, then the
        ' characteristic keys for entry 0 and each executed entry under its display index. Any
        ' exception closes the writer, is reported, and returns False.
        Dim i As Integer
        Dim sw As System.IO.StreamWriter = Nothing
        Dim iExecutionCount As Integer
        Dim j As Integer
        Dim iCount As Integer

        Try
            MyFormMain.lblMessage.Text = gRM.GetString("sCreatingDFDFile")
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            ' The flag changes only the extension. CreateDFQ and the callers' cleanup look for the
            ' same name, so all of them must receive the same isSuccessful value.
            If Not isSuccessful Then
                ' Append is False, so an existing file with the same name is overwritten rather
                ' than extended.
                sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfd____temp", False, encoding)
            Else
                sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfd", False, encoding)
            End If
            ' The count covers every position in the list, including position 0 when that entry is
            ' itself executed.
            iExecutionCount = 0
            For j = 0 To characteristicDataList.Count - 1
                If characteristicDataList(j).IsExecuted Then
                    iExecutionCount = iExecutionCount + 1
                End If
            Next

            ' Example: three executed entries give the line "K0100 3", written before any other
            ' key.
            sw.WriteLine("K0100 " & (iExecutionCount).ToString)

            ' Part keys go out in this fixed order, each only when WriteKeyPartData finds a value
            ' that passes its checks. A key without a value leaves no line behind.
            WriteKeyPartData(sw, "K1001")
            WriteKeyPartData(sw, "K1002")
            WriteKeyPartData(sw, "K1003")
            WriteKeyPartData(sw, "K1004")
            WriteKeyPartData(sw, "K1005")
            WriteKeyPartData(sw, "K1007")
            WriteKeyPartData(sw, "K1022")

            WriteKeyPartData(sw, "K1041")
            WriteKeyPartData(sw, "K1042")
            WriteKeyPartData(sw, "K1053")
            WriteKeyPartData(sw, "K1072")
            WriteKeyPartData(sw, "K1081")
            WriteKeyPartData(sw, "K1082")
            WriteKeyPartData(sw, "K1083")
            WriteKeyPartData(sw, "K1085")
            WriteKeyPartData(sw, "K1086")
            WriteKeyPartData(sw, "K1087")
            WriteKeyPartData(sw, "K1100")
            WriteKeyPartData(sw, "K1101")
            WriteKeyPartData(sw, "K1102")
            WriteKeyPartData(sw, "K1103")
            WriteKeyPartData(sw, "K1110")

            WriteKeyPartData(sw, "K1201")
            WriteKeyPartData(sw, "K1202")
            WriteKeyPartData(sw, "K1203")
            WriteKeyPartData(sw, "K1206")
            WriteKeyPartData(sw, "K1209")
            WriteKeyPartData(sw, "K1231")
            WriteKeyPartData(sw, "K1232")
            WriteKeyPartData(sw, "K1303")
            WriteKeyPartData(sw, "K1343")
            WriteKeyPartData(sw, "K1344")

            WriteKeyPartData(sw, "K1802")

            WriteKeyPartData(sw, "K1900")

            ' The bar's maximum is the full list size, including entries that will be skipped. A
            ' skipped entry leaves the bar where it is until the next written one.
            MyFormMain.ProgressBar1.Maximum = characteristicDataList.Count
            MyFormMain.ProgressBar1.Value = 0

            ' iCount is the display index and moves only for entries actually written, so indices
            ' stay contiguous. Example: positions 0 to 3 with position 2 not executed get indices
            ' 0, 1 and 2, and position 3 takes index 2.
            iCount = 0
            For i = 0 To characteristicDataList.Count - 1
                ' Position 0 is always written, executed or not. It first gets the study-type,
                ' date and time keys with index 0, and then falls through to the common key list
                ' below like any other entry.
                If i = 0 Then
                    'K2202   - Study Type
                    WriteKeyCharacteristicData(sw, characteristicDataList(0), 0, "K2202")
                    'K2205 - Date of measurement
                    WriteKeyCharacteristicData(sw, characteristicDataList(0), 0, "K2205")
                    'K2220 - Date of measurement increasing
                    WriteKeyCharacteristicData(sw, characteristicDataList(0), 0, "K2220")
                    'K2221 - Time of measurement
                    WriteKeyCharacteristicData(sw, characteristicDataList(0), 0, "K2221")
                    'K2222 - Time of measurement increasing
                    WriteKeyCharacteristicData(sw, characteristicDataList(0), 0, "K2222")
                Else
                    ' A later position that is not executed is skipped before any of its keys are
                    ' written and before iCount moves. In this overload the common list also holds
                    ' K2202 to K2222, so executed entries after position 0 carry those keys under
                    ' their own index too.
                    If Not characteristicDataList(i).IsExecuted Then Continue For
                End If

                'K2001 - Feature Number
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2001")
                'K2002 - Name of characteristics
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2002")
                'K2003 - Content of characteristic
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2003")
                'K2004 - Characteristic No
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2004")
                'K2005 - Class of characteristic
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2005")
                'K2006 - Indexing Number
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2006")
                'K2007 - Measuring procedure
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2007")
                'K2008 - Measuring instrument
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2008")
                'K2009 - Device identifier
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2009")
                'K2015 - Error limit values to calibrate
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2015")
                'K2016 - Error limit values to recalibrate
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2016")
                'K2022 - Date of calibration
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2022")
                'K2030 - Identification number of filter
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2030")
                'K2031 - Filter setting
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2031")
                'K2043 - Reference number of measurement program
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2043")
                'K2060 - Blind
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2060")
                'K2061 - Inspection characteristics
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2061")
                'K2092 - Activity of characteristic
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2092")
                'K2093 - Measured object test rang
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2093")
                'K2100 - Unit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2100")
                'K2101 - Scaling unit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2101")
                'K2110 - Below lower specification limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2110")
                'K2111 - Lower specification limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2111")
                'K2112 - Target value
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2112")
                'K2113 - Upper specification limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2113")
                'K2114 - Over upper specification unit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2114")
                'K2115 - Error shortcode
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2115")
                'K2120 - Alarm above lower specification limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2120")
                'K2121 - Alarm below upper specification limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2121")
                'K2130 - Below lowerntr
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2130")
                'K2131 - Over Upper unit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2131")
                'K2142 - Uncertainty
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2142")
                'K2202 - Study Type
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2202")
                'K2205 - Date of measurement
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2205")
                'K2220 - Date of measurement increasing
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2220")
                'K2221 - Time of measurement
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2221")
                'K2222 - Time of measurement increasing
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2222")

                'K2211 - Previous Actual Value (Last Operator Output)
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2211")
                'K2212 - First Actual Value (First Operator Output)
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2212")
                'New Key Field K2213
                If gCmdLineArgs(1) = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CHECKING_VERIFICATION_SCRAP_RECUT.ToString Then
                    ' K2213 is written only when gCmdLineArgs(1) names
                    ' CHECKING_VERIFICATION_SCRAP_RECUT, and never for position 0.
                    If i <> 0 Then
                        'K2213 - New Mean Value
                        WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2213")
                    End If
                End If

                'K2281 - ID Channel
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2281")
                'K2301 - Next Operator - 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2301")
                'K2302 - Nominal value reference measurement
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2302")
                'K2303 - Deviation from reference value
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2303")
                'K2311 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2311")
                'K2312 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2312")
                'K2320 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2320")
                'K2401 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2401")
                'K2402 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2402")
                'K2403 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2403")
                'K2404 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2404")
                'K2406 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2406")
                'K2407 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2407")
                'K2408 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2408")
                'K2409 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2409")
                'K2410 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2410")
                'K2411 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2411")
                'K2415 - Theoretical Position X
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2415")
                'K2440 - Qualifier
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2440")
                'K2505 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2505")
                'K2506 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2506")
                'K2630 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2630")
                'K2900 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K2900")
                'K5001 - Explanatory 
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5001")
                'K5002 - Measuering error
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5002")
                'K5101 - Scrap cost
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5101")
                'K5102 - Rework cost
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5102")
                'K5103 - Cost of reworking a part
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5103")
                'K5111 - Scrapped actual value 1
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5111")
                'K5112 - Scrapped actual value 2
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5112")
                'K5113 - Scrapped actual value 3
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K5113")
                'K8010 - Upper color limit 9
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8010")
                'K8011 - Upper color limit 8
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8011")
                'K8012 - Upper color limit 7
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8012")
                'K8013 - Upper color limit 6
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8013")
                'K8014 - Upper color limit 5
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8014")
                'K8015 - Upper color limit 4
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8015")
                'K8110 - Lower color limit
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8110")
                'K8111 - Lower color limit 1
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8111")
                'K8112 - Lower color limit 2
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8112")
                'K8113 - Lower color limit 3
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8113")
                'K8114 - Lower color limit 4
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8114")
                'K8115 - Lower color limit 5
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8115")
                'K8500 - Error location
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8500")
                'K8501 - Test application
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8501")
                'K8502 - S
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8502")
                'K8503 - Sunproof quality
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8503")
                'K8504 - Cause co odification
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8504")
                'K8505 - Test date
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8505")
                'K8520 - Explanatory
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8520")
                'K8521 - Explanatory
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8521")
                'K8522 - Explanatory
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8522")
                'K8523 - Explanatory
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8523")
                'K8600 - Tolerance limit 2
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8600")
                'K8610 - Tolerance limit 3
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8610")
                'K8611 - Tolerance limit 4
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8611")
                'K8612 - Tolerance limit 5
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8612")
                'K8613 - Tolerance limit 6
                WriteKeyCharacteristicData(sw, characteristicDataList(i), iCount, "K8613")


                ' i + 1 never exceeds the maximum set above, which is the list count.
                MyFormMain.ProgressBar1.Value = i + 1
                ' The counter also advances after position 0, so the first executed entry after it
                ' gets index 1. That matches CreateDFX, whose numbering starts at 1.
                iCount = iCount + 1
            Next
            ' Clearing the bar and label afterwards leaves the form ready for CreateDFX, which
            ' sets its own maximum.
            MyFormMain.ProgressBar1.Value = 0

            MyFormMain.lblMessage.Text = ""
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            ' The writer is closed before returning, so CreateDFQ can open the file for reading in
            ' the next step.
            sw.Close()

            Return True
        Catch ex As Exception
            ' A partly written file stays on disk, and only the writer is closed. The caller's
            ' chain stops because False is returned.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Create DFD file
    ''' CreateDFD1
    ''' </summary>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFD(isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean

        ' Produces the same header layout as the per-file overload, written to the base name
        ' itself with ".dfd" or ".dfd____temp" and taken from MyWeldetroDataList's whole
        ' CharacteristicsData. Here K2202 to K2222 are written for position 0 only, because the
        ' common key list below leaves them out.
        Dim i As Integer
        Dim sw As System.IO.StreamWriter = Nothing
        Dim iExecutionCount As Integer
        Dim j As Integer
        Dim iCount As Integer

        Try
            MyFormMain.lblMessage.Text = gRM.GetString("sCreatingDFDFile")
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            If Not isSuccessful Then
                sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfd____temp", False, encoding)
            Else
                sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfd", False, encoding)
            End If
            ' K0100 here counts executed entries of gWeldetroDataList, while every key below comes
            ' from MyWeldetroDataList. The header count matches the written entries only when both
            ' lists hold the same executed entries.
            iExecutionCount = 0
            For j = 0 To gWeldetroDataList.CharacteristicsData.Count - 1
                If gWeldetroDataList.CharacteristicsData(j).IsExecuted Then
                    iExecutionCount = iExecutionCount + 1
                End If
            Next

            sw.WriteLine("K0100 " & (iExecutionCount).ToString)

            WriteKeyPartData(sw, "K1001")
            WriteKeyPartData(sw, "K1002")
            WriteKeyPartData(sw, "K1003")
            WriteKeyPartData(sw, "K1004")
            WriteKeyPartData(sw, "K1005")
            WriteKeyPartData(sw, "K1007")
            WriteKeyPartData(sw, "K1022")

            WriteKeyPartData(sw, "K1041")
            WriteKeyPartData(sw, "K1042")
            WriteKeyPartData(sw, "K1053")
            WriteKeyPartData(sw, "K1072")
            WriteKeyPartData(sw, "K1081")
            WriteKeyPartData(sw, "K1082")
            WriteKeyPartData(sw, "K1083")
            WriteKeyPartData(sw, "K1085")
            WriteKeyPartData(sw, "K1086")
            WriteKeyPartData(sw, "K1087")
            WriteKeyPartData(sw, "K1100")
            WriteKeyPartData(sw, "K1101")
            WriteKeyPartData(sw, "K1102")
            WriteKeyPartData(sw, "K1103")
            WriteKeyPartData(sw, "K1110")

            WriteKeyPartData(sw, "K1201")
            WriteKeyPartData(sw, "K1202")
            WriteKeyPartData(sw, "K1203")
            WriteKeyPartData(sw, "K1206")
            WriteKeyPartData(sw, "K1209")
            WriteKeyPartData(sw, "K1231")
            WriteKeyPartData(sw, "K1232")

            WriteKeyPartData(sw, "K1303")
            WriteKeyPartData(sw, "K1343")
            WriteKeyPartData(sw, "K1344")

            WriteKeyPartData(sw, "K1802")
            WriteKeyPartData(sw, "K1900")

            ' The maximum is the full list size, as in the per-file overload. Entries that are not
            ' executed leave the bar unchanged.
            MyFormMain.ProgressBar1.Maximum = MyWeldetroDataList.CharacteristicsData.Count
            MyFormMain.ProgressBar1.Value = 0

            ' Numbering follows the same rule as the per-file overload: position 0 gets index 0,
            ' and each executed entry after it takes the next index.
            iCount = 0
            For i = 0 To MyWeldetroDataList.CharacteristicsData.Count - 1
                ' Position 0 gets the study-type, date and time keys before its common keys,
                ' whether or not it is executed.
                If i = 0 Then
                    'K2202   - Study Type
                    WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K2202")
                    'K2205 - Date of measurement
                    WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K2205")
                    'K2220 - Date of measurement increasing
                    WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K2220")
                    'K2221 - Time of measurement
                    WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K2221")
                    'K2222 - Time of measurement increasing
                    WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K2222")
                Else
                    ' Skipping here, before iCount moves, keeps the header indices in step with
                    ' those CreateDFX assigns to the same entries.
                    If Not MyWeldetroDataList.CharacteristicsData(i).IsExecuted Then Continue For
                End If

                'K2001 - Feature Number
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2001")
                'K2002 - Name of characteristics
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2002")
                'K2003 - Content of characteristic
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2003")
                'K2004 - Characteristic No
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2004")
                'K2005 - Class of characteristic
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2005")
                'K2006 - Indexing Number
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2006")
                'K2007 - Measuring procedure
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2007")
                'K2008 - Measuring instrument
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2008")
                'K2009 - Device identifier
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2009")
                'K2015 - Error limit values to calibrate
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2015")
                'K2016 - Error limit values to recalibrate
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2016")
                'K2022 - Date of calibration
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2022")
                'K2030 - Identification number of filter
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2030")
                'K2031 - Filter setting
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2031")
                'K2043 - Reference number of measurement program
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2043")
                'K2060 - Blind
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2060")
                'K2061 - Inspection characteristics
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2061")
                'K2092 - Activity of characteristic
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2092")
                'K2093 - Measured object test rang
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2093")
                'K2100 - Unit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2100")
                'K2101 - Scaling unit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2101")
                'K2110 - Below lower specification limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2110")
                'K2111 - Lower specification limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2111")
                'K2112 - Target value
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2112")
                'K2113 - Upper specification limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2113")
                'K2114 - Over upper specification unit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2114")
                'K2115 - Error shortcode
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2115")
                'K2120 - Alarm above lower specification limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2120")
                'K2121 - Alarm below upper specification limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2121")
                'K2130 - Below lowerntr
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2130")
                'K2131 - Over Upper unit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2131")
                'K2142 - Uncertainty
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2142")

                'K2211 - Previous Actual Value (Last Operator Output)
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2211")
                'K2212 - First Actual Value (First Operator Output)
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2212")
                'New Key Field K2213
                If gCmdLineArgs(1) = PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CHECKING_VERIFICATION_SCRAP_RECUT.ToString Then
                    ' As in the per-file overload, K2213 appears only in a
                    ' CHECKING_VERIFICATION_SCRAP_RECUT run and never for position 0.
                    If i <> 0 Then
                        'K2213 - New Mean Value
                        WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2213")
                    End If
                End If

                'K2281 - ID Channel
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2281")
                'K2301 - Next Operator - 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2301")
                'K2302 - Nominal value reference measurement
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2302")
                'K2303 - Deviation from reference value
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2303")
                'K2311 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2311")
                'K2312 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2312")
                'K2320 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2320")
                'K2401 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2401")
                'K2402 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2402")
                'K2403 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2403")
                'K2404 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2404")
                'K2406 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2406")
                'K2407 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2407")
                'K2408 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2408")
                'K2409 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2409")
                'K2410 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2410")
                'K2411 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2411")
                'K2415 - Theoretical Position X
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2415")
                'K2440 - Qualifier
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2440")
                'K2505 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2505")
                'K2506 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2506")
                'K2630 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2630")
                'K2900 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K2900")
                'K5001 - Explanatory 
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5001")
                'K5002 - Measuering error
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5002")
                'K5101 - Scrap cost
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5101")
                'K5102 - Rework cost
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5102")
                'K5103 - Cost of reworking a part
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5103")
                'K5111 - Scrapped actual value 1
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5111")
                'K5112 - Scrapped actual value 2
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5112")
                'K5113 - Scrapped actual value 3
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K5113")
                'K8010 - Upper color limit 9
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8010")
                'K8011 - Upper color limit 8
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8011")
                'K8012 - Upper color limit 7
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8012")
                'K8013 - Upper color limit 6
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8013")
                'K8014 - Upper color limit 5
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8014")
                'K8015 - Upper color limit 4
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8015")
                'K8110 - Lower color limit
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8110")
                'K8111 - Lower color limit 1
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8111")
                'K8112 - Lower color limit 2
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8112")
                'K8113 - Lower color limit 3
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8113")
                'K8114 - Lower color limit 4
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8114")
                'K8115 - Lower color limit 5
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8115")
                'K8500 - Error location
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8500")
                'K8501 - Test application
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8501")
                'K8502 - S
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8502")
                'K8503 - Sunproof quality
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8503")
                'K8504 - Cause co odification
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8504")
                'K8505 - Test date
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8505")
                'K8520 - Explanatory
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8520")
                'K8521 - Explanatory
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8521")
                'K8522 - Explanatory
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8522")
                'K8523 - Explanatory
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8523")
                'K8600 - Tolerance limit 2
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8600")
                'K8610 - Tolerance limit 3
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8610")
                'K8611 - Tolerance limit 4
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8611")
                'K8612 - Tolerance limit 5
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8612")
                'K8613 - Tolerance limit 6
                WriteKeyCharacteristicData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K8613")


                ' The value stays within the maximum because i + 1 is at most the list count.
                MyFormMain.ProgressBar1.Value = i + 1
                ' Advances only for written entries, so the index of the next executed entry is
                ' one higher.
                iCount = iCount + 1
            Next

            MyFormMain.lblMessage.Text = ""
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            MyFormMain.ProgressBar1.Value = 0

            ' Closing here releases the file before CreateDFQ reads it.
            sw.Close()

            Return True
        Catch ex As Exception
            ' The partial .dfd stays on disk, and the caller's chain stops on the False result.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Create DFX file based on given file No
    ''' CreateDFX2
    ''' </summary>
    ''' <param name="strFileNumber"></param>
    ''' <param name="characteristicDataList"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFX(strFileNumber As String,
                               characteristicDataList As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData,
                               keyFieldSettings As PcdWeldetro_ObjectLibrary.CollectionKeyFields,
                               isSuccessful As Boolean,
                               ByVal encoding As Encoding) _
        As Boolean

        ' Writes the value file ".dfx.tmp" for one file number. Executed entries from position 1
        ' on come first, numbered from 1. Position 0 follows last with index 0. Each entry gets
        ' keys K0001 to K0063 through WriteKeyValueData with the same prefix. The name is always
        ' the temporary one, whatever isSuccessful says, and the following step turns it into the
        ' final file.
        Dim i As Integer
        Dim sw As System.IO.StreamWriter = Nothing
        Dim studyPrefix As String
        Dim iCount As Integer

        Try
            ' Append is False, so an older temporary file with this name is replaced. The writer
            ' is opened before the label update, so a path error is reported before the form
            ' changes.
            sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfx.tmp", False, encoding)

            MyFormMain.lblMessage.Text = gRM.GetString("sCreatingDFXFile")
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            ' The maximum is Count - 1 because the loop starts at position 1 and sets the value to
            ' i. With only position 0 in the list the maximum is 0, and the loop body never runs.
            ' An empty list makes position 0 fail after the loop, and the Catch returns False.
            MyFormMain.ProgressBar1.Maximum = characteristicDataList.Count - 1
            MyFormMain.ProgressBar1.Value = 0

            ' Starts at 1 because position 0 is written after the loop with index 0. Skipping
            ' non-executed entries without advancing keeps these indices equal to the ones
            ' CreateDFD gave the same entries, so K2001/2 in the header and K0001/2 here describe
            ' the same characteristic.
            iCount = 1
            ' The prefix is computed once per file, so every value line, position 0 included,
            ' carries the same prefix.
            studyPrefix = CreateStudyPrefix()
            For i = 1 To characteristicDataList.Count - 1
                'only executed characteristics will be exported
                If characteristicDataList(i).IsExecuted Then
                    'K0001
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0001", studyPrefix)
                    'K0002
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0002", studyPrefix)
                    'K0004
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0004", studyPrefix)
                    'K0005
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0005", studyPrefix)
                    'K0006
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0006", studyPrefix)
                    'K0007
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0007", studyPrefix)
                    'K0008
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0008", studyPrefix)
                    'K0009
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0009", studyPrefix)
                    'K0010
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0010", studyPrefix)
                    'K0011
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0011", studyPrefix)
                    'K0012
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0012", studyPrefix)
                    'K0013
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0013", studyPrefix)
                    'K0014
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0014", studyPrefix)
                    'K0015
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0015", studyPrefix)
                    'K0016
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0016", studyPrefix)
                    'K0017
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0017", studyPrefix)
                    'K0020
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0020", studyPrefix)
                    'K0021
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0021", studyPrefix)
                    'K0053
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0053", studyPrefix)
                    'K0054
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0054", studyPrefix)
                    'K0055
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0055", studyPrefix)
                    'K0056
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0056", studyPrefix)
                    'K0057
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0057", studyPrefix)
                    'K0058
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0058", studyPrefix)
                    'K0059
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0059", studyPrefix)
                    'K0060
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0060", studyPrefix)
                    'K0061
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0061", studyPrefix)
                    'K0062
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0062", studyPrefix)
                    'K0063
                    WriteKeyValueData(sw, characteristicDataList(i), iCount, "K0063", studyPrefix)

                    ' The bar jumps to the position reached, so entries that were skipped are
                    ' still counted.
                    MyFormMain.ProgressBar1.Value = i
                    ' Advances only for executed entries, keeping the numbering contiguous and
                    ' matched to the header.
                    iCount = iCount + 1
                End If
            Next
            'K0001
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0001", studyPrefix)
            'K0002
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0002", studyPrefix)
            'K0004
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0004", studyPrefix)
            'K0005
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0005", studyPrefix)
            'K0006
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0006", studyPrefix)
            'K0007
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0007", studyPrefix)
            'K0008
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0008", studyPrefix)
            'K0009
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0009", studyPrefix)
            'K0010
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0010", studyPrefix)
            'K0011
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0011", studyPrefix)
            'K0012
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0012", studyPrefix)
            'K0013
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0013", studyPrefix)
            'K0014
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0014", studyPrefix)
            'K0015
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0015", studyPrefix)
            'K0016
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0016", studyPrefix)
            'K0017
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0017", studyPrefix)
            'K0020
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0020", studyPrefix)
            'K0021
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0021", studyPrefix)
            'K0053
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0053", studyPrefix)
            'K0054
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0054", studyPrefix)
            'K0055
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0055", studyPrefix)
            'K0056
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0056", studyPrefix)
            'K0057
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0057", studyPrefix)
            'K0058
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0058", studyPrefix)
            'K0059
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0059", studyPrefix)
            'K0060
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0060", studyPrefix)
            'K0061
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0061", studyPrefix)
            'K0062
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0062", studyPrefix)
            'K0063
            WriteKeyValueData(sw, characteristicDataList(0), 0, "K0063", studyPrefix)

            MyFormMain.lblMessage.Text = ""
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()
            MyFormMain.ProgressBar1.Value = 0

            ' The writer must be closed before CreateDFQ or CreateFinalDFX open the same file for
            ' reading.
            sw.Close()

            Return True

        Catch ex As Exception
            ' A partial ".dfx.tmp" may remain. The False result stops the caller before any final
            ' file is built from it.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Create DFX file
    ''' CreateDFX1
    ''' </summary>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFX(isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean

        ' Works like the per-file overload, but over MyWeldetroDataList.CharacteristicsData, and
        ' writes to the base name plus ".dfx.tmp". The two overloads produce the same line format
        ' and differ only in source list and file name.
        Dim i As Integer
        Dim sw As System.IO.StreamWriter = Nothing
        Dim studyPrefix As String
        Dim iCount As Integer

        Try
            sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", False, encoding)

            MyFormMain.lblMessage.Text = gRM.GetString("sCreatingDFXFile")
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()

            ' Sized to Count - 1 for the same reason as in the per-file overload: the loop starts
            ' at position 1 and sets the bar to i.
            MyFormMain.ProgressBar1.Maximum = MyWeldetroDataList.CharacteristicsData.Count - 1
            MyFormMain.ProgressBar1.Value = 0

            ' Position 0 is written after the loop with index 0, so executed entries are numbered
            ' from 1, in step with this file's header.
            iCount = 1
            studyPrefix = CreateStudyPrefix()
            For i = 1 To MyWeldetroDataList.CharacteristicsData.Count - 1
                'only executed characteristics will be exported
                If MyWeldetroDataList.CharacteristicsData(i).IsExecuted Then
                    'K0001
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0001", studyPrefix)
                    'K0002
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0002", studyPrefix)
                    'K0004
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0004", studyPrefix)
                    'K0005
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0005", studyPrefix)
                    'K0006
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0006", studyPrefix)
                    'K0007
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0007", studyPrefix)
                    'K0008
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0008", studyPrefix)
                    'K0009
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0009", studyPrefix)
                    'K0010
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0010", studyPrefix)
                    'K0011
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0011", studyPrefix)
                    'K0012
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0012", studyPrefix)
                    'K0013
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0013", studyPrefix)
                    'K0014
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0014", studyPrefix)
                    'K0015
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0015", studyPrefix)
                    'K0016
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0016", studyPrefix)
                    'K0017
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0017", studyPrefix)
                    'K0020
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0020", studyPrefix)
                    'K0021
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0021", studyPrefix)
                    'K0053
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0053", studyPrefix)
                    'K0054
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0054", studyPrefix)
                    'K0055
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0055", studyPrefix)
                    'K0056
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0056", studyPrefix)
                    'K0057
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0057", studyPrefix)
                    'K0058
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0058", studyPrefix)
                    'K0059
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0059", studyPrefix)
                    'K0060
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0060", studyPrefix)
                    'K0061
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0061", studyPrefix)
                    'K0062
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0062", studyPrefix)
                    'K0063
                    WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(i), iCount, "K0063", studyPrefix)

                    ' The bar follows the position in the list, not the count of written entries.
                    MyFormMain.ProgressBar1.Value = i
                    ' Advances only for executed entries, matching the indices CreateDFD gave
                    ' them.
                    iCount = iCount + 1
                End If
            Next
            'K0001
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0001", studyPrefix)
            'K0002
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0002", studyPrefix)
            'K0004
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0004", studyPrefix)
            'K0005
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0005", studyPrefix)
            'K0006
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0006", studyPrefix)
            'K0007
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0007", studyPrefix)
            'K0008
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0008", studyPrefix)
            'K0009
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0009", studyPrefix)
            'K0010
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0010", studyPrefix)
            'K0011
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0011", studyPrefix)
            'K0012
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0012", studyPrefix)
            'K0013
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0013", studyPrefix)
            'K0014
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0014", studyPrefix)
            'K0015
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0015", studyPrefix)
            'K0016
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0016", studyPrefix)
            'K0017
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0017", studyPrefix)
            'K0020
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0020", studyPrefix)
            'K0021
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0021", studyPrefix)
            'K0053
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0053", studyPrefix)
            'K0054
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0054", studyPrefix)
            'K0055
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0055", studyPrefix)
            'K0056
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0056", studyPrefix)
            'K0057
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0057", studyPrefix)
            'K0058
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0058", studyPrefix)
            'K0059
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0059", studyPrefix)
            'K0060
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0060", studyPrefix)
            'K0061
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0061", studyPrefix)
            'K0062
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0062", studyPrefix)
            'K0063
            WriteKeyValueData(sw, MyWeldetroDataList.CharacteristicsData(0), 0, "K0063", studyPrefix)

            MyFormMain.lblMessage.Text = ""
            MyFormMain.lblMessage.Refresh()

            MyFormMain.Refresh()
            MyFormMain.ProgressBar1.Value = 0

            ' Closing releases ".dfx.tmp" for the merge step that follows.
            sw.Close()

            Return True

        Catch ex As Exception
            ' A partial temporary file may remain, and the caller's chain stops on False.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CreateFinalDFX2
    ''' </summary>
    ''' <param name="fileNumber"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateFinalDFX(fileNumber As String,
                                    isSuccessful As Boolean,
                                    ByVal encoding As Encoding) _
        As Boolean

        ' Moves the temporary value lines into the final ".dfx" or ".dfx____temp" for one file
        ' number. If the final file is absent, it is created as a line-by-line copy of ".dfx.tmp".
        ' If it exists, the old content and the new lines are merged into ".tmpdfx", the old file
        ' is deleted, and ".tmpdfx" takes its name. Repeated runs with the same base name
        ' therefore append to one file.
        Dim sr, sr2 As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter = Nothing

        Dim sline As String
        Dim fileToBeChecked As String

        Try

            ' isSuccessful picks the target name just as it does in CreateDFD, so lines from runs
            ' marked unsuccessful collect under the "____temp" name, apart from the others.
            If Not isSuccessful Then
                fileToBeChecked = WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx____temp"
            Else
                fileToBeChecked = WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx"
            End If

            If Not System.IO.File.Exists(fileToBeChecked) Then
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx____temp", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx.tmp", encoding)
                End If
                ' Copying with ReadLine and WriteLine ends every line, including the last one,
                ' with the writer's newline, whatever line ending the source had.
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                Return True
            Else
                If Not isSuccessful Then
                    ' The merge goes to a separate ".tmpdfx" because the existing file is open for
                    ' reading at the same time and cannot be rewritten in place.
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".tmpdfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".tmpdfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx.tmp", encoding)
                End If
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                ' The old content comes first and the new lines after it, so the newest values sit
                ' at the end of the file.
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                ' All three streams are closed before the delete and the rename, which fail while
                ' the files are still held open.
                sw.Close()
                sr.Close()
                sr2.Close()
                'rename and delete.
                If Not isSuccessful Then
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx____temp")
                    Dim myname As System.IO.FileInfo
                    ' RenameFile takes a bare file name, not a path. FileInfo.Name supplies just
                    ' the final name, and the file stays in its folder.
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx____temp")
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".tmpdfx", myname.Name)
                Else
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".dfx")
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & "_" & fileNumber & ".tmpdfx", myname.Name)
                End If
                Return True
            End If

        Catch ex As Exception
            ' Only the writer is closed here. A half-built ".tmpdfx" or final file is left as far
            ' as it got.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateFinalDFX1", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CreateFinalDFX1
    ''' </summary>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateFinalDFX(isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean

        ' Performs the same copy-or-merge as the per-file overload, with names built from the base
        ' name alone and no file number.
        Dim sr, sr2 As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter = Nothing

        Dim sline As String
        Dim fileToBeChecked As String

        Try
            If Not isSuccessful Then
                fileToBeChecked = WeldetroAsciiFileNameWithoutExtName & ".dfx____temp"
            Else
                fileToBeChecked = WeldetroAsciiFileNameWithoutExtName & ".dfx"
            End If

            ' A missing target is created by copying; an existing one is extended through
            ' ".tmpdfx" and a rename, as in the per-file overload.
            If Not System.IO.File.Exists(fileToBeChecked) Then
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfx____temp", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                End If
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                Return True
            Else
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".tmpdfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".tmpdfx", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                End If
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                ' The new value lines follow the old ones, so each run's values are appended at
                ' the end.
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                sr2.Close()
                'rename and delete.
                If Not isSuccessful Then
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx____temp")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & ".dfx____temp")
                    ' The merged file takes the final name after the old one is deleted.
                    ' RenameFile needs the bare name, which FileInfo.Name gives.
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & ".tmpdfx", myname.Name)
                Else
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfx")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & ".dfx")
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & ".tmpdfx", myname.Name)
                End If
                Return True
            End If

        Catch ex As Exception
            ' Any exception closes the writer, reports the message and returns False, and the
            ' caller then skips deleting ".dfx.tmp".
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateFinalDFX2", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CreateDFQ2
    ''' </summary>
    ''' <param name="strFileNumber"></param>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFQ(strFileNumber As String, isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean

        ' Builds the combined ".dfq" or ".dfq____temp" for one file number. A new file is the
        ' ".dfd" header followed by the ".dfx.tmp" values. When the file already exists, only the
        ' new values are appended, through ".tmpdfq" and a delete and rename, so the header stays
        ' the one from its first run. isSuccessful must match the flag given to CreateDFD, since
        ' it picks which header name is read.
        Dim sr, sr2 As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter = Nothing

        Dim sline As String

        Try
            ' The If operator picks the target name to test, and the branches below rebuild the
            ' same names from isSuccessful.
            If Not System.IO.File.Exists(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & If(isSuccessful, ".dfq", ".dfq____temp")) Then
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq____temp", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfd____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfd", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfx.tmp", encoding)
                End If
                ' Header lines go first and value lines after them, giving one file that holds
                ' both.
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                sr2.Close()
                Return True
            Else
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".tmpdfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".tmpdfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfx.tmp", encoding)
                End If
                ' The existing content comes first, then the new values. The new ".dfd" is not
                ' read in this branch, so the file grows by value lines only.
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                sr2.Close()
                'rename and delete.
                If Not isSuccessful Then
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq____temp")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq____temp")
                    ' The merged file takes the final name once the old one is deleted, and stays
                    ' in the same folder because only the bare name is passed.
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".tmpdfq", myname.Name)
                Else
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".dfq")
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & "_" & strFileNumber & ".tmpdfq", myname.Name)
                End If
                Return True
            End If

        Catch ex As Exception
            ' Only the writer is closed. The False result stops the caller before it deletes the
            ' header and temporary value file.
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFQ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CreateDFQ1
    ''' </summary>
    ''' <param name="isSuccessful"></param>
    ''' <param name="encoding"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateDFQ(isSuccessful As Boolean, ByVal encoding As Encoding) _
        As Boolean

        ' Performs the same steps as the per-file overload, using names built from the base name
        ' alone.
        Dim sr, sr2 As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter = Nothing

        Dim sline As String

        Try
            ' A new .dfq is the .dfd content followed by the ".dfx.tmp" content. The existence
            ' test looks for the result name that isSuccessful selects.
            If Not System.IO.File.Exists(WeldetroAsciiFileNameWithoutExtName & If(isSuccessful, ".dfq", ".dfq____temp")) Then
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfq____temp", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfd____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".dfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfd", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                End If
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                sr2.Close()
                Return True
            Else
                ' An existing ".dfq" gets only the new ".dfx.tmp" lines appended. Its own header
                ' is kept, and the new ".dfd" is left unread.
                If Not isSuccessful Then
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".tmpdfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfq____temp", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                Else
                    sw = New System.IO.StreamWriter(WeldetroAsciiFileNameWithoutExtName & ".tmpdfq", False, encoding)
                    sr = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfq", encoding)
                    sr2 = New System.IO.StreamReader(WeldetroAsciiFileNameWithoutExtName & ".dfx.tmp", encoding)
                End If
                Do While (sr.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr.ReadLine()
                    sw.WriteLine(sline)
                Loop
                Do While (sr2.EndOfStream = False) 'Do this loop until it reaches the end of the file.
                    sline = sr2.ReadLine()
                    sw.WriteLine(sline)
                Loop
                sw.Close()
                sr.Close()
                sr2.Close()
                'rename and delete.
                If Not isSuccessful Then
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfq____temp")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & ".dfq____temp")
                    ' The merged file replaces the old one under the same final name, which the
                    ' caller does not need to change.
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & ".tmpdfq", myname.Name)
                Else
                    System.IO.File.Delete(WeldetroAsciiFileNameWithoutExtName & ".dfq")
                    Dim myname As System.IO.FileInfo
                    myname = New System.IO.FileInfo(WeldetroAsciiFileNameWithoutExtName & ".dfq")
                    My.Computer.FileSystem.RenameFile(WeldetroAsciiFileNameWithoutExtName & ".tmpdfq", myname.Name)
                End If
                Return True
            End If

        Catch ex As Exception
            If sw IsNot Nothing Then sw.Close()
            SendMessageToPcdmisStatusBar("QI_Runtime throws error message: " & ex.Message)
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CreateDFQ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CreateStudyPrefix
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateStudyPrefix() As String

        ' Returns the suffix that WriteKeyValueData puts between a value line's index and its
        ' value. Each listed study type joins fixed digits with the current part, trial, operator
        ' and reference-measurement counters of gWeldetroDataList. Example: DF_CHECKLIST with part
        ' 4, operator 2 and reference measurement 1 gives "/0/4/1/2/1", and a value line then
        ' reads "K0001/3/0/4/1/2/1 12.5".
        Dim sRetVal As String

        sRetVal = ""

        ' The prefix depends on gWeldetroDataList and its StudyType enum, not on the studyType string
        ' passed to CreateWeldetroAsciiFile. Study types not listed here get no prefix, and their
        ' value lines end at the index.
        Select Case gWeldetroDataList.StudyType
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.CHECKING_VERIFICATION_SCRAP_RECUT
                ' Example: CurrentRefMeas 3 gives "/0/0/1/1/3". Part, trial and operator are fixed
                ' in this form.
                sRetVal = "/0/0/1/1/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.SETTING_AND_RESETTING_CALIBRATING
                ' Example: part 2, trial 1 and operator 1 give "/0/2/1/1".
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString & "/" & gWeldetroDataList.CurrentOperator.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.REWORK_REPAIR
                ' REWORK_REPAIR and DF_ASSEMBLY_CHECK share this two-counter form. Example: part 5
                ' and trial 2 give "/0/5/2".
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_CHECKLIST
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/1/" & gWeldetroDataList.CurrentOperator.ToString & "/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_GO_NO_GO_GAGE
                ' DF_GO_NO_GO_GAGE and DF_DIMENSIONAL_PATTERN use all four counters. Example: part
                ' 2, trial 3, operator 1 and reference measurement 1 give "/0/2/3/1/1".
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString & "/" & gWeldetroDataList.CurrentOperator.ToString & "/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_PASS_NOT_PASS_GAGE
                ' DF_PASS_NOT_PASS_GAGE and PGE_LTS_TO_MOVE_A_MODEL share this form, with a fixed
                ' 1 where DF_GO_NO_GO_GAGE puts CurrentOperator.
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString & "/1/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.PGE_LTS_TO_MOVE_A_MODEL
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString & "/1/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_ASSEMBLY_CHECK
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.DF_DIMENSIONAL_PATTERN
                sRetVal = "/0/" & gWeldetroDataList.CurrentPart.ToString & "/" & gWeldetroDataList.CurrentTrial.ToString & "/" & gWeldetroDataList.CurrentOperator.ToString & "/" & gWeldetroDataList.CurrentRefMeas.ToString
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.BEX
                ' These types, like StandardProduction below and like any unlisted type, produce
                ' value lines with no prefix, such as "K0001/3 12.5".
                sRetVal = ""
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.FIRST_SAMPLE_INSPECTION_REPORT_FORM_226B
                sRetVal = ""
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.GAGE_REPEATABILITY_AND_REPRODUCIBILITY_STUDY_GRR
                sRetVal = ""
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.AP
                sRetVal = ""
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.EI
                sRetVal = ""
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.StandardProduction
                sRetVal = "" 'no prefix
            Case PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes.RI
                sRetVal = ""
        End Select

        Return sRetVal

    End Function

    ''' <summary>
    ''' SendMessageToPcdmisStatusBar
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub SendMessageToPcdmisStatusBar(strMsg As String)
        'Send error message to PC-Dmis status bar
        If gPcdApp IsNot Nothing Then
            ' When gPcdApp is Nothing, the message is dropped without a trace. Most callers also
            ' show a message box, so their errors still reach the user.
            gPcdApp.StatusBar = strMsg
        End If
    End Sub

    ''' <summary>
    ''' fctCheckFormat
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="value"></param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckFormat(key As String, value As String) As Boolean

        ' Decides from the key's stored FieldType and MaxLength whether a value may be written.
        ' I3, I5 and I10 must convert to an integer, F to a double, AN may be any text, D passes
        ' whatever CheckDateFormat returns, and S always passes. Any other FieldType returns
        ' False, so that key is never written. The length limit comes from MaxLength, not from the
        ' digit in the type name.
        Try
            Dim maxLength As Integer
            Dim tempKeyField As PcdWeldetro_ObjectLibrary.classKeyField
            Dim dataFormat As String

            ' An exception from this lookup or from the MaxLength conversion lands in the Catch,
            ' shows a box and returns False, so the value is not written.
            tempKeyField = MyWeldetroDataList.KeyFieldSettings.Search(key)

            dataFormat = tempKeyField.FieldType

            ' A Nothing or empty FieldType matches no Case and ends at the False below.
            Select Case CStr(dataFormat)
                Case "I3", "I5", "I10"
                    ' Example: MaxLength 3 accepts "123" and rejects "1234", for I3, I5 and I10
                    ' alike.
                    maxLength = CInt(tempKeyField.MaxLength)
                    If (CheckIntegerFormat(value, maxLength) = True) Then
                        Return True
                    Else
                        Return False
                    End If
                Case "F"
                    maxLength = CInt(tempKeyField.MaxLength)
                    If (CheckFloatFormat(value, maxLength) = True) Then
                        Return True
                    Else
                        Return False
                    End If
                Case "AN"
                    maxLength = CInt(tempKeyField.MaxLength)
                    ' AN returns False only when CheckAlphaNumericalFormat hits an exception.
                    ' Overlong text is reported on the status bar but still accepted.
                    If (CheckAlphaNumericalFormat(value, maxLength) = True) Then
                        Return True
                    Else
                        Return False
                    End If
                Case "D"
                    If (CheckDateFormat(value) = True) Then
                        Return True
                    Else
                        Return False
                    End If
                Case "S"
                    ' S values pass without any length or content check.
                    Return True
            End Select

            Return False

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "fctCheckFormat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' "I3", "I5", "I10"
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="maxLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckIntegerFormat(ByRef value As String, maxLength As Integer) As Boolean

        ' Checks in two stages: the value must convert with CInt, and then its text must be no
        ' longer than maxLength. CInt accepts a decimal such as "12.5" by rounding it, so that
        ' passes too. "12a" or a number beyond the Integer range fails in the inner Catch, which
        ' returns False without a message.
        Try
            Dim iValue As Integer

            Try
                iValue = CInt(value)
            Catch ex As Exception
                Return False
            End Try

            ' The length counts every character, sign and spaces included. With maxLength 3, "-12"
            ' passes and "-123" fails.
            If (value.Length > maxLength) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' Reached only for an exception outside the conversion, such as a Nothing value
            ' reaching value.Length.
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CheckIntegerFormat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' "F"
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="maxLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckFloatFormat(ByRef value As String, maxLength As Integer) As Boolean

        ' ValidateDoubleToString runs first and CDbl second. An exception from either returns
        ' False without a message. The length test then runs on value as it stands after that
        ' call.
        Try
            Dim iValue As Double

            Try
                ValidateDoubleToString(value)
                iValue = CDbl(value)
            Catch ex As Exception
                Return False
            End Try

            ' Example: with maxLength 6, "12.345" passes and "-12.345" fails on length alone.
            If (value.Length > maxLength) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CheckFloatFormat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' "D"
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckDateFormat(ByRef value As String) As Boolean

        Dim cutOutSymbol = value.Split("/"c)
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CheckFloatFormat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' "AN"
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="maxLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckAlphaNumericalFormat(ByRef value As String, maxLength As Integer) As Boolean

        ' Accepts any text. When the text is longer than maxLength, the host status bar gets the
        ' formatted over-length message and the ByRef argument is cut to maxLength characters.
        ' Example: maxLength 5 and "ABCDEFG" leave "ABCDE" in the argument and return True.
        Try

            If (value.Length > maxLength) Then
                ' gPcdApp is used here without a Nothing test, so with no host object this line
                ' throws and the Catch returns False instead.
                gPcdApp.StatusBar = String.Format(gRM.GetString("sWeldetroValOverMaxLength"), maxLength)
                value = value.Substring(0, maxLength)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(My.Application.Info.AssemblyName & vbCrLf & vbCrLf & ex.Message, "CheckAlphaNumericalFormat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' parseValueFromCatalogValueString
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function parseValueFromCatalogValueString(ByVal value As String) As String

        ' Extracts the code from a catalog entry of the form "(code) text". The value is trimmed,
        ' and if it starts with "(" and contains ")", the characters between the "(" and the first
        ' ")" are returned. Examples: "(12) Lathe" gives "12", "()x" gives "" because the ")" is
        ' at position 1, and "Lathe" is returned unchanged.
        Try
            Dim sRetVal As String = ""
            value = value.Trim
            ' An empty trimmed value makes Chars(0) throw, and the Catch then returns that empty
            ' value. And evaluates Contains even when the first test already failed.
            If CStr(value.Chars(0)) = "(" And value.Contains(")") Then
                ' Only the first ")" counts, so "(a)b)" gives "a".
                Dim tempPos As Integer = value.IndexOf(")", StringComparison.Ordinal)
                If tempPos > 1 Then
                    sRetVal = value.Substring(1, (tempPos - 1))
                Else
                    sRetVal = ""
                End If
            Else
                sRetVal = value
            End If
            Return sRetVal
        Catch ex As Exception
            ' Any failure after the trim returns the trimmed text, so the caller still gets a
            ' usable string for its blank test.
            Return value
        End Try

    End Function

End Module
