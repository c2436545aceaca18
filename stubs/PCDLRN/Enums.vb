' Stand-in for the measuring host's automation library: the enumerations its callers name.
' Only the members the callers use. Where callers compare a member with a literal number, or
' with a member of another enumeration in a parallel code path, the values make them agree:
'   command types   005 frmMain.13 (numbers, OBTYPE) = 005 frmMain.16 (ENUM_COMMANDS)
'                   = 007 frmMain.3 (ENUM_CMD_TYPE), e.g. 1000, 1200, 1201, 1299;
'                   005 frmMain.16 K_DEFINE_GM_* = 006 frmMain.3 DMT_COMMAND_TEMPERATURE_*
'   field codes     005 frmMain.14 (numbers) = 006 frmMain.2 (iFIELD_*), e.g. 165, 657, 708;
'                   005 frmMain.13 PCD_FIELD_* = 005 frmMain.16 FT*; 006 FIELD_* (temperature)
'                   = 005 frmMain.16 FT* (temperature groups)
'   FCF toggles     005 frmMain.14 (1 to 19) = 006 frmMain.2 (ENUM_FCF_COMMAND)
'   output modes    005 frmMain.13 PCD_* = frmMain.16 DIM_OUTPUT_* = 006 DIM_* = 007 OT_*

''' <summary>Command types (Command.Type).</summary>
Public Enum OBTYPE
    CMCDSET = 600
    DMT_COMMAND_TEMPERATURE_X = 704
    DMT_COMMAND_TEMPERATURE_Y = 705
    DMT_COMMAND_TEMPERATURE_Z = 706
    DMT_COMMAND_TEMPERATURE_M = 707
    PCDLRN_BASICDIAMETER = 801
    PCDLRN_BASICCIRCLE = 802
    PCDLRN_BASICWIDTH = 803
    PCDLRN_BASICROUNDNESS = 804
    PCDLRN_LOCATIONALCIR = 805
    PCDLRN_LOCATIONALPOINT = 806
    PCDLRN_LOCATIONALSPHERE = 807
    PCDLRN_LOCATIONALWIDTH = 808
    PCDLRN_FORMPARALLELISM = 809
    PCDLRN_FORMPERPENDICULAR = 810
    PCDLRN_FORMFLATNESS = 811
    PCDLRN_FORMCYLINDER = 812
    PCDLRN_FORMANGULARITY = 813
    PCDLRN_FORMSQUARENESS = 814
    PCDLRN_FORMCONICAL = 815
    PCDLRN_FORMPROFILE = 816
End Enum

''' <summary>Command types under the names 005 frmMain.16 and 006 use.</summary>
Public Enum ENUM_COMMANDS
    K_DIGITS = 600
    K_TRACE_FIELD = 701
    K_START_GMS = 702
    K_END_GMS = 703
    K_DEFINE_GM_X = 704
    K_DEFINE_GM_Y = 705
    K_DEFINE_GM_Z = 706
    K_DEFINE_GM_VALUE = 707
    LR_INTERNAL_CMD = 710
    K_FCF = 720
    K_DIMENSION = 1000
    K_DEPEND_STAT = 1001
    K_REFMAN = 1007
    LOCATION_X_COMMAND = 1010
    LOCATION_Y_COMMAND = 1011
    LOCATION_Z_COMMAND = 1012
    LOCATION_D_COMMAND = 1013
    LOCATION_R_COMMAND = 1014
    LOCATION_A_COMMAND = 1015
    LOCATION_L_COMMAND = 1016
    LOCATION_H_COMMAND = 1017
    LOCATION_V_COMMAND = 1018
    LOCATION_PR_COMMAND = 1019
    LOCATION_PA_COMMAND = 1020
    LOCATION_PD_COMMAND = 1021
    LOCATION_FL_COMMAND = 1022
    LOCATION_T_COMMAND = 1023
    LOCATION_RN_COMMAND = 1024
    LOCATION_RS_COMMAND = 1025
    LOCATION_RT_COMMAND = 1026
    LOCATION_S_COMMAND = 1027
    LOCATION_ST_COMMAND = 1028
    AVG_CIR_X_COMMAND = 1050
    AVG_CIR_Y_COMMAND = 1051
    AVG_CIR_Z_COMMAND = 1052
    AVG_CIR_T_COMMAND = 1053
    AVG_CIR_TP_COMMAND = 1054
    AVG_CIR_PR_COMMAND = 1055
    AVG_CIR_PA_COMMAND = 1056
    AVG_CIR_FL_COMMAND = 1057
    AVG_CIR_RN_COMMAND = 1058
    AVG_CIR_D1_COMMAND = 1059
    AVG_CIR_D2_COMMAND = 1060
    AVG_CIR_D3_COMMAND = 1061
    AVG_CIR_DD_COMMAND = 1062
    AVG_CIR_LD_COMMAND = 1063
    AVG_CIR_LF_COMMAND = 1064
    AVG_CIR_ST_COMMAND = 1065
    AVG_CIR_WD_COMMAND = 1066
    AVG_CIR_WF_COMMAND = 1067
    TOTAL_RUNOUT_MASTER_COMMAND = 1080
    K_AUTO_ENT = 1108
    K_MANUAL_ENT = 1109
    K_DIM_AUTO_ANAL = 1200
    K_INDEP_STAT = 1201
    K_MACHINE_DATUM = 1209
    K_NOM_GO_NOGO = 1299
End Enum

''' <summary>Command types under the names 007 uses.</summary>
Public Enum ENUM_CMD_TYPE
    TOOLKIT = 710
    DIM_TITLE = 1000
    DRF = 1200
    VAL_VECTOR = 1299
End Enum

''' <summary>Field codes for GetFieldValue, GetToggleValue, GetText and GetDataTypeCount.</summary>
Public Enum ENUM_FIELD_TYPES
    PCD_FIELD_FEAT1 = 20
    FTAxis = 20
    PCD_FIELD_NOMINAL = 21
    FTNominal = 21
    FIELD_NOMINAL = 21
    PCD_FIELD_UTOL = 22
    FTPlus = 22
    FIELD_PLUS_TOLERANCE = 22
    PCD_FIELD_LTOL = 23
    FTMinus = 23
    FIELD_MINUS_TOLERANCE = 23
    FIELD_MEASURED_VALUE = 24
    FTTrace = 25
    GEOMETRY_FIELD_PROPERTIES_FIELD = 25
    F_TEXT = 26
    F_VALUE = 27
    CMD_FIELD_AXIS = 28
    DEVICE_FIELD_PROPERTIES_FIELD = 30
    GEOMETRY_FEATURES_ASSIGNMENT_FIELD = 31
    OUTER_TOLERANCE_FIELD = 32
    NOMINAL_FIELD = 33
    MEASURED_FIELD = 34
    COMMENT_STRING_FIELD = 35
    USER_NOTE_STRING_FIELD = 36
    iFIELD_X = 101
    iFIELD_Y = 102
    iFIELD_Z = 103
    CMD_TYPE_1 = 165
    iFIELD_fcCOMMAND_TYPE = 165
    iFIELD_Angle = 166
    iFIELD_PROFILE_BNDTOL_2 = 167
    iFIELD_PROFILE_BNDTOL = 168
    iFIELD_PROFILE_ACTTOL = 169
    iFIELD_fcNOMINAL = 657
    iFIELD_fcNOMINAL_VALUE = 687
    iFIELD_fcCHARACTERISTIC = 689
    iFIELD_fcGEO_DATNAMES = 690
    iFIELD_fcCHARACTERISTIC2 = 692
    iFIELD_fcMAXTOL = 693
    iFIELD_fcMINTOL = 694
    iFIELD_fcGEO_TYPE = 708
    iFIELD_Keyin_Convert_to_Profile = 724
    iFIELD_fcFEAT2TOL = 730
    iFIELD_fcFEAT2TOL_NOM = 770
    iFIELD_fcFEAT2TOL_Act = 771
    iFIELD_fcFEAT2TOL_Plus = 772
    iFIELD_fcFEAT2TOL_Minus = 773
    iFIELD_fcPROFILE_BNDUNITS = 866
End Enum

''' <summary>Toggle values of the feature control frame type fields (708, 730).</summary>
Public Enum ENUM_FCF_COMMAND
    iFCF_Location = 1
    iFCF_DiffLocation = 2
    iFCF_Dimension = 3
    iFCF_Angle = 4
    iFCF_Concentricity = 5
    iFCF_Coaxiality = 6
    iFCF_Roundness = 7
    iFCF_Cylindricity = 8
    iFCF_Line_2D = 9
    iFCF_Plane = 10
    iFCF_Perp_Position = 11
    iFCF_Parallel_Position = 12
    iFCF_Runout_TotalRunout = 13
    iFCF_Runout = 14
    iFCF_3D_2D = 15
    iFCF_2D_2D = 16
    iFCF_Angularity = 17
    iFCF_Symmetry = 18
    iFCF_KeyIn = 19
End Enum

''' <summary>Output mode of a dimension: none, statistics, report, both.</summary>
Public Enum ENUM_DIM_OUTPUTTYPE
    DIM_NO_OUTPUT = 0
    DIM_OUTPUT_NONE = 0
    DIM_STATS_WITHOUT_REPORT = 1
    DIM_OUTPUT_STAT = 1
    PCD_STATS = 1
    OT_AXIS = 1
    DIMENSION_ONLY = 1
    DIM_REPORT_WITHOUT_STATS = 2
    DIM_OUTPUT_PRT = 2
    DIM_BOTH_TO_REPORT_AND_STATS = 3
    DIM_OUTPUT_BOTH = 3
    PCD_BOTH = 3
    OT_POS = 3
    DIMENSION_AND_GEOMETRY = 3
End Enum

''' <summary>Units of a dimension (the same numbers as the FCF unit toggle 172: 1 inch, 2 mm).</summary>
Public Enum UNITTYPE
    INCH = 1
    K_INCH = 1
    MM = 2
    K_MM = 2
End Enum

''' <summary>Comment types.</summary>
Public Enum ENUM_PCD_COMMENT_TYPES
    PCD_COMMENTTYPE_PART = 1
End Enum
