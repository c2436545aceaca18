' Builds the list of header keys whose current part values differ from the values held in
' myPartDataList, but only for keys whose WhereFrom equals the PCD_HEADER enum name. Each
' difference becomes a HeaderItem holding the old and new value. Under Option Compare Text these
' string comparisons ignore case, so a change only in letter case is not reported.
Option Compare Text
Option Explicit On
Imports PcdWeldetro_ObjectLibrary
Imports Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " CCODS "
    ''' <summary>
    ''' Returns an empty list when nothing qualifies, otherwise items in the order K1001, K1002,
    ''' K1004.
    ''' </summary>
    Public Function GetModifiedHeaderItems() As List(Of HeaderItem)
        Dim tmpList As New List(Of HeaderItem)
        Dim tmpHeaderItem As HeaderItem = Nothing

        ' And does not short-circuit, so both sides are evaluated even when the key is not
        ' PCD_HEADER.
        If gMyKeyList.Search("K1001").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString And Not myPartDataList.K1001 = gPcdPart.SerialNumber Then
            tmpHeaderItem = New HeaderItem
            With tmpHeaderItem
                .Name = "K1001"
                .OriginalValue = myPartDataList.K1001
                .Value = gPcdPart.SerialNumber
            End With
            tmpList.Add(tmpHeaderItem)
        End If

        If gMyKeyList.Search("K1002").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString And Not myPartDataList.K1002 = gPcdPart.PartName Then
            tmpHeaderItem = New HeaderItem
            With tmpHeaderItem
                .Name = "K1002"
                .OriginalValue = myPartDataList.K1002
                .Value = gPcdPart.PartName
            End With
            tmpList.Add(tmpHeaderItem)
        End If

        If gMyKeyList.Search("K1004").WhereFrom = classKeyField.EnumWhereFromValues.PCD_HEADER.ToString And Not myPartDataList.K1004 = gPcdPart.RevisionNumber Then
            tmpHeaderItem = New HeaderItem
            With tmpHeaderItem
                .Name = "K1004"
                .OriginalValue = myPartDataList.K1004
                .Value = gPcdPart.RevisionNumber
            End With
            tmpList.Add(tmpHeaderItem)
        End If

        Return tmpList
    End Function
#End Region


End Class
