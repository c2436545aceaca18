' Describes a study run on a part program: its name, type and time stamp, and how many parts,
' operators, trials and reference measurements are finished out of their totals, all held as plain
' settable values. Three shared helpers work on the nested EnumStudyTypes without an instance.
' GetStudyName and GetEnumStudyType convert between a type and its name.
' subSetCharacteristicDataForStudies fills six key strings for a type. All three cover the same 19
' members, and Option Compare Text makes the name matching case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic

<Serializable()> _
Public Class classStudy

#Region "Constructors"
    ''' <summary>
    ''' Leaves every count at 0 and every string Nothing. The study type starts as
    ''' StandardProduction, the enum's zero value, so a default object reads as a standard
    ''' production run.
    ''' </summary>
    Public Sub New()

    End Sub

    'changeable , attention, order must be changed in realisation ......"
    Public Sub New(ByVal PartProgram As String, ByVal OriginalPartProgram As String, ByVal StudyName As String, ByVal StudyType As EnumStudyTypes, ByVal DateTime As String, ByVal CurrentFinishedParts As Integer, ByVal TotalParts As Integer)
        ' Only parts are counted here; the operator, trial and reference-measurement counts stay 0
        ' until set through their properties.
        Me.strPartProgramName = PartProgram
        Me.strOriginalPartProgramName = OriginalPartProgram
        Me.strStudyName = StudyName
        Me.EnumStudyType = StudyType
        Me.strDateTime = DateTime
        Me.intCurrentFinishedParts = CurrentFinishedParts
        Me.intTotalParts = TotalParts
    End Sub

#End Region

#Region "declarations"
    'changeable
    Protected strPartProgramName As String
    Protected strOriginalPartProgramName As String
    Protected strStudyName As String
    Protected strDateTime As String
    Protected EnumStudyType As EnumStudyTypes

    'changeable
    Protected intCurrentFinishedParts As Integer
    ''' <summary>
    ''' Each Current and Total pair is stored exactly as set. Nothing here keeps a finished count
    ''' within its total or above zero, so callers own those ranges.
    ''' </summary>
    Protected intTotalParts As Integer
    Protected intCurrentFinishedOperators As Integer
    Protected intTotalOperators As Integer
    'changeable
    Protected intCurrentFinishedTrials As Integer
    Protected intTotalTrials As Integer
    Protected intTotalReferenceMeas As Integer
    Protected intCurrentFinishedReferenceMeas As Integer

#End Region

#Region "Study Types"
    ''' <summary>
    ''' Members have no explicit values, so each is numbered from 0 in declaration order:
    ''' StandardProduction is 0, SpecialCheck 1, PreRunTest1Part 2, and so on. Inserting or
    ''' reordering members shifts the numbers of all later ones, which changes the meaning of any
    ''' value already stored as an integer. Adding members at the end keeps existing numbers.
    ''' </summary>
    Public Enum EnumStudyTypes
        'NormalPrüfplan
        StandardProduction
        SpecialCheck

        'DoE  Studies
        PreRunTest1Part
        PreRunTest5Parts
        ColdStartTest
        ToolChange
        Type1
        Type2
        Type3
        Linearity
        Stability
        AttributeStudy

        'Audits
        Ford4
        Ford5
        GM1
        GM2
        GM3

        'special
        ProcessCapability
        SpecialStudy

        'operator program (007): study types with no counterpart above
        NOREFMEAS
        CGRR
        SPCCPU
        SPCCAU
        CONTSERIES
        STREAMSERIES
        NormalLogFinishUDSeries
        NormalTucFinishUDSeries
        JumbledLogFinishUDSeries
        JumbledTucFinishUDSeries
        JumbledTucFrontUDSeries
        JumbledLogFrontUDSeries
        JumbledTucBackUDSeries
        JumbledLogBackUDSeries
        Reproducibility
        StabilityTrial
        StabilityLinearity
        LinearityTrial
        TrialLinearityStability
        MeasurementUncertaintyGUM
        GehaltsreiheGUM
        Gehaltsreihe
        HoleDiameterGauge
        VDA5_Stability
        VDA5_Resolution
        VDA5_OnePartRepeatability
        VDA5_Type1
        VDA5_Linearity
        Four_MtCD
        Four_MtHD
        Four_MtKD

        'QI_Runtime (006): study modes it accepts and study types its export tests, with no counterpart above
        WeldetroDataFileName
        QDataFileID
        WerkstueckID
        WerkstueckName
        WerkstueckBezeichnung
        pcdItem010
        pcdItem020
        pcdItem021
        pcdItem030
        pcdItem040
        pcdItem041
        pcdItem042
        pcdItem043
        pcdItem050
        pcdItem060
        pcdItem080
        pcdItem090
        pcdItem120
        CHECKING_VERIFICATION_SCRAP_RECUT
        SETTING_AND_RESETTING_CALIBRATING
        REWORK_REPAIR
        DF_CHECKLIST
        DF_GO_NO_GO_GAGE
        DF_PASS_NOT_PASS_GAGE
        PGE_LTS_TO_MOVE_A_MODEL
        DF_ASSEMBLY_CHECK
        DF_DIMENSIONAL_PATTERN
        BEX
        FIRST_SAMPLE_INSPECTION_REPORT_FORM_226B
        GAGE_REPEATABILITY_AND_REPRODUCIBILITY_STUDY_GRR
        AP
        EI
        RI

        'operator program (007): a study type its study setup names beside GehaltsreiheGUM, no counterpart above
        GehaltsreihenGUM
    End Enum

#End Region

#Region "Shared functions"

    ''' <summary>
    ''' Writes six strings back through ByRef, one per K key, chosen only by the study type. For a
    ''' member without a Case, nothing runs and each argument keeps what the caller passed in, so
    ''' callers should start from known values. Worked case: Type1 gives K2202 1, K2205 0, K2213
    ''' dash, K2220 1, K2221 1 and K2222 X.
    ''' </summary>
    Public Shared Sub subSetCharacteristicDataForStudies(ByVal activeStudyType As EnumStudyTypes, ByRef strK2202 As String, ByRef strK2205 As String, ByRef strK2213 As String, ByRef strK2220 As String, ByRef strK2221 As String, ByRef strK2222 As String)
        'changeable
        Select Case activeStudyType
            ' StandardProduction, SpecialCheck and two of the audit types set all six keys to
            ' empty strings. The two pre-run tests set all six to a dash instead, so the two
            ' groups produce different output.
            Case EnumStudyTypes.StandardProduction
                strK2202 = ""
                strK2205 = ""
                strK2213 = ""
                strK2220 = ""
                strK2221 = ""
                strK2222 = ""

            Case EnumStudyTypes.SpecialCheck
                strK2202 = ""
                strK2205 = ""
                strK2213 = ""
                strK2220 = ""
                strK2221 = ""
                strK2222 = ""

            ' The numbered types, Linearity, Stability, AttributeStudy and three audit types each
            ' get their own literal K2202 code. K2213 is only ever a dash or empty across all
            ' cases.
            Case EnumStudyTypes.Type1
                strK2202 = "1"
                strK2205 = "0"
                strK2213 = "-"
                strK2220 = "1"
                strK2221 = "1"
                strK2222 = "X"

            Case EnumStudyTypes.Type2
                strK2202 = "2"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "X"
                strK2221 = "X"
                strK2222 = "-"

            Case EnumStudyTypes.Type3
                strK2202 = "3"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "1"
                strK2221 = "X"
                strK2222 = "-"

            Case EnumStudyTypes.Linearity
                strK2202 = "94"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "1"
                strK2221 = "X"
                strK2222 = "X"

            Case EnumStudyTypes.Stability
                strK2202 = "93"
                strK2205 = "-"
                strK2213 = "-"
                strK2220 = "1"
                strK2221 = "X"
                strK2222 = "-"

            Case EnumStudyTypes.AttributeStudy
                strK2202 = "95"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "X"
                strK2221 = "X"
                strK2222 = "X"

            Case EnumStudyTypes.GM1
                strK2202 = "81"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "1"

            ' This case matches AttributeStudy in every key except K2202, and the next one matches
            ' Linearity the same way, so K2202 is the only key that tells each pair apart.
            Case EnumStudyTypes.GM2
                strK2202 = "72"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "X"
                strK2221 = "X"
                strK2222 = "X"

            Case EnumStudyTypes.GM3
                strK2202 = "73"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "1"
                strK2221 = "X"
                strK2222 = "X"

            Case EnumStudyTypes.Ford4
                strK2202 = ""
                strK2205 = ""
                strK2213 = ""
                strK2220 = ""
                strK2221 = ""
                strK2222 = ""

            Case EnumStudyTypes.Ford5
                strK2202 = ""
                strK2205 = ""
                strK2213 = ""
                strK2220 = ""
                strK2221 = ""
                strK2222 = ""

            Case EnumStudyTypes.PreRunTest1Part
                strK2202 = "-"
                strK2205 = "-"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"

            Case EnumStudyTypes.PreRunTest5Parts
                strK2202 = "-"
                strK2205 = "-"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"

            ' ColdStartTest, ProcessCapability, ToolChange and SpecialStudy produce identical
            ' output: K2205 is X and the other five are a dash.
            Case EnumStudyTypes.ColdStartTest
                strK2202 = "-"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"

            Case EnumStudyTypes.ProcessCapability
                strK2202 = "-"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"

            Case EnumStudyTypes.ToolChange
                strK2202 = "-"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"

            Case EnumStudyTypes.SpecialStudy
                strK2202 = "-"
                strK2205 = "X"
                strK2213 = "-"
                strK2220 = "-"
                strK2221 = "-"
                strK2222 = "-"
        End Select
    End Sub

    ''' <summary>
    ''' Returns the text the member is declared with for the 19 types that have a case, and an empty
    ''' string for every other member.
    ''' </summary>
    Public Shared Function GetStudyName(ByVal MyStudyType As EnumStudyTypes) As String
        Select Case MyStudyType
            Case EnumStudyTypes.AttributeStudy
                Return "AttributeStudy"
            Case EnumStudyTypes.ColdStartTest
                Return "ColdStartTest"
            Case EnumStudyTypes.Ford4
                Return "Ford4"
            Case EnumStudyTypes.Ford5
                Return "Ford5"
            Case EnumStudyTypes.GM1
                Return "GM1"
            Case EnumStudyTypes.GM2
                Return "GM2"
            Case EnumStudyTypes.GM3
                Return "GM3"
            Case EnumStudyTypes.Linearity
                Return "Linearity"
            Case EnumStudyTypes.PreRunTest1Part
                Return "PreRunTest1Part"
            Case EnumStudyTypes.PreRunTest5Parts
                Return "PreRunTest5Parts"
            Case EnumStudyTypes.ProcessCapability
                Return "ProcessCapability"
            Case EnumStudyTypes.SpecialStudy
                Return "SpecialStudy"
            Case EnumStudyTypes.SpecialCheck
                Return "SpecialCheck"
            Case EnumStudyTypes.Stability
                Return "Stability"
            Case EnumStudyTypes.StandardProduction
                Return "StandardProduction"
            Case EnumStudyTypes.ToolChange
                Return "ToolChange"
            Case EnumStudyTypes.Type1
                Return "Type1"
            Case EnumStudyTypes.Type2
                Return "Type2"
            Case EnumStudyTypes.Type3
                Return "Type3"
            ' For example, VDA5_Type1 or NOREFMEAS yields an empty string, not its member name.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Inverse of GetStudyName for its 19 names. Under Option Compare Text the Case strings match
    ''' regardless of case, so type1 or TYPE1 both give Type1. An unknown, empty or Nothing string
    ''' gives StandardProduction, so a round trip through GetStudyName turns any unnamed member into
    ''' StandardProduction.
    ''' </summary>
    Public Shared Function GetEnumStudyType(ByVal MyStudyType As String) As EnumStudyTypes
        Select Case MyStudyType
            Case "AttributeStudy"
                Return EnumStudyTypes.AttributeStudy
            Case "ColdStartTest"
                Return EnumStudyTypes.ColdStartTest
            Case "Ford4"
                Return EnumStudyTypes.Ford4
            Case "Ford5"
                Return EnumStudyTypes.Ford5
            Case "GM1"
                Return EnumStudyTypes.GM1
            Case "GM2"
                Return EnumStudyTypes.GM2
            Case "GM3"
                Return EnumStudyTypes.GM3
            Case "Linearity"
                Return EnumStudyTypes.Linearity
            Case "PreRunTest1Part"
                Return EnumStudyTypes.PreRunTest1Part
            Case "PreRunTest5Parts"
                Return EnumStudyTypes.PreRunTest5Parts
            Case "ProcessCapability"
                Return EnumStudyTypes.ProcessCapability
            Case "SpecialStudy"
                Return EnumStudyTypes.SpecialStudy
            Case "SpecialCheck"
                Return EnumStudyTypes.SpecialCheck
            Case "Stability"
                Return EnumStudyTypes.Stability
            Case "StandardProduction"
                Return EnumStudyTypes.StandardProduction
            Case "ToolChange"
                Return EnumStudyTypes.ToolChange
            Case "Type1"
                Return EnumStudyTypes.Type1
            Case "Type2"
                Return EnumStudyTypes.Type2
            Case "Type3"
                Return EnumStudyTypes.Type3
            Case Else
                Return EnumStudyTypes.StandardProduction
        End Select
    End Function

#End Region

#Region "Public propertys"
    ''' <summary>
    ''' PartProgram and OriginalPartProgram are separate values. The constructor takes them in that
    ''' order, so swapping the arguments at a call site silently swaps the two.
    ''' </summary>
    Public Overridable Property PartProgram() As String
        Get
            Return strPartProgramName
        End Get
        Set(ByVal Value As String)
            strPartProgramName = Value
        End Set
    End Property


    Public Overridable Property OriginalPartProgram() As String
        Get
            Return strOriginalPartProgramName
        End Get
        Set(ByVal Value As String)
            strOriginalPartProgramName = Value
        End Set
    End Property

    Public Overridable Property StudyName() As String
        Get
            Return strStudyName
        End Get
        Set(ByVal Value As String)
            strStudyName = Value
        End Set
    End Property

    ''' <summary>
    ''' Independent of StudyName: setting one does not change the other, and GetStudyName can derive
    ''' a name from the type.
    ''' </summary>
    Public Overridable Property StudyType() As EnumStudyTypes
        Get
            Return EnumStudyType
        End Get
        Set(ByVal Value As EnumStudyTypes)
            EnumStudyType = Value
        End Set
    End Property

    ''' <summary>
    ''' The Int32 properties wrap Integer fields of the same type, so values pass through unchanged.
    ''' </summary>
    Public Overridable Property CurrentFinishedParts() As Int32
        Get
            Return intCurrentFinishedParts
        End Get
        Set(ByVal Value As Int32)
            intCurrentFinishedParts = Value
        End Set
    End Property

    Public Overridable Property TotalParts() As Int32
        Get
            Return intTotalParts
        End Get
        Set(ByVal Value As Int32)
            intTotalParts = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as the text given; no date parsing or format is applied here.
    ''' </summary>
    Public Overridable Property Date_Time() As String
        Get
            Return strDateTime
        End Get
        Set(ByVal Value As String)
            strDateTime = Value
        End Set
    End Property

    Public Overridable Property CurrentFinishedOperators() As Int32
        Get
            Return intCurrentFinishedOperators
        End Get
        Set(ByVal Value As Int32)
            intCurrentFinishedOperators = Value
        End Set
    End Property

    Public Overridable Property TotalOperators() As Int32
        Get
            Return intTotalOperators
        End Get
        Set(ByVal Value As Int32)
            intTotalOperators = Value
        End Set
    End Property

    Public Overridable Property CurrentFinishedTrials() As Int32
        Get
            Return intCurrentFinishedTrials
        End Get
        Set(ByVal Value As Int32)
            intCurrentFinishedTrials = Value
        End Set
    End Property

    Public Overridable Property TotalTrials() As Int32
        Get
            Return intTotalTrials
        End Get
        Set(ByVal Value As Int32)
            intTotalTrials = Value
        End Set
    End Property


    ''' <summary>
    ''' The shorter RefMeas property names map to the ReferenceMeas fields.
    ''' </summary>
    Public Overridable Property CurrentFinishedRefMeas() As Int32
        Get
            Return intCurrentFinishedReferenceMeas
        End Get
        Set(ByVal Value As Int32)
            intCurrentFinishedReferenceMeas = Value
        End Set
    End Property

    Public Overridable Property TotalRefMeas() As Int32
        Get
            Return intTotalReferenceMeas
        End Get
        Set(ByVal Value As Int32)
            intTotalReferenceMeas = Value
        End Set
    End Property

#End Region


End Class
