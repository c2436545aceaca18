Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QI_Runtime.strings", GetType(strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;id&gt; and &lt;value&gt; are mandatory for each &lt;property&gt; element..
        '''</summary>
        Friend Shared ReadOnly Property sArgumentCannotBeEmpty() As String
            Get
                Return ResourceManager.GetString("sArgumentCannotBeEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Incorrect number of parameters..
        '''</summary>
        Friend Shared ReadOnly Property sBadCommandArguments() As String
            Get
                Return ResourceManager.GetString("sBadCommandArguments", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cannot find WELDETRO data file..
        '''</summary>
        Friend Shared ReadOnly Property sCannotFindWeldetroDataFile() As String
            Get
                Return ResourceManager.GetString("sCannotFindWeldetroDataFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating DFD file.
        '''</summary>
        Friend Shared ReadOnly Property sCreatingDFDFile() As String
            Get
                Return ResourceManager.GetString("sCreatingDFDFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating DFX file.
        '''</summary>
        Friend Shared ReadOnly Property sCreatingDFXFile() As String
            Get
                Return ResourceManager.GetString("sCreatingDFXFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating WELDETRO file.........
        '''</summary>
        Friend Shared ReadOnly Property sCreatingWeldetroFile() As String
            Get
                Return ResourceManager.GetString("sCreatingWeldetroFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to XML script cannot be creating..
        '''</summary>
        Friend Shared ReadOnly Property sImproveWeldetroXMLFile() As String
            Get
                Return ResourceManager.GetString("sImproveWeldetroXMLFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Target folder does not exist..
        '''</summary>
        Friend Shared ReadOnly Property sInvalidTargetFolder() As String
            Get
                Return ResourceManager.GetString("sInvalidTargetFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No command available..
        '''</summary>
        Friend Shared ReadOnly Property sNoCommandAvailable() As String
            Get
                Return ResourceManager.GetString("sNoCommandAvailable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No active part program..
        '''</summary>
        Friend Shared ReadOnly Property sNoPartProgramActive() As String
            Get
                Return ResourceManager.GetString("sNoPartProgramActive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to not exist in original file.
        '''</summary>
        Friend Shared ReadOnly Property sNotExistInOrigFile() As String
            Get
                Return ResourceManager.GetString("sNotExistInOrigFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to PC-DMIS must be run manually to create the inspection plan..
        '''</summary>
        Friend Shared ReadOnly Property sPcdmisMustRun() As String
            Get
                Return ResourceManager.GetString("sPcdmisMustRun", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to WELDETRO files generated..
        '''</summary>
        Friend Shared ReadOnly Property sWeldetroFileGenerated() As String
            Get
                Return ResourceManager.GetString("sWeldetroFileGenerated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to has a length over ({0}) maximum WELDETRO length, truncating..
        '''</summary>
        Friend Shared ReadOnly Property sWeldetroValOverMaxLength() As String
            Get
                Return ResourceManager.GetString("sWeldetroValOverMaxLength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Suggest to abort..
        '''</summary>
        Friend Shared ReadOnly Property sSuggestAbort() As String
            Get
                Return ResourceManager.GetString("sSuggestAbort", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unable to create file name..
        '''</summary>
        Friend Shared ReadOnly Property sUnableCreateFileName() As String
            Get
                Return ResourceManager.GetString("sUnableCreateFileName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Studies Mode not authorized..
        '''</summary>
        Friend Shared ReadOnly Property sWrongStudyMode() As String
            Get
                Return ResourceManager.GetString("sWrongStudyMode", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
