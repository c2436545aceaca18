' Holds the program's shared state as module-level Friend fields: the host application, part
' program and command objects, the context of the dimension being read, the data and key lists to
' export, the saved arguments and file names, and the string resource manager.
Imports PCDLRN

Module modGlobalDeclarations

    Friend gsLanguage As String = "en-US"

    Friend gPcdDimId As String

    Friend gPcdFeat1 As String
    Friend gPcdFeat2 As String
    Friend gPcdFeat3 As String

    Friend gPcdDimUnits As PCDLRN.UNITTYPE
    Friend gPcdDimOutputOption As PCDLRN.ENUM_DIM_OUTPUTTYPE

    Friend gPcdInDimCmdBlock As Boolean

    Friend gPcdApp As Application

    Friend gPcdPart As PartProgram

    Friend gPcdCmds As Commands
    Friend gPcdCmd As Command
    Friend gPcdCommentCmd As Comment
    Friend gPcdModalCmd As ModalCmd

    Friend gPcdActivePartName As String

    Friend gWeldetroDataList As New PcdWeldetro_ObjectLibrary.classWeldetroData
    Friend gMyKeyList As New PcdWeldetro_ObjectLibrary.CollectionKeyFields

    Friend gWeldetroDataFileName As String

    Friend gPcdDisplayPrecisionDefault As Integer

    Friend gPartProgFolder As String

    ''' <summary>
    ''' Localized strings come from the embedded resource named after the assembly with ".strings"
    ''' appended.
    ''' </summary>
    Friend gRM As New Resources.ResourceManager(My.Application.Info.AssemblyName & ".strings", System.Reflection.Assembly.GetExecutingAssembly)

    Friend gCmdLineArgs() As String

    Friend gWeldetroFullFileNameFromTrace As String

    Friend myNewWeldetroDataFileName As String

    ''' <summary>
    ''' Set by Main before Application.Run, so modules can reach the running form.
    ''' </summary>
    Friend MyFormMain As frmMain
End Module
