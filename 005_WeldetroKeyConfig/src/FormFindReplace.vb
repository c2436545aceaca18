' Provides a find/replace dialog that searches the cells of a DataGridView on its parent form and
' keeps recent search and replacement texts in history files. The constructor records the parent,
' the mode and the grid type. Load then fills the history combo boxes, builds the Look-in list,
' lays out the window and creates the FindReplaceManager that does the searching. Find Next,
' Replace and Replace All first move a changed text to the top of its history and rewrite that
' file, then pass the trimmed texts and the option checkboxes to the manager for the grid chosen
' by GetActiveDataGridView. Option Compare Text makes every = and <> string comparison in this
' file case-insensitive, which decides what counts as a repeated or duplicate history entry.
Option Compare Text

Imports PcdWeldetro_ObjectLibrary
Imports System.IO

Public Class FormFindReplace
#Region "Class member variants"
    Private m_ParentWindow As Form = Nothing
    Private m_FindItemFileName As String = String.Empty
    Private m_ReplaceItemFileName As String = String.Empty
    ''' <summary>
    ''' Holds the text most recently recorded into the find history, so searching again for the same
    ''' text (ignoring case) neither reorders the list nor rewrites the file.
    ''' </summary>
    Private m_LastFindItem As String = String.Empty
    ''' <summary>
    ''' Starts empty and is not seeded from the history on Load, unlike the find counterpart.
    ''' </summary>
    Private m_LastReplaceItem As String = String.Empty
    Private m_FindReplaceManager As FindReplaceManager = Nothing
    Private m_FocusedItemColor As Color = Color.LightGreen
    ''' <summary>
    ''' The manager reads this colour once, when Load constructs it, so the property must be set
    ''' before the form is shown to have any effect.
    ''' </summary>
    Public Property FocusedItemColor() As Color
        Get
            Return m_FocusedItemColor
        End Get
        Set(ByVal value As Color)
            m_FocusedItemColor = value
        End Set
    End Property
    ''' <summary>
    ''' Decides only which layout Load shows first; the toolbar buttons switch layouts afterwards.
    ''' </summary>
    Private m_FindMode As FindReplaceModeEnum = FindReplaceModeEnum.FindMode
    ''' <summary>
    ''' Chooses which parent form type is assumed and which Look-in entries and grids are offered.
    ''' </summary>
    Private m_FindDataGridViewType As FindDateGirdViewTypeEnum = FindDateGirdViewTypeEnum.WELDETROData
#End Region
    ''' <summary>
    ''' parentWindow must be a frmMain for WELDETROData and a frmKFieldSetup otherwise. The later casts
    ''' to those types fail at run time for any other form.
    ''' </summary>
    Public Sub New(ByRef parentWindow As Form, ByVal findMode As FindReplaceModeEnum, ByVal dataGridViewType As FindDateGirdViewTypeEnum)
        InitializeComponent()
        m_ParentWindow = parentWindow
        ' Both history files live in this folder, which is created on demand so the later
        ' StreamWriter calls have a directory to write into.
        Dim strFindReplaceHistoryFilePath As String = FileManager.GetSystemVisibleDataPath() & "\TemporaryFiles"
        If Not Directory.Exists(strFindReplaceHistoryFilePath) Then
            Directory.CreateDirectory(strFindReplaceHistoryFilePath)
        End If
        m_FindItemFileName = strFindReplaceHistoryFilePath & "\FindItems.history"
        m_ReplaceItemFileName = strFindReplaceHistoryFilePath & "\ReplaceItems.history"
        m_FindMode = findMode
        m_FindDataGridViewType = dataGridViewType
    End Sub

    Private Sub InitializeLookInComboBox()
        cboLookin.Items.Clear()
        If m_FindDataGridViewType = FindDateGirdViewTypeEnum.WELDETROData Then
            ' Index 0 is the characteristics group and index 1 the part group;
            ' GetActiveDataGridView and the K2001 checks depend on this order.
            Dim frmParent As frmMain = m_ParentWindow
            cboLookin.Items.Add(frmParent.Group_CharacteristicsData.Text)
            cboLookin.Items.Add(frmParent.Group_PartData.Text)
        Else
            cboLookin.Items.Add("K-Field Data")
        End If
    End Sub

    Private Sub InitializeHelpProvider()
        ' Initialize HelpProvider
        HelpProviderFindReplace.HelpNamespace = My.Forms.frmMain.GetHelpFullFileName()
        HelpProviderFindReplace.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderFindReplace.SetHelpKeyword(Me, "Editing_the_Q-DAS_Data_File.htm")
    End Sub

    Private Sub InitializeUIFont()
        'Available in Chinese language
        If gsLanguage = "zh-CHS" Then
            ToolStripFindReplace.Font = New Font("Microsoft YaHei", 9)

            grpFindWhat.Font = New Font("Microsoft YaHei", 9)
            cboFindWhat.Font = New Font("Microsoft YaHei", 9)

            grpReplaceWith.Font = New Font("Microsoft YaHei", 9)

            grpLookin.Font = New Font("Microsoft YaHei", 9)
            cboLookin.Font = New Font("Microsoft YaHei", 9)

            grpFindOptions.Font = New Font("Microsoft YaHei", 9)
            chkMatchCase.Font = New Font("Microsoft YaHei", 9)
            chkMatchWholeWord.Font = New Font("Microsoft YaHei", 9)
            chkSearchUp.Font = New Font("Microsoft YaHei", 9)

            btnFindNext.Font = New Font("Microsoft YaHei", 9)
            btnReplace.Font = New Font("Microsoft YaHei", 9)
            btnReplaceAll.Font = New Font("Microsoft YaHei", 9)
            btnClose.Font = New Font("Microsoft YaHei", 9)
        End If
    End Sub

    Private Sub FormFindReplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeHelpProvider()

        InitializeUIFont()

        FillComboBoxItemsWithHistoryFile(m_FindItemFileName, cboFindWhat)
        FillComboBoxItemsWithHistoryFile(m_ReplaceItemFileName, cboReplaceWith)

        ' The history's top entry becomes the current search text and counts as already recorded.
        If cboFindWhat.Items.Count > 0 Then
            cboFindWhat.SelectedIndex = 0
            m_LastFindItem = cboFindWhat.Text
        End If

        InitializeLookInComboBox()
        ' InitializeLookInComboBox adds at least one entry in either branch, so index 0 always
        ' exists here.
        cboLookin.SelectedIndex = 0

        ' The find layout is always applied first and shrinks the window by the replace group's
        ' height plus 6; replace mode then grows it by the same amount, so the replace layout ends
        ' at the height the window had before Load.
        UpdateWindowByQuickFind()
        If m_FindMode = FindReplaceModeEnum.ReplaceMode Then
            QuickFindButton.Checked = False
            QuickReplaceButton.Checked = True
            UpdateWindowByQuickReplace()
        End If

        Me.ActiveControl = cboFindWhat

        ' Created last; FormClosed calls ResetStatus on this instance.
        m_FindReplaceManager = New FindReplaceManager(m_FocusedItemColor)
    End Sub

    Private Sub FormFindReplace_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        m_FindReplaceManager.ResetStatus()
    End Sub

    'Shortcuts for [Find Next] function: F3 and SHIFT+F3
    Private Sub FormFindReplace_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' KeyCode ignores modifier keys, so SHIFT+F3 also reaches FindNext; the search direction
        ' still comes from chkSearchUp.
        If e.KeyCode = Keys.F3 Then FindNext()
    End Sub

    ''' <summary>
    ''' Keeps a most-recent-first list of at most 20 entries: existing copies are dropped first, and
    ''' only if 20 still remain is the oldest (last) entry removed. Example: with 20 entries and a
    ''' new text, index 19 is removed and the text is inserted at 0, leaving 20; if the text was
    ''' already present, the count drops to 19 and nothing else is removed.
    ''' </summary>
    Private Sub InsertNewItemToComboBox(ByVal newItem As String, ByRef cbo As ComboBox)
        RemoveItemOutOfComboBox(newItem, cbo)
        If cbo.Items.Count >= 20 Then
            cbo.Items.RemoveAt(cbo.Items.Count - 1)
        End If
        cbo.Items.Insert(0, newItem)
        cbo.Text = newItem
    End Sub

    Private Sub RemoveItemOutOfComboBox(ByVal removedItem As String, ByRef cbo As ComboBox)
        Dim itemCount As Integer = cbo.Items.Count
        Dim cboStr As String

        ' Walks from the last index down so removals do not shift entries not yet visited.
        For i As Integer = 0 To itemCount - 1
            cboStr = CStr(cbo.Items(itemCount - 1 - i))
            If cboStr = removedItem Then
                cbo.Items.Remove(cboStr)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Each line is inserted at index 0, so the file's last line becomes the top entry;
    ''' SaveComboBoxItemToHistoryFile writes in the matching reverse order so a save/load round trip
    ''' keeps the list order.
    ''' </summary>
    Private Sub FillComboBoxItemsWithHistoryFile(ByVal FileName As String, ByRef cbo As ComboBox)
        If Not File.Exists(FileName) Then
            Return
        End If
        Dim sr As New StreamReader(FileName)
        While Not sr.EndOfStream
            Dim currentItem As String = sr.ReadLine
            ' Blank lines are skipped, so an empty replacement text saved to the history does not
            ' come back on the next load.
            If currentItem <> String.Empty Then
                cbo.Items.Insert(0, currentItem)
            End If
        End While
        sr.Close()
    End Sub


    ''' <summary>
    ''' The file is overwritten, writing the bottom entry first and the top entry last.
    ''' </summary>
    Private Sub SaveComboBoxItemToHistoryFile(ByVal cbo As ComboBox, ByVal FileName As String)
        Dim comboBoxItem As String
        Dim sw As New StreamWriter(FileName)
        comboBoxItem = String.Empty

        For i As Integer = 0 To cbo.Items.Count - 1
            comboBoxItem = CStr(cbo.Items(cbo.Items.Count - 1 - i))
            sw.WriteLine(comboBoxItem)
        Next
        sw.Close()
    End Sub

    Public Sub FindNext()
        If cboFindWhat.Text.Trim = String.Empty Then
            Exit Sub
        End If

        ' History keeps the untrimmed text, while the search below uses the trimmed text.
        If cboFindWhat.Text <> m_LastFindItem Then
            InsertNewItemToComboBox(cboFindWhat.Text, cboFindWhat)
            SaveComboBoxItemToHistoryFile(cboFindWhat, m_FindItemFileName)
            m_LastFindItem = cboFindWhat.Text
        End If

        Dim dgvFind As DataGridView = GetActiveDataGridView()
        ' The colon places EndEdit inside the single-line If, so it runs only when the manager
        ' reports no further match, after the message box is closed.
        If Not m_FindReplaceManager.FindNext(cboFindWhat.Text.Trim, New FindOptions(chkMatchCase.Checked, chkMatchWholeWord.Checked, chkSearchUp.Checked), dgvFind) Then MessageBox.Show(gRM.GetString("sFindReachStartPoint"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK, MessageBoxIcon.Information) : dgvFind.EndEdit()
    End Sub

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        FindNext()
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        If cboFindWhat.Text.Trim = String.Empty Then
            Exit Sub
        End If

        ' The replacement text may be empty, which allows replacing with nothing; an empty text is
        ' recorded only when the previous replacement was non-empty, because m_LastReplaceItem
        ' starts empty.
        If cboReplaceWith.Text <> m_LastReplaceItem Then
            InsertNewItemToComboBox(cboReplaceWith.Text, cboReplaceWith)
            SaveComboBoxItemToHistoryFile(cboReplaceWith, m_ReplaceItemFileName)
            m_LastReplaceItem = cboReplaceWith.Text
        End If

        ' Both texts are trimmed, so leading and trailing spaces typed in either box never take
        ' part in the replacement.
        m_FindReplaceManager.Replace(cboFindWhat.Text.Trim, cboReplaceWith.Text.Trim, New FindOptions(chkMatchCase.Checked, chkMatchWholeWord.Checked, chkSearchUp.Checked), GetActiveDataGridView)

        If gValidateManualInput Then
            ' After a replace, only the characteristics grid of the WELDETRO data is checked for K2001
            ' duplicates, and only when manual input validation is on.
            If m_FindDataGridViewType = FindDateGirdViewTypeEnum.WELDETROData And cboLookin.SelectedIndex = 0 Then
                Dim frmParent As frmMain = m_ParentWindow
                frmParent.VerifyDuplicationsForK2001()
            End If
        End If
    End Sub

    Private Function GetActiveDataGridView() As DataGridView
        Dim dgvActive As DataGridView = Nothing
        If m_FindDataGridViewType = FindDateGirdViewTypeEnum.WELDETROData Then
            ' The assignment converts the stored Form to the concrete parent type, whose grids are
            ' then read directly.
            Dim frmParent As frmMain = m_ParentWindow
            If cboLookin.SelectedIndex = 0 Then
                dgvActive = frmParent.dgvCharacteristicsData
            Else
                dgvActive = frmParent.dgvPartData
            End If
        Else
            Dim frmKFieldParent As frmKFieldSetup = m_ParentWindow
            dgvActive = frmKFieldParent.dgvKFieldList
        End If
        Return dgvActive
    End Function

    Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        If cboFindWhat.Text.Trim = String.Empty Then
            Exit Sub
        End If

        If cboReplaceWith.Text <> m_LastReplaceItem Then
            InsertNewItemToComboBox(cboReplaceWith.Text, cboReplaceWith)
            SaveComboBoxItemToHistoryFile(cboReplaceWith, m_ReplaceItemFileName)
            m_LastReplaceItem = cboReplaceWith.Text
        End If

        ' The returned count is only shown to the user after the optional K2001 duplicate check.
        Dim counter As Integer = m_FindReplaceManager.ReplaceAll(cboFindWhat.Text.Trim, cboReplaceWith.Text.Trim, New FindOptions(chkMatchCase.Checked, chkMatchWholeWord.Checked, chkSearchUp.Checked), GetActiveDataGridView)

        If gValidateManualInput Then
            If m_FindDataGridViewType = FindDateGirdViewTypeEnum.WELDETROData And cboLookin.SelectedIndex = 0 Then
                Dim frmParent As frmMain = m_ParentWindow
                frmParent.VerifyDuplicationsForK2001()
            End If
        End If

        ' The count fills the placeholder in the localized resource string.
        Dim resultReplace As String = String.Format(gRM.GetString("sHowManyItemsAreReplaced"), counter)
        MessageBox.Show(resultReplace, gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub QuickFindButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickFindButton.Click
        ' The layout updates change Height relative to its current value, so the layout already
        ' shown is not applied again.
        If QuickFindButton.Checked Then Exit Sub
        QuickFindButton.Checked = True
        QuickReplaceButton.Checked = False

        UpdateWindowByQuickFind()
    End Sub

    Private Sub QuickReplaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickReplaceButton.Click
        If QuickReplaceButton.Checked Then Exit Sub
        QuickReplaceButton.Checked = True
        QuickFindButton.Checked = False

        UpdateWindowByQuickReplace()
    End Sub

    Private Sub UpdateWindowByQuickFind()
        ' Buttons are hidden rather than removed; their positions are still updated below so a
        ' later switch to replace mode finds them in place.
        grpReplaceWith.Visible = False
        btnReplace.Visible = False
        btnReplaceAll.Visible = False

        'Calcute an appropriate size for UI adjustion
        Dim cy As Integer = grpReplaceWith.Height

        'Adjust appropriate location with a space interval 6
        grpLookin.Location = New Point(grpFindWhat.Left, grpFindWhat.Bottom + 6)
        ' Groups are stacked 6 pixels apart and the button row sits 12 pixels below the options
        ' group.
        grpFindOptions.Location = New Point(grpFindWhat.Left, grpLookin.Bottom + 6)
        btnFindNext.Location = New Point(btnFindNext.Left, grpFindOptions.Bottom + 12)
        btnReplace.Location = New Point(btnReplace.Left, grpFindOptions.Bottom + 12)
        btnReplaceAll.Location = New Point(btnReplaceAll.Left, grpFindOptions.Bottom + 12)
        btnClose.Location = New Point(btnClose.Left, grpFindOptions.Bottom + 12)

        ' Example: with a replace group 50 pixels high, the window shrinks by 56, matching the gap
        ' the hidden group and its spacing left.
        Me.Height = Me.Height - cy - 6
    End Sub

    Private Sub UpdateWindowByQuickReplace()
        grpReplaceWith.Visible = True
        btnReplace.Visible = True
        btnReplaceAll.Visible = True

        'Calcute an appropriate size for UI adjustion
        Dim cy As Integer = grpReplaceWith.Height

        'Adjust appropriate location with a space interval 6
        grpLookin.Location = New Point(grpFindWhat.Left, grpReplaceWith.Bottom + 6)
        grpFindOptions.Location = New Point(grpFindWhat.Left, grpLookin.Bottom + 6)
        btnFindNext.Location = New Point(btnFindNext.Left, grpFindOptions.Bottom + 12)
        btnReplace.Location = New Point(btnReplace.Left, grpFindOptions.Bottom + 12)
        btnReplaceAll.Location = New Point(btnReplaceAll.Left, grpFindOptions.Bottom + 12)
        btnClose.Location = New Point(btnClose.Left, grpFindOptions.Bottom + 12)

        ' Adds back exactly what UpdateWindowByQuickFind removed; the Checked guards in the
        ' toolbar handlers stop the same layout from being applied twice and changing the height
        ' again.
        Me.Height = Me.Height + cy + 6
    End Sub

End Class
