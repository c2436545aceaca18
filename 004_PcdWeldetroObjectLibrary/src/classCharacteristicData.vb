Option Strict On
Option Explicit On
Imports System
''' <summary>
''' One measured characteristic with all its key-field values held as text. Because it is
''' serializable, every field below is written with the record, Tag included. Field names are part
''' of that stored form, so renaming or removing a protected field breaks reading data that was
''' saved before the change.
''' </summary>
<Serializable()> _
       Public Class classCharacteristicData

    ''' <summary>
    ''' Set only by the one-argument constructor or by PcdId. The parameterless constructor leaves
    ''' it Nothing.
    ''' </summary>
    Protected strPcdId As String
    ''' <summary>
    ''' UID and LastUID are independent. Nothing in this class copies one into the other when UID
    ''' changes.
    ''' </summary>
    Protected strLastUID As String
    ''' <summary>
    ''' Current identifier behind UID. This class never derives it from PcdId or fills it in, so it
    ''' stays Nothing in both constructors until a caller assigns it. The class does not override
    ''' Equals or GetHashCode, so two records holding the same UID still count as different objects
    ''' wherever default equality is used.
    ''' </summary>
    Protected strUID As String
    ''' <summary>
    ''' Plain counter with no range check. It starts at 0 and changes only through CmdCounter.
    ''' </summary>
    Protected intCmdCounter As Integer

    ''' <summary>
    ''' Tolerances and nominal are kept exactly as given. Nothing here parses them, so number format
    ''' and decimal separator are whatever the caller stored.
    ''' </summary>
    Protected strUTol As String
    ''' <summary>
    ''' Lower tolerance text behind LTol. Nothing and an empty string are both storable here and
    ''' stay distinct, so a caller that reads Length on an unset value gets an exception rather than
    ''' 0.
    ''' </summary>
    Protected strLTol As String
    ''' <summary>
    ''' Nominal text behind Nominal. For example, a nominal of "12.5" with UTol "0.1" and LTol
    ''' "-0.1" is held as three separate strings. No limit such as 12.6 or 12.4 is worked out
    ''' anywhere in this class.
    ''' </summary>
    Protected strNominal As String

    ''' <summary>
    ''' Backing field for CmdType, despite the different name.
    ''' </summary>
    Protected strCmdTypePicture As String

    ''' <summary>
    ''' Three independent slots. None is required, and each stays Nothing until set.
    ''' </summary>
    Protected strFeat1 As String
    ''' <summary>
    ''' Second feature slot behind Feat2. It can be set while Feat1 is still Nothing, because
    ''' nothing here fills the slots in order.
    ''' </summary>
    Protected strFeat2 As String
    Protected strFeat3 As String

    ''' <summary>
    ''' Declared String despite the prefix, so FileNumber and OrderInFile hold text and compare as
    ''' text. In an ordinal sort "10" comes before "9".
    ''' </summary>
    Protected intFileNumber As String
    ''' <summary>
    ''' Text behind OrderInFile, with the same text-comparison rule as FileNumber. Sorting records
    ''' by it as strings gives "1", "10", "2". Converting to Integer first gives 1, 2, 10, but a
    ''' stored value such as "" or "a" would then fail to convert.
    ''' </summary>
    Protected intOrderInFile As String

    ''' <summary>
    ''' Backs K2001GMName, not K2001. The two values are stored separately and can differ.
    ''' </summary>
    Protected strDimensionID As String
    ''' <summary>
    ''' Backing field for PcdFeatureID. It holds a single value and is not built from strFeat1 to
    ''' strFeat3.
    ''' </summary>
    Protected strPcdFeatureID As String
    ''' <summary>
    ''' A new record starts not executed, selected, and with FromFCFCommand False.
    ''' </summary>
    Protected bExecuted As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the other two flags. The initializer runs only when a constructor runs,
    ''' so a record restored by runtime serialization takes whatever value was stored with it.
    ''' </summary>
    Protected m_Selected As Boolean = True
    ''' <summary>
    ''' Backing field for FromFCFCommand. No method in this class reads it to choose behavior, so
    ''' its meaning comes from the callers alone.
    ''' </summary>
    Protected m_FromFCFCommand As Boolean = False
    ''' <summary>
    ''' Serialized with the record, so any object put here must itself be serializable or the whole
    ''' record fails to serialize.
    ''' </summary>
    Protected m_Tag As Object = Nothing
    ''' <summary>
    ''' New records start as AD unless the caller sets CharacteristicType.
    ''' </summary>
    Protected enumCharacteristicType As CharacteristicTypeEnum = CharacteristicTypeEnum.AD
#Region "K Fields Data Members"

    ''' <summary>
    ''' One field per key number. A key not declared here has no property, so SetPropertyValue
    ''' cannot set it. Every field starts as Nothing, not as an empty string, so readers must allow
    ''' for Nothing.
    ''' </summary>
    Protected strK0001 As String
    Protected strK0002 As String
    ''' <summary>
    ''' There is no field or property for K0003. On an instance of this class,
    ''' SetPropertyValue("K0003", v) therefore raises a MissingMemberException and stores nothing.
    ''' </summary>
    Protected strK0004 As String
    Protected strK0005 As String
    Protected strK0006 As String
    Protected strK0007 As String
    Protected strK0008 As String
    Protected strK0009 As String
    Protected strK0010 As String
    Protected strK0011 As String
    Protected strK0012 As String
    Protected strK0013 As String
    Protected strK0014 As String
    Protected strK0015 As String
    Protected strK0016 As String
    Protected strK0017 As String
    ''' <summary>
    ''' After K0017 the numbers jump to K0020, so K0018 and K0019 have no slot. A loader that walks
    ''' every key number must skip those keys or handle the exception that SetPropertyValue raises
    ''' for them.
    ''' </summary>
    Protected strK0020 As String
    Protected strK0021 As String
    ''' <summary>
    ''' K0022 through K0052 have no fields. The K0xxx block resumes here and runs without gaps up to
    ''' K0063.
    ''' </summary>
    Protected strK0053 As String
    Protected strK0054 As String
    Protected strK0055 As String
    Protected strK0056 As String
    Protected strK0057 As String
    Protected strK0058 As String
    Protected strK0059 As String
    Protected strK0060 As String
    Protected strK0061 As String
    Protected strK0062 As String
    Protected strK0063 As String
    ''' <summary>
    ''' Independent of strDimensionID, which K2001GMName reads. One record can carry one text here
    ''' and a different text there.
    ''' </summary>
    Protected strK2001 As String
    Protected strK2002 As String
    Protected strK2003 As String
    Protected strK2004 As String
    Protected strK2005 As String
    Protected strK2006 As String
    Protected strK2007 As String
    Protected strK2008 As String
    Protected strK2009 As String
    ''' <summary>
    ''' K2010 to K2014 have no fields. The K2xxx numbers are sparse, so whether a key exists must be
    ''' checked against this list and cannot be assumed from a range.
    ''' </summary>
    Protected strK2015 As String
    Protected strK2016 As String
    Protected strK2022 As String
    Protected strK2030 As String
    Protected strK2031 As String
    Protected strK2043 As String
    Protected strK2060 As String
    Protected strK2061 As String
    Protected strK2092 As String
    Protected strK2093 As String
    Protected strK2100 As String
    Protected strK2101 As String
    Protected strK2110 As String
    Protected strK2111 As String
    Protected strK2112 As String
    Protected strK2113 As String
    Protected strK2114 As String
    Protected strK2115 As String
    Protected strK2120 As String
    Protected strK2121 As String
    Protected strK2130 As String
    Protected strK2131 As String
    ''' <summary>
    ''' Field behind K2142. It is read and written like every other key field, and no code here
    ''' treats it differently for any CharacteristicType.
    ''' </summary>
    Protected strK2142 As String
    Protected strK2202 As String
    Protected strK2205 As String
    Protected strK2211 As String
    Protected strK2212 As String
    Protected strK2213 As String
    Protected strK2220 As String
    Protected strK2221 As String
    Protected strK2222 As String
    Protected strK2281 As String
    Protected strK2301 As String
    Protected strK2302 As String
    Protected strK2303 As String
    Protected strK2311 As String
    Protected strK2312 As String
    Protected strK2320 As String
    Protected strK2401 As String
    Protected strK2402 As String
    Protected strK2403 As String
    Protected strK2404 As String
    Protected strK2406 As String
    Protected strK2407 As String
    Protected strK2408 As String
    Protected strK2409 As String
    Protected strK2410 As String
    Protected strK2411 As String
    Protected strK2415 As String
    Protected strK2440 As String
    Protected strK2505 As String
    Protected strK2506 As String
    Protected strK2630 As String
    Protected strK2900 As String
    ''' <summary>
    ''' The K5xxx fields are stored exactly like the K0xxx and K2xxx ones. The number ranges carry
    ''' no different behavior in this class.
    ''' </summary>
    Protected strK5001 As String
    Protected strK5002 As String
    Protected strK5101 As String
    Protected strK5102 As String
    Protected strK5103 As String
    Protected strK5111 As String
    Protected strK5112 As String
    Protected strK5113 As String
    ''' <summary>
    ''' K8010 to K8015 and K8110 to K8115 are two runs of six fields. Nothing links a field in one
    ''' run to the field with the matching last digits in the other.
    ''' </summary>
    Protected strK8010 As String
    Protected strK8011 As String
    Protected strK8012 As String
    Protected strK8013 As String
    Protected strK8014 As String
    Protected strK8015 As String
    Protected strK8110 As String
    Protected strK8111 As String
    Protected strK8112 As String
    Protected strK8113 As String
    Protected strK8114 As String
    Protected strK8115 As String
    Protected strK8500 As String
    Protected strK8501 As String
    Protected strK8502 As String
    Protected strK8503 As String
    Protected strK8504 As String
    Protected strK8505 As String
    Protected strK8520 As String
    Protected strK8521 As String
    Protected strK8522 As String
    Protected strK8523 As String
    ''' <summary>
    ''' K8601 to K8609 have no fields. After K8600 the list continues at K8610.
    ''' </summary>
    Protected strK8600 As String
    Protected strK8610 As String
    Protected strK8611 As String
    Protected strK8612 As String
    Protected strK8613 As String


#End Region

    ''' <summary>
    ''' Leaves PcdId and every key field Nothing. The flags and CharacteristicType keep their
    ''' declared defaults.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only the identifier. Every other field keeps its declared default.
    ''' </summary>
    Public Sub New(ByVal sPcdId As String)
        ' Stores the argument as given. Passing Nothing gives the same state as the parameterless
        ' constructor, and an empty string is kept as an empty identifier rather than turned into
        ' Nothing.
        strPcdId = sPcdId
    End Sub

    ''' <summary>
    ''' No validation on set. Negative values are stored as given.
    ''' </summary>
    Public Overridable Property CmdCounter() As Integer
        Get
            ' Reading the counter does not advance it. It changes only when a caller assigns a new
            ' value, for example by writing CmdCounter = CmdCounter + 1.
            Return intCmdCounter
        End Get
        Set(ByVal value As Integer)
            intCmdCounter = value
        End Set
    End Property

    ''' <summary>
    ''' Setting UID leaves LastUID as it was. A caller that wants the previous identifier kept must
    ''' copy UID into LastUID before assigning the new one, because doing it in the other order
    ''' copies the new value.
    ''' </summary>
    Public Overridable Property UID() As String
        Get
            Return strUID
        End Get
        Set(ByVal value As String)
            strUID = value
        End Set
    End Property

    ''' <summary>
    ''' Can replace the value given to the constructor at any time. No other field depends on it, so
    ''' changing it moves nothing else.
    ''' </summary>
    Public Overridable Property PcdId() As String
        Get
            Return strPcdId
        End Get
        Set(ByVal value As String)
            strPcdId = value
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever the caller last assigned. Because it does not follow UID, it may equal UID,
    ''' differ from it, or be Nothing while UID is set.
    ''' </summary>
    Public Overridable Property LastUID() As String
        Get
            Return strLastUID
        End Get
        Set(ByVal value As String)
            strLastUID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter performs no Enum.IsDefined check. Any value of the enum's underlying type that a
    ''' caller converts with CType is stored, even one that matches no named member.
    ''' </summary>
    Public Overridable Property CharacteristicType() As CharacteristicTypeEnum
        Get
            Return enumCharacteristicType
        End Get
        Set(ByVal value As CharacteristicTypeEnum)
            enumCharacteristicType = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes strDimensionID. Setting it leaves K2001 unchanged, and setting K2001 leaves
    ''' this value unchanged.
    ''' </summary>
    Public Overridable Property K2001GMName() As String
        Get
            ' Returns strDimensionID. As a result, GetPropertyValue("K2001GMName") and
            ' GetPropertyValue("K2001") read two different fields.
            Return strDimensionID
        End Get
        Set(ByVal value As String)
            strDimensionID = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of Feat1 to Feat3. Nothing here keeps them in step.
    ''' </summary>
    Public Overridable Property PcdFeatureID() As String
        Get
            ' Plain store in which an empty string and Nothing are kept apart. Clearing it to
            ' Nothing does not touch Feat1 to Feat3.
            Return strPcdFeatureID
        End Get
        Set(ByVal value As String)
            strPcdFeatureID = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. UTol, LTol and Nominal are not compared with each other, so an upper
    ''' tolerance below the lower one is accepted.
    ''' </summary>
    Public Overridable Property UTol() As String
        Get
            Return strUTol
        End Get
        Set(ByVal value As String)
            strUTol = value
        End Set
    End Property

    ''' <summary>
    ''' The sign is part of the stored text. A lower tolerance given as "0.1" and one given as
    ''' "-0.1" are both kept exactly as written, and nothing here decides which reading is meant.
    ''' </summary>
    Public Overridable Property LTol() As String
        Get
            Return strLTol
        End Get
        Set(ByVal value As String)
            strLTol = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text only, so "12.50" and "12.5" are unequal under string comparison even though
    ''' they parse to the same number.
    ''' </summary>
    Public Overridable Property Nominal() As String
        Get
            Return strNominal
        End Get
        Set(ByVal value As String)
            strNominal = value
        End Set
    End Property

    ''' <summary>
    ''' First of the three feature slots. Feat1, Feat2 and Feat3 can each be read or set in any
    ''' order without affecting the others.
    ''' </summary>
    Public Overridable Property Feat1() As String
        Get
            Return strFeat1
        End Get
        Set(ByVal value As String)
            strFeat1 = value
        End Set
    End Property

    Public Overridable Property Feat2() As String
        Get
            Return strFeat2
        End Get
        Set(ByVal value As String)
            strFeat2 = value
        End Set
    End Property

    ''' <summary>
    ''' Last of the three slots. There is no Feat4, so SetPropertyValue("Feat4", v) fails with a
    ''' MissingMemberException.
    ''' </summary>
    Public Overridable Property Feat3() As String
        Get
            Return strFeat3
        End Get
        Set(ByVal value As String)
            strFeat3 = value
        End Set
    End Property

    ''' <summary>
    ''' Text only. There is no check that it holds a number.
    ''' </summary>
    Public Overridable Property FileNumber() As String
        Get
            ' Backed by intFileNumber, which is a String. Therefore "007" and "7" are kept as
            ' written and are unequal as text.
            Return intFileNumber
        End Get
        Set(ByVal value As String)
            intFileNumber = value
        End Set
    End Property
    ''' <summary>
    ''' For this attribute value als PCD number is required
    ''' </summary>
    Public Overridable Property OrderInFile() As String
        Get
            ' Returned as stored. This class neither checks nor fills it, so it is Nothing until a
            ' caller assigns it.
            Return intOrderInFile
        End Get
        Set(ByVal value As String)
            intOrderInFile = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes strCmdTypePicture under the name CmdType.
    ''' </summary>
    Public Overridable Property CmdType() As String
        Get
            ' Calls by name must use "CmdType". "CmdTypePicture" exists only as a field name and
            ' cannot be reached through SetPropertyValue or GetPropertyValue.
            Return strCmdTypePicture
        End Get
        Set(ByVal value As String)
            strCmdTypePicture = value
        End Set
    End Property

#Region "K Field Properties"

    ''' <summary>
    ''' Each property is a plain store for its field, with no trimming, length check or validation.
    ''' A limit such as classKeyField.MaxLength is not applied here. All are Overridable, so a
    ''' subclass can add checks, and SetPropertyValue goes through the override.
    ''' </summary>
    Public Overridable Property K0001() As String
        Get
            Return strK0001
        End Get
        Set(ByVal value As String)
            strK0001 = value
        End Set
    End Property

    ''' <summary>
    ''' Reached by name as "K0002". The property name equals the key number and carries no str
    ''' prefix, which is the form SetPropertyValue and GetPropertyValue expect.
    ''' </summary>
    Public Overridable Property K0002() As String
        Get
            Return strK0002
        End Get
        Set(ByVal value As String)
            strK0002 = value
        End Set
    End Property

    ''' <summary>
    ''' Follows K0002 directly. There is no K0003 property, which matches the field list.
    ''' </summary>
    Public Overridable Property K0004() As String
        Get
            Return strK0004
        End Get
        Set(ByVal value As String)
            strK0004 = value
        End Set
    End Property

    Public Overridable Property K0005() As String
        Get
            Return strK0005
        End Get
        Set(ByVal value As String)
            strK0005 = value
        End Set
    End Property

    Public Overridable Property K0006() As String
        Get
            Return strK0006
        End Get
        Set(ByVal value As String)
            strK0006 = value
        End Set
    End Property

    Public Overridable Property K0007() As String
        Get
            Return strK0007
        End Get
        Set(ByVal value As String)
            strK0007 = value
        End Set
    End Property

    Public Overridable Property K0008() As String
        Get
            Return strK0008
        End Get
        Set(ByVal value As String)
            strK0008 = value
        End Set
    End Property

    Public Overridable Property K0009() As String
        Get
            Return strK0009
        End Get
        Set(ByVal value As String)
            strK0009 = value
        End Set
    End Property

    Public Overridable Property K0010() As String
        Get
            Return strK0010
        End Get
        Set(ByVal value As String)
            strK0010 = value
        End Set
    End Property

    Public Overridable Property K0011() As String
        Get
            Return strK0011
        End Get
        Set(ByVal value As String)
            strK0011 = value
        End Set
    End Property

    Public Overridable Property K0012() As String
        Get
            Return strK0012
        End Get
        Set(ByVal value As String)
            strK0012 = value
        End Set
    End Property

    Public Overridable Property K0013() As String
        Get
            Return strK0013
        End Get
        Set(ByVal value As String)
            strK0013 = value
        End Set
    End Property

    Public Overridable Property K0014() As String
        Get
            Return strK0014
        End Get
        Set(ByVal value As String)
            strK0014 = value
        End Set
    End Property

    Public Overridable Property K0015() As String
        Get
            Return strK0015
        End Get
        Set(ByVal value As String)
            strK0015 = value
        End Set
    End Property

    Public Overridable Property K0016() As String
        Get
            Return strK0016
        End Get
        Set(ByVal value As String)
            strK0016 = value
        End Set
    End Property

    Public Overridable Property K0017() As String
        Get
            Return strK0017
        End Get
        Set(ByVal value As String)
            strK0017 = value
        End Set
    End Property

    Public Overridable Property K0020() As String
        Get
            Return strK0020
        End Get
        Set(ByVal value As String)
            strK0020 = value
        End Set
    End Property

    ''' <summary>
    ''' Last key property before the jump to K0053. A name such as "K0030" has no property and fails
    ''' on lookup.
    ''' </summary>
    Public Overridable Property K0021() As String
        Get
            Return strK0021
        End Get
        Set(ByVal value As String)
            strK0021 = value
        End Set
    End Property

    Public Overridable Property K0053() As String
        Get
            Return strK0053
        End Get
        Set(ByVal value As String)
            strK0053 = value
        End Set
    End Property

    Public Overridable Property K0054() As String
        Get
            Return strK0054
        End Get
        Set(ByVal value As String)
            strK0054 = value
        End Set
    End Property

    Public Overridable Property K0055() As String
        Get
            Return strK0055
        End Get
        Set(ByVal value As String)
            strK0055 = value
        End Set
    End Property

    Public Overridable Property K0056() As String
        Get
            Return strK0056
        End Get
        Set(ByVal value As String)
            strK0056 = value
        End Set
    End Property

    Public Overridable Property K0057() As String
        Get
            Return strK0057
        End Get
        Set(ByVal value As String)
            strK0057 = value
        End Set
    End Property

    Public Overridable Property K0058() As String
        Get
            Return strK0058
        End Get
        Set(ByVal value As String)
            strK0058 = value
        End Set
    End Property

    Public Overridable Property K0059() As String
        Get
            Return strK0059
        End Get
        Set(ByVal value As String)
            strK0059 = value
        End Set
    End Property

    Public Overridable Property K0060() As String
        Get
            Return strK0060
        End Get
        Set(ByVal value As String)
            strK0060 = value
        End Set
    End Property

    Public Overridable Property K0061() As String
        Get
            Return strK0061
        End Get
        Set(ByVal value As String)
            strK0061 = value
        End Set
    End Property

    Public Overridable Property K0062() As String
        Get
            Return strK0062
        End Get
        Set(ByVal value As String)
            strK0062 = value
        End Set
    End Property

    Public Overridable Property K0063() As String
        Get
            Return strK0063
        End Get
        Set(ByVal value As String)
            strK0063 = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from K2001GMName. After assigning "A" here, reading K2001GMName still returns
    ''' whatever strDimensionID held, which is Nothing on a new record.
    ''' </summary>
    Public Overridable Property K2001() As String
        Get
            Return strK2001
        End Get
        Set(ByVal value As String)
            strK2001 = value
        End Set
    End Property

    Public Overridable Property K2002() As String
        Get
            Return strK2002
        End Get
        Set(ByVal value As String)
            strK2002 = value
        End Set
    End Property

    Public Overridable Property K2003() As String
        Get
            Return strK2003
        End Get
        Set(ByVal value As String)
            strK2003 = value
        End Set
    End Property

    Public Overridable Property K2004() As String
        Get
            Return strK2004
        End Get
        Set(ByVal value As String)
            strK2004 = value
        End Set
    End Property

    Public Overridable Property K2005() As String
        Get
            Return strK2005
        End Get
        Set(ByVal value As String)
            strK2005 = value
        End Set
    End Property

    Public Overridable Property K2006() As String
        Get
            Return strK2006
        End Get
        Set(ByVal value As String)
            strK2006 = value
        End Set
    End Property

    Public Overridable Property K2007() As String
        Get
            Return strK2007
        End Get
        Set(ByVal value As String)
            strK2007 = value
        End Set
    End Property

    Public Overridable Property K2008() As String
        Get
            Return strK2008
        End Get
        Set(ByVal value As String)
            strK2008 = value
        End Set
    End Property

    Public Overridable Property K2009() As String
        Get
            Return strK2009
        End Get
        Set(ByVal value As String)
            strK2009 = value
        End Set
    End Property

    Public Overridable Property K2015() As String
        Get
            Return strK2015
        End Get
        Set(ByVal value As String)
            strK2015 = value
        End Set
    End Property

    Public Overridable Property K2016() As String
        Get
            Return strK2016
        End Get
        Set(ByVal value As String)
            strK2016 = value
        End Set
    End Property

    Public Overridable Property K2022() As String
        Get
            Return strK2022
        End Get
        Set(ByVal value As String)
            strK2022 = value
        End Set
    End Property

    Public Overridable Property K2030() As String
        Get
            Return strK2030
        End Get
        Set(ByVal value As String)
            strK2030 = value
        End Set
    End Property

    Public Overridable Property K2031() As String
        Get
            Return strK2031
        End Get
        Set(ByVal value As String)
            strK2031 = value
        End Set
    End Property

    Public Overridable Property K2043() As String
        Get
            Return strK2043
        End Get
        Set(ByVal value As String)
            strK2043 = value
        End Set
    End Property

    Public Overridable Property K2060() As String
        Get
            Return strK2060
        End Get
        Set(ByVal value As String)
            strK2060 = value
        End Set
    End Property

    Public Overridable Property K2061() As String
        Get
            Return strK2061
        End Get
        Set(ByVal value As String)
            strK2061 = value
        End Set
    End Property

    Public Overridable Property K2092() As String
        Get
            Return strK2092
        End Get
        Set(ByVal value As String)
            strK2092 = value
        End Set
    End Property

    Public Overridable Property K2093() As String
        Get
            Return strK2093
        End Get
        Set(ByVal value As String)
            strK2093 = value
        End Set
    End Property

    Public Overridable Property K2100() As String
        Get
            Return strK2100
        End Get
        Set(ByVal value As String)
            strK2100 = value
        End Set
    End Property

    Public Overridable Property K2101() As String
        Get
            Return strK2101
        End Get
        Set(ByVal value As String)
            strK2101 = value
        End Set
    End Property

    Public Overridable Property K2110() As String
        Get
            Return strK2110
        End Get
        Set(ByVal value As String)
            strK2110 = value
        End Set
    End Property

    Public Overridable Property K2111() As String
        Get
            Return strK2111
        End Get
        Set(ByVal value As String)
            strK2111 = value
        End Set
    End Property

    Public Overridable Property K2112() As String
        Get
            Return strK2112
        End Get
        Set(ByVal value As String)
            strK2112 = value
        End Set
    End Property

    Public Overridable Property K2113() As String
        Get
            Return strK2113
        End Get
        Set(ByVal value As String)
            strK2113 = value
        End Set
    End Property

    Public Overridable Property K2114() As String
        Get
            Return strK2114
        End Get
        Set(ByVal value As String)
            strK2114 = value
        End Set
    End Property

    Public Overridable Property K2115() As String
        Get
            Return strK2115
        End Get
        Set(ByVal value As String)
            strK2115 = value
        End Set
    End Property

    Public Overridable Property K2120() As String
        Get
            Return strK2120
        End Get
        Set(ByVal value As String)
            strK2120 = value
        End Set
    End Property

    Public Overridable Property K2121() As String
        Get
            Return strK2121
        End Get
        Set(ByVal value As String)
            strK2121 = value
        End Set
    End Property

    Public Overridable Property K2130() As String
        Get
            Return strK2130
        End Get
        Set(ByVal value As String)
            strK2130 = value
        End Set
    End Property

    Public Overridable Property K2131() As String
        Get
            Return strK2131
        End Get
        Set(ByVal value As String)
            strK2131 = value
        End Set
    End Property

    ' Modified for the CR 769329 :  defect fix DR_010 : K2142 attribute for AD case
    Public Overridable Property K2142() As String
        Get
            ' Returns Nothing on a new record, as every key property does until it is set.
            Return strK2142
        End Get
        Set(ByVal value As String)
            strK2142 = value
        End Set
    End Property

    Public Overridable Property K2202() As String
        Get
            Return strK2202
        End Get
        Set(ByVal value As String)
            strK2202 = value
        End Set
    End Property

    Public Overridable Property K2205() As String
        Get
            Return strK2205
        End Get
        Set(ByVal value As String)
            strK2205 = value
        End Set
    End Property

    Public Overridable Property K2211() As String
        Get
            Return strK2211
        End Get
        Set(ByVal value As String)
            strK2211 = value
        End Set
    End Property

    Public Overridable Property K2212() As String
        Get
            Return strK2212
        End Get
        Set(ByVal value As String)
            strK2212 = value
        End Set
    End Property

    Public Overridable Property K2213() As String
        Get
            Return strK2213
        End Get
        Set(ByVal value As String)
            strK2213 = value
        End Set
    End Property

    Public Overridable Property K2220() As String
        Get
            Return strK2220
        End Get
        Set(ByVal value As String)
            strK2220 = value
        End Set
    End Property

    Public Overridable Property K2221() As String
        Get
            Return strK2221
        End Get
        Set(ByVal value As String)
            strK2221 = value
        End Set
    End Property

    Public Overridable Property K2222() As String
        Get
            Return strK2222
        End Get
        Set(ByVal value As String)
            strK2222 = value
        End Set
    End Property

    Public Overridable Property K2281() As String
        Get
            Return strK2281
        End Get
        Set(ByVal value As String)
            strK2281 = value
        End Set
    End Property

    Public Overridable Property K2301() As String
        Get
            Return strK2301
        End Get
        Set(ByVal value As String)
            strK2301 = value
        End Set
    End Property

    Public Overridable Property K2302() As String
        Get
            Return strK2302
        End Get
        Set(ByVal value As String)
            strK2302 = value
        End Set
    End Property

    Public Overridable Property K2303() As String
        Get
            Return strK2303
        End Get
        Set(ByVal value As String)
            strK2303 = value
        End Set
    End Property

    Public Overridable Property K2311() As String
        Get
            Return strK2311
        End Get
        Set(ByVal value As String)
            strK2311 = value
        End Set
    End Property

    Public Overridable Property K2312() As String
        Get
            Return strK2312
        End Get
        Set(ByVal value As String)
            strK2312 = value
        End Set
    End Property

    Public Overridable Property K2320() As String
        Get
            Return strK2320
        End Get
        Set(ByVal value As String)
            strK2320 = value
        End Set
    End Property

    Public Overridable Property K2401() As String
        Get
            Return strK2401
        End Get
        Set(ByVal value As String)
            strK2401 = value
        End Set
    End Property

    Public Overridable Property K2402() As String
        Get
            Return strK2402
        End Get
        Set(ByVal value As String)
            strK2402 = value
        End Set
    End Property

    Public Overridable Property K2403() As String
        Get
            Return strK2403
        End Get
        Set(ByVal value As String)
            strK2403 = value
        End Set
    End Property

    Public Overridable Property K2404() As String
        Get
            Return strK2404
        End Get
        Set(ByVal value As String)
            strK2404 = value
        End Set
    End Property

    Public Overridable Property K2406() As String
        Get
            Return strK2406
        End Get
        Set(ByVal value As String)
            strK2406 = value
        End Set
    End Property

    Public Overridable Property K2407() As String
        Get
            Return strK2407
        End Get
        Set(ByVal value As String)
            strK2407 = value
        End Set
    End Property

    Public Overridable Property K2408() As String
        Get
            Return strK2408
        End Get
        Set(ByVal value As String)
            strK2408 = value
        End Set
    End Property

    Public Overridable Property K2409() As String
        Get
            Return strK2409
        End Get
        Set(ByVal value As String)
            strK2409 = value
        End Set
    End Property

    Public Overridable Property K2410() As String
        Get
            Return strK2410
        End Get
        Set(ByVal value As String)
            strK2410 = value
        End Set
    End Property

    Public Overridable Property K2411() As String
        Get
            Return strK2411
        End Get
        Set(ByVal value As String)
            strK2411 = value
        End Set
    End Property

    Public Overridable Property K2415() As String
        Get
            Return strK2415
        End Get
        Set(ByVal value As String)
            strK2415 = value
        End Set
    End Property

    Public Overridable Property K2440() As String
        Get
            Return strK2440
        End Get
        Set(ByVal value As String)
            strK2440 = value
        End Set
    End Property

    Public Overridable Property K2505() As String
        Get
            Return strK2505
        End Get
        Set(ByVal value As String)
            strK2505 = value
        End Set
    End Property

    Public Overridable Property K2506() As String
        Get
            Return strK2506
        End Get
        Set(ByVal value As String)
            strK2506 = value
        End Set
    End Property

    Public Overridable Property K2630() As String
        Get
            Return strK2630
        End Get
        Set(ByVal value As String)
            strK2630 = value
        End Set
    End Property

    Public Overridable Property K2900() As String
        Get
            Return strK2900
        End Get
        Set(ByVal value As String)
            strK2900 = value
        End Set
    End Property

    ''' <summary>
    ''' The same name works in both directions. GetPropertyValue("K5001") returns what
    ''' SetPropertyValue("K5001", v) stored, provided v was a String or Nothing.
    ''' </summary>
    Public Overridable Property K5001() As String
        Get
            Return strK5001
        End Get
        Set(ByVal value As String)
            strK5001 = value
        End Set
    End Property

    Public Overridable Property K5002() As String
        Get
            Return strK5002
        End Get
        Set(ByVal value As String)
            strK5002 = value
        End Set
    End Property

    Public Overridable Property K5101() As String
        Get
            Return strK5101
        End Get
        Set(ByVal value As String)
            strK5101 = value
        End Set
    End Property

    Public Overridable Property K5102() As String
        Get
            Return strK5102
        End Get
        Set(ByVal value As String)
            strK5102 = value
        End Set
    End Property

    Public Overridable Property K5103() As String
        Get
            Return strK5103
        End Get
        Set(ByVal value As String)
            strK5103 = value
        End Set
    End Property

    Public Overridable Property K5111() As String
        Get
            Return strK5111
        End Get
        Set(ByVal value As String)
            strK5111 = value
        End Set
    End Property

    Public Overridable Property K5112() As String
        Get
            Return strK5112
        End Get
        Set(ByVal value As String)
            strK5112 = value
        End Set
    End Property

    Public Overridable Property K5113() As String
        Get
            Return strK5113
        End Get
        Set(ByVal value As String)
            strK5113 = value
        End Set
    End Property

    ''' <summary>
    ''' Because this property is read-write, a Visual Basic override must declare both Get and Set.
    ''' A subclass therefore cannot narrow it to read-only.
    ''' </summary>
    Public Overridable Property K8010() As String
        Get
            Return strK8010
        End Get
        Set(ByVal value As String)
            strK8010 = value
        End Set
    End Property

    Public Overridable Property K8011() As String
        Get
            Return strK8011
        End Get
        Set(ByVal value As String)
            strK8011 = value
        End Set
    End Property

    Public Overridable Property K8012() As String
        Get
            Return strK8012
        End Get
        Set(ByVal value As String)
            strK8012 = value
        End Set
    End Property

    Public Overridable Property K8013() As String
        Get
            Return strK8013
        End Get
        Set(ByVal value As String)
            strK8013 = value
        End Set
    End Property

    Public Overridable Property K8014() As String
        Get
            Return strK8014
        End Get
        Set(ByVal value As String)
            strK8014 = value
        End Set
    End Property

    Public Overridable Property K8015() As String
        Get
            Return strK8015
        End Get
        Set(ByVal value As String)
            strK8015 = value
        End Set
    End Property

    Public Overridable Property K8110() As String
        Get
            Return strK8110
        End Get
        Set(ByVal value As String)
            strK8110 = value
        End Set
    End Property

    Public Overridable Property K8111() As String
        Get
            Return strK8111
        End Get
        Set(ByVal value As String)
            strK8111 = value
        End Set
    End Property

    Public Overridable Property K8112() As String
        Get
            Return strK8112
        End Get
        Set(ByVal value As String)
            strK8112 = value
        End Set
    End Property

    Public Overridable Property K8113() As String
        Get
            Return strK8113
        End Get
        Set(ByVal value As String)
            strK8113 = value
        End Set
    End Property

    Public Overridable Property K8114() As String
        Get
            Return strK8114
        End Get
        Set(ByVal value As String)
            strK8114 = value
        End Set
    End Property

    Public Overridable Property K8115() As String
        Get
            Return strK8115
        End Get
        Set(ByVal value As String)
            strK8115 = value
        End Set
    End Property

    Public Overridable Property K8500() As String
        Get
            Return strK8500
        End Get
        Set(ByVal value As String)
            strK8500 = value
        End Set
    End Property

    Public Overridable Property K8501() As String
        Get
            Return strK8501
        End Get
        Set(ByVal value As String)
            strK8501 = value
        End Set
    End Property

    Public Overridable Property K8502() As String
        Get
            Return strK8502
        End Get
        Set(ByVal value As String)
            strK8502 = value
        End Set
    End Property

    Public Overridable Property K8503() As String
        Get
            Return strK8503
        End Get
        Set(ByVal value As String)
            strK8503 = value
        End Set
    End Property

    Public Overridable Property K8504() As String
        Get
            Return strK8504
        End Get
        Set(ByVal value As String)
            strK8504 = value
        End Set
    End Property

    Public Overridable Property K8505() As String
        Get
            Return strK8505
        End Get
        Set(ByVal value As String)
            strK8505 = value
        End Set
    End Property

    Public Overridable Property K8520() As String
        Get
            Return strK8520
        End Get
        Set(ByVal value As String)
            strK8520 = value
        End Set
    End Property

    Public Overridable Property K8521() As String
        Get
            Return strK8521
        End Get
        Set(ByVal value As String)
            strK8521 = value
        End Set
    End Property

    Public Overridable Property K8522() As String
        Get
            Return strK8522
        End Get
        Set(ByVal value As String)
            strK8522 = value
        End Set
    End Property

    Public Overridable Property K8523() As String
        Get
            Return strK8523
        End Get
        Set(ByVal value As String)
            strK8523 = value
        End Set
    End Property

    Public Overridable Property K8600() As String
        Get
            Return strK8600
        End Get
        Set(ByVal value As String)
            strK8600 = value
        End Set
    End Property

    Public Overridable Property K8610() As String
        Get
            Return strK8610
        End Get
        Set(ByVal value As String)
            strK8610 = value
        End Set
    End Property

    Public Overridable Property K8611() As String
        Get
            Return strK8611
        End Get
        Set(ByVal value As String)
            strK8611 = value
        End Set
    End Property

    Public Overridable Property K8612() As String
        Get
            Return strK8612
        End Get
        Set(ByVal value As String)
            strK8612 = value
        End Set
    End Property

    Public Overridable Property K8613() As String
        Get
            Return strK8613
        End Get
        Set(ByVal value As String)
            ' Last key property. A new key needs its own field and a matching property before
            ' SetPropertyValue can reach it, and that field then becomes part of the serialized
            ' form.
            strK8613 = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' See the note on m_Tag: whatever is stored here is serialized with the record.
    ''' </summary>
    Public Overridable Property Tag() As Object
        Get
            ' Returns the same reference that was assigned. Changes made to the stored object are
            ' therefore visible through Tag.
            Return m_Tag
        End Get
        Set(ByVal Value As Object)
            ' Nothing is accepted and clears the tag. A value type such as an Integer is stored
            ' boxed in the Object field.
            m_Tag = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class sets it, so it stays False until a caller does.
    ''' </summary>
    Public Overridable Property IsExecuted() As Boolean
        Get
            Return bExecuted

        End Get
        Set(ByVal value As Boolean)
            ' Setting True does not clear Selected or change any other flag. Each Boolean on the
            ' record is set independently.
            bExecuted = value

        End Set
    End Property

#Region " IPropertySelector Members "


    ''' <summary>
    ''' Starts True, so a new record counts as selected until a caller clears it.
    ''' </summary>
    Public Overridable Property Selected() As Boolean
        Get
            ' Read through GetPropertyValue, this comes back as a boxed Boolean. With Option
            ' Strict On, the caller needs CBool or DirectCast to use it as a Boolean.
            Return m_Selected
        End Get
        Set(ByVal Value As Boolean)
            m_Selected = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Starts False and is changed only through this property.
    ''' </summary>
    Public Overridable Property FromFCFCommand() As Boolean
        Get
            Return m_FromFCFCommand
        End Get
        Set(ByVal value As Boolean)
            ' Independent of IsExecuted and Selected. Setting it changes no other field.
            m_FromFCFCommand = value
        End Set
    End Property
    ''' <summary>
    ''' Sets a public property by name at run time. For example, SetPropertyValue("K2142", "x") has
    ''' the same effect as assigning "x" to K2142. Lookup uses the runtime type, so subclass
    ''' properties and overrides are reached, but the protected fields are not. The name must match
    ''' in case. An unknown name raises a MissingMemberException. A value of the wrong type, such as
    ''' the string "True" passed for a Boolean property, also fails with an exception.
    ''' </summary>
    Public Sub SetPropertyValue(propName As String, val As Object)
        ' The runtime type is taken on each call, so the lookup by name is repeated for every
        ' property set. A caller filling many keys pays that cost once per key.
        Dim t As Type = Me.GetType()
        ' Holds only the value. Any extra element would be taken as an index argument, and none of
        ' these properties takes one.
        Dim args As Object() = New Object(0) {}
        ' Nothing may be passed as val. For a String property such as K0001, that sets the field
        ' back to Nothing.
        args(0) = val
        ' An exception thrown inside a setter, including one from a subclass override, arrives
        ' wrapped in a TargetInvocationException with the original as InnerException. A wrong name
        ' or an unmatched value type fails before any setter runs, so no field changes in that
        ' case.
        t.InvokeMember(propName, Reflection.BindingFlags.SetProperty, Nothing, Me, args)

    End Sub

    ''' <summary>
    ''' Reads a public property by name, using the same lookup and case rules as SetPropertyValue.
    ''' An unset key field comes back as Nothing, and CmdCounter comes back as a boxed Integer.
    ''' </summary>
    Public Function GetPropertyValue(propName As String) As Object
        Dim t As Type = Me.GetType()
        ' Nothing as the argument list means no index arguments, which fits these properties. An
        ' exception thrown by a getter arrives wrapped in a TargetInvocationException, and an
        ' unknown name raises a MissingMemberException.
        Dim ret As Object = t.InvokeMember(propName, Reflection.BindingFlags.GetProperty, Nothing, Me, Nothing)
        ' The result is always typed Object. A key property comes back as a String or Nothing, and
        ' under Option Strict On the caller must convert it explicitly, for example with CStr or
        ' DirectCast.
        Return ret
    End Function
End Class
