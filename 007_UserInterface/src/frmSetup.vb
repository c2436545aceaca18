Option Compare Text

Imports System.IO
Imports PcdWeldetro_ObjectLibrary
Imports System.Xml

''' <summary>
''' Dialog that loads, edits and saves the interface settings in My.Settings.
''' </summary>
Public Class frmSetup

#Region " Private Method - Initialize HelpProvider Properties Method "

    ''' <summary>
    ''' HelpProvider Properties Initialize Method
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeHelpProvider()
        ' The help file path comes from frmMain, and this dialog opens one topic from it.
        Me.HelpProviderUserInterfaceSetup.HelpNamespace = frmMain.GetHelpFullFileName
        Me.HelpProviderUserInterfaceSetup.SetHelpNavigator(Me, HelpNavigator.Topic)
        Me.HelpProviderUserInterfaceSetup.SetHelpKeyword(Me, "Setup_for_User_Interface_Dialog_Box.htm")
    End Sub

#End Region

#Region " Private Method - Initialize UI Font Style Method "

    ''' <summary>
    ''' Initialize UI Font Style Method
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeUIFont()
        ' Option Compare Text makes this match case-insensitive.
        If gsLanguage = "zh-CHS" Then
            Me.Font = New Font("Microsoft YaHei", 9.0!)
            Me.grpInterfaceSettings.Font = New Font("Microsoft YaHei", 9.0!)
            Me.chkCallQiRuntimeInPP.Font = New Font("Microsoft YaHei", 9.0!)
            Me.chkTerminatePCD.Font = New Font("Microsoft YaHei", 9.0!)
            Me.chkCopyCADFile.Font = New Font("Microsoft YaHei", 9.0!)

            Me.lblGageNumber.Font = New Font("Microsoft YaHei", 9.0!)
            Me.cboGageNumber.Font = New Font("Microsoft YaHei", 9.0!)

            Me.gbPcdSettings.Font = New Font("Microsoft YaHei", 9.0!)
            Me.RadioButton_PcdVisibleTrue.Font = New Font("Microsoft YaHei", 9.0!)
            Me.RadioButton_PcdVisibleFalse.Font = New Font("Microsoft YaHei", 9.0!)

            Me.btnOK.Font = New Font("Microsoft YaHei", 9.0!)
            Me.btnCancel.Font = New Font("Microsoft YaHei", 9.0!)
        End If
    End Sub

#End Region

#Region "Events - Form Load Event"

    ''' <summary>
    ''' Form Load Event (Read machine number list from catalog file)
    ''' </summary>
    ''' <param name="sender">refer to object this function</param>
    ''' <param name="e">refer to event of Form Load</param>
    ''' <remarks></remarks>
    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initialize HelpProvider Properties
        InitializeHelpProvider()

        ' Initialize UI Font Style
        InitializeUIFont()

        'Show on UI the radiobutton of PC-DMIS window
        If My.Settings.blnPcdVisible Then
            ' Both radio buttons share one group box, so checking one clears the other.
            Me.RadioButton_PcdVisibleTrue.Checked = True
        Else
            Me.RadioButton_PcdVisibleFalse.Checked = True
        End If

        'Show on UI the checkbox need run QiRuntimeInPP and copy CAD file and terminatePCDMIS
        Me.chkCallQiRuntimeInPP.Checked = My.Settings.blnCallRuntimeinPP
        Me.chkCopyCADFile.Checked = My.Settings.blnCopyCadFile
        Me.chkTerminatePCD.Checked = My.Settings.blnTerminatePCDMIS

        'Get machine number from catalog file
        If System.IO.File.Exists(gsCatalogPath & "\K4070.WeldetroCatalog.xml") Then
            Me.cboGageNumber.Items.Clear()

            Dim catalogValues As CollectionWeldetroCatalogValues

            'Deserialization catalog XML
            Try
                ' If the catalog cannot be read, the error is shown and catalogValues stays
                ' Nothing, so the list gets only the blank entry below.
                catalogValues = classWeldetroMainCatalog.XmlDeserializeclassWeldetroMainCatalog(gsCatalogPath & "\K4070.WeldetroCatalog.xml").CatalogValues
            Catch ex As Exception
                MessageBox.Show(Me, gsCatalogPath & "\K4070.WeldetroCatalog.xml " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            'Add machine number to Gage Number combobox
            Dim i As Integer = 0
            Dim item As String = "" 'String of gage number 
            Dim comboitemstring As String 'String of gage name

            ' Setting Text rather than SelectedItem below shows the stored number even when it is
            ' not in the list.
            If catalogValues IsNot Nothing Then
                For Each catalogValue As classWeldetroCatalogValue In catalogValues

                    If catalogValue.Kxxx4 = "" And catalogValue.Kxxx3 = "" Then
                        item = "(" & catalogValue.Number & ") [" & catalogValue.Kxxx2 & "]"
                    ElseIf catalogValue.Kxxx4 = "" And catalogValue.Kxxx3 <> "" Then
                        ' Example: Number 7, Kxxx2 "A", Kxxx3 "B" gives "(7) [A] [B]". When Kxxx4
                        ' is set but Kxxx3 is empty, the next branch still writes an empty "[]"
                        ' for Kxxx3.
                        item = "(" & catalogValue.Number & ") [" & catalogValue.Kxxx2 & "] [" & catalogValue.Kxxx3 & "]"
                    Else
                        item = "(" & catalogValue.Number & ") [" & catalogValue.Kxxx2 & "] [" & catalogValue.Kxxx3 & "] [" & catalogValue.Kxxx4 & "]"
                    End If

                    Me.cboGageNumber.Items.Add(item)
                Next
            End If
            comboitemstring = ""
            ' The blank entry lets the user pick no gage, which OK stores as an empty machine
            ' number.
            Me.cboGageNumber.Items.Add(comboitemstring)

            'Show default machine number to Gage Number combobox based on settings
            Me.cboGageNumber.Text = My.Settings.sMachineNumber
        End If
        Me.btnOK.Focus()
    End Sub

#End Region

#Region " OK Button Click Event  - Save Setting informaiton in XML file "

    ''' <summary>
    ''' OK Button Click Event  - Save Setting informaiton in XML file
    ''' </summary>
    ''' <param name="sender">refer to object this function</param>
    ''' <param name="e">refer to event of Click OK Button</param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'If PCD Visible Radio Button Condition Checked is True
        If Me.RadioButton_PcdVisibleTrue.Checked = True Then
            ' PcdApp may be unusable here; the error is ignored so the choice is still saved.
            Try
                'Set PCD Visible Property as True
                PcdApp.Visible = True
            Catch ex As Exception
            End Try

            'Save to Setting file as True
            My.Settings.blnPcdVisible = True
        Else
            Try
                'Set PCD Visible Property as False
                PcdApp.Visible = False
            Catch ex As Exception
            End Try

            'Save to Setting file as False
            My.Settings.blnPcdVisible = False
        End If

        'Save Checkbox status as True or False 
        My.Settings.blnCallRuntimeinPP = Me.chkCallQiRuntimeInPP.Checked
        My.Settings.blnCopyCadFile = Me.chkCopyCADFile.Checked
        My.Settings.blnTerminatePCDMIS = Me.chkTerminatePCD.Checked

        'Save machine number to Settings
        My.Settings.sMachineNumber = Me.cboGageNumber.Text

        ' Without Save the values last only until the program exits.
        My.Settings.Save()
        Me.Close()
    End Sub

#End Region

#Region " Cancel Button Click Event -  Do not do anything in XML files "

    ''' <summary>
    ''' Cancel Button Click Event -  Do not do anything in XML files
    ''' </summary>
    ''' <param name="sender">refer to object this function</param>
    ''' <param name="e">refer to event of Click Cancel Button</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without touching My.Settings leaves the stored values unchanged.
        Me.Close()
    End Sub

#End Region

End Class
