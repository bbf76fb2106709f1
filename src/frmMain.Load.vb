' Sets up, runs and shuts down the main meter-sizing form. Load fills the database through
' clsLoadDB, builds every combo box from StringConst lists and the DB unit arrays, and then
' restores the saved selections from My.Settings. Disposed writes those selections back, so both
' handlers depend on the lists being built in the same order each run. OpenPDF and SavePDF share
' My.Settings.ReportsPath as the remembered folder and fall back to ReportsFilePath. Changing the
' meter type rebuilds the shape, beta and pipe-style lists and shows only the fields that type
' uses.
Imports System.IO.Directory
Imports System.IO.Path
Imports DevExpress.XtraPdfViewer
Imports System.Threading
Imports Kjs.AppLife.Update

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Only a Yes answer exits; No closes the message box and leaves the form open with nothing
    ''' changed.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Dim answer As MsgBoxResult = MsgBox("Do you wish to exit RenteRen?", MsgBoxStyle.YesNo, "Please Confirm")
        If answer = MsgBoxResult.Yes Then Application.Exit()
    End Sub

    Private Sub OpenPDF()

        Try
            Dim objReport As New clsReport()

            ' Exists here is Directory.Exists. The last-used folder wins; if neither folder
            ' exists, the dialog keeps whatever start folder it already had.
            If Exists(My.Settings.ReportsPath) Then
                OpenFileDialog1.InitialDirectory = My.Settings.ReportsPath
            ElseIf Exists(ReportsFilePath) Then
                OpenFileDialog1.InitialDirectory = ReportsFilePath
            End If

            ' Clearing the name stops the previous selection from being offered again.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "PDF file (*.pdf)|*.pdf"

            If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
                Dim sPath = OpenFileDialog1.FileName
                Dim sName = OpenFileDialog1.SafeFileName
                ' This strips the file name to leave the folder with its trailing backslash, e.g.
                ' "C:\R\a.pdf" minus "a.pdf" gives "C:\R\".
                Dim sFilePath = sPath.Replace(sName, "")

                ' NewCalc runs before the import, and the short sleep plus DoEvents let pending UI
                ' messages be processed before the file is read.
                NewCalc()
                Thread.Sleep(200)
                Application.DoEvents()

                My.Settings.ReportsPath = sFilePath
                ' The same file is both parsed by clsReport and shown in the left viewer.
                objReport.ReadPDF(OpenFileDialog1.FileName)
                PdfViewerLeft.LoadDocument(sPath)
                PdfViewerLeft.ZoomMode = PdfZoomMode.FitToWidth
                ToolStripStatusLabel2.Text = "|  File: " + sName

                ' These auto-fill flags are cleared only after a successful import; a cancelled
                ' dialog or an earlier exception leaves them unchanged.
                AutoFillPressure = False
                AutoFillTemperature = False
                AutoFillDP = False

            End If
        Catch ex As Exception
            ' Any failure in the dialog, the parsing or the viewer is reported here and not
            ' rethrown.
            MsgBox("Error Importing File:  " + ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub SavePDF()

        Try
            If Exists(My.Settings.ReportsPath) Then
                SaveFileDialog1.InitialDirectory = My.Settings.ReportsPath
            ElseIf Exists(ReportsFilePath) Then
                SaveFileDialog1.InitialDirectory = ReportsFilePath
            End If
            ' The tag text is offered as the default file name.
            SaveFileDialog1.FileName = txtTag.Text
            SaveFileDialog1.Filter = "PDF file (*.pdf)|*.pdf"
            If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                Dim SavePath As String = SaveFileDialog1.FileName
                ' lngth is the position just past the last backslash. For "C:\R\T1.pdf" the
                ' backslash is at index 4, so lngth is 5, and Mid(SavePath, 1, 5) gives "C:\R\".
                ' With no backslash, lngth is 0 and the folder becomes "".
                Dim lngth As Integer = SavePath.LastIndexOf("\") + 1


                ' No file is written here; the path is stored in ReportFilePath and ShowReport is
                ' set to True.
                ReportFilePath = SavePath
                My.Settings.ReportsPath = Mid(SavePath, 1, lngth)
                ToolStripStatusLabel2.Text = "|  " + GetFileName(SaveFileDialog1.FileName)
                ShowReport = True

            End If
        Catch ex As Exception
            MsgBox("Error Saving File:  " + ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Each unit selection is saved as a list index, which Load later applies straight back as
    ''' SelectedIndex. A flow index of -1 is saved as 0, while the other combos save -1 unchanged.
    ''' </summary>
    Private Sub frmMain_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        My.Settings.FluidMedium = cboFluidMedium.SelectedIndex
        If cboUnitsFlow.SelectedIndex = -1 Then
            My.Settings.FlowUnit = 0
        Else
            My.Settings.FlowUnit = cboUnitsFlow.SelectedIndex
        End If

        My.Settings.ViscosityUnit = cboUnitsViscosity.SelectedIndex
        My.Settings.TemperatureUnit = cboUnitsTemperature.SelectedIndex
        My.Settings.DensityUnit = cboUnitsDensity.SelectedIndex
        My.Settings.DPUnit = cboUnitsDP.SelectedIndex
        My.Settings.ViscosityUnit = cboUnitsViscosity.SelectedIndex
        My.Settings.PressureUnit = cboUnitsPressure.SelectedIndex

        Application.Exit()

    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Alt+D turns on DebugDisplayFlag, but only when DEBUGFLAG is already set.
        If e.Control And e.Alt And e.KeyCode = Keys.D Then
            If DEBUGFLAG Then DebugDisplayFlag = True
        End If
    End Sub


    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim myDB As New clsLoadDB


        Try
            ' Everything below reads DB, so Fill must succeed first. On failure the timer is
            ' stopped, the message is shown and End terminates the process at once.
            myDB.Fill()
            Me.Text = Me.Text & Application.ProductVersion
            ToolStripStatusLabel1.Text = "Current Software Version " & Me.ProductVersion & "  -  Database Version " & DB.VersionMajor & "." & DB.VersionMinor
            If DEBUGFLAG Then ToolStripStatusLabel1.Text &= " DEBUG"
        Catch ex As Exception
            Me.Text = Me.Text & Application.ProductVersion & DB.VersionMajor
            Timer1.Enabled = False
            MsgBox("Error Loading Database.  Application can not be opened.  Make sure the Database is not opened by another application." & vbNewLine & vbNewLine & ex.Message)
            End
        End Try

        cboBaseUnitSelection.SelectedIndex = 0

        ' The lists are cleared before they are filled so that a repeat load does not duplicate
        ' entries.
        cboMeterType.Items.Clear()
        cboFluidMedium.Items.Clear()
        cboUnitsFlow.Items.Clear()
        cboUnitsPressure.Items.Clear()
        cboUnitsTemperature.Items.Clear()
        cboUnitsDensity.Items.Clear()
        cboUnitsViscosity.Items.Clear()
        cboUnitsDP.Items.Clear()


        cboPipeStyle.Items.Clear()
        cboPipeUnits.Items.Clear()
        cboMeterSupport.Items.Clear()
        cboBase.Items.Clear()


        cboMeterType.Items.AddRange(StringConst.constMeterTypeList)
        cboFluidMedium.Items.AddRange(StringConst.ConstFluidMediumList)

        cboPipeStyle.Items.AddRange(StringConst.constPipeStyleList)
        cboPipeUnits.Items.AddRange(StringConst.constPipeUnitsList)
        cboMeterSupport.Items.AddRange(StringConst.constMeterSupportList)
        cboBase.Items.AddRange(StringConst.constBaseConditions)

        ' Each material goes into both combos, so the two lists share the same order.
        Dim PipeMaterials() As String = DB.PipeTable.GetMaterialList
        For i = 0 To PipeMaterials.GetUpperBound(0)
            cboPipeMaterial.Items.Add(PipeMaterials(i))
            cboPrimaryMaterial.Items.Add(PipeMaterials(i))
        Next

        ' Setting Text selects the matching list entry if one exists.
        cboPipeStyle.Text = "Pipe"
        cboPipeUnits.Text = "in"
        cboBase.Text = "Actual"

        ' The unit lists follow the DB parameter arrays element by element. A SelectedIndex
        ' therefore equals the position of that unit's parameters in the array.
        For i = 0 To DB.PressureParameters.GetUpperBound(0)
            cboUnitsPressure.Items.Add(DB.PressureParameters(i).Units)
        Next

        For i = 0 To DB.DPpressureParameters.GetUpperBound(0)
            cboUnitsDP.Items.Add(DB.DPpressureParameters(i).Units)
        Next

        For i = 0 To DB.DensityParameters.GetUpperBound(0)
            cboUnitsDensity.Items.Add(DB.DensityParameters(i).Units)
        Next

        For i = 0 To DB.ViscosityParameters.GetUpperBound(0)
            cboUnitsViscosity.Items.Add(DB.ViscosityParameters(i).Units)
        Next

        For i = 0 To DB.FlowParameters.GetUpperBound(0)
            cboUnitsFlow.Items.Add(DB.FlowParameters(i).Units)
        Next
        ' This needs at least ten flow units or it throws; the saved FlowUnit below replaces it
        ' anyway.
        cboUnitsFlow.SelectedIndex = 9

        cboUnitsTemperature.Items.AddRange(StringConst.constTemperatureUnitsList)

        cboPipeMaterial.Width = cboPipeUnits.Width
        cboPipeSchedule.Width = cboPipeUnits.Width
        cboPipeSize.Width = cboPipeUnits.Width

        ' Saved indices are applied only after every list is filled. An index beyond a list's
        ' length throws, and a saved -1 leaves that combo with no selection.
        cboFluidMedium.SelectedIndex = My.Settings.FluidMedium
        cboUnitsViscosity.SelectedIndex = My.Settings.ViscosityUnit
        cboUnitsPressure.SelectedIndex = My.Settings.PressureUnit
        cboUnitsTemperature.SelectedIndex = My.Settings.TemperatureUnit
        cboUnitsDensity.SelectedIndex = My.Settings.DensityUnit
        cboUnitsDP.SelectedIndex = My.Settings.DPUnit
        cboUnitsFlow.SelectedIndex = My.Settings.FlowUnit

        ' The user dialog opens when no user name has been saved, or when the saved name is "0".
        If My.Settings.UserName = "" Or My.Settings.UserName = "0" Then
            frmUser.ShowDialog()
        End If

        SetAutoUpdaterVersionAndCheckForUpdates()

        SetSkinLookAndFeel()

    End Sub


    ''' <summary>
    ''' Each click toggles the message box between empty and a fixed block of sample text.
    ''' </summary>
    Private Sub Label14_Click(sender As Object, e As EventArgs)

        If txtMessages.Text = "" Then
            txtMessages.Text = "Max Pressure Loss = 0.0000  (0.00%)" + vbNewLine + _
                "Accuracy:  +/- 2% at Min, Norm, Max Flow" + vbNewLine + _
                "Beta = 0.49(SSL - 2)" + vbNewLine + _
                "Extra Line 1" + vbNewLine + _
                "Extra Line 2"
        Else
            txtMessages.Text = ""
        End If

    End Sub


    Dim lastMeterType As String
    Private Sub cboMeterType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMeterType.SelectedIndexChanged

        ' The pipe-style index is captured first because clearing that list drops its selection.
        ' It is restored after the new list is built.
        Dim selStyle As Integer = cboPipeStyle.SelectedIndex

        ' lastMeterType holds the last meter type handled. The lists are rebuilt only when the type really
        ' changes, so picking the same type again keeps the chosen shape, beta and size.
        If cboMeterType.Text <> lastMeterType Then
            cboMeterShape.Items.Clear()
            cboMeterBeta.Items.Clear()
            cboMeterSize.Items.Clear()
            cboPipeStyle.Items.Clear()

            ' Each case sets which beta, size and support controls are visible. Only Coin and
            ' Gemini fill the beta list, and only Pitot uses the Pitot pipe-style list, so the
            ' restored index may point to a different entry. A type with no matching case leaves
            ' all four lists empty.
            Select Case cboMeterType.Text
                Case "Venturi"
                    lblMeterBeta.Visible = True
                    cboMeterBeta.Visible = True
                    lblBeta.Visible = True
                    txtBeta.Visible = True
                    lblMeterSize.Visible = False
                    lblMeterSupport.Visible = False
                    cboMeterSize.Visible = False
                    cboMeterSupport.Visible = False
                    cboMeterShape.Items.AddRange(StringConst.constShapeList_Venturi)
                    cboPipeStyle.Items.AddRange(StringConst.constPipeStyleList)

                Case "Venturi Exact Sizing"
                    lblMeterBeta.Visible = False
                    cboMeterBeta.Visible = False
                    lblBeta.Visible = True
                    txtBeta.Visible = True
                    lblMeterSize.Visible = False
                    lblMeterSupport.Visible = False
                    cboMeterSize.Visible = False
                    cboMeterSupport.Visible = False
                    cboMeterShape.Items.AddRange(StringConst.constShapeList_Venturi_ExactSizing)
                    ' Only the exact-sizing case resets the DP norm box colour to white.
                    txtDPnorm.BackColor = Color.White
                    cboPipeStyle.Items.AddRange(StringConst.constPipeStyleList)

                Case "Pitot Tube"
                    lblMeterBeta.Visible = False
                    cboMeterBeta.Visible = False
                    lblBeta.Visible = False
                    txtBeta.Visible = False
                    lblMeterSize.Visible = True
                    lblMeterSupport.Visible = True
                    cboMeterSize.Visible = True
                    cboMeterSupport.Visible = True
                    ' Pitot starts with "Single" support.
                    cboMeterSupport.Text = "Single"
                    cboMeterShape.Items.AddRange(StringConst.constShapeList_Pitot)
                    cboPipeStyle.Items.AddRange(StringConst.constPipeStylePitotList)

                Case "Coin Segmented Wedge"
                    lblMeterBeta.Visible = True
                    cboMeterBeta.Visible = True
                    lblBeta.Visible = True
                    txtBeta.Visible = True
                    lblMeterSize.Visible = False
                    lblMeterSupport.Visible = False
                    cboMeterSize.Visible = False
                    cboMeterSupport.Visible = False
                    cboMeterShape.Items.AddRange(StringConst.constShapeList_Coin)
                    cboPipeStyle.Items.AddRange(StringConst.constPipeStyleList)
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Coin)

                Case "Gemini"
                    lblMeterBeta.Visible = True
                    cboMeterBeta.Visible = True
                    lblBeta.Visible = True
                    txtBeta.Visible = True
                    lblMeterSize.Visible = False
                    lblMeterSupport.Visible = False
                    cboMeterSize.Visible = False
                    cboMeterSupport.Visible = False
                    cboMeterShape.Items.AddRange(StringConst.constShapeList_Gemini)
                    ' Gemini preselects its own shape by text.
                    cboMeterShape.Text = "Gemini"
                    cboPipeStyle.Items.AddRange(StringConst.constPipeStyleList)
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Gemini)

            End Select
        End If


        ' If the old index is past the end of the rebuilt list, the exception is caught and the
        ' selection is cleared. For example, index 3 on a list of two entries ends at -1.
        Try
            cboPipeStyle.SelectedIndex = selStyle
        Catch ex As Exception
            cboPipeStyle.SelectedIndex = -1
        End Try
        ' This is recorded after the rebuild, so the next call compares against the type just
        ' handled.
        lastMeterType = cboMeterType.Text

    End Sub


End Class
