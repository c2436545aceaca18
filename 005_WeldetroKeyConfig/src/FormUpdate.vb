Option Compare Text

Imports System.Windows.Forms

''' <summary>
''' This dialog lists differences between the part program and the data file and applies the chosen
''' ones to the main form's data.
''' </summary>
Public Class FormUpdate
    Private m_ParentForm As frmMain = Nothing

    Public Sub New(ByRef parentForm As frmMain)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_ParentForm = parentForm

    End Sub

    Private Sub InitializeHelpProvider()

        ' Help comes from the main form's help file and opens on the update topic.
        HelpProviderUpdate.HelpNamespace = m_ParentForm.GetHelpFullFileName
        HelpProviderUpdate.SetHelpNavigator(Me, HelpNavigator.Topic)
        HelpProviderUpdate.SetHelpKeyword(Me, "Updating_the_Q-DAS_Data_File.htm")

    End Sub

    Private Sub InitializeUIFont()

        ' With Option Compare Text this language match ignores case. Other languages keep the
        ' designer fonts.
        If gsLanguage = "zh-CHS" Then
            lblItemsUpdated.Font = New Font("Microsoft YaHei", 9)
            lblFilter.Font = New Font("Microsoft YaHei", 9)
            cboFilterItem.Font = New Font("Microsoft YaHei", 9)
            lsvUpdatedItems.Font = New Font("Microsoft YaHei", 9)
            Label1.Font = New Font("Microsoft YaHei", 9)
            lsvHeaderInfoItems.Font = New Font("Microsoft YaHei", 9)
            btnCheckUpdate.Font = New Font("Microsoft YaHei", 9)
            btnUpdate.Font = New Font("Microsoft YaHei", 9)
            btnClose.Font = New Font("Microsoft YaHei", 9)
        End If

    End Sub

    Private Sub FormUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.InitializeHelpProvider()
        Me.InitializeUIFont()

        ' configure combo box
        Me.cboFilterItem.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' This is also raised when the Load handler sets SelectedIndex to 0, before any check has
    ''' filled the lists.
    ''' </summary>
    Private Sub cboFilterItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilterItem.SelectedIndexChanged

        ' update list view per selected index
        Me.UpdateListView()

        ' update buttons status
        Me.UpdateButtonsStatus()

    End Sub

    Private Sub btnCheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckUpdate.Click

        ' Nothing is compared when the PC-DMIS objects cannot be set up.
        If Not m_ParentForm.InitializePcdmisObjects() Then
            Exit Sub
        End If

        ' check if weldetro data file matches with part program
        If gWeldetroDataFileName <> String.Empty Then
            ' The match is checked only when a data file is open. With no file the check goes
            ' ahead directly.
            If Not m_ParentForm.WeldetroDataFileMatchWithPartProgram Then
                MessageBox.Show(gRM.GetString("sNotMatchWithWeldetroDataFile"), gRM.GetString("sWeldetroConfigurator"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        ' set cursor to waiting cursor and display message
        m_ParentForm.UpdateStatusMessage(gRM.GetString("sCheckingUpdate"))

        ' initialization
        Dim addedCharacteristicList As New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
        Dim removedCharacteristicList As New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
        Dim modifiedCharacteristicList As New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData
        Dim curPartData As New PcdWeldetro_ObjectLibrary.classPartData
        Dim newPartData As New PcdWeldetro_ObjectLibrary.classPartData
        Dim headerItemList As New List(Of HeaderItem)

        ' compare total item count and get updated items
        m_ParentForm.PrepareForUpdatingData(addedCharacteristicList, removedCharacteristicList, modifiedCharacteristicList, headerItemList)

        ' configure and update listview lsvUpdatedItems
        Me.lsvUpdatedItems.AddedCharacteristicList = addedCharacteristicList
        ' Each check replaces the lists, so results from an earlier check are discarded.
        Me.lsvUpdatedItems.RemovedCharacteristicList = removedCharacteristicList
        Me.lsvUpdatedItems.ModifiedCharacteristicList = modifiedCharacteristicList
        Me.lsvHeaderInfoItems.HeaderItemList = headerItemList
        UpdateListView()

        ' update buttons status
        Me.UpdateButtonsStatus()

        ' set cursor to default cursor and display message
        m_ParentForm.UpdateStatusMessage(gRM.GetString("sCheckUpdateIsComplete"))

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        ' set cursor to busy cursor and display message
        m_ParentForm.UpdateStatusMessage(gRM.GetString("sUpdating"))

        ' initialize
        Dim dataListForAdding As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData = Nothing
        Dim dataListForRemoving As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData = Nothing
        Dim dataListForModifing As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData = Nothing
        Dim headerInfoDataList As List(Of HeaderItem) = Nothing


        ' get data to be updated
        Me.lsvUpdatedItems.GetSelectedItems(dataListForAdding, dataListForRemoving, dataListForModifing)
        ' The four lists start as Nothing and are filled by these calls from the current
        ' selection.
        Me.lsvHeaderInfoItems.GetSelectedItems(headerInfoDataList)

        ' add, remove, modify items as necessary
        m_ParentForm.RemoveItemsFromCharacteristicDataList(dataListForRemoving)
        ' Each change is applied to the main data first and then dropped from the pending list, so
        ' applied items no longer show and are not applied again on the next click.
        Me.lsvUpdatedItems.RemoveItemsFromDataList(dataListForRemoving, UpdateTypeEnum.Removed)
        m_ParentForm.AddNewItemsToCharacteristicDataList(dataListForAdding)
        Me.lsvUpdatedItems.RemoveItemsFromDataList(dataListForAdding, UpdateTypeEnum.Added)
        m_ParentForm.ModifyItemsOnCharacteristicDataList(dataListForModifing)
        Me.lsvUpdatedItems.RemoveItemsFromDataList(dataListForModifing, UpdateTypeEnum.Modified)
        m_ParentForm.ModifyItemsOnPartData(headerInfoDataList)
        Me.lsvHeaderInfoItems.RemoveSelectedItemsFromDataList()
        ' This lets the window repaint the status message between the longer steps.
        Application.DoEvents()

        ' update order in file for file number=all data in the datagridview
        m_ParentForm.UpdateOrderInFileForFileNumberAllInDataGridView()
        Application.DoEvents()

        ' update cmd counter for rows
        m_ParentForm.UpdateCmdCounterForRows()
        Application.DoEvents()

        ' update all items
        Me.lsvUpdatedItems.UpdateAllItems()
        Me.lsvHeaderInfoItems.UpdateAllItems()
        Me.UpdateButtonsStatus()

        ' set the parent form as "dirty"
        m_ParentForm.SetFileDirty(True)

        ' set cursor to default cursor and display message
        m_ParentForm.UpdateStatusMessage(gRM.GetString("sUpdateIsComplete"))

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()
        ' This clears the message left by the last check or update.
        m_ParentForm.UpdateStatusMessage(String.Empty)

    End Sub

    Private Sub UpdateListView()

        UpdateCharacteristicDataListView()
        UpdatePartDataListView()

    End Sub

    Private Sub UpdateCharacteristicDataListView()

        ' initialize
        Me.lsvUpdatedItems.Items.Clear()

        ' configure lsvUpdatedItems
        Select Case cboFilterItem.SelectedIndex
            ' These indices follow the four filter entries in designer order. Any other index
            ' leaves DisplayType unchanged.
            Case 0
                lsvUpdatedItems.DisplayType = DisplayTypeEnum.All
            Case 1
                lsvUpdatedItems.DisplayType = DisplayTypeEnum.Added
            Case 2
                lsvUpdatedItems.DisplayType = DisplayTypeEnum.Removed
            Case 3
                lsvUpdatedItems.DisplayType = DisplayTypeEnum.Modified
        End Select

        ' update lsvUpdatedItems
        Me.lsvUpdatedItems.UpdateAllItems()

    End Sub

    Private Sub UpdatePartDataListView()

        ' initialize
        Me.lsvHeaderInfoItems.Items.Clear()

        ' configure listview
        Me.lsvHeaderInfoItems.UpdateAllItems()

    End Sub

    Private Sub UpdateButtonsStatus()

        ' initialize buttons - btnUpdate
        btnUpdate.Enabled = Not lsvUpdatedItems.NoItemsSelected Or Not lsvHeaderInfoItems.NoItemsSelected

    End Sub


    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        lsvUpdatedItems.SelectAll()

        'update listview buttons status
        UpdateButtonsStatus()

    End Sub

    Private Sub UnselectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnselectAllToolStripMenuItem.Click

        lsvUpdatedItems.UnselectAll()

        ' update listview buttons status
        UpdateButtonsStatus()

    End Sub

    Private Sub ListView_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvUpdatedItems.ItemChecked, lsvHeaderInfoItems.ItemChecked

        ' update listview buttons status
        UpdateButtonsStatus()

    End Sub

    Private Sub ContextMenuStripUpdatedItems_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripUpdatedItems.Opening

        ' disable the menu if the list is empty
        If lsvUpdatedItems.Items.Count = 0 Then
            ' Cancelling stops the menu from opening when the list is empty; the Find state below
            ' is still set.
            e.Cancel = True
        End If

        ' enable or disable "Find" menu item based on the current selected item, for previously added item, "Find" menu item has to be disabled
        If lsvUpdatedItems.SelectedItems.Count = 1 Then
            ' Column 1 holds the localized update-type text, so this check depends on that column
            ' order and on the "sAddedItem" resource text. Option Compare Text makes the match
            ' case-insensitive.
            If lsvUpdatedItems.SelectedItems.Item(0).SubItems(1).Text.Trim = gRM.GetString("sAddedItem") Then
                FindToolStripMenuItem.Enabled = False
            Else
                FindToolStripMenuItem.Enabled = True
            End If
        Else
            FindToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click

        ' initialization
        Dim findReplaceManager As New FindReplaceManager(Nothing)

        ' get bubble Id from selected item on lsvUpdatedItems
        Dim bubbleId As String = lsvUpdatedItems.SelectedItems.Item(0).SubItems(3).Text.Trim

        ' move to the first item in the datagridview to avoid first character and bubble Id showing in the same column
        m_ParentForm.dgvCharacteristicsData.CurrentCell = m_ParentForm.dgvCharacteristicsData.Rows(0).Cells(0)

        ' find and select bubble Id
        findReplaceManager.FindNext(bubbleId, New FindOptions(True, True, False), m_ParentForm.dgvCharacteristicsData)

    End Sub

End Class
