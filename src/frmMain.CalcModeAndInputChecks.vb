Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Builds five option values (custom fluid, gas, calibrated, CalcType, InputType) and searches
    ''' DB.IO for a row with the same five. Along the way it may change the radio buttons and the
    ''' panel caption, so calling it has visible side effects on the form.
    ''' </summary>
    Private Sub GetIOindex()

        Dim CustomFluid As Boolean
        Dim Gas As Boolean
        Dim Calibrated As Boolean
        Dim InputType As Int16
        Dim CalcType As Int16

        CustomFluid = chkCustomFluid.Checked
        Calibrated = chkCalibratedCalc.Checked

        ' Only the exact text "Liquid" counts as liquid, so any other medium, including a blank
        ' box with nothing selected, is treated as gas.
        If cboFluidMedium.Text = "Liquid" Then
            Gas = False
        Else
            Gas = True
        End If

        If CustomFluid = True Then
            'if liquid & MW selected, change to density
            If Gas = False And rdoMW.Checked = True Then
                rdoDensity.Checked = True
            End If

            ' These InputType codes must equal the OptInputType values stored in DB.IO, and 0 when
            ' the fluid is not custom.
            If rdoDensity.Checked = True Then
                InputType = IO.DensityInput
            ElseIf rdoSG.Checked = True Then

                ' Specific gravity gets a separate code for gas and for liquid. For example, a
                ' custom liquid with the SG radio checked gives IO.SGfInput, while a custom gas
                ' gives IO.SGsInput.
                If Gas = True Then
                    InputType = IO.SGsInput
                Else
                    InputType = IO.SGfInput
                End If

            ElseIf rdoMW.Checked = True Then
                InputType = IO.MWInput
            Else
                ' When no radio is checked, density is forced on. A custom fluid therefore always
                ' leaves here with a checked radio and a density, SG or MW code.
                rdoDensity.Checked = True
                InputType = IO.DensityInput
            End If
        Else
            ' Clearing all three radios for a non-custom fluid means that re-checking custom fluid
            ' later finds none checked and falls into the branch above that selects density.
            rdoDensity.Checked = False
            rdoMW.Checked = False
            rdoSG.Checked = False
            InputType = 0
        End If

        ' Other DP takes precedence over the meter type, so exact sizing meters still get CalcType
        ' OtherDP while it is checked.
        If chkOtherDPcalc.Checked = True Then
            CalcType = IO.OtherDP

            If Calibrated = True Then
                ' The caption is only written when it differs, so repeated calls leave an
                ' unchanged caption alone. The Calibrated caption is shared by all three
                ' CalcTypes, but CalcType itself still differs between them.
                If pnlCalculations.Text <> "Calculation  (Calibrated - Enter K, Solve New DP)" Then
                    pnlCalculations.Text = "Calculation  (Calibrated - Enter K, Solve New DP)"
                End If
            Else
                If pnlCalculations.Text <> "Calculation  (Other DP - Enter DP, Solve for Flow)" Then
                    pnlCalculations.Text = "Calculation  (Other DP - Enter DP, Solve for Flow)"
                End If
            End If

        Else

            ' The meter type text must match one of these two strings exactly. Any other text,
            ' including a blank box, gives IO.Standard.
            Select Case cboMeterType.Text
                Case "Venturi Exact Sizing", "Coin Exact Sizing"
                    CalcType = IO.ExactSize
                    If Calibrated = True Then
                        If pnlCalculations.Text <> "Calculation  (Calibrated - Enter K, Solve New DP)" Then
                            pnlCalculations.Text = "Calculation  (Calibrated - Enter K, Solve New DP)"
                        End If
                    Else
                        If pnlCalculations.Text <> "Calculation  (Exact Sizing - Enter DP, Solve for K)" Then
                            pnlCalculations.Text = "Calculation  (Exact Sizing - Enter DP, Solve for K)"
                        End If
                    End If

                Case Else
                    CalcType = IO.Standard
                    If Calibrated = True Then
                        If pnlCalculations.Text <> "Calculation  (Calibrated - Enter K, Solve New DP)" Then
                            pnlCalculations.Text = "Calculation  (Calibrated - Enter K, Solve New DP)"
                        End If
                    Else
                        If pnlCalculations.Text <> "Calculation  (Standard - Solve for DP)" Then
                            pnlCalculations.Text = "Calculation  (Standard - Solve for DP)"
                        End If

                    End If

            End Select
        End If

        ' The search is linear and the first matching row wins if rows repeat. If no row matches,
        ' or DB.IO is Nothing, IOrowIndex keeps whatever value it held before. Example: a custom
        ' gas, not calibrated, with Other DP and SG needs a row with OptCustomFluid True, OptGas
        ' True, OptCalibrated False, OptCalcType IO.OtherDP and OptInputType IO.SGsInput.
        If DB.IO Is Nothing = False Then
            For i = 0 To DB.IO.GetUpperBound(0)
                If DB.IO(i).OptCustomFluid = CustomFluid And DB.IO(i).OptGas = Gas And _
                        DB.IO(i).OptCalibrated = Calibrated And DB.IO(i).OptCalcType = CalcType And _
                        DB.IO(i).OptInputType = InputType Then
                    IOrowIndex = i
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The Static locals keep their values between events. Checking the box saves the three flow
    ''' texts, and unchecking it puts exactly those texts back, discarding any edits made while
    ''' Other DP was on.
    ''' </summary>
    Private Sub chkOtherDPcalc_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkOtherDPcalc.CheckedChanged
        Static savedFlowMin As String
        Static savedFlowNorm As String
        Static savedFlowMax As String

        If chkOtherDPcalc.Checked = True Then
            ' Calibrated is disabled while Other DP is checked, so the user cannot turn both on
            ' from the form.
            chkCalibratedCalc.Enabled = False
            savedFlowMin = txtFlowMin.Text
            savedFlowNorm = txtFlowNorm.Text
            savedFlowMax = txtFlowMax.Text
        Else
            chkCalibratedCalc.Enabled = True
            txtFlowMin.Text = savedFlowMin
            txtFlowNorm.Text = savedFlowNorm
            txtFlowMax.Text = savedFlowMax

        End If

    End Sub

    ''' <summary>
    ''' Checking Calibrated clears Other DP. That fires chkOtherDPcalc_CheckedChanged, which
    ''' restores the saved flow texts and re-enables this box. The Other DP test only matters when
    ''' Calibrated is set from code, because the box is disabled while Other DP is on.
    ''' </summary>
    Private Sub chkCalibratedCalc_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkCalibratedCalc.CheckedChanged
        If chkCalibratedCalc.Checked = True Then
            If chkOtherDPcalc.Checked = True Then
                chkOtherDPcalc.Checked = False
            End If
            GroupBox1.Enabled = False
        Else
            GroupBox1.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a fresh calculation, including objects and secondary forms, not just
    ''' text boxes.
    ''' </summary>
    Private Sub NewCalc()
        Dim SavedZMethod As Z_CalcMethod
        '*************************************************
        ' clear all controls on page to start with clean slate
        '*************************************************
        chkCustomFluid.Checked = False
        chkCalibratedCalc.Checked = False
        ' The boxes are unchecked before the flow boxes are cleared below. If Other DP was on, its
        ' handler restores the saved flow texts first, and the clearing that follows then wipes
        ' them; the reverse order would refill the flow boxes.
        chkOtherDPcalc.Checked = False
        chkGauge.Checked = True
        chkAbsolute.Checked = False

        'get coded type and show text
        SavedZMethod = My.Settings.ZcalcType
        ' The Z method radios are set from the saved setting; a value outside the listed cases
        ' leaves the radios as they were while the label still shows SavedZMethod.ToString.
        frmZCalcMethod.lblZdefault.Text = SavedZMethod.ToString

        'set radio branch
        Select Case SavedZMethod
            Case Z_CalcMethod.API_SRK
                frmZCalcMethod.rdoAPI_SRK.Checked = True
            Case Z_CalcMethod.Esmaeilzadeh_Roshanfekr
                frmZCalcMethod.rdoEsmaeilzadeh_Roshanfekr.Checked = True
            Case Z_CalcMethod.Patel_Teja
                frmZCalcMethod.rdoPatel_Teja.Checked = True
            Case Z_CalcMethod.Peng_Robinson
                frmZCalcMethod.rdoPeng_Robinson.Checked = True
            Case Z_CalcMethod.Peng_Robinson_Gassem
                frmZCalcMethod.rdoPeng_Robinson_Gassem.Checked = True
            Case Z_CalcMethod.Redlich_Kwong
                frmZCalcMethod.rdoRedlich_Kwong.Checked = True
            Case Z_CalcMethod.Soave_Redlich_Kwong
                frmZCalcMethod.rdoSoave_Redlich_Kwong.Checked = True
        End Select

        'setup objects
        PDFvalues = New clsFormVariables
        PDFvariables = New clsPDFvariables

        ToolStripStatusLabel2.Text = ""

        cboPipeStyle.SelectedIndex = 0
        'units 'just use default

        txtQuote.Text = ""
        txtTag.Text = ""
        txtWork.Text = ""
        txtFlowMin.Text = ""
        txtFlowNorm.Text = ""
        txtFlowMax.Text = ""
        txtPressureMin.Text = ""
        txtPressureNorm.Text = ""
        txtPressureMax.Text = ""
        txtTemperatureMin.Text = ""
        txtTemperatureNorm.Text = ""
        txtTemperatureMax.Text = ""
        txtDensityMin.Text = ""
        txtDensityNorm.Text = ""
        txtDensityMax.Text = ""
        txtViscosityMin.Text = ""
        txtViscosityNorm.Text = ""
        txtViscosityMax.Text = ""
        txtMW.Text = ""
        txtSpgMin.Text = ""
        txtSpgNorm.Text = ""
        txtSpgMax.Text = ""
        txtSpgBase.Text = ""
        txtZmin.Text = ""
        txtZnorm.Text = ""
        txtZmax.Text = ""
        txtZbase.Text = ""
        ' Setting SelectedIndex to -1 clears the selection. RequiredInputsForCalcs treats -1 as
        ' missing, so these boxes must be chosen again before that check can pass.
        cboFluidType.SelectedIndex = -1
        cboMeterSize.SelectedIndex = -1
        cboMeterBeta.SelectedIndex = -1
        cboMeterSupport.SelectedIndex = -1
        cboPipeMaterial.SelectedIndex = -1
        cboPrimaryMaterial.SelectedIndex = -1
        cboPipeSchedule.SelectedIndex = -1
        cboPipeSize.SelectedIndex = -1
        cboFluidName.Visible = False
        lblFluidName.Visible = False

        'messages
        txtMessages.Text = ""
        txtWarnings.Text = ""
        TabControl1.TabPages(1).Text = "Messages (0)"
        TabControl1.TabPages(0).Text = "Warnings (0)"

        chkCustomFluid.Checked = False
        ' "Actual" matches neither branch of cboBase_SelectedIndexChanged, so the base unit
        ' selection and its default values stay as they are.
        cboBase.Text = "Actual"
        chkCalibratedCalc.Checked = False
        chkOtherDPcalc.Checked = False

        chkGauge.Checked = True
        chkAbsolute.Checked = False

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        frmOtherDP.txtDP1.Text = "0"
        frmOtherDP.txtDP2.Text = "0"
        frmOtherDP.txtDP3.Text = "0"

        ' Both forms are disposed so their state does not carry into the new calculation.
        frmOtherDP.Dispose()
        frmOtherMaterial.Dispose()

        ' All three entries of both Other DP arrays go back to zero so no earlier Other DP result
        ' remains.
        OtherDP_NewFlow(0) = 0.0F
        OtherDP_NewFlow(1) = 0.0F
        OtherDP_NewFlow(2) = 0.0F

        OtherDP_EnteredDP(0) = 0.0F
        OtherDP_EnteredDP(1) = 0.0F
        OtherDP_EnteredDP(2) = 0.0F

        'close the documents in case they are open
        PdfViewer1.CloseDocument()
        PdfViewerLeft.CloseDocument()
        PdfViewerRight.CloseDocument()


    End Sub

    ''' <summary>
    ''' Copies the pipe material into the primary material only when no primary material is chosen
    ''' and the list holds that exact text. An existing primary choice is never overwritten.
    ''' </summary>
    Private Sub cboPipeMaterial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPipeMaterial.SelectedIndexChanged
        If cboPrimaryMaterial.SelectedIndex = -1 Then
            If cboPrimaryMaterial.Items.Contains(cboPipeMaterial.Text) = True Then
                cboPrimaryMaterial.Text = cboPipeMaterial.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' "Normal" selects index 1 (kPa, °C) and "Standard" selects index 0 (psi, °F); any other text
    ''' leaves the selection alone. The defaults are only refilled when the index actually changes,
    ''' because that change fires cboBaseUnitSelection_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboBase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBase.SelectedIndexChanged
        If cboBase.Text = "Normal" Then
            cboBaseUnitSelection.SelectedIndex = 1
        ElseIf cboBase.Text = "Standard" Then
            cboBaseUnitSelection.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboBaseUnitSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBaseUnitSelection.SelectedIndexChanged
        ' Each case overwrites the base pressure and temperature texts with fixed defaults. For
        ' example, index 0 gives 14.73 psi and 60 °F and sets BaseUnitSelection to "SI", and index
        ' 1 gives 101.325 kPa and 4 °C. Any other index changes nothing.
        Select Case Me.cboBaseUnitSelection.SelectedIndex
            Case 0
                lblBasePressure.Text = "psi"
                txtPressureBase.Text = "14.73"
                lblBaseTemp.Text = "°F"
                txtTemperatureBase.Text = "60"
                FormVariables.BaseUnitSelection = "SI"
            Case 1
                lblBasePressure.Text = "kPa"
                txtPressureBase.Text = "101.325"
                lblBaseTemp.Text = "°C"
                txtTemperatureBase.Text = "4"
                FormVariables.BaseUnitSelection = "Metric"
        End Select

    End Sub

    ''' <summary>
    ''' Starts at True and each test can only set it to False. Every test runs, with no early exit
    ''' and no message, so the result is True only when all tests pass.
    ''' </summary>
    Private Function RequiredInputsForCalcs() As Boolean
        RequiredInputsForCalcs = True

        If cboFluidMedium.SelectedIndex = -1 Then
            RequiredInputsForCalcs = False
        End If

        If cboFluidType.SelectedIndex = -1 And chkCustomFluid.Checked = False Then
            RequiredInputsForCalcs = False
        End If

        If cboMeterType.SelectedIndex = -1 Then
            RequiredInputsForCalcs = False
        End If

        If cboMeterShape.SelectedIndex = -1 Then
            RequiredInputsForCalcs = False
        End If

        ' Controls that are hidden for the current setup are skipped, so a hidden box with no
        ' selection does not block the calculation.
        If cboMeterSize.Visible = True And cboMeterSize.SelectedIndex = -1 Then
            RequiredInputsForCalcs = False
        End If

        If cboPipeStyle.SelectedIndex = -1 Then

            RequiredInputsForCalcs = False

        End If

        If cboPipeUnits.SelectedIndex = -1 Then

            RequiredInputsForCalcs = False

        End If

        If cboPipeMaterial.SelectedIndex = -1 Then

            RequiredInputsForCalcs = False

        End If

        If cboPipeSchedule.Visible = True Then
            If cboPipeSchedule.SelectedIndex = -1 Then
                RequiredInputsForCalcs = False
            End If
        End If

        If cboPipeSize.Visible = True Then
            If cboPipeSize.SelectedIndex = -1 Then
                RequiredInputsForCalcs = False
            End If
        End If

        ' For "Tube/Custom Pipe" only txtPipe2 is tested; for any other style both txtPipe1 and
        ' txtPipe2 are tested when visible. IsNumeric rejects text such as "abc", and the "" test
        ' catches an empty box.
        If cboPipeStyle.Text = "Tube/Custom Pipe" Then
            If txtPipe2.Visible = True Then
                If txtPipe2.Text = "" Or IsNumeric(txtPipe2.Text) = False Then
                    RequiredInputsForCalcs = False
                End If

            End If
        Else
            If txtPipe1.Visible = True Then
                If txtPipe1.Text = "" Or IsNumeric(txtPipe1.Text) = False Then
                    RequiredInputsForCalcs = False
                End If
            End If

            If txtPipe2.Visible = True Then
                If txtPipe2.Text = "" Or IsNumeric(txtPipe2.Text) = False Then
                    RequiredInputsForCalcs = False
                End If
            End If
        End If

    End Function

    '12-16-2014
    'this function invoked in subcalcs and used to insure that all required input data is available
    'cancels subcalc if critical input is missing.
    Public Function RequiredInputsForSubCalcs(ByVal FlowCondition As Condition) As Boolean
        'set initially to true. as tests are performed, if any test is false, the overall function will become false
        'but no feedback is given & for max/min calcs the conditions are not output.
        RequiredInputsForSubCalcs = True

        'check fluid medium first
        If cboFluidMedium.SelectedIndex = -1 Then
            RequiredInputsForSubCalcs = False
        End If

        'if no custom fluid data then need a fluid input type to determine molecular weight for later use.
        If cboFluidType.SelectedIndex = -1 And FormVariables.CustomFluidProperties = False Then
            RequiredInputsForSubCalcs = False
        End If

        ' Only the flow, pressure and temperature boxes for the given condition are tested. Flow
        ' fails only on the exact text "0" or "", so "0.0" passes the flow test.
        Select Case FlowCondition

            Case Condition.Min
                If txtFlowMin.Text = "0" Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtFlowMin.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
                ' A zero pressure fails only in absolute mode, because zero gauge pressure is a
                ' valid input. Val returns 0 for "0.0" and also for non-numeric text such as
                ' "abc", so both fail when Absolute is checked and both pass in gauge mode.
                If txtPressureMin.Text = "" Or (Val(txtPressureMin.Text) = 0 And chkAbsolute.Checked = True) Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtTemperatureMin.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
            Case Condition.Norm
                If txtFlowNorm.Text = "0" Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtFlowNorm.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtPressureNorm.Text = "" Or (Val(txtPressureNorm.Text) = 0 And chkAbsolute.Checked = True) Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtTemperatureNorm.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
            Case Condition.Max
                If txtFlowMax.Text = "0" Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtFlowMax.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtPressureMax.Text = "" Or (Val(txtPressureMax.Text) = 0 And chkAbsolute.Checked = True) Then
                    RequiredInputsForSubCalcs = False
                End If
                If txtTemperatureMax.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
            Case Condition.Base
                'it is acceptable for the text box to be visible but blank. If not visible, it can be regarded as blank as well
                'because in pivot screen, when the pipe style changes between vertical & horizontal & vice versa, the pressure
                'base converts to/from zero & the pressure calc routines treat the value as base if called with "Base"
                'condition. This is where the zero normally comes from. Must trap that zero as "0" & continue calcs.
                If txtPressureBase.Visible = True Then
                    If txtPressureBase.Text = "" Then
                        RequiredInputsForSubCalcs = False
                    End If
                End If


                ' Unlike the base pressure, the base temperature must be filled in even when its
                ' box is not visible.
                If txtTemperatureBase.Text = "" Then
                    RequiredInputsForSubCalcs = False
                End If
        End Select

    End Function

End Class
