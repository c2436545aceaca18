' Drives the main window's "select measurement routine" flow. The handler shows the part-program
' dialog and then takes one of two paths. For plain production or special-check mode it copies the
' program into a fresh temporary folder and loads its data file; for a study it looks the study up
' by name and loads that study's data file. Both paths then import the catalog, store the dialog's
' grid values, write the data file, size the run from characteristic fields and refresh the panel
' through UpdateMainPanel. The language items each pass a culture name to LanguageMenu, and Option
' Compare Text makes string comparisons here ignore case.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices

Imports PcdWeldetro_ObjectLibrary
Imports PcdWeldetro_ObjectLibrary.classStudy

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Main Panel Update "

  Private Sub SelectMeasurementRoutineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMeasurementRoutineToolStripMenuItem.Click, lblSelectMeasurementRoutine.Click
    ' btnInterruptStudy is made visible further down only when a study type opens. A visible
    ' button therefore means a study is running, and the click is ignored so the routine cannot be
    ' swapped mid-study.
    If btnInterruptStudy.Visible Then
      Exit Sub
    End If

    Try
      ' The dialog receives the current label text and study type before it is shown.
      frmSelectPartProgram.ActiveMeasurementRoutineFileName = lblSelectMeasurementRoutine.Text.Trim
      frmSelectPartProgram.ActiveStudyType = gEnumActiveStudyType

      ' The studies list is refreshed before the dialog opens; the study branch below looks
      ' studies up in this list by name.
      gMyStudiesList = SynchronizeOpenStudyXmlFileWithStudiesData()

      If frmSelectPartProgram.ShowDialog() = Windows.Forms.DialogResult.OK Then
        ' Do not close the window as long as there are mandatory fields 
        ' Check data grid for invalid values
        If frmSelectPartProgram.CheckForErrorsInDataGrid() = True Then
          ' At this point no active name, data file or study type has been set, so cancelling here
          ' leaves the running state as it was.
          MessageBox.Show(gRM.GetString("sSetAllMandatoryValues"), "buttonOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If

        gEnumActiveStudyType = frmSelectPartProgram.ActiveStudyType

        ' Values 0 and 1 take the copy-to-temporary-folder path. Every other type is a study and
        ' needs an entry in gMyStudiesList.
        If gEnumActiveStudyType = 0 Or gEnumActiveStudyType = 1 Then 'wenn Standart-Prod- oder Special_Check auch wenn als Emulation


          Dim strTemp1 As String = frmSelectPartProgram.txtMeasurementRoutine.Text.Trim
          ' This drops the last four characters, assuming a dot plus a three-letter extension. For
          ' example "C:\PP\part.PRG" becomes "C:\PP\part.WeldetroData.xml".
          Dim strTempWeldetroDataFileName As String = strTemp1.Substring(0, strTemp1.Length - 4) & ".WeldetroData.xml"

          Dim strTemp2 As String
          ' Builds a year-month-day_hour-minute-second stamp from Now, with each part after the
          ' year padded to two digits (7 becomes "07").
          strTemp2 = CStr(Now.Year) & CStr(Now.Month).PadLeft(2, "0"c) & CStr(Now.Day).PadLeft(2, "0"c) & "_" & CStr(Now.Hour).PadLeft(2, "0"c) & CStr(Now.Minute).PadLeft(2, "0"c) & CStr(Now.Second).PadLeft(2, "0"c)


          Dim sourceFile As System.IO.FileInfo

          Dim strSourcePP As String
          strSourcePP = strTemp1
          sourceFile = New System.IO.FileInfo(strSourcePP)

          Dim strDestinationPath As String
          ' Relative folder under the system-visible data path; type 0 adds Std_Prod and type 1
          ' adds Special_Check, so each mode has its own copy area.
          strDestinationPath = "\TemporaryFiles"

          If gEnumActiveStudyType = 0 Then
            strDestinationPath = strDestinationPath & "\Std_Prod"
          ElseIf (gEnumActiveStudyType = 1) Then
            strDestinationPath = strDestinationPath & "\Special_Check"
          End If

          ' CreateDirectory does nothing when the folder already exists, so this only guarantees
          ' the parent is present.
          System.IO.Directory.CreateDirectory(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\TemporaryFiles")

          ' The mode folder is deleted with its contents and then recreated, so it holds only the
          ' program copied next. A failed delete is swallowed; File.Copy below does not overwrite,
          ' so a leftover file of the same name would throw into the outer Catch.
          If System.IO.Directory.Exists(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath) Then
            Try
              System.IO.Directory.Delete(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath, True)
            Catch ex As Exception
            End Try
          End If


          System.IO.Directory.CreateDirectory(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath)


          sourceFile = New System.IO.FileInfo(strSourcePP)

          System.IO.File.Copy(strSourcePP, PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath & "\" & sourceFile.Name)

          ' The CAD file is taken from the last part-program folder stored in settings, using the
          ' selected program's base name, for example "part.PRG" gives "part.CAD". It is copied
          ' only if that file exists.
          If My.Settings.blnCopyCadFile = True Then

            Dim strSourceCAD As String = My.Settings.strLastPartPrgPath & "\" & sourceFile.Name.Replace(sourceFile.Extension, ".CAD")
            If File.Exists(strSourceCAD) Then
              System.IO.File.Copy(strSourceCAD, PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath & "\" & sourceFile.Name.Replace(sourceFile.Extension, ".CAD"))
            End If
          End If

          ' The data file is read from beside the original program, but the file written later is
          ' the stamped name in the temporary folder, so the original data file is only read here.
          gMyWeldetroData = classWeldetroData.XmlDeserializeWeldetroData(strTempWeldetroDataFileName)

          gMyCharacteristicsDataSettings = gMyWeldetroData.CharacteristicsData
          gMyPartData = gMyWeldetroData.PartData
          gMyKeySettings = gMyWeldetroData.KeyFieldSettings


          ' gstrActivePPName points at the temporary copy that is run, while gstrDisplayPPName
          ' keeps the original path for the label.
          gstrActivePPName = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & strDestinationPath & "\" & sourceFile.Name
          gstrDisplayPPName = strTemp1

          ' The study type and stamp make every run write a separate data file. For example
          ' "...\Std_Prod\part.PRG" with type 0 gives "...\Std_Prod\part_0_<stamp>.WeldetroData.xml".
          gstrActiveWeldetroDataFileName = gstrActivePPName.Substring(0, gstrActivePPName.Length - 4) & "_" & gEnumActiveStudyType.ToString & "_" & strTemp2 & ".WeldetroData.xml"

        Else

          Dim strStudyName As String = ""

          strStudyName = frmSelectPartProgram.cboStudyName.Text.Trim

          'ComboBox kann nie leer sein, sonst wäre der Button "Takeover" disbaled

          If frmSelectPartProgram.chkAddNewStudy.Checked = True Then
            strStudyName = frmSelectPartProgram.txtNewStudyName.Text.Trim
            'Insert new study with next ID and studimName, set active nothing deactivated
            InsertNewStudyItem(frmSelectPartProgram.txtMeasurementRoutine.Text.Trim, strStudyName, gEnumActiveStudyType)
          Else
            strStudyName = frmSelectPartProgram.cboStudyName.Text.Trim

          End If

          ' Program path, display name and study type all come from the stored study, not from the
          ' dialog. The data file is the study name plus ".WeldetroData.xml" in the folder GetPath
          ' returns for that program.
          gstrActivePPName = gMyStudiesList(gMyStudiesList.SearchItemIndex(strStudyName)).PartProgram
          gstrDisplayPPName = gMyStudiesList(gMyStudiesList.SearchItemIndex(strStudyName)).OriginalPartProgram
          gstrActiveWeldetroDataFileName = PcdWeldetro_ObjectLibrary.FileManager.GetPath(gstrActivePPName) & "\" & strStudyName & ".WeldetroData.xml"
          gEnumActiveStudyType = gMyStudiesList(gMyStudiesList.SearchItemIndex(strStudyName)).StudyType
          gstrActiveStudyName = strStudyName

          If File.Exists(gstrActiveWeldetroDataFileName) Then
            Try

              ' The chosen program is saved to settings before its data file is read, so it is
              ' kept even if reading fails below.
              My.Settings.strLastPartPrg = gstrActivePPName
              My.Settings.Save()

              ' If deserializing fails, a message is shown, the main window is reset to no part
              ' program and the handler exits without writing any data file.
              gMyWeldetroData = classWeldetroData.XmlDeserializeWeldetroData(gstrActiveWeldetroDataFileName)

              gMyCharacteristicsDataSettings = gMyWeldetroData.CharacteristicsData
              gMyPartData = gMyWeldetroData.PartData
              gMyKeySettings = gMyWeldetroData.KeyFieldSettings

            Catch ex As Exception
              MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              InitializeMainPanels()
              Exit Sub

            End Try

          Else
            ' A missing study data file aborts before any panel change or file write.
            MessageBox.Show(gRM.GetString("sNoWeldetroDataExist"), "PPButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

          End If

        End If


        ' Checked after both branches; with Option Compare Text this is an ordinary empty-string
        ' test.
        If gstrActivePPName = "" Then
          MessageBox.Show(gRM.GetString("sNoPartProgramSelected"), "frmSelectPartProgram_Button_OK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If

        gbUseFBM = frmSelectPartProgram.chkUseFeatureBasedMeasurement.Checked
        gstrFBMName = frmSelectPartProgram.txtFBMPath.Text

        ' Feature-based measurement may be switched on only together with a file name.
        If gbUseFBM = True AndAlso gstrFBMName = "" Then
          MessageBox.Show(gRM.GetString("sNoFBMSelected"), "frmSelectPartProgram_Button_OK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If

        '######### Neues Study wird geöffnet #########

        'Set MainForm 
        If gEnumActiveStudyType = 0 Or gEnumActiveStudyType = 1 Then
          'Nothing changed 
        Else
          'Adjust MainForm
          Me.btnInterruptStudy.Visible = True

          ' While a study runs, mode switching, the context menu and routine selection are locked.
          ' The status bar shows the study name, or the localized "none" text if the name is
          ' blank.
          ModeToolStripMenuItem.Enabled = False
          ContextMenuStripMain.Enabled = False

          Me.lblSelectMeasurementRoutine.Cursor = Cursors.Arrow
          SelectMeasurementRoutineToolStripMenuItem.Enabled = False

          If (Not gstrActiveStudyName.Trim = String.Empty) Then
            ToolStripStatusLabelStudyName.Text = gstrActiveStudyName
          Else
            ToolStripStatusLabelStudyName.Text = gRM.GetString("sNone")
          End If
        End If

        'Create classWeldetroMainCatalog object from catalog XML file
        If Not gMyWeldetroData.CatalogFile Is Nothing Then
          ' Only when the referenced catalog exists are older files ending in QDASCATALOG.XML
          ' removed from gsCatalogPath; that test compares the last 15 characters of each path.
          ' The new catalog is then imported there.
          If File.Exists(gMyWeldetroData.CatalogFile.CatalogFullFileName) Then

            'Remove old catalog files
            Dim strArray() As String = System.IO.Directory.GetFiles(gsCatalogPath)
            For Each Str As String In strArray
              If Str.Substring(Str.Length - 15).ToUpper = "QDASCATALOG.XML" Then System.IO.File.Delete(Str)
            Next

            classWeldetroMainCatalog.fctImportWeldetroCatalog(gMyWeldetroData.CatalogFile.CatalogFullFileName, gsCatalogPath)

          End If
        End If

        'Get variables defined in frmSelectPartProgram into app.settings or variables
        For Each dataGridRow As DataGridViewRow In frmSelectPartProgram.dgvWeldetroData.Rows
          ' Column 0 holds the key and column 2 the displayed value; each pair goes to
          ' SaveValuesInList.
          Dim strWeldetroKey As String = dataGridRow.Cells(0).FormattedValue
          Dim strWeldetroValue As String = dataGridRow.Cells(2).FormattedValue

          SaveValuesInList(strWeldetroKey, strWeldetroValue)
        Next

        'Set the studyType
        gMyWeldetroData.StudyType = gEnumActiveStudyType
        ' This is the plain data-file name beside the active program, whereas the serialization
        ' below writes to the stamped or study-named file.
        gMyWeldetroDataXmlFile = gstrActivePPName.Substring(0, gstrActivePPName.Length - 4) & ".WeldetroData.xml"
        gMyWeldetroData.XMLSerializeWeldetroData(gstrActiveWeldetroDataFileName)

        'Calculate scope of measurements 
        If gEnumActiveStudyType = 0 Or gEnumActiveStudyType = 1 Then
          'Nothing changed 
        Else
          Try

            Dim currentStudy As classStudy
            currentStudy = gMyStudiesList.SearchItem(gstrActiveStudyName)

            ' Type1 takes its reference count from K2222; Type2 and Linearity take parts from
            ' K2205, raising 0 to 1. GUM uncertainty uses one part and the GUM series five. CInt
            ' on an empty or non-numeric field throws into the Catch, which exits before
            ' OpenStudies.xml is saved.
            Select Case gEnumActiveStudyType
              Case classStudy.EnumStudyTypes.Type1
                currentStudy.TotalRefMeas = CInt(gMyCharacteristicsDataSettings.Item(0).K2222)
              Case classStudy.EnumStudyTypes.Type2
                currentStudy.TotalParts = CInt(gMyCharacteristicsDataSettings.Item(0).K2205)
                If currentStudy.TotalParts = 0 Then
                  currentStudy.TotalParts = 1
                End If
              Case classStudy.EnumStudyTypes.Linearity
                currentStudy.TotalParts = CInt(gMyCharacteristicsDataSettings.Item(0).K2205)
                If currentStudy.TotalParts = 0 Then
                  currentStudy.TotalParts = 1
                End If
              Case classStudy.EnumStudyTypes.MeasurementUncertaintyGUM
                currentStudy.TotalParts = 1
              Case classStudy.EnumStudyTypes.GehaltsreiheGUM
                currentStudy.TotalParts = 5
              Case classStudy.EnumStudyTypes.Type1, classStudy.EnumStudyTypes.Type3, classStudy.EnumStudyTypes.VDA5_Stability, classStudy.EnumStudyTypes.VDA5_Resolution
                currentStudy.TotalParts = 1
            End Select

          Catch
            MessageBox.Show(gRM.GetString("sCorrectValTryAgain"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
          End Try

          'Save study data in XML file 
          gMyStudiesList.XMLSerializeStudies(PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & "\OpenStudies.xml")

        End If


        If gEnumActiveStudyType = 0 Or gEnumActiveStudyType = 1 Then
          'Nothing changed 
        Else
          ' Each total comes from its field only when the field is non-empty, otherwise it is 1.
          ' For example K2205 "10", K2220 "" and K2221 "3" give 10 parts, 1 operator and 3 trials.
          ' InitializeOperatorMessage reads these totals.
          Select Case gEnumActiveStudyType
            Case classStudy.EnumStudyTypes.Type1, classStudy.EnumStudyTypes.Type2, classStudy.EnumStudyTypes.Linearity, classStudy.EnumStudyTypes.ProcessCapability, classStudy.EnumStudyTypes.HoleDiameterGauge, classStudy.EnumStudyTypes.Gehaltsreihe, classStudy.EnumStudyTypes.GehaltsreihenGUM, classStudy.EnumStudyTypes.VDA5_OnePartRepeatability, classStudy.EnumStudyTypes.VDA5_Type1, classStudy.EnumStudyTypes.VDA5_Linearity
              If gMyWeldetroData.CharacteristicsData(0).K2205 <> "" Then gTotalParts = CInt(gMyWeldetroData.CharacteristicsData(0).K2205) Else gTotalParts = 1
              If gMyWeldetroData.CharacteristicsData(0).K2220 <> "" Then gTotalOperators = CInt(gMyWeldetroData.CharacteristicsData(0).K2220) Else gTotalOperators = 1
              If gMyWeldetroData.CharacteristicsData(0).K2221 <> "" Then gTotalTrials = CInt(gMyWeldetroData.CharacteristicsData(0).K2221) Else gTotalTrials = 1
              If gMyWeldetroData.CharacteristicsData(0).K2222 <> "" Then gTotalRefMeas = CInt(gMyWeldetroData.CharacteristicsData(0).K2222) Else gTotalRefMeas = 1

            Case classStudy.EnumStudyTypes.MeasurementUncertaintyGUM
              gTotalParts = CInt(1)
            Case classStudy.EnumStudyTypes.GehaltsreiheGUM
              'Hier ist die Summe der Parts nur ein Studienparameter. 
              gTotalParts = CInt(5)
          End Select
        End If


        ' The panel refresh runs last because it reads the totals just set and the data file's
        ' stored position.
        UpdateMainPanel(gEnumActiveStudyType)
        UpdateStudyMenuStatus(gEnumActiveStudyType)

      End If
    Catch ex As Exception
      ' Any failure above lands here after the globals set so far have already changed; nothing is
      ' rolled back.
      MessageBox.Show(ex.Message, "OpenToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try


  End Sub

  Private Sub UpdateActiveStudyTypeArea(ByVal studyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)

    ' Shows the enum member's name followed by a localized suffix.
    lblMode.Text = studyType.ToString & " " & gRM.GetString("sStudyModeActive")

  End Sub

  Private Sub UpdateActiveMeasurementRoutineArea(ByVal measurementRoutineFileName As String)

    lblSelectMeasurementRoutine.Text = measurementRoutineFileName

  End Sub

  ''' <summary>
  ''' Moves the executed counters one step past the position stored in the data file, then hands the
  ''' result to UpdateOperatorMessage for display.
  ''' </summary>
  Private Sub InitializeOperatorMessage(ByVal studyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)
    Dim strMessage As String = gRM.GetString("sLoadPPPressStart")
    Dim strMessageDetails As String = String.Empty

    Select Case studyType

      Case classStudy.EnumStudyTypes.Type1

        ' The new value is the stored position plus one, capped at the total.
        If gMyWeldetroData.CurrentRefMeas < (gTotalRefMeas - 1) Then
          ' With gTotalRefMeas 10, a stored 8 gives 9, while a stored 9 or more gives 10.
          gExecutedRefMeas = gMyWeldetroData.CurrentRefMeas + 1
        Else
          gExecutedRefMeas = gTotalRefMeas
        End If

      Case classStudy.EnumStudyTypes.Type2

        ' An all-zero position means nothing has been measured yet. Part 1, operator 1 and trial 0
        ' are set, so the step below yields trial 1.
        If gMyWeldetroData.CurrentPart = 0 And gMyWeldetroData.CurrentOperator = 0 And gMyWeldetroData.CurrentTrial = 0 Then
          gExecutedParts = (1)
          gExecutedOperators = (1)
          gExecutedTrials = (0)
        Else
          gExecutedParts = gMyWeldetroData.CurrentPart
          gExecutedOperators = gMyWeldetroData.CurrentOperator
          gExecutedTrials = gMyWeldetroData.CurrentTrial
        End If

        'Alle Operatoren warem dran
        If gExecutedTrials = gTotalTrials And gExecutedParts = gTotalParts Then
          gExecutedOperators += 1
          gExecutedParts = (1)
          gExecutedTrials = (0)

        End If

        If gExecutedTrials = gTotalTrials Then
          gExecutedParts += 1
          gExecutedTrials = 1
        ElseIf gExecutedTrials <= (gTotalTrials - 1) Then
          gExecutedTrials += 1
        End If

      Case classStudy.EnumStudyTypes.Linearity

        ' Here parts advance inside trials. A fresh study starts at part 0, trial 1, so the step
        ' gives part 1. With 5 parts, a stored part 5, trial 1 becomes part 1, trial 2.
        If gMyWeldetroData.CurrentPart = 0 And gMyWeldetroData.CurrentTrial = 0 Then
          gExecutedParts = (0)
          gExecutedTrials = (1)
        Else
          gExecutedParts = gMyWeldetroData.CurrentPart
          gExecutedTrials = gMyWeldetroData.CurrentTrial
        End If

        If gExecutedParts = gTotalParts Then
          gExecutedParts = (1)
          gExecutedTrials += 1
        ElseIf gExecutedParts <= (gTotalParts - 1) Then
          gExecutedParts += 1
        End If

      Case classStudy.EnumStudyTypes.MeasurementUncertaintyGUM

        'Befindet sich der Benutzer am ersten Teil, an der ersten Messring (Vorbelegung nach dem Einlesen), wird die Nummer nur angezeigt
        If gExecutedParts <= gTotalParts Then
          gExecutedParts = gMyWeldetroData.CurrentPart + 1
        Else
          gExecutedParts = gTotalParts
        End If

      Case classStudy.EnumStudyTypes.GehaltsreiheGUM

        'Befindet sich der Benutzer am ersten Teil, an der ersten Messring (Vorbelegung nach dem Einlesen), wird die Nummer nur angezeigt
        If gExecutedParts <= gTotalParts Then
          ' Same rule as above, with gTotalParts fixed at 5 by the caller for this type.
          gExecutedParts = gMyWeldetroData.CurrentPart + 1
        Else
          gExecutedParts = gTotalParts
        End If

    End Select

    UpdateOperatorMessage(studyType)

  End Sub

#Region " Button Control "

  Private Sub EnableStartButton()
    Me.btnStart.Enabled = True

  End Sub

#End Region

#Region " Change Active Study then Update Main Panel "

  ''' <summary>
  ''' Order matters: labels first, then the grid, then the counters and operator message, and the
  ''' Start button is enabled last.
  ''' </summary>
  Private Sub UpdateMainPanel(ByVal studyType As PcdWeldetro_ObjectLibrary.classStudy.EnumStudyTypes)
    UpdateActiveStudyTypeArea(studyType)
    UpdateActiveMeasurementRoutineArea(gstrDisplayPPName)
    SetupDataGridArea()
    InitializeOperatorMessage(studyType)
    EnableStartButton()

  End Sub

#End Region

#End Region

#Region " Menu ROUTINE - Handles Language "

  Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
    LanguageMenu("en-US")
  End Sub

  Private Sub RussianToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RussianToolStripMenuItem.Click
    LanguageMenu("ru-RU")
  End Sub

  Private Sub menuChinese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuChinese.Click
    ' zh-CHS and zh-CHT are the neutral culture names for Simplified and Traditional Chinese.
    LanguageMenu("zh-CHS")
  End Sub

  Private Sub menuChineseTraditional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuChineseTraditional.Click
    LanguageMenu("zh-CHT")
  End Sub

  Private Sub menuItalian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItalian.Click
    LanguageMenu("it-IT")
  End Sub

  Private Sub menuFrench_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFrench.Click
    LanguageMenu("fr-FR")
  End Sub

  Private Sub menuGerman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuGerman.Click
    LanguageMenu("de-DE")
  End Sub

  Private Sub menuSpanish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSpanish.Click
    LanguageMenu("es-ES")
  End Sub

  Private Sub menuPortuguese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPortuguese.Click
    LanguageMenu("pt-PT")
  End Sub

  Private Sub menuJapanese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuJapanese.Click
    LanguageMenu("ja-JP")
  End Sub

  Private Sub menuKorean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuKorean.Click
    LanguageMenu("ko-KR")
  End Sub

  Private Sub menuSwedish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSwedish.Click
    LanguageMenu("sv-SE")
  End Sub

  Private Sub menuPolish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPolish.Click
    LanguageMenu("pl-PL")
  End Sub

  Private Sub menuTurkish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTurkish.Click
    LanguageMenu("tr-TR")

  End Sub

#End Region

End Class
