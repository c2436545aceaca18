Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports PcdWeldetro_ObjectLibrary

''' <summary>
''' Shared state for all forms. The PC-DMIS objects are set by fctStartPCD, and the dimension fields
''' by fctStartDimCmd.
''' </summary>
Module modGlobalDeclarations
    ''' Set variable for Resourcefile
    'This resouce file contains all translated text
    Friend gsLanguage As String = "en-US"
    ''' Variable for Resourcefile
    'This resouce file contains all translated text
    Friend gRM As New System.Resources.ResourceManager(My.Application.Info.AssemblyName & ".strings", System.Reflection.Assembly.GetExecutingAssembly())
    '
    ' Global PCDMIS Object Declarations
    '
    Friend gPcdApp As PCDLRN.Application                'PC-DMIS Application Object
    Friend gPcdPoint As PCDLRN.PointData                'PC-DMIS App PointData Object
    Friend gPcdPart As PCDLRN.PartProgram               'PC-DMIS Part Program Object
    Friend gPcdCmds As PCDLRN.Commands                  'PC-DMIS Commands in Part Program Object
    Friend gPcdCmd As PCDLRN.Command                    'PC-DMIS Command in Part Program Object
    Friend gPcdDim As PCDLRN.DimensionCmd               'PC-DMIS Dimension Command Object
    Friend gPcdCommentCmd As PCDLRN.Comment  'PC-DMIS Comment Command Object
    Friend gPcdModalCmd As PCDLRN.ModalCmd              ' PC-DMIS Modal Command Object
    Friend gPcdActivePartName As String                 'PC-DMIS Active Part Program name
    ''' <summary>
    ''' The dimension fields hold one dimension only; each fctStartDimCmd call overwrites them.
    ''' </summary>
    Friend gPcdDimId As String                          'ID of currently active Dimension
    Friend gPcdFeat1 As String                          'Name of First feature of Dimension
    Friend gPcdFeat2 As String                          'Name of Second feature (if any) of Dimension
    Friend gPcdFeat3 As String                          'Name of Third feature (if any) of Dimension
    Friend gPcdDimUnits As PCDLRN.UNITTYPE
    Friend gPcdDimOutputOption As PCDLRN.ENUM_DIM_OUTPUTTYPE
    Friend gPcdInDimCmdBlock As Boolean
    ''' <summary>
    ''' Holds the registry value minus one: a registry value of 4 gives 3.
    ''' </summary>
    Friend gPcdDisplayPrecisionDefault As Integer 'Number of displayed decimal digits
    ''' <summary>
    ''' Built in fctStartPCD from the part program path, with ".prg" replaced by ".WeldetroData.xml".
    ''' </summary>
    Friend gWeldetroDataFileName As String
    Friend gListOfKeyConfigFiles As collectionKeyConfigFiles
    Friend gMyKeyList As New CollectionKeyFields
    Friend gValidateManualInput As Boolean
    Friend gLogManager As LogManager
    Friend Comments() As Comment
    Structure Comment
        Public strCommentLine() As String
    End Structure

End Module
