' Describes one key field: its key, names, catalog, type, maximum length, source and flags, each
' kept in a protected field behind an overridable property. The two enums list type and source
' codes, but the class stores both as plain strings and never checks them against the enums. The
' two constructors fill different flags, and Clone uses the first constructor plus an initializer
' to copy every field.
Option Strict On
Option Explicit On
Imports System
<Serializable()> _
Public Class classKeyField
    Implements ICloneable

#Region "Enumerations"

    ''' <summary>
    ''' Codes for the field data type; FieldType holds such a code as text and nothing here checks
    ''' it against this list.
    ''' </summary>
    Public Enum EnumDataType
        I3
        I5
        I10
        F
        D
        AN
        S
    End Enum

    ''' <summary>
    ''' Codes for where a field's value comes from; WhereFrom holds such a code as text, also
    ''' unchecked.
    ''' </summary>
    Public Enum EnumWhereFromValues
        SYST
        TRACE
        WELDETRO_CFG
        UI_1
        UI_2
        UI_3
        PCD_DIM
        PCD_HEADER
        PCD_COMMENT
        MMS
        'QI_Runtime (006): the part program's GUID, no counterpart above
        GUID
    End Enum

#End Region

    Protected strKey As String
    Protected strFieldType As String
    Protected strFieldName As String
    Protected strCustomFieldName As String
    ''' <summary>
    ''' The maximum length is kept as a string, so any numeric comparison needs it parsed first.
    ''' </summary>
    Protected strMaxLength As String
    Protected strWhereFrom As String
    Protected strCatalogNumber As String
    Protected blnStatus As Boolean
    Protected blnMandatory As Boolean
    Protected blnPredefinedValue As Boolean
    Protected blnPersistence As Boolean

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes CustomFieldName before Catalog and ends with PreDefined and Status. It sets
    ''' PredefinedValue but leaves Persistence False. Clone calls this overload, so its argument
    ''' order must stay in step.
    ''' </summary>
    Public Sub New(ByVal Key As String, ByVal CustomFieldName As String, ByVal Catalog As String, ByVal FieldName As String, ByVal FieldType As String, ByVal Mandatory As Boolean, ByVal MaxLength As String, ByVal WhereFrom As String, ByVal PreDefined As Boolean, ByVal Status As Boolean)
        strKey = Key
        strFieldType = FieldType
        strFieldName = FieldName
        strCustomFieldName = CustomFieldName
        strMaxLength = MaxLength
        strWhereFrom = WhereFrom
        blnStatus = Status
        blnMandatory = Mandatory
        strCatalogNumber = Catalog
        blnPredefinedValue = PreDefined
    End Sub

    ''' <summary>
    ''' The parameter order differs from the first overload: the second argument is FieldType here
    ''' but CustomFieldName there. The sixth argument, a String here and a Boolean there, decides
    ''' which overload a call binds to. This one sets Persistence but leaves PredefinedValue False.
    ''' </summary>
    Public Sub New(ByVal Key As String, ByVal FieldType As String, _
    ByVal FieldName As String, ByVal CustomFieldName As String, _
    ByVal MaxLength As String, ByVal WhereFrom As String, _
    ByVal Status As Boolean, ByVal Mandatory As Boolean, _
    ByVal Catalog As String, ByVal Persistence As Boolean)
        strKey = Key
        strFieldType = FieldType
        strFieldName = FieldName
        strCustomFieldName = CustomFieldName
        strMaxLength = MaxLength
        strWhereFrom = WhereFrom
        blnStatus = Status
        blnMandatory = Mandatory
        strCatalogNumber = Catalog
        blnPersistence = Persistence
    End Sub

    Public Overridable Property Key() As String
        Get
            Return strKey
        End Get
        Set(ByVal value As String)
            strKey = value
        End Set
    End Property

    Public Overridable Property Catalog() As String
        Get
            Return strCatalogNumber
        End Get
        Set(ByVal value As String)
            strCatalogNumber = value
        End Set
    End Property

    Public Overridable Property FieldType() As String
        Get
            Return strFieldType
        End Get
        Set(ByVal value As String)
            strFieldType = value
        End Set
    End Property

    Public Overridable Property FieldName() As String
        Get
            Return strFieldName
        End Get
        Set(ByVal value As String)
            strFieldName = value
        End Set
    End Property

    Public Overridable Property CustomFieldName() As String
        Get
            Return strCustomFieldName
        End Get
        Set(ByVal value As String)
            strCustomFieldName = value
        End Set
    End Property

    Public Overridable Property MaxLength() As String
        Get
            Return strMaxLength
        End Get
        Set(ByVal value As String)
            strMaxLength = value
        End Set
    End Property

    Public Overridable Property WhereFrom() As String
        Get
            Return strWhereFrom
        End Get
        Set(ByVal value As String)
            strWhereFrom = value
        End Set
    End Property

    Public Overridable Property Status() As Boolean
        Get
            Return blnStatus
        End Get
        Set(ByVal value As Boolean)
            blnStatus = value
        End Set
    End Property

    Public Overridable Property Mandatory() As Boolean
        Get
            Return blnMandatory
        End Get
        Set(ByVal value As Boolean)
            blnMandatory = value
        End Set
    End Property

    Public Overridable Property PredefinedValue() As Boolean
        Get
            Return blnPredefinedValue
        End Get
        Set(ByVal value As Boolean)
            blnPredefinedValue = value
        End Set
    End Property

    Public Overridable Property Persistence() As Boolean
        Get
            Return blnPersistence
        End Get
        Set(ByVal value As Boolean)
            blnPersistence = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the copy through the first constructor, which covers every field except Persistence,
    ''' then sets Persistence in the With initializer, so all eleven fields match. The result is a
    ''' plain classKeyField even when called on a derived instance.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New classKeyField(strKey, strCustomFieldName, strCatalogNumber, strFieldName, strFieldType, blnMandatory, strMaxLength, strWhereFrom, blnPredefinedValue, blnStatus) With {.Persistence = blnPersistence}
    End Function


End Class
