' Holds a flat set of string values for one part, each under a K-number property, and lets callers
' read or write any of them by passing the property name as a string. SetPropertyValue and
' GetPropertyValue resolve that name through reflection on the runtime type, so code that maps
' outside keys to properties can use the same strings as the property names. The class is marked
' serializable, and every value is Nothing until it is assigned.
Option Compare Text

Imports System.Reflection

<Serializable> Public Class classPartData
    ''' <summary>
    ''' Backing fields for the properties below, one per K-number; each field name is its property
    ''' name with a str prefix. Being Protected, they let a derived class reach the values directly
    ''' without going through an overridden setter.
    ''' </summary>
    Protected strK1001 As String
    Protected strK1002 As String
    Protected strK1003 As String
    Protected strK1004 As String
    Protected strK1005 As String
    Protected strK1007 As String
    Protected strK1022 As String
    Protected strK1041 As String
    Protected strK1042 As String
    Protected strK1053 As String
    Protected strK1072 As String
    Protected strK1081 As String
    Protected strK1082 As String
    Protected strK1083 As String
    Protected strK1085 As String
    Protected strK1086 As String
    Protected strK1087 As String
    Protected strK1100 As String
    Protected strK1101 As String
    Protected strK1102 As String
    Protected strK1103 As String
    Protected strK1110 As String
    Protected strK1201 As String
    Protected strK1202 As String
    Protected strK1203 As String
    Protected strK1206 As String
    Protected strK1209 As String
    Protected strK1231 As String
    Protected strK1232 As String
    Protected strK1303 As String
    Protected strK1343 As String
    Protected strK1344 As String
    Protected strK1802 As String
    Protected strK1900 As String

    ''' <summary>
    ''' Every K property follows this pattern: a plain get and set with no validation, so empty
    ''' strings, Nothing and any text are stored as given. They are Overridable so a derived class
    ''' can add checks, and because name lookup uses the runtime type, such overrides also run for
    ''' SetPropertyValue and GetPropertyValue.
    ''' </summary>
    Public Overridable Property K1001() As String
        Get
            Return strK1001
        End Get
        Set(ByVal value As String)
            strK1001 = value
        End Set
    End Property
    Public Overridable Property K1002() As String
        Get
            Return strK1002
        End Get
        Set(ByVal value As String)
            strK1002 = value
        End Set
    End Property
    Public Overridable Property K1003() As String
        Get
            Return strK1003
        End Get
        Set(ByVal value As String)
            strK1003 = value
        End Set
    End Property
    Public Overridable Property K1004() As String
        Get
            Return strK1004
        End Get
        Set(ByVal value As String)
            strK1004 = value
        End Set
    End Property
    Public Overridable Property K1005() As String
        Get
            Return strK1005
        End Get
        Set(ByVal value As String)
            strK1005 = value
        End Set
    End Property
    Public Overridable Property K1007() As String
        Get
            Return strK1007
        End Get
        Set(ByVal value As String)
            strK1007 = value
        End Set
    End Property
    Public Overridable Property K1022() As String
        Get
            Return strK1022
        End Get
        Set(ByVal value As String)
            strK1022 = value
        End Set
    End Property
    Public Overridable Property K1041() As String
        Get
            Return strK1041
        End Get
        Set(ByVal value As String)
            strK1041 = value
        End Set
    End Property
    Public Overridable Property K1042() As String
        Get
            Return strK1042
        End Get
        Set(ByVal value As String)
            strK1042 = value
        End Set
    End Property
    Public Overridable Property K1053() As String
        Get
            Return strK1053
        End Get
        Set(ByVal value As String)
            strK1053 = value
        End Set
    End Property
    Public Overridable Property K1072() As String
        Get
            Return strK1072
        End Get
        Set(ByVal value As String)
            strK1072 = value
        End Set
    End Property
    Public Overridable Property K1081() As String
        Get
            Return strK1081
        End Get
        Set(ByVal value As String)
            strK1081 = value
        End Set
    End Property
    Public Overridable Property K1082() As String
        Get
            Return strK1082
        End Get
        Set(ByVal value As String)
            strK1082 = value
        End Set
    End Property
    Public Overridable Property K1083() As String
        Get
            Return strK1083
        End Get
        Set(ByVal value As String)
            strK1083 = value
        End Set
    End Property
    Public Overridable Property K1085() As String
        Get
            Return strK1085
        End Get
        Set(ByVal value As String)
            strK1085 = value
        End Set
    End Property
    Public Overridable Property K1086() As String
        Get
            Return strK1086
        End Get
        Set(ByVal value As String)
            strK1086 = value
        End Set
    End Property
    Public Overridable Property K1087() As String
        Get
            Return strK1087
        End Get
        Set(ByVal value As String)
            strK1087 = value
        End Set
    End Property
    Public Overridable Property K1100() As String
        Get
            Return strK1100
        End Get
        Set(ByVal value As String)
            strK1100 = value
        End Set
    End Property
    Public Overridable Property K1101() As String
        Get
            Return strK1101
        End Get
        Set(ByVal value As String)
            strK1101 = value
        End Set
    End Property
    Public Overridable Property K1102() As String
        Get
            Return strK1102
        End Get
        Set(ByVal value As String)
            strK1102 = value
        End Set
    End Property
    Public Overridable Property K1103() As String
        Get
            Return strK1103
        End Get
        Set(ByVal value As String)
            strK1103 = value
        End Set
    End Property
    Public Overridable Property K1110() As String
        Get
            Return strK1110
        End Get
        Set(ByVal value As String)
            strK1110 = value
        End Set
    End Property
    Public Overridable Property K1201() As String
        Get
            Return strK1201
        End Get
        Set(ByVal value As String)
            strK1201 = value
        End Set
    End Property
    Public Overridable Property K1202() As String
        Get
            Return strK1202
        End Get
        Set(ByVal value As String)
            strK1202 = value
        End Set
    End Property
    Public Overridable Property K1203() As String
        Get
            Return strK1203
        End Get
        Set(ByVal value As String)
            strK1203 = value
        End Set
    End Property
    Public Overridable Property K1206() As String
        Get
            Return strK1206
        End Get
        Set(ByVal value As String)
            strK1206 = value
        End Set
    End Property
    Public Overridable Property K1209() As String
        Get
            Return strK1209
        End Get
        Set(ByVal value As String)
            strK1209 = value
        End Set
    End Property
    Public Overridable Property K1231() As String
        Get
            Return strK1231
        End Get
        Set(ByVal value As String)
            strK1231 = value
        End Set
    End Property
    Public Overridable Property K1232() As String
        Get
            Return strK1232
        End Get
        Set(ByVal value As String)
            strK1232 = value
        End Set
    End Property
    Public Overridable Property K1303() As String
        Get
            Return strK1303
        End Get
        Set(ByVal value As String)
            strK1303 = value
        End Set
    End Property
    Public Overridable Property K1343() As String
        Get
            Return strK1343
        End Get
        Set(ByVal value As String)
            strK1343 = value
        End Set
    End Property
    Public Overridable Property K1344() As String
        Get
            Return strK1344
        End Get
        Set(ByVal value As String)
            strK1344 = value
        End Set
    End Property
    Public Overridable Property K1802() As String
        Get
            Return strK1802
        End Get
        Set(ByVal value As String)
            strK1802 = value
        End Set
    End Property
    ''' <summary>
    ''' The property names double as the strings callers pass to SetPropertyValue and
    ''' GetPropertyValue, so renaming one breaks every caller that uses the old name as text, with
    ''' no compile-time error.
    ''' </summary>
    Public Overridable Property K1900() As String
        Get
            Return strK1900
        End Get
        Set(ByVal value As String)
            strK1900 = value
        End Set
    End Property

    ''' <summary>
    ''' Writes val into the property named propName on this object. The name must match the property
    ''' in case, because no IgnoreCase flag is passed and this file's Option Compare Text does not
    ''' apply to reflection lookups. An unknown name, or a value that cannot be bound to the
    ''' property type, raises an exception to the caller.
    ''' </summary>
    Public Sub SetPropertyValue(ByVal propName As String, ByVal val As Object)

        ' GetType returns the runtime type, so properties added by a derived class are found as
        ' well as those declared here.
        Dim tInfo As Type = Me.GetType()

        ' InvokeMember takes setter arguments as an array; a one-element array matches the single
        ' value parameter of a property setter.
        Dim args(0) As Object
        args(0) = val
        ' SetProperty targets properties only, so the Protected str fields cannot be written by
        ' name directly.
        tInfo.InvokeMember(propName, BindingFlags.SetProperty, Nothing, Me, args)

    End Sub
    ''' <summary>
    ''' Reads the property named propName and returns its value as Object; for the K properties that
    ''' is a String, or Nothing if the value was never set. The same name and case rules as
    ''' SetPropertyValue apply.
    ''' </summary>
    Public Function GetPropertyValue(ByVal propName As String) As Object
        Dim tInfo As Type = Me.GetType()

        ' No arguments are passed because the K properties take no index parameters.
        Return tInfo.InvokeMember(propName, BindingFlags.GetProperty, Nothing, Me, Nothing)
    End Function

End Class
