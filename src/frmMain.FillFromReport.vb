' Copies the values held in PDFvalues, read earlier from a report, into the main form's controls
' and into controls on frmOtherDP, frmZCalcMethod and the two OtherMaterial forms. Check4PDFread
' repeats the full copy seven times, pausing and pumping the message queue between passes. This
' lets values that depend on other controls be set on a later pass, once earlier writes have taken
' effect: lists filled from the chosen shape, and fields gated by Visible or ReadOnly. Most writes
' are guarded by a comparison, so a control that already matches PDFvalues is left untouched.
' Errors on any statement are ignored and the copy carries on.
Option Explicit On
Imports System.Math
Imports System.Drawing
Imports System.IO
Imports RenteRen.modPublic
Imports RenteRen.Enumerations
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars.Utils
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Imaging
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Registrator
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.LookAndFeel

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Takes no arguments and returns nothing. Its input is the shared PDFvalues member and its
    ''' output is the state of the form controls. It also reads Visible, ReadOnly and the current
    ''' Text of controls it does not set, so the result depends on the form's state when it is
    ''' called and after each pass.
    ''' </summary>
    Public Sub Check4PDFread()
        ' With Resume Next, an assignment that throws, for example a text that a control rejects,
        ' is skipped and the next statement runs. One bad field therefore never stops the
        ' remaining fields or passes from loading.
        On Error Resume Next
        ' Seven passes (0 to 6), each followed by a 100 ms sleep, take at least about 700 ms in
        ' total. A value that cannot be applied on one pass gets another chance on the next, for
        ' example because a list is not filled yet or a field is still hidden or read-only. Pass
        ' itself is not read inside the loop.
        For Pass = 0 To 6
            'Quote
            With PDFvalues
                ' Each field is written only when it differs from the report value. A control that
                ' already matches therefore sees no new assignment on this pass or any later one.
                If txtQuote.Text <> .QuoteNum Then
                    txtQuote.Text = .QuoteNum
                End If

                'Work
                If txtWork.Text <> .WorkNum Then
                    txtWork.Text = .WorkNum
                End If

                'Tag
                If txtTag.Text <> .TagNum Then
                    txtTag.Text = .TagNum
                End If

                'Fluid Medium
                If cboFluidMedium.Text <> .FluidMedium Then
                    cboFluidMedium.Text = .FluidMedium
                End If

                'Fluid Type
                If cboFluidType.Text <> .FluidType Then
                    cboFluidType.Text = .FluidType
                End If

                'Fluid Name
                If cboFluidName.Visible = True Then cboFluidName.Text = .FluidName
                ' The fluid name is written without a comparison, to whichever of the combo box
                ' and the text box is visible, or to both if both are. If neither is visible, the
                ' name is not written on this pass.
                If txtFluidName.Visible = True Then txtFluidName.Text = .FluidName

                'Meter Type
                If cboMeterType.Text <> .MeterType Then
                    ' Meter type and shape are set before the type-specific block below. That
                    ' block branches on cboMeterType.Text and fills its lists from
                    ' cboMeterShape.Text as they stand after these writes.
                    cboMeterType.Text = .MeterType
                End If

                'Meter Shape
                If cboMeterShape.Text <> .MeterSeries Then
                    cboMeterShape.Text = .MeterSeries
                End If

                ' Custom Primary Material
                Dim CustomDescription As String = .CustomPRIMARY_MaterialDescription
                ' An empty custom description leaves the OtherMaterialPrimary fields as they were.
                ' When a description is present, it and the thermal expansion factor are copied
                ' together.
                If CustomDescription <> "" Then
                    OtherMaterialPrimary.txtDescription.Text = CustomDescription
                    OtherMaterialPrimary.txtThermalExpansion.Text = .CustomPRIMARY_MaterialThermalExpFactor
                End If

                ' Branches on the combo box's text rather than on PDFvalues.MeterType, so if the
                ' write above failed, the branch follows what the control actually shows. A type
                ' outside the listed cases skips sensor size, beta, support and primary material
                ' entirely.
                Select Case cboMeterType.Text
                    Case "Pitot Tube"
                        'Sensor Type
                        If cboMeterSize.Text <> .MeterSensorSize Then
                            'When loaded from a file blank the current selection
                            cboMeterBeta.Items.Clear()
                            ' Both the beta and sensor lists are emptied before refilling, so
                            ' items from another meter shape cannot remain. Example: shape "Round"
                            ' loads the constSensor_Round items. A shape outside the three cases
                            ' leaves the size list empty before the size text is written.
                            cboMeterSize.Items.Clear()
                            ' Add all the appropriate sensor type regarding 
                            Select Case cboMeterShape.Text
                                Case "Ellipse"
                                    cboMeterSize.Items.AddRange(StringConst.constSensor_Ellipse)
                                Case "Round"
                                    cboMeterSize.Items.AddRange(StringConst.constSensor_Round)
                                Case "AYR / ARYSS"
                                    cboMeterSize.Items.AddRange(StringConst.constSensor_AYR)
                            End Select

                        End If
                        ' Checked again after the lists are rebuilt. The earlier check only
                        ' decided whether to rebuild them.
                        If cboMeterSize.Text <> .MeterSensorSize Then
                            cboMeterSize.Text = .MeterSensorSize
                        End If

                        'Meter Support
                        If cboMeterSupport.Text <> .MeterSupport Then
                            cboMeterSupport.Text = .MeterSupport
                        End If

                        'Primary Material
                        If cboPrimaryMaterial.Text <> .PrimaryMaterial Then
                            cboPrimaryMaterial.Text = .PrimaryMaterial
                        End If
                    ' For these types the beta list is rebuilt from the shape, but the sensor size
                    ' list is only cleared, not refilled. Example: shape "CV" loads
                    ' constBetaList_CV, then the beta text is written. "Standard" and "Remote
                    ' Seals" both load constBetaList_Coin. An unlisted shape leaves the beta list
                    ' empty.
                    Case "Coin Segmented Wedge", "Venturi", "Gemini"
                        If cboMeterBeta.Text <> .MeterBeta Then
                            cboMeterBeta.Items.Clear()
                            cboMeterSize.Items.Clear()
                            'Beta Ratio
                            Select Case cboMeterShape.Text
                                Case "Low Loss (V/LPL)"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_LowLoss)
                                Case "Classical (SSL)"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Classical)
                                Case "Nozzle (SSM)"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Nozzle)
                                Case "Standard", "Remote Seals"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Coin)
                                Case "CV"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_CV)
                                Case "V-Brass"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_VBrass)
                                Case "Gemini"
                                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Gemini)
                            End Select

                            ' Sits inside the rebuild branch, so the beta text is written only
                            ' when it differed, right after its list has been reloaded.
                            cboMeterBeta.Text = .MeterBeta
                        End If

                        'Primary Material
                        If cboPrimaryMaterial.Text <> .PrimaryMaterial Then
                            cboPrimaryMaterial.Text = .PrimaryMaterial
                        End If

                End Select

                'Pipe Style
                If cboPipeStyle.Text <> .PipeStyle Then
                    cboPipeStyle.Text = .PipeStyle
                End If

                'Pipe Units
                If cboPipeUnits.Text <> .PipeUnits Then
                    cboPipeUnits.Text = .PipeUnits
                End If

                'Pipe Material
                If cboPipeMaterial.Text <> .PipeMaterial Then
                    cboPipeMaterial.Text = .PipeMaterial
                End If
                ' Custom Pipe Material
                CustomDescription = .CustomPIPE_MaterialDescription
                If CustomDescription <> "" Then
                    OtherMaterialPipe.txtDescription.Text = CustomDescription
                    OtherMaterialPipe.txtThermalExpansion.Text = .CustomPIPE_MaterialThermalExpFactor
                End If

                ' Branches on the report's PipeStyle, not on the combo box. txtPipe1 and txtPipe2
                ' are shared between styles: "Tube/Custom Pipe" writes TubeDescription and TubeID,
                ' and "Duct" writes DuctH and DuctW. Any other style writes neither.
                Select Case .PipeStyle
                    Case "Pipe"
                        'Pipe Schedule
                        If cboPipeSchedule.Text <> .PipeSchedule Then
                            cboPipeSchedule.Text = .PipeSchedule
                        End If
                        'Pipe Nominal Size
                        If cboPipeSize.Text <> .PipeNominalSize Then
                            cboPipeSize.Text = .PipeNominalSize
                        End If

                    Case "Tube/Custom Pipe"
                        If txtPipe1.Text <> .TubeDescription Then
                            txtPipe1.Text = .TubeDescription
                        End If
                        If txtPipe2.Text <> .TubeID Then
                            txtPipe2.Text = .TubeID
                        End If
                    Case "Duct"
                        If txtPipe1.Text <> .DuctH Then
                            txtPipe1.Text = .DuctH
                        End If
                        If txtPipe2.Text <> .DuctW Then
                            txtPipe2.Text = .DuctW
                        End If
                End Select

                'Flow Units
                If cboUnitsFlow.Text <> .UnitsFlow Then
                    ' All unit selections are applied before the base values and the min, norm and
                    ' max operating fields further down.
                    cboUnitsFlow.Text = .UnitsFlow
                End If

                'Pressure Units
                If cboUnitsPressure.Text <> .UnitsPressure Then
                    cboUnitsPressure.Text = .UnitsPressure
                End If

                'Temperature Units
                If cboUnitsTemperature.Text <> .UnitsTemperature Then
                    cboUnitsTemperature.Text = .UnitsTemperature
                End If

                'Viscosity Units
                If cboUnitsViscosity.Text <> .UnitsViscosity Then
                    cboUnitsViscosity.Text = .UnitsViscosity
                End If

                'Density Units
                If cboUnitsDensity.Text <> .UnitsDensity Then
                    cboUnitsDensity.Text = .UnitsDensity
                End If

                'DP Units
                If cboUnitsDP.Text <> .UnitsDP Then
                    cboUnitsDP.Text = .UnitsDP
                End If

                'Base Pressure
                If txtPressureBase.Text <> .BasePressure Then
                    txtPressureBase.Text = .BasePressure
                End If

                'Base Temperature
                If txtTemperatureBase.Text <> .BaseTemperature Then
                    txtTemperatureBase.Text = .BaseTemperature
                End If

                'Base SPG
                If txtSpgBase.Text <> .BaseSPG Then
                    txtSpgBase.Text = .BaseSPG
                End If

                'Custom Fluid
                If chkCustomFluid.Checked <> .CustomFluidProperties Then
                    ' The checkbox is set here, but the custom-fluid block below tests
                    ' PDFvalues.CustomFluidProperties directly rather than this checkbox.
                    chkCustomFluid.Checked = .CustomFluidProperties
                End If

                'Density
                Select Case .CustomFluidDataInputType
                    Case "DENSITY"
                        rdoDensity.Checked = True
                    Case "SG"
                        rdoSG.Checked = True
                    Case "MW"
                        rdoMW.Checked = True
                End Select


                'Base Flowunits
                Dim strBase As String
                ' Standard or Normal is chosen only when exactly one of the two flags is true and
                ' cboBase is visible. Examples: Standard True, Normal False and visible gives
                ' "Standard". Both True gives "Actual", and Standard True with cboBase hidden also
                ' gives "Actual".
                If .StandardFlowUnits = True And .NormalFlowUnits = False And cboBase.Visible = True Then
                    strBase = "Standard"
                ElseIf .StandardFlowUnits = False And .NormalFlowUnits = True And cboBase.Visible = True Then
                    strBase = "Normal"
                Else
                    strBase = "Actual"
                End If
                If cboBase.Text <> strBase Then
                    cboBase.Text = strBase
                End If

                'Unit System
                Select Case .BaseUnitSelection
                    ' "SI" maps to index 0 and "Metric" to index 1. Any other value leaves the
                    ' current selection unchanged.
                    Case "SI"
                        If cboBaseUnitSelection.SelectedIndex <> 0 Then cboBaseUnitSelection.SelectedIndex = 0
                    Case "Metric"
                        If cboBaseUnitSelection.SelectedIndex <> 1 Then cboBaseUnitSelection.SelectedIndex = 1
                End Select

                'Gauge/Absolute
                If .PressureGauge = True Then
                    If chkAbsolute.Checked = True Then
                        chkGauge.Checked = True
                        chkAbsolute.Checked = False
                    End If
                Else
                    If chkGauge.Checked = True Then
                        chkAbsolute.Checked = True
                        chkGauge.Checked = False
                    End If
                End If

                'Actual calibration checkbox
                If chkCalibratedCalc.Checked <> .CalibratedCalc Then
                    ' The flow, pressure and temperature groups below test .CalibratedCalc from
                    ' the report, not this checkbox.
                    chkCalibratedCalc.Checked = .CalibratedCalc
                End If

                ' The K value is copied only for calibrated calculations, and without a
                ' comparison, so it is rewritten on every pass.
                If .CalibratedCalc = True Then
                    'Deflection K-factor entry
                    txtK.Text = .EllenixK
                End If

                'Capture DP1 - 3 values
                If frmOtherDP.txtDP1.Text <> .OtherDP1 Then
                    ' The three DP values go into frmOtherDP's text boxes whether or not that form
                    ' is shown.
                    frmOtherDP.txtDP1.Text = .OtherDP1
                End If
                If frmOtherDP.txtDP2.Text <> .OtherDP2 Then
                    frmOtherDP.txtDP2.Text = .OtherDP2
                End If
                If frmOtherDP.txtDP3.Text <> .OtherDP3 Then
                    frmOtherDP.txtDP3.Text = .OtherDP3
                End If

                'Selected condition
                If OtherDP_SelectCondition <> .OtherDPCondition Then
                    Select Case .OtherDPCondition
                        Case "Min"
                            frmOtherDP.rdoMin.Checked = True
                        Case "Norm"
                            frmOtherDP.rdoNorm.Checked = True
                        Case "Max"
                            frmOtherDP.rdoMax.Checked = True
                    End Select
                End If

                'Display on PDF checkbox
                If frmOtherDP.chkDisplayInPDF.Checked <> .OtherDPdisplayOnReport Then
                    ' The display flag is copied as a plain Boolean whenever it differs from the
                    ' checkbox.
                    frmOtherDP.chkDisplayInPDF.Checked = .OtherDPdisplayOnReport
                End If

                'Calc Z
                If frmZCalcMethod.GetZcalcMethod <> .ZcalcMethod Then
                    Select Case .ZcalcMethod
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
                End If

                'Minimum Flow
                If txtFlowMin.ReadOnly = False Or .CalibratedCalc = True Then
                    If txtFlowMin.Text <> .FlowMin Then
                        txtFlowMin.Text = .FlowMin
                    End If
                    'Normal Flow
                    If txtFlowNorm.Text <> .FlowNorm Then
                        txtFlowNorm.Text = .FlowNorm
                    End If
                    'Maximum Flow
                    If txtFlowMax.Text <> .FlowMax Then
                        txtFlowMax.Text = .FlowMax
                    End If
                End If

                'Minimum Pressure
                If txtPressureMin.ReadOnly = False Or .CalibratedCalc = True Then
                    If txtPressureMin.Text <> .PressureMin Then
                        txtPressureMin.Text = .PressureMin
                    End If
                    'Normal Pressure
                    If txtPressureNorm.Text <> .PressureNorm Then
                        txtPressureNorm.Text = .PressureNorm
                    End If
                    'Maximum Pressure
                    If txtPressureMax.Text <> .PressureMax Then
                        txtPressureMax.Text = .PressureMax
                    End If
                End If

                'Minimum Temperature
                If txtTemperatureMin.ReadOnly = False Or .CalibratedCalc = True Then
                    If txtTemperatureMin.Text <> .TemperatureMin Then
                        txtTemperatureMin.Text = .TemperatureMin
                    End If
                    'Normal Temperature
                    If txtTemperatureNorm.Text <> .TemperatureNorm Then
                        txtTemperatureNorm.Text = .TemperatureNorm
                    End If
                    'Maximum Temperature
                    If txtTemperatureMax.Text <> .TemperatureMax Then
                        txtTemperatureMax.Text = .TemperatureMax
                    End If
                End If

                'Try to go through
                If .CustomFluidProperties = True And .ReadAttempts <= 1 Then
                    'ReadAttempts 0 = read everything
                    'ReadAttempts 1 = read everything EXCEPT density, SPG and mw
                    'Viscosity
                    If txtViscosityMin.Text <> .ViscosityMin Then
                        ' This whole block runs only for custom fluids with ReadAttempts 0 or 1; 1
                        ' skips density, SPG and MW below.
                        txtViscosityMin.Text = .ViscosityMin
                    End If
                    ' Viscosity and the specific heat ratio have no ReadAttempts test beyond the
                    ' block's own condition, so they also load on attempt 1.
                    If txtViscosityNorm.Text <> .ViscosityNorm Then
                        txtViscosityNorm.Text = .ViscosityNorm
                    End If
                    If txtViscosityMax.Text <> .ViscosityMax Then
                        txtViscosityMax.Text = .ViscosityMax
                    End If

                    'Isentropic Exponent
                    If txtSpecificHeatRatio.Text <> .SpecificHeatRatio Then
                        txtSpecificHeatRatio.Text = .SpecificHeatRatio
                    End If

                    'Custom fluid data input type
                    Select Case .CustomFluidDataInputType
                        ' Each input type copies its own primary quantity only when ReadAttempts
                        ' is 0, while compressibility loads on attempts 0 and 1. DENSITY also
                        ' copies MW on attempt 0 and the base Z. SG copies base Z but not MW. MW
                        ' copies min, norm and max Z but not base Z. Example: attempt 1 with "SG"
                        ' leaves the SPG fields alone and writes the four Z fields.
                        Case "DENSITY"
                            'Density
                            If .ReadAttempts = 0 And txtDensityMin.Text <> .DensityMin Then
                                txtDensityMin.Text = .DensityMin
                            End If

                            If .ReadAttempts = 0 And txtDensityNorm.Text <> .DensityNorm Then
                                txtDensityNorm.Text = .DensityNorm
                            End If

                            If .ReadAttempts = 0 And txtDensityMax.Text <> .DensityMax Then
                                txtDensityMax.Text = .DensityMax
                            End If

                            'Minimum Compressibility 
                            If txtZmin.Text <> .CompressibilityMin Then
                                txtZmin.Text = .CompressibilityMin
                            End If
                            'Normal Compressibility 
                            If txtZnorm.Text <> .CompressibilityNorm Then
                                txtZnorm.Text = .CompressibilityNorm
                            End If
                            'Maximum Compressibility 
                            If txtZmax.Text <> .CompressibilityMax Then
                                txtZmax.Text = .CompressibilityMax
                            End If
                            'Base Compressibility 
                            If txtZbase.Text <> .CompressibilityBase Then
                                txtZbase.Text = .CompressibilityBase
                            End If

                            'MW
                            If .ReadAttempts = 0 And txtMW.Text <> .MW Then
                                txtMW.Text = .MW
                            End If
                        Case "SG"
                            'Specific gravity
                            'Minsg
                            If .ReadAttempts = 0 And txtSpgMin.Text <> .SpgMin Then
                                txtSpgMin.Text = .SpgMin
                            End If
                            'SGnorm
                            If .ReadAttempts = 0 And txtSpgNorm.Text <> .SpgNorm Then
                                txtSpgNorm.Text = .SpgNorm
                            End If
                            'SGmax
                            If .ReadAttempts = 0 And txtSpgMax.Text <> .SpgMax Then
                                txtSpgMax.Text = .SpgMax
                            End If

                            'Minimum Compressibility 
                            If txtZmin.Text <> .CompressibilityMin Then
                                txtZmin.Text = .CompressibilityMin
                            End If
                            'Normal Compressibility 
                            If txtZnorm.Text <> .CompressibilityNorm Then
                                txtZnorm.Text = .CompressibilityNorm
                            End If
                            'Maximum Compressibility 
                            If txtZmax.Text <> .CompressibilityMax Then
                                txtZmax.Text = .CompressibilityMax
                            End If
                            'Base Compressibility 
                            If txtZbase.Text <> .CompressibilityBase Then
                                txtZbase.Text = .CompressibilityBase
                            End If

                        Case "MW"
                            'Molecular weight
                            If .ReadAttempts = 0 And txtMW.Text <> .MW Then
                                txtMW.Text = .MW
                            End If

                            'Minimum Compressibility 
                            If txtZmin.Text <> .CompressibilityMin Then
                                txtZmin.Text = .CompressibilityMin
                            End If
                            'Normal Compressibility 
                            If txtZnorm.Text <> .CompressibilityNorm Then
                                txtZnorm.Text = .CompressibilityNorm
                            End If
                            'Maximum Compressibility 
                            If txtZmax.Text <> .CompressibilityMax Then
                                txtZmax.Text = .CompressibilityMax
                            End If

                    End Select

                End If

                'Custom Beta
                If txtCustomBeta.Visible = True Then txtCustomBeta.Text = .MeterBetaCustom

                'Delta P's
                If .MeterType = "Venturi Exact Sizing" Then
                    'Delta P minumum
                    If txtDPmin.Text <> .DPmin Then
                        ' Delta P fields are written only when the report's meter type is "Venturi
                        ' Exact Sizing", a type the meter-type branch above does not list, so no
                        ' beta or sensor list is rebuilt for it. Custom beta, just above, is
                        ' written unguarded whenever its text box is visible.
                        txtDPmin.Text = .DPmin
                    End If
                    'Delta P normal
                    If txtDPnorm.Text <> .DPnorm Then
                        txtDPnorm.Text = .DPnorm
                    End If
                    'Delta P maximum
                    If txtDPmax.Text <> .DPmax Then
                        txtDPmax.Text = .DPmax
                    End If
                End If
            End With

            ' The pause and DoEvents let the form process queued messages, including change events
            ' raised by this pass's writes, before the next pass re-reads control state. DoEvents
            ' also processes user input, so the form stays responsive during the roughly 700 ms
            ' copy.
            System.Threading.Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub


End Class
