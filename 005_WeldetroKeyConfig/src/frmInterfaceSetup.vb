' Edits the interface settings stored in Settings.XML under the system visible data path. On load,
' LoadSettings deserializes the file into a classWeldetroInterfaceSettings object. It then copies
' each property onto radio buttons, five file name segment combo boxes, a separator combo box and
' a checkbox. OK reads the controls back into a fresh settings object and serializes it to the
' same file. The index and text mappings in the two directions must stay mirror images, or a saved
' value reappears as a different choice.
Option Compare Text
Option Explicit On
Option Strict On

Public Class frmInterfaceSetup
    ''' <summary>
    ''' Lets the user pick the default folder and writes the chosen path into LabelDefaultFolder. OK
    ''' later saves that label text as DefaultFolder.
    ''' </summary>
    Private Sub ButtonSearchDefaultFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearchDefaultFolder.Click
        ' FolderBrowserDialog is a class, so this variable refers to the form's own
        ' FolderBrowserDialog1 component and not a copy. RootFolder, SelectedPath and
        ' ShowNewFolderButton set here stay set for later clicks.
        Dim myFolderBrowserDialog1 As FolderBrowserDialog = FolderBrowserDialog1

        'Without setting a default folder the dialog starts in the "My Documents" folder
        'By using the error event you can avoid it, with the danger to catch any other error
        'Therefore the code below deals with any default folder
        'Is there a display text ?
        If LabelDefaultFolder.Text = "" Then
            ' With no stored path, the browse tree starts at the computer level, so every drive is
            ' reachable from the first view.
            myFolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Else
            ' A non-empty label preselects that path, so the dialog opens where the previous
            ' choice was.
            myFolderBrowserDialog1.SelectedPath = LabelDefaultFolder.Text
        End If

        myFolderBrowserDialog1.ShowNewFolderButton = True
        myFolderBrowserDialog1.ShowDialog()

        ' Until OK copies it into the settings object, the label is the only place that holds the
        ' chosen path.
        LabelDefaultFolder.Text = myFolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' Keeps the folder label and browse button usable only while the default folder option is
    ''' chosen. Radio buttons raise CheckedChanged both when they become checked and when they
    ''' become unchecked. So this one handler also disables the pair when another folder option is
    ''' picked.
    ''' </summary>
    Private Sub RadioButtonDefaultFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDefaultFolder.CheckedChanged
        If RadioButtonDefaultFolder.Checked Then
            LabelDefaultFolder.Enabled = True
            ButtonSearchDefaultFolder.Enabled = True
        Else
            LabelDefaultFolder.Enabled = False
            ButtonSearchDefaultFolder.Enabled = False
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Builds a new settings object instead of editing the one shown at load. Any property
        ' whose controls match no branch below keeps the new object's initial value, not the value
        ' that was loaded.
        Dim WeldetroInterfaceSettings As New PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings

        'Set the values
        If RadioButtonPartProgramFolder.Checked Then
            ' The first checked folder button wins. If none of the three is checked, FolderSetting
            ' is not assigned.
            WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.PartProgramFolder
        ElseIf RadioButtonUserInterface.Checked Then
            WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.UserInterface
        ElseIf RadioButtonDefaultFolder.Checked Then
            WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.DefaultFolder
        End If

        ' DefaultFolder is saved from the label even when another folder option is selected. A
        ' browsed path is therefore kept and shown again next time, even while it is not in use.
        WeldetroInterfaceSettings.DefaultFolder = LabelDefaultFolder.Text

        If RadioButtonAppend.Checked Then
            ' The first checked write-mode button wins. With none of the four checked,
            ' WriteFileMode keeps its initial value.
            WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.Append
        ElseIf RadioButtonCountUp.Checked Then
            WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.CountUp
        ElseIf RadioButtonOneFilePerMeasurement.Checked Then
            WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.OneFilePerMeasurement
        ElseIf RadioButtonOneFilePerJob.Checked Then
            WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.OneFilePerJob
        End If

        ' When neither radio button is checked, WeldetroFileType is left at the new object's initial
        ' value.
        If RadioButtonDFQ.Checked Then
            WeldetroInterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ
        ElseIf RadioButtonDfdDfx.Checked Then
            WeldetroInterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFD_DFX
        End If

        If RadioButtonAttribute255.Checked Then
            WeldetroInterfaceSettings.Attribute = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumAttribute.A_255
        ElseIf RadioButtonAttribute256.Checked Then
            WeldetroInterfaceSettings.Attribute = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumAttribute.A_256
        End If

        ' Copies the checkbox state straight across, True for checked and False otherwise.
        If CheckBoxUse4DigitsCounter.Checked Then
            WeldetroInterfaceSettings.Use4DigitsCounter = True
        Else
            WeldetroInterfaceSettings.Use4DigitsCounter = False
        End If

        ' The three file name rule flags are set as a group, so after a save exactly one of them
        ' is True. If none of the buttons is checked, all three keep their initial values.
        ' LoadSettings reads them back with InterfaceFileNameRule taking priority.
        If RadioButtonInterfaceFileNameRule.Checked Then
            WeldetroInterfaceSettings.InterfaceFileNameRule = True
            WeldetroInterfaceSettings.GMFileNameRule = False
            WeldetroInterfaceSettings.TracefieldFileNameRule = False
        ElseIf RadioButtonCustomFileNameRule.Checked Then
            WeldetroInterfaceSettings.InterfaceFileNameRule = False
            WeldetroInterfaceSettings.GMFileNameRule = True
            WeldetroInterfaceSettings.TracefieldFileNameRule = False
        ElseIf RadioButtonTraceFileName.Checked Then
            WeldetroInterfaceSettings.InterfaceFileNameRule = False
            WeldetroInterfaceSettings.GMFileNameRule = False
            WeldetroInterfaceSettings.TracefieldFileNameRule = True
        End If

        ' Combo box positions map to EnumFileName values by index: 0 Empty, 1 HH_MM, 2 Time_, 3
        ' MM, 4 MM_DD, 5 MM_DD_HH_MM_SS. This order must match both the item order in the combo
        ' boxes and the reverse mapping in LoadSettings. SelectedIndex is -1 when nothing is
        ' selected; that falls to Case Else and saves Empty, the same result as position 0.
        Select Case ComboBoxFileName1.SelectedIndex
            Case 0
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
            Case 1
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM
            Case 2
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
            Case 3
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM
            Case 4
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD
            Case 5
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS
            Case Else
                WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
        End Select

        ' Segments 2 to 5 repeat the segment 1 mapping. Changing the list of choices means editing
        ' all five blocks here and all five in LoadSettings.
        Select Case ComboBoxFileName2.SelectedIndex
            Case 0
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
            Case 1
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM
            Case 2
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
            Case 3
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM
            Case 4
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD
            Case 5
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS
            Case Else
                WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
        End Select

        Select Case ComboBoxFileName3.SelectedIndex
            Case 0
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
            Case 1
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM
            Case 2
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
            Case 3
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM
            Case 4
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD
            Case 5
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS
            Case Else
                WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
        End Select

        Select Case ComboBoxFileName4.SelectedIndex
            Case 0
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
            Case 1
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM
            Case 2
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
            Case 3
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM
            Case 4
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD
            Case 5
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS
            Case Else
                WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
        End Select

        Select Case ComboBoxFileName5.SelectedIndex
            Case 0
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
            Case 1
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM
            Case 2
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_
            Case 3
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM
            Case 4
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD
            Case 5
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS
            Case Else
                WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Empty
        End Select

        ' The separator is matched by its text, not its index, so a typed value works only if it
        ' equals one of the six strings. For example "__" saves TwoUnderlines, while "_ _", an
        ' empty box or a typed dot saves EnumSeparator.Empty. Option Compare Text makes these
        ' comparisons ignore case, which has no effect on hyphens and underlines.
        If ComboBoxSeparator.Text = "-" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneHyphen
        ElseIf ComboBoxSeparator.Text = "--" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoHyphens
        ElseIf ComboBoxSeparator.Text = "---" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeHyphens
        ElseIf ComboBoxSeparator.Text = "_" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneUnderline
        ElseIf ComboBoxSeparator.Text = "__" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoUnderlines
        ElseIf ComboBoxSeparator.Text = "___" Then
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeUnderlines
        Else
            WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.Empty
        End If

        'Save the settings
        Dim settignsFile As String
        ' This path must equal the one LoadSettings builds, or the saved settings will not appear
        ' the next time the dialog opens.
        settignsFile = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & _
                       "\Settings\Settings.XML"
        ' If serialization throws, the exception leaves this handler before Me.Close runs, so the
        ' dialog stays open.
        WeldetroInterfaceSettings.XMLSerializeInterfaceSettings(settignsFile)


        'Close this dialog
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without writing anything, so the settings file keeps whatever it held before the
    ''' dialog opened.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' OK, Cancel and the window's close box all end by closing the form, so this handler runs on
    ''' every exit and frmMain is made visible each time.
    ''' </summary>
    Private Sub frmInterfaceSetup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Show the frmDialogMain
        frmMain.Visible = True
    End Sub

    ''' <summary>
    ''' Binds F1 help for this form to a single topic page inside the help file whose path frmMain
    ''' supplies.
    ''' </summary>
    Private Sub InitializeHelpProvider()
        HelpProviderInterfaceSetup.HelpNamespace = frmMain.GetHelpFullFileName()
        HelpProviderInterfaceSetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderInterfaceSetup.SetHelpKeyword(Me, "Setting_Up_Interface_Options.htm")
    End Sub

    ''' <summary>
    ''' Switches the form to another font only for the zh-CHS language. Child controls that use the
    ''' inherited font follow it, and every other language keeps the designer font.
    ''' </summary>
    Private Sub InitializeUIFont()
        ' Option Compare Text makes this comparison case-insensitive, so a gsLanguage value
        ' differing only in letter case also matches.
        If gsLanguage = "zh-CHS" Then
            Me.Font = New Drawing.Font("Microsoft YaHei", 9)
        End If
    End Sub

    ''' <summary>
    ''' Puts the stored settings into the controls first, then attaches help and adjusts the font.
    ''' </summary>
    Private Sub frmInterfaceSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.StartPosition = FormStartPosition.CenterScreen

        'Load and retrieve the settings file
        LoadSettings()

        InitializeHelpProvider()

        InitializeUIFont()
    End Sub

    ''' <summary>
    ''' Reads Settings.XML from the same path ButtonOK_Click writes and pushes every stored value
    ''' onto the controls. When a stored enum value matches no branch, most controls are left in
    ''' their designer state. The segment combo boxes instead fall back to position 0, and the
    ''' separator to empty text.
    ''' </summary>
    Private Sub LoadSettings()
        Dim WeldetroInterfaceSettings As New PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings

        'Load the settings...
        Dim settignsFile As String
        settignsFile = PcdWeldetro_ObjectLibrary.FileManager.GetSystemVisibleDataPath & _
                       "\Settings\Settings.XML"
        ' The deserialized object replaces the instance created above, and every value shown below
        ' comes from it.
        WeldetroInterfaceSettings = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.XmlDeserializeInterfaceSettings(settignsFile)

        'Retrieve the values
        LabelDefaultFolder.Text = WeldetroInterfaceSettings.DefaultFolder

        ' Each branch sets all three folder buttons and both dependent controls explicitly.
        ' Assigning Checked a value it already has raises no CheckedChanged. So
        ' RadioButtonDefaultFolder_CheckedChanged alone cannot be relied on to enable or disable
        ' the label and browse button correctly.
        If WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.PartProgramFolder Then
            RadioButtonPartProgramFolder.Checked = True
            RadioButtonUserInterface.Checked = False
            RadioButtonDefaultFolder.Checked = False
            LabelDefaultFolder.Enabled = False
            ButtonSearchDefaultFolder.Enabled = False
        ElseIf WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.UserInterface Then
            RadioButtonPartProgramFolder.Checked = False
            RadioButtonUserInterface.Checked = True
            RadioButtonDefaultFolder.Checked = False
            LabelDefaultFolder.Enabled = False
            ButtonSearchDefaultFolder.Enabled = False
        ElseIf WeldetroInterfaceSettings.FolderSetting = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFolder.DefaultFolder Then
            RadioButtonPartProgramFolder.Checked = False
            RadioButtonUserInterface.Checked = False
            RadioButtonDefaultFolder.Checked = True
            LabelDefaultFolder.Enabled = True
            ButtonSearchDefaultFolder.Enabled = True
        End If

        ' Only the button matching the stored mode is set. If none matches, the four write-mode
        ' buttons keep their designer state.
        If WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.Append Then
            RadioButtonAppend.Checked = True
        ElseIf WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.CountUp Then
            RadioButtonCountUp.Checked = True
        ElseIf WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.OneFilePerMeasurement Then
            RadioButtonOneFilePerMeasurement.Checked = True
        ElseIf WeldetroInterfaceSettings.WriteFileMode = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWriteFileMode.OneFilePerJob Then
            RadioButtonOneFilePerJob.Checked = True
        End If

        ' Neither file type radio button is checked by the designer. If the loaded value matches
        ' neither, both stay unchecked, and a later OK leaves WeldetroFileType at the new object's
        ' initial value.
        If WeldetroInterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFQ Then
            RadioButtonDFQ.Checked = True
        ElseIf WeldetroInterfaceSettings.WeldetroFileType = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumWeldetroFileType.DFD_DFX Then
            RadioButtonDfdDfx.Checked = True
        End If

        ' Any value other than A_255 shows as 256 here, while saving maps each radio button to
        ' its own value.
        If WeldetroInterfaceSettings.Attribute = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumAttribute.A_255 Then
            RadioButtonAttribute255.Checked = True
        Else
            RadioButtonAttribute256.Checked = True
        End If

        ' The first True flag wins: if InterfaceFileNameRule and GMFileNameRule are both True,
        ' only the interface rule button is checked. Checking RadioButtonInterfaceFileNameRule
        ' while it is unchecked raises its CheckedChanged handler, which enables grpFileNameRule.
        If WeldetroInterfaceSettings.InterfaceFileNameRule = True Then
            RadioButtonInterfaceFileNameRule.Checked = True
        ElseIf WeldetroInterfaceSettings.GMFileNameRule = True Then
            RadioButtonCustomFileNameRule.Checked = True
        ElseIf WeldetroInterfaceSettings.TracefieldFileNameRule = True Then
            RadioButtonTraceFileName.Checked = True
        End If

        ' Reverses the index mapping in ButtonOK_Click, and Empty or any unknown value selects
        ' position 0. For example, a stored MM_DD selects index 4, and saving without changes
        ' writes MM_DD back. Segments 2 to 5 follow the same pattern.
        If WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM Then
            ComboBoxFileName1.SelectedIndex = 1
        ElseIf WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_ Then
            ComboBoxFileName1.SelectedIndex = 2
        ElseIf WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM Then
            ComboBoxFileName1.SelectedIndex = 3
        ElseIf WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD Then
            ComboBoxFileName1.SelectedIndex = 4
        ElseIf WeldetroInterfaceSettings.FileNameSegment1 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS Then
            ComboBoxFileName1.SelectedIndex = 5
        Else
            ComboBoxFileName1.SelectedIndex = 0
        End If

        If WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM Then
            ComboBoxFileName2.SelectedIndex = 1
        ElseIf WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_ Then
            ComboBoxFileName2.SelectedIndex = 2
        ElseIf WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM Then
            ComboBoxFileName2.SelectedIndex = 3
        ElseIf WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD Then
            ComboBoxFileName2.SelectedIndex = 4
        ElseIf WeldetroInterfaceSettings.FileNameSegment2 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS Then
            ComboBoxFileName2.SelectedIndex = 5
        Else
            ComboBoxFileName2.SelectedIndex = 0
        End If

        If WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM Then
            ComboBoxFileName3.SelectedIndex = 1
        ElseIf WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_ Then
            ComboBoxFileName3.SelectedIndex = 2
        ElseIf WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM Then
            ComboBoxFileName3.SelectedIndex = 3
        ElseIf WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD Then
            ComboBoxFileName3.SelectedIndex = 4
        ElseIf WeldetroInterfaceSettings.FileNameSegment3 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS Then
            ComboBoxFileName3.SelectedIndex = 5
        Else
            ComboBoxFileName3.SelectedIndex = 0
        End If

        If WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM Then
            ComboBoxFileName4.SelectedIndex = 1
        ElseIf WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_ Then
            ComboBoxFileName4.SelectedIndex = 2
        ElseIf WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM Then
            ComboBoxFileName4.SelectedIndex = 3
        ElseIf WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD Then
            ComboBoxFileName4.SelectedIndex = 4
        ElseIf WeldetroInterfaceSettings.FileNameSegment4 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS Then
            ComboBoxFileName4.SelectedIndex = 5
        Else
            ComboBoxFileName4.SelectedIndex = 0
        End If

        If WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.HH_MM Then
            ComboBoxFileName5.SelectedIndex = 1
        ElseIf WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.Time_ Then
            ComboBoxFileName5.SelectedIndex = 2
        ElseIf WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM Then
            ComboBoxFileName5.SelectedIndex = 3
        ElseIf WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD Then
            ComboBoxFileName5.SelectedIndex = 4
        ElseIf WeldetroInterfaceSettings.FileNameSegment5 = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumFileName.MM_DD_HH_MM_SS Then
            ComboBoxFileName5.SelectedIndex = 5
        Else
            ComboBoxFileName5.SelectedIndex = 0
        End If

        ' Writes the separator as the exact text the OK handler matches against. Empty clears the
        ' box, and an empty box saves back as Empty, so the value round-trips unchanged.
        If WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneHyphen Then
            ComboBoxSeparator.Text = "-"
        ElseIf WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoHyphens Then
            ComboBoxSeparator.Text = "--"
        ElseIf WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeHyphens Then
            ComboBoxSeparator.Text = "---"
        ElseIf WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.OneUnderline Then
            ComboBoxSeparator.Text = "_"
        ElseIf WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.TwoUnderlines Then
            ComboBoxSeparator.Text = "__"
        ElseIf WeldetroInterfaceSettings.FileNameSeparator = PcdWeldetro_ObjectLibrary.classWeldetroInterfaceSettings.EnumSeparator.ThreeUnderlines Then
            ComboBoxSeparator.Text = "___"
        Else
            ComboBoxSeparator.Text = ""
        End If

        ' Copies the stored counter flag onto the checkbox, the reverse of the assignment in
        ' ButtonOK_Click.
        If WeldetroInterfaceSettings.Use4DigitsCounter = True Then
            CheckBoxUse4DigitsCounter.Checked = True
        Else
            CheckBoxUse4DigitsCounter.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Enables grpFileNameRule only while the interface file name rule is checked and disables it
    ''' when either other rule is chosen. The Handles clause wires this handler only to
    ''' RadioButtonInterfaceFileNameRule, so sender is that button. Option Strict On requires the
    ''' explicit CType before Checked can be read.
    ''' </summary>
    Private Sub RadioButtonInterfaceFileNameRule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonInterfaceFileNameRule.CheckedChanged
        Dim RBtn As RadioButton
        RBtn = CType(sender, RadioButton)
        grpFileNameRule.Enabled = RBtn.Checked
    End Sub
End Class
