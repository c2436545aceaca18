Option Compare Text
Option Explicit On
Option Strict On
Option Infer Off

    ''' <summary>
    ''' This class is used to  get fast access to collection of DefinedFieldContent object.
    ''' </summary>
Public Class colDefinedFieldContents


    Inherits List(Of CollectionDefinedFieldContents)

#Region "New"
    ''' <summary>
    ''' Adds nothing to List(Of CollectionDefinedFieldContents) beyond these constructors; each
    ''' entry is itself a whole list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
                    ByVal collection As ICollection(Of CollectionDefinedFieldContents))
        MyBase.New(collection)
    End Sub
#End Region
End Class
