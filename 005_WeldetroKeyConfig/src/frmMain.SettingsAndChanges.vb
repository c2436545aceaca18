Option Compare Text

Imports System.Resources
Imports Microsoft.Win32
Imports PcdWeldetro_ObjectLibrary
Imports System.IO
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Data"

#End Region

#Region "Events from PDC"

    Private Sub ToolStripButtonConnect_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' This toggles the subscription. Assigning the WithEvents field attaches its handlers,
            ' and setting it to Nothing detaches them.
            If PcdAppEvents Is Nothing Then 'Start
                PcdAppEvents = gPcdApp.ApplicationEvents
            Else
                PcdAppEvents = Nothing
            End If
        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in ToolStripButtonConnect_Click in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "ToolStripButtonConnect_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub SetTraceValueInPartDataGrid(ByVal KField As String, _
                                           ByVal MyTraceValue As String, _
                                           ByVal WeldetroLength As Integer)
        Dim dgRow As DataGridViewRow
        ' now set the K-Fied trace value in the part data grid
        For Each dgRow In dgvPartData.Rows
            ' Only the first row whose key column equals KField, compared case-insensitively, is
            ' updated. With no matching row, nothing changes.
            If dgRow.Cells(0).FormattedValue = KField Then
                ' The value is passed through fctCheckStringLength together with WeldetroLength before
                ' it is stored.
                dgRow.Cells(1).Value = fctCheckStringLength(MyTraceValue, WeldetroLength)
                ' Once the trace value is written, the cell is read-only and gets the trace
                ' colour, so it cannot be edited in the grid.
                dgRow.Cells(1).ReadOnly = True
                dgRow.Cells.Item(1).Style.BackColor = m_ColorManager.TraceValueCellBackColor
                Exit For
            End If
        Next
    End Sub

#End Region

    Public Sub DefinePosOnScreen()

        ' GetUpperBound(0) is the screen count minus one, so a value above 0 means at least two
        ' monitors.
        Dim intMaxScreen As Integer = Screen.AllScreens.GetUpperBound(0)
        If intMaxScreen > 0 Then
            menuSwitchMonitor.Enabled = True
            SwitchMonitorToolButton.Enabled = True
        Else
            menuSwitchMonitor.Enabled = False
            SwitchMonitorToolButton.Enabled = False
        End If
        ' The form always fills the primary screen's working area, which excludes the taskbar,
        ' whichever monitor it was on before.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.Top = Screen.PrimaryScreen.WorkingArea.Top
        Me.Left = Screen.PrimaryScreen.WorkingArea.Left

    End Sub

    Private Sub SetupImages()
        ' ImageList1 needs at least two images and ImageListFlags at least one, or these lines
        ' throw.
        SwitchMonitorToolButton.Image = ImageList1.Images(1)
        ' languages to switch
        menuLanguage.Image = ImageListFlags.Images(0)
    End Sub

    Private Function SearchForExistingConfigFiles(ByVal SearchFolder As String) As collectionKeyConfigFiles

        Dim mColKeyConfigFiles As New collectionKeyConfigFiles
        Dim mFileType As String
        Dim MyFileInfo As FileInfo
        Dim MyDirInfo As DirectoryInfo
        Dim myKeyConfigFileClass As classKeyConfigFile

        mFileType = ".xml"

        MyDirInfo = New DirectoryInfo(SearchFolder)
        Dim MyFileInfoList() As FileInfo

        ' GetFiles without arguments lists only the top folder, not subfolders. A missing folder
        ' throws DirectoryNotFoundException. An empty folder gives an empty collection.
        MyFileInfoList = MyDirInfo.GetFiles
        For Each MyFileInfo In MyFileInfoList
            ' Under Option Compare Text this matches ".xml" in any letter case.
            If Path.GetExtension(MyFileInfo.FullName) = mFileType Then
                myKeyConfigFileClass = New classKeyConfigFile
                myKeyConfigFileClass.KeyConfigFileName = MyFileInfo.Name
                myKeyConfigFileClass.KeyConfigFilePath = SearchFolder
                myKeyConfigFileClass.KeyConfigFileFullName = MyFileInfo.FullName
                mColKeyConfigFiles.Add(myKeyConfigFileClass)
            End If
        Next

        Return mColKeyConfigFiles

    End Function

    Public Sub SetActiveKFieldSettingFile(ByVal FileName As String)

        ' select the defined Key config file in the combo box
        ' only the file name as output!
        KFieldSettingsToolComboBox.SelectedItem = FileName.ToUpper

    End Sub

    Public Sub FillKFieldSettingFilesIntoComboBox()
        Dim MyKeyConfigFile As classKeyConfigFile

        Try
            ' first clear the combo box
            KFieldSettingsToolComboBox.Items.Clear()
            ' second: fill the combo box from the collection
            For Each MyKeyConfigFile In gListOfKeyConfigFiles
                ' Only files whose lower-cased name contains ".qdascfg.xml" are listed. Other .xml
                ' files in gListOfKeyConfigFiles are skipped.
                If MyKeyConfigFile.KeyConfigFileName.ToLower.Contains(".qdascfg.xml") Then
                    gLogManager.Print("The local K-Field xml file list includes file - " & MyKeyConfigFile.KeyConfigFileName)
                    ' Names are stored upper case, which is why SetActiveKFieldSettingFile
                    ' upper-cases its argument before selecting.
                    KFieldSettingsToolComboBox.Items.Add(MyKeyConfigFile.KeyConfigFileName.ToUpper)
                End If
            Next

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in FillKFieldSettingFilesIntoComboBox in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, "SetConfigFileNamesInComboBox", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub UpdateCurrentCatalogNameOnToolbar()

        ' the name of the current catalog is stored in the My.Settings.CurrentCatalogFile variable
        Dim fn As String
        Dim tstr As String
        Try
            fn = FileManager.GetFileName(My.Settings.CurrentCatalogFile)
            tstr = ""
            If fn <> "" Then
                ' This drops the last four characters, for example "Cat1.xml" gives "Cat1". A file
                ' name shorter than four characters throws, and the catch below reports it.
                tstr = fn.Substring(0, fn.Length - 4)
            Else
                ' there is no catalog file selected, so fill an empty string into the catalog text box
            End If
            CatalogNameToolStripTextBox.Text = tstr
            CatalogNameToolStripTextBox.ToolTipText = gRM.GetString("sCatalogFileName") & "  " & My.Settings.CurrentCatalogFile

            ' now validate if the filename is existing and valid

            ' case 1: is the file name empty?
            If tstr = "" Then

                ErrorProvider.SetError(CatalogNameToolStripTextBox.Control, gRM.GetString("CatalogFileEmpty"))
                Exit Sub
            End If

            ' case 2: check if file exists
            If Not File.Exists(My.Settings.CurrentCatalogFile) Then
                ErrorProvider.SetError(CatalogNameToolStripTextBox.Control, gRM.GetString("CatalogFileNotExist"))
                Exit Sub
            End If

            ' in all other cases, reset error provider
            ErrorProvider.SetError(CatalogNameToolStripTextBox.Control, String.Empty)

        Catch ex As Exception
            gLogManager.Print("[Exception Error] Exception is thrown in FillCatalogNamesIntoComboBox in frmMain, Error Message:" & ex.Message)
            MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub UpdateCurrentCatalog()
        If myWeldetroData.CatalogFile Is Nothing Then
            ' A catalog is only created from the stored setting when none is loaded. The setting
            ' is then written back from the loaded catalog so both always agree.
            myWeldetroData.CatalogFile = New classCatalogFile(My.Settings.CurrentCatalogFile)
        End If
        My.Settings.CurrentCatalogFile = myWeldetroData.CatalogFile.CatalogFullFileName
        ' update the Name of the catalog on the toolbar
        UpdateCurrentCatalogNameOnToolbar()
    End Sub

    Private Sub ChangeKFieldSettingFile()

        Dim mySelectedKeyConfigFile As classKeyConfigFile

        ' remove all content from the main grid data
        RemoveAllItemsFromBothDataGrids()

        ' The combo box holds upper-case names, so Search gets the upper-case form. The result
        ' must not be Nothing, or the next line throws.
        mySelectedKeyConfigFile = gListOfKeyConfigFiles.Search(KFieldSettingsToolComboBox.SelectedItem)

        ' the "ChangeKFieldSettingFile" functionality is only performed when a new Key config file is 
        ' selected by the user
        My.Settings.strLastWeldetroConfigFileName = mySelectedKeyConfigFile.KeyConfigFileName
        gLogManager.Print("The K-Field xml file name: " & My.Settings.strLastWeldetroConfigFileName)
        ' now a new configuration is selected, re-setup the data grid with its content and properties
        SetupDataGrid()

    End Sub

    Public Function fctCleanString(ByVal MyString As String) As String

        ' CR and LF are removed rather than replaced, so "A" CR LF "B" becomes "AB". This runs
        ' before the cut to 255 characters, so removed line breaks do not use up the limit. A
        ' Nothing argument throws.
        MyString = MyString.Replace(Chr(13), "")
        MyString = MyString.Replace(Chr(10), "")

        If MyString.Length > 255 Then
            MyString = MyString.Substring(0, 255)
        End If

        Return MyString
    End Function

    ' accept here the boolean "Counter" variables as byref as we don't want to calculate them every time 
    ' inside this function ...

    Private Function CheckDifferenceBetweenWeldeTroDataAndPartProgram(ByRef IsHeaderInfoModified As Boolean, ByRef IsModified As Boolean, ByRef IsAdded As Boolean, ByRef IsRemoved As Boolean) As Boolean

        ' This field is refilled on every call. CheckAddedCharacteristicDataList and
        ' CheckRemovedCharacteristicDataList read it, so this function must run before them.
        myCurCharacteristicsCollection = CreateCharDataListByReadingPartProgram() ' returns values saved in weldetro file for click opened catalogs
        ' reset counters
        IsHeaderInfoModified = False
        IsModified = False
        IsAdded = False
        IsRemoved = False
        Dim DifferenceFoundInWeldeTroDataAndPro As Boolean = False

        ' first do some checks
        If myCurCharacteristicsCollection Is Nothing Then Return DifferenceFoundInWeldeTroDataAndPro

        ' start by reading header data from the part program file
        If ((gMyKeyList.Search("K1001").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString) AndAlso (myPartDataList.K1001 <> gPcdPart.SerialNumber)) Then
            IsHeaderInfoModified = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If
        If ((gMyKeyList.Search("K1002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString) AndAlso (myPartDataList.K1002 <> gPcdPart.PartName)) Then
            IsHeaderInfoModified = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If
        If ((gMyKeyList.Search("K1004").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString) AndAlso (myPartDataList.K1004 <> gPcdPart.RevisionNumber)) Then
            IsHeaderInfoModified = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If
        'Check if dimensions are modified
        If CheckModifiedCharacteristicsData(myCurCharacteristicsCollection) = True Then
            IsModified = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If

        'Check if dimensions are removed
        If CheckRemovedCharacteristicsData(myCurCharacteristicsCollection) = True Then
            IsRemoved = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If

        'Check if WeldeTroData has new dimensions
        If CheckAddedCharacteristicsData(myCurCharacteristicsCollection) = True Then
            IsAdded = True
            DifferenceFoundInWeldeTroDataAndPro = True
        End If

        Return DifferenceFoundInWeldeTroDataAndPro

    End Function

#Region "Detect application status - modified, added, removed"

#Region "Function - CheckAddedCharacteristicsData "

    Private Function CheckAddedCharacteristicsData(ByVal newCollCharacteristicsData As CollectionCharacteristicsData) As Boolean

        Dim newCharacteristicData As classCharacteristicData = Nothing
        Dim existingCharacteristicData As classCharacteristicData
        Dim myPercent As Integer

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        ' The caller has already returned when this collection is Nothing.
        MyProgressBar.Maximum = newCollCharacteristicsData.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        Dim CounterNewDimensionAdded As Boolean = False

        ' verify if characteristics available in existing program file are also included 
        ' in arrCharacteristicsData
        For Each newCharacteristicData In newCollCharacteristicsData

            MyProgressBar.Value = MyProgressBar.Value + 1
            ' The percentage is converted to Integer with banker's rounding. For example, 1 of 3
            ' gives 33 and 2 of 3 gives 67. An empty collection never enters the loop, so Maximum
            ' = 0 is never divided by.
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100
            UpdateStatusMessage(gRM.GetString("sCheckingNewDimension") & " (" & myPercent.ToString & "%)...")
            ' DoEvents lets the progress bar and status text repaint during the loop.
            ' LockDownMainWindow was called first so that clicks handled inside DoEvents cannot
            ' start a second check.
            Application.DoEvents()

            ' special treatment for commands because the PCMM does not provide them 
            ' in a separate way and they max be changed quite often at any time.
            ' Therefore, we handle them in a different way!

            If newCharacteristicData.CmdCounter = 0 Then

                Continue For
            End If

            ' search for data in CharacteristicList
            existingCharacteristicData = CheckForExistingCharData(newCharacteristicData, myCharacteristicDataList)

            ' data is not in the existing program file yet
            If existingCharacteristicData Is Nothing Then
                ' in fct CheckForExistingCharData(), dimensions are only added, 
                'if UID is unique and axis letter is device version independent
                ' -> as soon as dimension is not OK, stop function execution and go further

                CounterNewDimensionAdded = True
                ' One unmatched record answers the question, so the scan stops here.
                Exit For
            End If
        Next

        ' reset progress bar
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        ' define the status message labels
        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'unlock main surface
        UnlockMainWindow()

        Return CounterNewDimensionAdded

    End Function

#End Region

#Region "Function - CheckRemovedCharacteristicsData"

    Private Function CheckRemovedCharacteristicsData(ByVal newCollCharacteristicsData As CollectionCharacteristicsData) As Boolean

        Dim newCharacteristicData As classCharacteristicData
        Dim existingCharacteristicData As classCharacteristicData
        Dim myPercent As Integer

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = myCharacteristicDataList.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True
        Dim IsRemoved As Boolean = False


        For Each existingCharacteristicData In myCharacteristicDataList

            MyProgressBar.Value = MyProgressBar.Value + 1
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100
            UpdateStatusMessage(gRM.GetString("sCheckingRemovedDimension") & " (" & myPercent.ToString & "%)...")
            Application.DoEvents()

            ' special treatment for commands because the PCMM does not provide them 
            ' in a separate way and they max be changed quite often at any time.
            ' Therefore, we handle them in a different way!

            If existingCharacteristicData.CmdCounter = 0 Then
                Continue For
            End If

            ' search for data in CharacteristicList
            newCharacteristicData = CheckForExistingCharData(existingCharacteristicData, newCollCharacteristicsData)

            ' data is not in the existing program file yet
            If newCharacteristicData Is Nothing Then
                ' dimension in existing program (WeldeTroData CharDataList) was removed

                IsRemoved = True
                Exit For

            End If
        Next

        ' restore progress bar, define the status message labels
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'enable menu and toolbars
        UnlockMainWindow()

        Return IsRemoved

    End Function

#End Region

#Region "Function - CheckModifiedCharacteristicsData"

    Private Function CheckModifiedCharacteristicsData(newCollCharacteristicsData As CollectionCharacteristicsData) As Boolean


        'Hint: using method CreateCharDataListByReadingPartProgram(), 

        Dim newCharacteristicData As classCharacteristicData
        Dim existingCharacteristicData As classCharacteristicData
        Dim myPercent As Integer

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = myCharacteristicDataList.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True

        For Each existingCharacteristicData In myCharacteristicDataList

            MyProgressBar.Value = MyProgressBar.Value + 1
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100
            UpdateStatusMessage(gRM.GetString("sCheckingModifiedDimension") & " (" & myPercent.ToString & "%)...")
            Application.DoEvents()

            ' special treatment for commands because the PCMM does not provide them 
            ' in a separate way and they max be changed quite often at any time.
            ' Therefore, we handle them in a different way!

            If existingCharacteristicData.CmdCounter = 0 Then
                Continue For
            End If

            ' search for data in CharacteristicList
            newCharacteristicData = CheckForExistingCharData(existingCharacteristicData, newCollCharacteristicsData)
            ' if characteristic data with same UID and axis letter was found compare serial number, nominal and tolerances and return true if differences are found
            If newCharacteristicData IsNot Nothing Then

                ' check entire PcdID (info from device + UID + axis letter + .. + )
                If Not (existingCharacteristicData.PcdId = newCharacteristicData.PcdId) And (newCharacteristicData.Nominal IsNot Nothing) Then
                    ' The version number in PCMM was modified (the user has modified the dimension with a new version) 
                    ' -> characteristics db need to be modified!
                    ' Schedule a modification. We do for both - in fact, we create a new ID!
                    ' IT IS CHECKED IN THE SEARCH FUNCTION IF CHARACTERISTIC IS LOCKED!
                    Return True
                ElseIf Not (existingCharacteristicData.Nominal = newCharacteristicData.Nominal) And (newCharacteristicData.Nominal IsNot Nothing) Then
                    'Check nominal changes!
                    Return True
                ElseIf Not (existingCharacteristicData.LTol = newCharacteristicData.LTol) And (newCharacteristicData.LTol IsNot Nothing) Then
                    'Check LTol changes!
                    Return True
                ElseIf Not (existingCharacteristicData.UTol = newCharacteristicData.UTol) And (newCharacteristicData.UTol IsNot Nothing) Then
                    'Check UTol changes!
                    Return True
                ElseIf Not (existingCharacteristicData.UID = newCharacteristicData.UID) And (newCharacteristicData.UID IsNot Nothing) Then
                    'Check UID changes!
                    Return True

                ElseIf Not (existingCharacteristicData.Feat1 = newCharacteristicData.Feat1) And (newCharacteristicData.Feat1 IsNot Nothing) Then
                    'Check Feat1 changes!
                    Return True
                ElseIf Not (existingCharacteristicData.Feat2 = newCharacteristicData.Feat2) And (newCharacteristicData.Feat2 IsNot Nothing) Then
                    'Check Feat2 changes!
                    Return True
                ElseIf Not (existingCharacteristicData.Feat3 = newCharacteristicData.Feat3) And (newCharacteristicData.Feat3 IsNot Nothing) Then
                    'Check Feat3 changes!
                    Return True
                End If
            End If
        Next
        ' restore progress bar, define the status message labels
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'enable menu and toolbars
        UnlockMainWindow()

        Return False

    End Function

    Private Function GetAxisLetterStringFromPcdId(PcdId As String) As String
        ' Returns everything after the first dot, for example "D12.X" gives "X" and "A.B.C" gives
        ' "B.C". With no dot, IndexOf returns -1, so the whole string is returned. PcdId must not
        ' be Nothing here.
        Return PcdId.Substring(PcdId.IndexOf(".") + 1)
    End Function

    Private Function CheckForExistingCharData(ByVal charData As classCharacteristicData, ByVal charDataList As CollectionCharacteristicsData) As classCharacteristicData
        For Each ccd As classCharacteristicData In charDataList
            ' Stored records without a PcdId can never match. The first match in list order is
            ' returned, so later duplicates with the same UID and suffix are ignored.
            If ccd.PcdId Is Nothing Then
                ' Skip dimensions there current PcdID is empty (Dimensions that are manually created by WELDETROKeyConfig)
                Continue For
            End If

            ' Matching uses the UID plus only the part of PcdId after its first dot. A change in
            ' front of that dot still finds the record, and the modified checks then report it as
            ' a PcdId change. Option Compare Text makes these string comparisons case-insensitive.
            ' A searched record without a PcdId matches nothing.
            If ccd.UID = charData.UID AndAlso charData.PcdId IsNot Nothing AndAlso GetAxisLetterStringFromPcdId(ccd.PcdId) = GetAxisLetterStringFromPcdId(charData.PcdId) Then
                Return ccd
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "Code to create collections of new, modified or removed characteristic data"
    ' Hint for variables in table colNewCharacteristicData, colModifiedCharacteristicData
    ' and colRemovedCharacteristicData:
    ' We only need array element and the UID, serial number and program index
    ' The other variables/properties are directly read from the Sun in 
    ' myWeldetroData.CharacteristicList at the moment of modification.

    ' For the sake of faster excecution time, we manager the list of "New" characteristics
    ' separately. We can not do it for modified and removed characteristics because we
    ' don't know the amount of space needed in array

    Private Function CheckAddedCharacteristicDataList() As collectionCharacteristicsData
        Dim ResultColl As New collectionCharacteristicsData
        Dim newCharacteristicData As classCharacteristicData
        Dim existingCharacteristicData As classCharacteristicData
        Dim tmpCharacteristicData As classCharacteristicData
        Dim myPercent As Integer

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = myCurCharacteristicsCollection.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True

        ' verify if characteristics available in existing program file are also included 
        ' in arrCharacteristicsData
        For Each newCharacteristicData In myCurCharacteristicsCollection

            MyProgressBar.Value = MyProgressBar.Value + 1
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100
            UpdateStatusMessage(gRM.GetString("sCollectAddedCharacteristicData") & " (" & myPercent.ToString & "%)...")
            Application.DoEvents()

            ' special treatment for commands because the PCMM does not provide them 
            ' in a separate way and they max be changed quite often at any time.
            ' Therefore, we handle them in a different way!

            If newCharacteristicData.CmdCounter = 0 Then

                Continue For
            End If

            ' search for data in CharacteristicList
            existingCharacteristicData = CheckForExistingCharData(newCharacteristicData, myCharacteristicDataList)

            ' data is not in the existing program file yet
            If existingCharacteristicData Is Nothing Then
                ' new dimension detected

                ' search for New data in the existing collection => can come from different files!
                tmpCharacteristicData = myCurCharacteristicsCollection.SearchId(newCharacteristicData.PcdId)

                ' prepare data in the new collection (exclusively based on PcdId)
                ' only need to fill in few parameters, others are in general set by the SearchId code
                tmpCharacteristicData.FileNumber = "ALL"
                ' New items are numbered after those already in file "ALL" and after those
                ' collected earlier in this loop. For example, with 5 stored items in "ALL" and 2
                ' already collected, this gives "8". The key "ALL" must match the FileNumber set
                ' on the line above.
                tmpCharacteristicData.OrderInFile = CStr(myCharacteristicDataList.SearchItem("ALL").Count + 1 + ResultColl.Count)
                ' Every new record gets the stored list's count as CmdCounter. That is not 0
                ' whenever the stored list has items.
                tmpCharacteristicData.CmdCounter = myCharacteristicDataList.Count
                tmpCharacteristicData.Selected = True
                ResultColl.Add(tmpCharacteristicData)
            End If
        Next

        ' restore progress bar, define the status message labels
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'enable menu and toolbars
        UnlockMainWindow()

        Return ResultColl

    End Function

    ' Hint for variables in table ColRemovedCharacteristicData:
    ' We only need array element and the UID, serial number and program index
    ' The other variables/properties can be directly read from the Sun in 
    ' myWeldetroData.CharacteristicList
    Private Function CheckRemovedCharacteristicDataList() As collectionCharacteristicsData
        Dim i As Integer
        Dim ResultColl As New collectionCharacteristicsData
        Dim existingCharacteristicData As classCharacteristicData
        Dim newCharacteristicData As classCharacteristicData
        Dim myPercent As Integer

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = myCharacteristicDataList.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True

        ' verify if characteristics available in existing program file are also available 
        ' in arrCharacteristicsData
        For i = 1 To myCharacteristicDataList.Count - 1

            MyProgressBar.Value = MyProgressBar.Value + 1
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100
            UpdateStatusMessage(gRM.GetString("sCollectRemovedCharacteristicData") & " (" & myPercent.ToString & "%)...")
            Application.DoEvents()

            existingCharacteristicData = myCharacteristicDataList.Item(i)

            ' search for data in CharacteristicList
            newCharacteristicData = CheckForExistingCharData(existingCharacteristicData, myCurCharacteristicsCollection)

            ' data is not in the existing program file yet
            If newCharacteristicData Is Nothing Then
                ' dimension in existing program (WeldeTroData CharDataList) was removed
                ' prepare data in the new collection
                existingCharacteristicData.FileNumber = existingCharacteristicData.FileNumber
                existingCharacteristicData.OrderInFile = existingCharacteristicData.OrderInFile
                ' Selected is set on the record held in myCharacteristicDataList itself, so the
                ' stored list is changed as well.
                existingCharacteristicData.Selected = True
                ResultColl.Add(existingCharacteristicData)
            End If
        Next

        ' restore progress bar, define the status message labels
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'enable menu and toolbars
        UnlockMainWindow()

        Return ResultColl

    End Function

    ' Hint for variables in table CollModifiedCharacteristicData:
    ' We need array element and the UID, serial number and program index
    ' The other variables/properties can be directly read from Mysun.CharList which 
    ' contains latest data available from the file and which will then update the 
    ' Weldetro file.
    Private Function CheckModifiedCharacteristicDataList() As collectionCharacteristicsData
        Dim ResultColl As New collectionCharacteristicsData
        Dim existingCharacteristicData As classCharacteristicData
        Dim newCharacteristicData As classCharacteristicData
        Dim myPercent As Integer
        Dim CharDataStatus As CharDataStatus

        ' prevent User from playing with the main screen
        LockDownMainWindow()

        Cursor = Cursors.WaitCursor
        MyProgressBar.Maximum = myCharacteristicDataList.Count
        MyProgressBar.Value = 0
        MyProgressBar.Visible = True

        For Each existingCharacteristicData In myCharacteristicDataList
            MyProgressBar.Value = MyProgressBar.Value + 1
            myPercent = (CDbl(MyProgressBar.Value) / CDbl(MyProgressBar.Maximum)) * 100

            UpdateStatusMessage(gRM.GetString("sCollectModifiedCharacteristicData") & " (" & myPercent.ToString & "%)...")
            Application.DoEvents()

            ' special treatment for commands because the PCMM does not provide them 
            ' in a separate way and they max be changed quite often at any time.
            ' Therefore, we handle them in a different way!

            If existingCharacteristicData.CmdCounter = 0 Then
                Continue For
            End If

            ' search for data in CharacteristicList 
            newCharacteristicData = CheckForExistingCharData(existingCharacteristicData, myCurCharacteristicsCollection)

            ' data was found => check if there are differences (nominal, tolerances etc.)
            ' Hint: the UID could be also modified
            If newCharacteristicData IsNot Nothing Then
                ' Unlike CheckModifiedCharacteristicsData, this test has no IsNot Nothing guards,
                ' so a value that became Nothing also counts as a change. Every changed record is
                ' collected instead of stopping at the first one.
                If Not (existingCharacteristicData.Nominal = newCharacteristicData.Nominal) Or Not (existingCharacteristicData.LTol = newCharacteristicData.LTol) _
                    Or Not (existingCharacteristicData.UTol = newCharacteristicData.UTol) Or Not (existingCharacteristicData.UID = newCharacteristicData.UID) _
                    Or Not (existingCharacteristicData.Feat1 = newCharacteristicData.Feat1) Or Not (existingCharacteristicData.Feat2 = newCharacteristicData.Feat2) _
                    Or Not (existingCharacteristicData.Feat3 = newCharacteristicData.Feat3) Or Not (existingCharacteristicData.PcdId = newCharacteristicData.PcdId) Then


                    ' prepare data in the new collection
                    newCharacteristicData.FileNumber = existingCharacteristicData.FileNumber
                    newCharacteristicData.OrderInFile = existingCharacteristicData.OrderInFile
                    newCharacteristicData.Selected = True

                    ' The app will set differences between characteristic in datamodel in measurement file
                    'and the characteristic on catalog side
                    CharDataStatus = New CharDataStatus
                    If Not (existingCharacteristicData.Nominal = newCharacteristicData.Nominal) Then
                        CharDataStatus.NominalValueChanged = True
                    End If
                    If Not (existingCharacteristicData.LTol = newCharacteristicData.LTol) Then
                        CharDataStatus.LowerToleranceValueChanged = True
                    End If
                    If Not (existingCharacteristicData.UTol = newCharacteristicData.UTol) Then
                        CharDataStatus.UpperToleranceValueChanged = True
                    End If
                    If Not (existingCharacteristicData.PcdId = newCharacteristicData.PcdId) Then
                        CharDataStatus.PcdIDChanged = True
                    End If
                    If Not (existingCharacteristicData.Feat1 = newCharacteristicData.Feat1) Then
                        CharDataStatus.Feat1Changed = True
                    End If
                    If Not (existingCharacteristicData.Feat2 = newCharacteristicData.Feat2) Then
                        CharDataStatus.Feat2Changed = True
                    End If
                    If Not (existingCharacteristicData.Feat3 = newCharacteristicData.Feat3) Then
                        CharDataStatus.Feat3Changed = True
                    End If

                    'Data linked to changes stored in the tag property of the object to speed understanding
                    newCharacteristicData.Tag = CharDataStatus

                    ResultColl.Add(newCharacteristicData)

                End If
            End If
        Next

        ' restore progress bar, define the status message labels
        MyProgressBar.Value = 0
        MyProgressBar.Visible = False

        UpdateStatusMessage("")

        ' common cleanup section before leaving the Sub
        Cursor = Cursors.Default

        'enable menu and toolbars
        UnlockMainWindow()

        Return ResultColl

    End Function
#End Region

#End Region

End Class
