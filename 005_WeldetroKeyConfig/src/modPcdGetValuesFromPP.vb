Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports PcdWeldetro_ObjectLibrary

Module modPcdGetValuesFromPP
#Region "Functions to Read Inspection from PCD Part Program"
    ''' <summary>
    ''' Returns False on any exception. Fields read before the failure keep their new values, and
    ''' gPcdInDimCmdBlock is then left unchanged.
    ''' </summary>
    Function fctStartDimCmd(ByVal DimCmd As PCDLRN.DimensionCmd) As Boolean
        ''' Reads Dimension values from a Dimension Command in a PC-DMIS Part Program
        '''
        ''' Note: This is designed only to read one dimension at a time.
        Try
            gPcdDimId = DimCmd.ID
            gPcdDimOutputOption = DimCmd.OutputMode
            gPcdDimUnits = DimCmd.Units
            gPcdInDimCmdBlock = True
            fctStartDimCmd = True
        Catch ex As Exception
            fctStartDimCmd = False
        End Try
    End Function

#End Region

End Module
