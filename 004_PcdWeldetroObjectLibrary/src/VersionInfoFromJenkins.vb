''' <summary>
''' Public fields with initial values; nothing in this class changes them.
''' </summary>
Public Class VersionInfoFromJenkins

#Region "DECLARATIONS"
    ''' <summary>
    ''' Build name
    ''' </summary>
    Public BuildName As [String] = ""
    ''' <summary>
    ''' Software version
    ''' </summary>
    Public BuildNumber As Int32 = 57

#End Region

End Class
