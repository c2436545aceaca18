' Holds one key's settings: a default, a minimum and a maximum, all kept as strings with no
' parsing or range check, plus a Fix flag. classStudyKeySettings keeps one such object per key and
' writes them to XML.
Imports Microsoft.VisualBasic

<Serializable()> _
Public Class classKeyValues

#Region "Declarations"

    Protected strDef As String
    Protected strMin As String
    Protected strMax As String
    Protected bFixValue As Boolean

#End Region
#Region "Constructor"

    ''' <summary>
    ''' Lets XmlSerializer create instances while reading classStudyKeySettings back; the fields
    ''' then start as Nothing and False.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Def As String, ByVal Min As String, ByVal Max As String, ByVal Fix As Boolean)
        Me.strDef = Def
        Me.strMin = Min
        Me.strMax = Max
        Me.bFixValue = Fix
    End Sub

#End Region
#Region "Properties"

    Public Overridable Property Def() As String
        Get
            Return strDef
        End Get
        Set(ByVal Value As String)
            strDef = Value
        End Set
    End Property

    Public Overridable Property Min() As String
        Get
            Return strMin
        End Get
        Set(ByVal Value As String)
            strMin = Value
        End Set
    End Property

    Public Overridable Property Max() As String
        Get
            Return strMax
        End Get
        Set(ByVal Value As String)
            strMax = Value
        End Set
    End Property

    Public Overridable Property Fix() As Boolean
        Get
            Return bFixValue
        End Get
        Set(ByVal Value As Boolean)
            bFixValue = Value
        End Set
    End Property

#End Region
End Class
