' Shows a list of HeaderItem objects as check-box rows, each with a label picked by its name, its
' original value and its current value. Callers assign HeaderItemList and then call UpdateAllItems
' to rebuild the rows. Item_Checked and GetSelectedItems copy each row's check state back into its
' item's Selected flag, and NoItemsSelected and RemoveSelectedItemsFromDataList work from those
' flags. Option Compare Text makes the name comparisons case-insensitive.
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

Public Class HeaderInfoListView
    Inherits ListView

    ''' <summary>
    ''' Data behind the rows. It stays Nothing until HeaderItemList is set, and UpdateAllItems shows
    ''' no rows while it is Nothing.
    ''' </summary>
    Private m_ModifiedHeaderItems As List(Of HeaderItem)

    Public Sub New()
        MyBase.New()
        m_ModifiedHeaderItems = Nothing
    End Sub

    Public Property HeaderItemList() As List(Of HeaderItem)
        Get
            Return m_ModifiedHeaderItems
        End Get
        Set(ByVal value As List(Of HeaderItem))
            m_ModifiedHeaderItems = value
        End Set
    End Property

    Public Sub UpdateAllItems()
        Dim item As ListViewItem
        Dim subItem As ListViewItem.ListViewSubItem
        Dim ModifiedHeaderItem As HeaderItem

        Me.Items.Clear()
        If Not (m_ModifiedHeaderItems Is Nothing) Then
            item = Nothing
            subItem = Nothing
            For Each ModifiedHeaderItem In m_ModifiedHeaderItems

                item = New ListViewItem
                item.Checked = ModifiedHeaderItem.Selected
                item.BackColor = Color.Yellow

                ' Only the names K1001, K1002 and K1004 get label text. Any other name leaves the
                ' first column empty.
                If ModifiedHeaderItem.Name = "K1001" Then
                    item.Text = gRM.GetString("sSerialNumber")
                ElseIf ModifiedHeaderItem.Name = "K1002" Then
                    item.Text = gRM.GetString("sPartName")
                ElseIf ModifiedHeaderItem.Name = "K1004" Then
                    item.Text = gRM.GetString("sRevisionNumber")
                End If
                ' The Tag links the row back to its HeaderItem, which Item_Checked and
                ' GetSelectedItems read.
                item.Tag = ModifiedHeaderItem

                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = ModifiedHeaderItem.OriginalValue
                item.SubItems.Add(subItem)

                subItem = New ListViewItem.ListViewSubItem
                subItem.Text = ModifiedHeaderItem.Value

                item.SubItems.Add(subItem)

                Me.Items.Add(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the items whose Selected is False, in order, into a new list that replaces the field,
    ''' so the list first given to HeaderItemList is left unchanged. For example, A selected, B not
    ''' and C selected leaves just B. The list must be set, because For Each over Nothing throws.
    ''' </summary>
    Public Sub RemoveSelectedItemsFromDataList()
        Dim ItemList As New List(Of HeaderItem)
        Dim modifiedHeaderItem As HeaderItem

        For Each modifiedHeaderItem In m_ModifiedHeaderItems
            If Not modifiedHeaderItem.Selected Then
                ItemList.Add(modifiedHeaderItem)
            End If
        Next

        m_ModifiedHeaderItems = ItemList
        Me.UpdateAllItems()
    End Sub

    ''' <summary>
    ''' Despite the name, every row is returned in display order, each with Selected set from its
    ''' check box. A Nothing argument is replaced by a new list, and any list passed in is cleared
    ''' first.
    ''' </summary>
    Public Sub GetSelectedItems(ByRef ModifiedHeaderItems As List(Of HeaderItem))
        Dim item As ListViewItem
        Dim modifiedHeaderItem As HeaderItem

        If ModifiedHeaderItems Is Nothing Then
            ModifiedHeaderItems = New List(Of HeaderItem)
        End If

        ModifiedHeaderItems.Clear()
        For Each item In Me.Items
            modifiedHeaderItem = item.Tag
            modifiedHeaderItem.Selected() = item.Checked
            ModifiedHeaderItems.Add(modifiedHeaderItem)
        Next
    End Sub

    ''' <summary>
    ''' Reads the Selected flags rather than the rows, and returns True for a Nothing or empty list.
    ''' </summary>
    Public Function NoItemsSelected() As Boolean
        If Not (m_ModifiedHeaderItems Is Nothing) Then
            For Each modifiedHeaderItem As HeaderItem In m_ModifiedHeaderItems
                If modifiedHeaderItem.Selected Then
                    Return False
                End If
            Next
        End If

        Return True
    End Function

    Private Sub Item_Checked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles Me.ItemChecked
        Dim item As ListViewItem
        Dim modifiedHeaderItem As HeaderItem

        item = e.Item
        modifiedHeaderItem = item.Tag
        modifiedHeaderItem.Selected() = item.Checked
    End Sub
End Class
