' Shows three collections of characteristic data, for added, removed and modified entries, as
' check-box rows in one list view. Each row is colored by its group, labelled with the group, and
' the changed fields of an entry are drawn in a highlight color. Callers set the collections and
' DisplayType, then call UpdateAllItems, which clears the rows and refills them through FillItems.
' Each row's Tag holds its data object, whose Selected flag follows the check box through
' Item_Checked, SelectAll and UnselectAll. NoItemsSelected reads those flags, and GetSelectedItems
' splits the checked rows back into three new collections by their label text.
Option Compare Text

Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Drawing.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.ListViewItem
Imports System.Security.Permissions

Imports PcdWeldetro_ObjectLibrary
Imports PCDLRN

Public Class WeldetroUpdateListView
    Inherits ListView

    ''' <summary>
    ''' Source collections for the three groups. Each stays Nothing until set, and FillItems and
    ''' NoItemsSelected skip a Nothing collection.
    ''' </summary>
    Private m_AddedCharDataList As CollectionCharacteristicsData
    Private m_RemovedCharDataList As CollectionCharacteristicsData
    Private m_ModifiedCharDataList As CollectionCharacteristicsData

    ''' <summary>
    ''' Background colors per group. They are copied into each cell during FillItems, so a change
    ''' shows only after the next UpdateAllItems.
    ''' </summary>
    Private m_AddedItemColor As Color
    Private m_RemovedItemColor As Color
    Private m_ModifiedItemColor As Color
    ''' <summary>
    ''' Text color for the cells whose values the data's CharDataStatus marks as changed.
    ''' </summary>
    Private m_HightlightColorForModifiedItem As Color
    ''' <summary>
    ''' Chooses which groups UpdateAllItems shows, and defaults to All.
    ''' </summary>
    Private m_DisplayType As DisplayTypeEnum

    Public Sub New()
        MyBase.New()

        m_AddedCharDataList = Nothing
        m_RemovedCharDataList = Nothing
        m_ModifiedCharDataList = Nothing

        m_AddedItemColor = Color.LightPink
        m_RemovedItemColor = Color.LightCyan
        m_ModifiedItemColor = Color.LightYellow
        m_HightlightColorForModifiedItem = Color.Red

        m_DisplayType = DisplayTypeEnum.All
    End Sub

    ''' <summary>
    ''' The property is declared without a type, so it holds an Object. A value matching no case in
    ''' UpdateAllItems leaves the list empty after it is cleared.
    ''' </summary>
    Public Property DisplayType()
        Get
            Return m_DisplayType
        End Get
        Set(value)
            m_DisplayType = value
        End Set
    End Property

    Public Property ColorForAddedItem() As Color
        Get
            Return m_AddedItemColor
        End Get
        Set(ByVal value As Color)
            m_AddedItemColor = value
        End Set
    End Property

    Public Property ColorForRemovedItem() As Color
        Get
            Return m_RemovedItemColor
        End Get
        Set(ByVal value As Color)
            m_RemovedItemColor = value
        End Set
    End Property

    Public Property ColorForModifiedItem() As Color
        Get
            Return m_ModifiedItemColor
        End Get
        Set(ByVal value As Color)
            m_ModifiedItemColor = value
        End Set
    End Property

    Public Property ColorForHighlightedModifiedItem() As Color
        Get
            Return m_HightlightColorForModifiedItem
        End Get
        Set(ByVal value As Color)
            m_HightlightColorForModifiedItem = value
        End Set
    End Property

    ''' <summary>
    ''' The list properties keep the caller's collection itself, so RemoveItemsFromDataList changes
    ''' the caller's collections too.
    ''' </summary>
    Public Property AddedCharacteristicList() As CollectionCharacteristicsData
        Get
            Return m_AddedCharDataList
        End Get
        Set(ByVal value As CollectionCharacteristicsData)
            m_AddedCharDataList = value
        End Set
    End Property

    Public Property RemovedCharacteristicList() As CollectionCharacteristicsData
        Get
            Return m_RemovedCharDataList
        End Get
        Set(ByVal value As CollectionCharacteristicsData)
            m_RemovedCharDataList = value
        End Set
    End Property

    Public Property ModifiedCharacteristicList() As CollectionCharacteristicsData
        Get
            Return m_ModifiedCharDataList
        End Get
        Set(ByVal value As CollectionCharacteristicsData)
            m_ModifiedCharDataList = value
        End Set
    End Property

    ''' <summary>
    ''' With All, removed rows come first, then added, then modified. FillItems only appends, so the
    ''' Clear here is what keeps rows from being duplicated.
    ''' </summary>
    Public Sub UpdateAllItems()
        Me.Items.Clear()
        Select Case m_DisplayType
            Case DisplayTypeEnum.All
                Me.FillItems(m_RemovedCharDataList, UpdateTypeEnum.Removed)
                Me.FillItems(m_AddedCharDataList, UpdateTypeEnum.Added)
                Me.FillItems(m_ModifiedCharDataList, UpdateTypeEnum.Modified)
            Case DisplayTypeEnum.Added
                Me.FillItems(m_AddedCharDataList, UpdateTypeEnum.Added)
            Case DisplayTypeEnum.Removed
                Me.FillItems(m_RemovedCharDataList, UpdateTypeEnum.Removed)
            Case DisplayTypeEnum.Modified
                Me.FillItems(m_ModifiedCharDataList, UpdateTypeEnum.Modified)
        End Select
    End Sub

    ''' <summary>
    ''' Appends one row per entry of items and skips entries whose CmdCounter is 0. It never clears,
    ''' so calling it twice directly adds the rows twice. A Nothing collection adds nothing.
    ''' </summary>
    Public Sub FillItems(ByRef items As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData, typeUpdate As UpdateTypeEnum)
        Dim listItem As System.Windows.Forms.ListViewItem
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData
        Dim subItem As System.Windows.Forms.ListViewItem.ListViewSubItem
        Dim bColor As Color
        Dim item As CharDataStatus

        If items Is Nothing Then
            Exit Sub
        End If

        For Each itemData In items
            If itemData.CmdCounter = 0 Then
                Continue For
            End If
            listItem = New System.Windows.Forms.ListViewItem()
            ' Name is the key used by ListView key lookups, so rows can be found by PcdId. Tag
            ' carries the data object for the check handlers and GetSelectedItems.
            listItem.Name = itemData.PcdId
            listItem.Tag = itemData
            listItem.Checked = itemData.Selected

            listItem.ImageKey = ConvertToImageKey(itemData.CmdType)
            ' Without this, the row's own style would override the per-cell colors set below.
            listItem.UseItemStyleForSubItems = False

            ' Black stays only when typeUpdate is none of the three groups, and in that case the
            ' label cell also stays empty.
            bColor = Color.Black
            Select Case typeUpdate
                Case UpdateTypeEnum.Added
                    bColor = m_AddedItemColor

                Case UpdateTypeEnum.Removed
                    bColor = m_RemovedItemColor

                Case UpdateTypeEnum.Modified
                    bColor = m_ModifiedItemColor

            End Select
            ' Cell 1 holds the group label. GetSelectedItems reads it back to sort checked rows,
            ' so it must stay at this position.
            subItem = New ListViewItem.ListViewSubItem
            Select Case typeUpdate
                Case UpdateTypeEnum.Added
                    subItem.Text = gRM.GetString("sAddedItem")
                Case UpdateTypeEnum.Removed
                    subItem.Text = gRM.GetString("sRemovedItem")
                Case UpdateTypeEnum.Modified
                    subItem.Text = gRM.GetString("sModifiedItem")
            End Select
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            ' The data's Tag is read as a CharDataStatus. When it is Nothing, no cell is
            ' highlighted; otherwise each flag recolors only its own column's text. The UID column
            ' is never highlighted.
            item = itemData.Tag
            subItem = New ListViewItem.ListViewSubItem
            subItem.Text = itemData.PcdId
            If (Not (item Is Nothing) AndAlso item.PcdIDChanged) Then
                subItem.ForeColor = Me.ColorForHighlightedModifiedItem
            End If
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            subItem = New ListViewItem.ListViewSubItem
            subItem.Text = itemData.UID
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            ' Nominal, upper tolerance and lower tolerance columns follow in that order, each
            ' highlighted by its own flag.
            subItem = New ListViewItem.ListViewSubItem
            subItem.Text = itemData.Nominal.ToString
            If (Not (item Is Nothing) AndAlso item.NominalValueChanged) Then
                subItem.ForeColor = Me.ColorForHighlightedModifiedItem
            End If
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            subItem = New ListViewItem.ListViewSubItem
            subItem.Text = itemData.UTol.ToString
            If (Not (item Is Nothing) AndAlso item.UpperToleranceValueChanged) Then
                subItem.ForeColor = Me.ColorForHighlightedModifiedItem
            End If
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            subItem = New ListViewItem.ListViewSubItem
            subItem.Text = itemData.LTol.ToString
            If (Not (item Is Nothing) AndAlso item.LowerToleranceValueChanged) Then
                subItem.ForeColor = Me.ColorForHighlightedModifiedItem
            End If
            subItem.BackColor = bColor
            listItem.SubItems.Add(subItem)

            Me.Items.Add(listItem)
        Next
    End Sub

    ''' <summary>
    ''' Removes each entry of items from the internal collection chosen by typeUpdate, which must be
    ''' set. The rows are not rebuilt, so UpdateAllItems must follow for the view to match. Because
    ''' the internal collections are the caller's own, the removal shows there too.
    ''' </summary>
    Public Sub RemoveItemsFromDataList(ByRef items As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData, typeUpdate As UpdateTypeEnum)
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData

        For Each itemData In items
            Select Case typeUpdate
                Case UpdateTypeEnum.Added
                    Me.m_AddedCharDataList.Remove(itemData)
                Case UpdateTypeEnum.Removed
                    Me.m_RemovedCharDataList.Remove(itemData)
                Case UpdateTypeEnum.Modified
                    Me.m_ModifiedCharDataList.Remove(itemData)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Each ByRef argument is replaced with a new empty collection, so whatever the caller passed
    ''' is discarded.
    ''' </summary>
    Public Sub GetSelectedItems(ByRef addedItems As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData, ByRef removedItems As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData, ByRef modifiedItems As PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData)
        Dim itemData As ListViewItem

        addedItems = New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData()
        removedItems = New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData()
        modifiedItems = New PcdWeldetro_ObjectLibrary.CollectionCharacteristicsData()

        For Each itemData In Me.Items
            ' The row's highlight selection is set to match its check box, for unchecked rows too.
            itemData.Selected = itemData.Checked
            If Not itemData.Checked Then
                Continue For
            End If

            ' Rows are sorted by comparing trimmed label text with the same strings FillItems
            ' wrote, case-insensitively under Option Compare Text, and a label matching none goes
            ' into no collection. For example, checked added, unchecked removed and checked
            ' modified rows give one added, no removed and one modified entry.
            If itemData.SubItems.Item(1).Text.Trim = gRM.GetString("sAddedItem") Then

                addedItems.Add(itemData.Tag)
            ElseIf itemData.SubItems.Item(1).Text.Trim = gRM.GetString("sRemovedItem") Then

                removedItems.Add(itemData.Tag)
            ElseIf itemData.SubItems.Item(1).Text.Trim = gRM.GetString("sModifiedItem") Then

                modifiedItems.Add(itemData.Tag)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the data flags across all three collections whatever DisplayType is, so hidden groups
    ''' still count. Entries with CmdCounter 0 are skipped, matching the rows FillItems never shows.
    ''' Returns True when every collection is Nothing or empty.
    ''' </summary>
    Public Function NoItemsSelected() As Boolean
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData

        If Not (m_AddedCharDataList Is Nothing) Then
            For Each itemData In m_AddedCharDataList
                If itemData.CmdCounter = 0 Then
                    Continue For
                End If
                If itemData.Selected Then
                    Return False
                End If
            Next
        End If

        If Not (m_RemovedCharDataList Is Nothing) Then
            For Each itemData In m_RemovedCharDataList
                If itemData.CmdCounter = 0 Then
                    Continue For
                End If
                If itemData.Selected Then
                    Return False
                End If
            Next
        End If

        If Not (m_ModifiedCharDataList Is Nothing) Then
            For Each itemData In m_ModifiedCharDataList
                If itemData.CmdCounter = 0 Then
                    Continue For
                End If
                If itemData.Selected Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only shown rows change. Entries hidden by DisplayType or skipped for CmdCounter 0 keep their
    ''' Selected flags, so NoItemsSelected can still see them.
    ''' </summary>
    Public Sub SelectAll()
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData
        Dim item As ListViewItem

        For Each item In Me.Items
            item.Checked = True
            itemData = item.Tag
            itemData.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Reaches the same rows as SelectAll, so hidden entries keep their flags.
    ''' </summary>
    Public Sub UnselectAll()
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData
        Dim item As ListViewItem

        For Each item In Me.Items
            item.Checked = False
            itemData = item.Tag
            itemData.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' A string containing FCF_ anywhere is matched as text against FCF_1 to FCF_21; any other
    ''' string goes through CInt into a PCDLRN.OBTYPE and is matched by number. Both branches fall
    ''' back to KEYIN_small.bmp, so a key is always returned. For example, FCF_2 gives
    ''' TRUEPOS_small.bmp, 1107 gives DISTANCE_small.bmp and 9999 gives KEYIN_small.bmp.
    ''' </summary>
    Private Function ConvertToImageKey(cmdType As String) As String
        Dim imageKey As String
        Dim cmdTypeOB As PCDLRN.OBTYPE


        imageKey = String.Empty
        ' A Nothing cmdType throws here, at Contains.
        If Not cmdType.Contains("FCF_") Then
            ' Text that is not numeric makes CInt throw. Fractional text is rounded to a whole
            ' number first.
            cmdTypeOB = CInt(cmdType)
            Select Case cmdTypeOB
                Case 1109
                    imageKey = "ANGLE_small.bmp"
                Case 1107
                    imageKey = "DISTANCE_small.bmp"
                Case 1108
                    imageKey = "ANGLE_small.bmp"
                Case 1106
                    imageKey = "DISTANCE_small.bmp"
                Case 1007
                    imageKey = "LOCATION_small.bmp"
                Case 1112
                    imageKey = "ANGULARITY_small.bmp"
                Case 1117
                    imageKey = "RUNOUT_small.bmp"
                Case 1101
                    imageKey = "ROUNDNESS_small.bmp"
                Case 1114
                    imageKey = "COAXIALITY_small.bmp"
                Case 1111
                    imageKey = "CONCENTRICITY_small.bmp"
                Case 1116
                    imageKey = "CYLINDRICITY_small.bmp"
                Case 1005
                    imageKey = "DIAMETER11_small.bmp"
                Case 1102
                    imageKey = "FLATNESS_small.bmp"
                Case 1018
                    imageKey = "FLATNESS_small.bmp"
                Case 1017
                    imageKey = "LOCATION_small.bmp"
                Case 1113
                    imageKey = "KEYIN_small.bmp"
                Case 1012
                    imageKey = "LOCATION_small.bmp"
                Case 1010
                    imageKey = "LOCATION_small.bmp"
                Case 1104
                    imageKey = "PARALLELISM_small.bmp"
                Case 1013
                    imageKey = "LOCATION_small.bmp"
                Case 1103
                    imageKey = "PERPENDICULARITY_small.bmp"
                Case 1009
                    imageKey = "LOCATION_small.bmp"
                Case 1118
                    imageKey = "PROFILE_LINE_small.bmp"
                Case 1105
                    imageKey = "PROFILE_SURFACE_small.bmp"
                Case 1105
                    imageKey = "PROFILE_SURFACE_small.bmp"
                Case 1006
                    imageKey = "RADIUS_small.bmp"
                Case 1101
                    imageKey = "ROUNDNESS_small.bmp"
                Case 1019
                    imageKey = "ROUNDNESS_small.bmp"
                Case 1016
                    imageKey = "LOCATION_small.bmp"
                Case 1014
                    imageKey = "LOCATION_small.bmp"
                Case 1015
                    imageKey = "LOCATION_small.bmp"
                Case 1100
                    imageKey = "STRAIGHTNESS_small.bmp"
                Case 1020
                    imageKey = "STRAIGHTNESS_small.bmp"
                Case 1115
                    imageKey = "SYMMETRY_small.bmp"
                Case 1008
                    imageKey = "LOCATION_small.bmp"
                Case 1110
                    imageKey = "TOTAL_RUNOUT_small.bmp"
                Case 1110
                    imageKey = "TOTAL_RUNOUT_small.bmp"
                Case 1214
                    imageKey = "DIAMETER11_small.bmp"
                Case 1215
                    imageKey = "DIAMETER11_small.bmp"
                Case 1216
                    imageKey = "DIAMETER11_small.bmp"
                Case 1205
                    imageKey = "DIAMETER11_small.bmp"
                Case 1206
                    imageKey = "DIAMETER11_small.bmp"
                Case 1209
                    imageKey = "TRUEPOS_small.bmp"
                Case 1217
                    imageKey = "FLATNESS_small.bmp"
                Case 1210
                    imageKey = "TRUEPOS_small.bmp"
                Case 1212
                    imageKey = "TRUEPOS_small.bmp"
                Case 1208
                    imageKey = "TRUEPOS_small.bmp"
                Case 1207
                    imageKey = "TRUEPOS_small.bmp"
                Case 1218
                    imageKey = "ROUNDNESS_small.bmp"
                Case 1219
                    imageKey = "STRAIGHTNESS_small.bmp"
                Case 1211
                    imageKey = "TRUEPOS_small.bmp"
                Case 1213
                    imageKey = "TRUEPOS_small.bmp"
                Case 1202
                    imageKey = "LOCATION_small.bmp"
                Case 1203
                    imageKey = "LOCATION_small.bmp"
                Case 1204
                    imageKey = "LOCATION_small.bmp"
                Case 1002
                    imageKey = "LOCATION_small.bmp"
                Case 1003
                    imageKey = "LOCATION_small.bmp"
                Case 1004
                    imageKey = "LOCATION_small.bmp"
                Case 405
                    imageKey = "READTEPERATURE_small.bmp"
                Case 406
                    imageKey = "READTEPERATURE_small.bmp"
                Case 407
                    imageKey = "READTEPERATURE_small.bmp"
                Case 408
                    imageKey = "READTEPERATURE_small.bmp"
                Case Else
                    imageKey = "KEYIN_small.bmp"
            End Select
        Else
            ' Under Option Compare Text these cases would also match lower-case text. Only text
            ' containing FCF_ in upper case reaches this branch, because Contains is
            ' case-sensitive.
            Select Case cmdType
                Case "FCF_1"
                    imageKey = "LOCATION_small.bmp"
                Case "FCF_2"
                    imageKey = "TRUEPOS_small.bmp"
                Case "FCF_3"
                    imageKey = "DISTANCE_small.bmp"
                Case "FCF_4"
                    imageKey = "ANGLE_small.bmp"
                Case "FCF_5"
                    imageKey = "CONCENTRICITY_small.bmp"
                Case "FCF_6"
                    imageKey = "COAXIALITY_small.bmp"
                Case "FCF_7"
                    imageKey = "ROUNDNESS_small.bmp"
                Case "FCF_8"
                    imageKey = "CYLINDRICITY_small.bmp"
                Case "FCF_9"
                    imageKey = "STRAIGHTNESS_small.bmp"
                Case "FCF_10"
                    imageKey = "FLATNESS_small.bmp"
                Case "FCF_11"
                    imageKey = "PERPENDICULARITY_small.bmp"
                Case "FCF_12"
                    imageKey = "PARALLELISM_small.bmp"
                Case "FCF_13"
                    imageKey = "TOTAL_RUNOUT_small.bmp"
                Case "FCF_14"
                    imageKey = "RUNOUT_small.bmp"
                Case "FCF_15"
                    imageKey = "PROFILE_SURFACE_small.bmp"
                Case "FCF_16"
                    imageKey = "PROFILE_LINE_small.bmp"
                Case "FCF_17"
                    imageKey = "ANGULARITY_small.bmp"
                Case "FCF_18"
                    imageKey = "SYMMETRY_small.bmp"
                Case "FCF_19"
                    imageKey = "KEYIN_small.bmp"
                Case "FCF_20"
                    imageKey = "RADIUS_small.bmp"
                Case "FCF_21"
                    imageKey = "DIAMETER11_small.bmp"
                Case Else
                    imageKey = "KEYIN_small.bmp"
            End Select
        End If

        Return imageKey
    End Function

    ''' <summary>
    ''' Every row from FillItems has a classCharacteristicData Tag, and this cast relies on that.
    ''' The Selected flag follows the box so that NoItemsSelected sees the user's changes.
    ''' </summary>
    Private Sub Item_Checked(sender As Object, e As System.Windows.Forms.ItemCheckedEventArgs) Handles Me.ItemChecked
        Dim item As ListViewItem
        Dim itemData As PcdWeldetro_ObjectLibrary.classCharacteristicData

        item = e.Item
        itemData = item.Tag
        itemData.Selected() = item.Checked
    End Sub
End Class
