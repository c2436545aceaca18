Imports System.Resources
Imports PcdWeldetro_ObjectLibrary

''' <summary>
''' Process-wide state shared by all forms. gsLanguage is replaced from the registry on splash load.
''' gRM reads "&lt;assembly name&gt;.strings" and picks the language from the calling thread's UI
''' culture.
''' </summary>
Friend Module modGlobalVariables

    Friend gProcRunTime As New Process

    ' SelectedCatalog
    Friend gSelectedCatalog As String
    ' RowIndex, ColumnIndex
    Friend gCatalogRow As Integer

    ' **** Catalogs used of Forms ****
    ' ClassName of the form (or usercontrol) which was used
    ' when frmCatalog was invoked
    Friend gCatalogFormWasOpendFromForm As String

    ' Used to reference the Key Fields Settings
    Friend gMyKeySettings As CollectionKeyFields

    ' Used to reference the Characteristics Data Settings
    Friend gMyCharacteristicsDataSettings As CollectionCharacteristicsData

    ' Used to reference the Part Data 
    Friend gMyPartData As classPartData

    ' Current instance of Weldetro data object
    Friend gMyWeldetroData As classWeldetroData

    ' Store the last used Weldetro data file name (and path)
    Friend gMyWeldetroDataXmlFile As String

    ' Used to reference the Interface Settings
    Friend gMyInterfaceSettings As classWeldetroInterfaceSettings

    Friend gEnumActiveStudyType As classStudy.EnumStudyTypes

    Friend gstrActiveStudyName As String 'Active Study
    Friend gstrActivePPName As String
    Friend gstrDisplayPPName As String
    Friend gstrActiveWeldetroDataFileName As String

    Friend gstrFBMName As String 'Active FBM Import Report name
    Friend gbUseFBM As Boolean

    ' Current Collection (List) of Studies (and also used as backup file)
    Friend gMyStudiesList As CollectionStudies

    ' The the name of the language
    Friend gsLanguage As String = "en-US"

    ' ResourceManager
    Friend gRM As New ResourceManager(My.Application.Info.AssemblyName & ".strings", System.Reflection.Assembly.GetExecutingAssembly())

    ' Catalog Path
    Friend gsCatalogPath As String
    ''' <summary>
    ''' Like gsCatalogPath and gsGlobalSettingsPath, this is Nothing until the splash screen has
    ''' initialized the data directories.
    ''' </summary>
    Friend gsPredefinedValuePath As String

    ' Global Settings Path
    Friend gsGlobalSettingsPath As String

    'Treeview View images
    Friend sStudyCompleted As String 'file name of study summary icon

    'Number of beendet Parts
    Friend gTotalParts As Integer
    Friend gExecutedParts As Integer

    'Number of beendet Operators
    Friend gTotalOperators As Integer
    Friend gExecutedOperators As Integer

    'Number of beendet Trials
    Friend gTotalTrials As Integer
    Friend gExecutedTrials As Integer

    'Number of beendet Reference Measurements
    Friend gTotalRefMeas As Integer
    Friend gExecutedRefMeas As Integer

End Module
