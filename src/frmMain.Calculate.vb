Option Explicit On

Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Variable Declaration"

    '   Definition of variables used in this form.

#End Region


#Region "Subroutine Definitions"

    ''' <summary>
    ''' Solves the linear equations for each condition in a fixed order: flow, hw, RD, diameter,
    ''' density, SG, Z, head loss, then resonance. Each step may read results that earlier steps
    ''' stored in Results. After that, it corrects hw for the pressure limits, solves the other DP
    ''' flows, and zeroes RD and hw for failed or zero-flow conditions.
    ''' </summary>
    Private Sub Calculate()
#Region "Begin program"

        '   Determine equation number and desired results
        Dim Equation As Integer = modFindEquation.FindEquation()
        ' Results are cleared before the input check. When the required inputs are missing, the
        ' form is left with empty results, not those of the previous run.
        Results.Clear()

        '   Verify that the minimum required inputs are available for both the positive and negative condition.
        If RequiredInputsForCalcs() Then


            '   Debug-list
            If DEBUGFLAG Then Results.DebugListAdd("EQUATION", "", Condition.None, CStr(Equation), "")

            '   Debug-list
            If DEBUGFLAG Then Results.DebugListAddSpace()

            '   Obtain value of variables from configuration module
            FormVariables.ZcalcMethod = frmZCalcMethod.GetZcalcMethod()

            '   Calculate Beta                                                                          <20171219.1>
            If FormVariables.MeterType <> "Pitot Tube" Then
                ' LEbeta is never read again, so this step works only through the constructor.
                ' Beta is worked out once, before the condition loop, and is skipped for a pitot
                ' tube.
                Dim LEbeta As New LE_Calc_Beta                      '   <LE.04>
            End If

#End Region


#Region "2.  Determine results unique to each case (i.e. each minimum, normal, and maximum case)"

            '   Loop to iterate through four cases:  Normal, minimum, maximum, and base cases.
            '   Then calculate/retrieve most solutions for each case.
            For ConditionCounter As Integer = 1 To 4


                '   Determine flow rate
                If DB.IO(IOrowIndex).FlowRate = IO.Calculated Then
                    ' The base condition (counter 4) never gets a flow rate. Only the three
                    ' operating conditions do.
                    If ConditionCounter = 1 Then        '   Then "Norm" condition
                        Dim LEflowNorm As New LE_Calc_FlowRate(Condition.Norm)          '   <LE.05>
                    ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                        Dim LEflowMin As New LE_Calc_FlowRate(Condition.Min)            '   <LE.06>
                    ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                        Dim LEflowMax As New LE_Calc_FlowRate(Condition.Max)            '   <LE.07>
                    End If
                End If

                '   Based on the current index value, determine the appropriate RD equations to use.
                '   A select case would work also.
                '   RE - and Beta are functions of diameter so they must be bundled inside the LE_Calc_diameter call.
                If ConditionCounter = 1 Then 'Norm
                    ' hw for this condition is solved before RD and diameter. Keep this order
                    ' within each condition.
                    If DB.IO(IOrowIndex).DPnorm = IO.Calculated Then
                        Dim LEhwNorm As New LE_Calc_hw(Condition.Norm)          '   <LE.13>
                    End If
                    Dim LERDnorm As New LE_Calc_RD(Condition.Norm)          '   <LE.01>
                    ' Diameter is solved only in the Norm pass. Norm is counter 1, so it runs
                    ' before Min and Max.
                    Dim LEdNorm As New LE_Calc_diameter(Condition.Norm)     '   <LE.11>
                ElseIf ConditionCounter = 2 Then 'Min
                    If DB.IO(IOrowIndex).DPmin = IO.Calculated Then
                        Dim LEhwMin As New LE_Calc_hw(Condition.Min)                '   <LE.14>
                    End If
                    Dim LERDmin As New LE_Calc_RD(Condition.Min)                    '   <LE.02>
                ElseIf ConditionCounter = 3 Then 'Max
                    If DB.IO(IOrowIndex).DPmax = IO.Calculated Then
                        Dim LEhwMax As New LE_Calc_hw(Condition.Max)                '   <LE.15>
                    End If
                    Dim LERDmax As New LE_Calc_RD(Condition.Max)                    '   <LE.03>
                End If

                '   Next, the other calcs can be performed which have Fs terms or are involved in the Fs calc.
                '   Density is a function of base, min, and max conditions and the ratios between those cases; therefore,
                '   these calcs should only be done on their respective conditions.
                '   Density must be calculated first because it is used in other calculations.
                If DB.IO(IOrowIndex).Density = IO.Calculated Then
                    If ConditionCounter = 1 Then        '   Then "Norm" condition
                        Dim LEdensityNorm As New LE_Calc_Density(Condition.Norm)        '   <LE.24>
                    ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                        Dim LEdensityMin As New LE_Calc_Density(Condition.Min)          '   <LE.25>
                    ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                        Dim LEdensityMax As New LE_Calc_Density(Condition.Max)          '   <LE.26>
                    End If
                End If
                If DB.IO(IOrowIndex).SGf = IO.Calculated Then
                    If ConditionCounter = 1 Then        '   Then "Norm" condition
                        Dim LEsgNorm As New LE_Calc_SG(Condition.Norm)                  '   <LE.21> & <LE.22>
                    ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                        Dim LEsgMin As New LE_Calc_SG(Condition.Min)                    '   <LE.21> & <LE.22>
                    ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                        Dim LEsgMax As New LE_Calc_SG(Condition.Max)                    '   <LE.21> & <LE.22>
                    End If
                End If

                '   Calculate base specific gravity
                If ConditionCounter = 4 Then    '   if Base condition...                        '   <LE.21>
                    ' Either base SG flag triggers the base calculation.
                    If DB.IO(IOrowIndex).SGb = IO.Calculated Or DB.IO(IOrowIndex).SGs = IO.Calculated Then            '   <LE.22>
                        Dim LEsgBase As New LE_Calc_SG(Condition.Base)                          '   <LE.21>
                    End If                                                              '   <LE.22>
                End If

#End Region

#Region "If linear equations do not need to be solved/calculated then just use variables provided by end-user."

                If DB.IO(IOrowIndex).Z = IO.Calculated Then
                    If ConditionCounter = 1 Then        '   Then "Norm" condition
                        Dim LEzNorm As New LE_Calc_Z(Condition.Norm)          '   <LE.31>
                    ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                        Dim LEzMin As New LE_Calc_Z(Condition.Min)            '   <LE.32>
                    ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                        Dim LEzMax As New LE_Calc_Z(Condition.Max)            '   <LE.33>
                    ElseIf ConditionCounter = 4 Then    '   Then "Base" condition
                        Dim LEzBase As New LE_Calc_Z(Condition.Base)          '   <LE.34>
                    End If
                Else
                    If ConditionCounter = 1 Then        '   Then "Norm" condition
                        ' Val returns 0 for an empty or non-numeric box and stops at the first
                        ' character it cannot read. A blank Z box therefore gives Z = 0.
                        Results(Condition.Norm).Z = Val(txtZnorm.Text)
                    ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                        Results(Condition.Min).Z = Val(txtZmin.Text)
                    ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                        Results(Condition.Max).Z = Val(txtZmax.Text)
                    ElseIf ConditionCounter = 4 Then    '   Then "Base" condition
                        Results(Condition.Base).Z = Val(txtZbase.Text)
                    End If
                End If


#End Region


#Region "A.  Solve head loss linear equation in pounds per square inch absolute (PSIA)"

                If ConditionCounter = 1 Then        '   Then "Norm" condition
                    Dim LEHlNorm As New LE_Calc_hl(Condition.Norm)                  '   <LE.41>
                ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                    Dim LEHlMin As New LE_Calc_hl(Condition.Min)                    '   <LE.42>
                ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                    Dim LEHlMax As New LE_Calc_hl(Condition.Max)                    '   <LE.43>
                End If

                '   Equations that depend upon other solutions.  These equations are not independent.
                If ConditionCounter = 1 Then        '   Then "Norm" condition
                    Dim LEresNorm As New LE_Calc_Resonance(Condition.Norm)          '   <LE.51>
                ElseIf ConditionCounter = 2 Then    '   Then "Min" condition
                    Dim LEresMin As New LE_Calc_Resonance(Condition.Min)            '   <LE.52>
                ElseIf ConditionCounter = 3 Then    '   Then "Max" condition
                    Dim LEresMax As New LE_Calc_Resonance(Condition.Max)            '   <LE.53>
                End If

#End Region

            Next ConditionCounter


            '   Fix pressure problems if pressure = 0 or P(psia) <= Pl(psia). 
            With Results

#Region "D.  If pressure is negative (known errant value) then set hw and RD equal to zero."

                '   If pressure is negative then the above equations return a negative hw and 
                '   a positive RD which are not the correct results for an error.  Therefore,
                '   correct that error here by setting hw and RD equal to zero.
                '   NOTE:  See below for other similar error handling.  <en00014>
                If FormVariables.NormalFlowUnits = True Then

                    ' A zero or negative psia pressure zeroes hw only when NormalFlowUnits is
                    ' True. Otherwise hw keeps its computed value here.
                    If ConvertToPsia(FormVariables.PressureNorm) <= 0! Then Results(Condition.Norm).hw = 0
                    If ConvertToPsia(FormVariables.PressureMin) <= 0! Then Results(Condition.Min).hw = 0
                    If ConvertToPsia(FormVariables.PressureMax) <= 0! Then Results(Condition.Max).hw = 0
                End If

#End Region

#Region "E.  When a condition's input pressure was less than Pl then set Pl = P and hw = Pl/(rho*gc)."

                '   When a condition's input pressure was less than Pl then set Pl = P and hw = Pl/(rho*gc).
                '   Also, make sure that the results were calculated in the Absolute pressure domain so that
                '   result units are predictable (in psia).  <en00014>
                Dim PIA As Single                                       '   Temporary variable
                ' These are kept separate so that each condition's search over
                ' DPpressureParameters stands alone. An empty parameter array skips the search.
                Dim LoopMin As Integer
                Dim LoopNorm As Integer
                Dim LoopMax As Integer

                '   Min
                PIA = ConvertToPsia(FormVariables.PressureMin)          '   Corrects input pressure to psia
                ' Min is corrected only when its psia pressure is not negative. Norm and Max have
                ' no such lower limit.
                If (PIA <= ConvertDPtoPSI(Results(Condition.Min).hw)) And (PIA >= 0) Then
                    For LoopMin = 0 To DB.DPpressureParameters.GetUpperBound(0)     '   Search for the appropriate pressure conversion value
                        If FormVariables.UnitsDP = DB.DPpressureParameters(LoopMin).Units Then      '   Use the corresponding conversion value
                            ' The scale factor 27.67990459 and the matched C3 turn the psia into
                            ' DP units. For example, PIA = 14.7 with C3 = 1 gives hw = 406.8946.
                            ' If no row's Units matches UnitsDP, hw keeps the value computed
                            ' earlier. The first match wins.
                            Results(Condition.Min).hw = CSng((PIA * 27.67990459) / DB.DPpressureParameters(LoopMin).C3)  '   ' NOTE:  != convertDPtoInputUnits(hZ)              '   Set hz manually
                            Exit For
                        End If
                    Next LoopMin
                End If

                '   Norm
                PIA = ConvertToPsia(FormVariables.PressureNorm)         '   Corrects input pressure to psia
                ' Same correction as Min: it runs when the Norm pressure is at or below the DP
                ' already computed, once both are in psi.
                If PIA <= ConvertDPtoPSI(Results(Condition.Norm).hw) Then
                    For LoopNorm = 0 To DB.DPpressureParameters.GetUpperBound(0)    '   Search for the appropriate pressure conversion value
                        If FormVariables.UnitsDP = DB.DPpressureParameters(LoopNorm).Units Then     '   Use the corresponding conversion value
                            Results(Condition.Norm).hw = CSng((PIA * 27.67990459) / DB.DPpressureParameters(LoopNorm).C3)  '   "  != convertDPtoInputUnits(hZ)              '   Set hz manually
                            Exit For
                        End If
                    Next LoopNorm
                End If

                '   Max
                PIA = ConvertToPsia(FormVariables.PressureMax)          '   Corrects input pressure to psia
                If PIA <= ConvertDPtoPSI(Results(Condition.Max).hw) Then    ' Then fix the error
                    For LoopMax = 0 To DB.DPpressureParameters.GetUpperBound(0)     '   Search for the appropriate pressure conversion value
                        If FormVariables.UnitsDP = DB.DPpressureParameters(LoopMax).Units Then      '   Use the corresponding conversion value
                            Results(Condition.Max).hw = CSng((PIA * 27.67990459) / DB.DPpressureParameters(LoopMax).C3)  '   "  != convertDPtoInputUnits(hZ)              '   Set hz manually
                            Exit For
                        End If
                    Next LoopMax
                End If

#End Region

            End With


#Region "F.  Solve flow-based other DP equations after other equations are solved."              '20051228.1

            ' Indices 0 to 2 are always used, so OtherDP_EnteredDP and OtherDP_NewFlow must each
            ' hold at least three elements before Calculate runs. This loop runs whether or not
            ' chkOtherDPcalc is checked.
            For LoopCount As Integer = 0 To 2       '   Loop once for each value entered in the other DP column
                Dim LoopCcalc As LE_Calc_C_OtherDP
                Dim LoopC As Single
                Dim LoopFlowRate As Single
                Dim LoopFS As Single        '   Fs
                Dim LoopCondition As Condition

                '   Select the condition associated with the determined C value and lock in the corresponding flow rate
                Select Case OtherDP_SelectCondition
                    Case "Min"
                        LoopCcalc = New LE_Calc_C_OtherDP(Condition.Min)            '   Determine C value
                        ' The entered DP goes to the C calculator that was built for the chosen
                        ' condition.
                        LoopC = LoopCcalc(OtherDP_EnteredDP(LoopCount))
                        LoopFlowRate = Results(Condition.Min).FlowRate              '   Corresponding flow rate
                        LoopFS = Results(Condition.Min).FS                          '   Corresponding Fs          '<20080130.5>
                        LoopCondition = Condition.Min                                                           '<20090115.1>

                    Case "Norm"
                        LoopCcalc = New LE_Calc_C_OtherDP(Condition.Norm)          '   Determine C value
                        LoopC = LoopCcalc(OtherDP_EnteredDP(LoopCount))
                        LoopFlowRate = Results(Condition.Norm).FlowRate            '   Corresponding flow rate
                        LoopFS = Results(Condition.Norm).FS                        '   Corresponding Fs          '<20080130.5>
                        LoopCondition = Condition.Norm                                                          '<20090115.1>

                    Case "Max"
                        LoopCcalc = New LE_Calc_C_OtherDP(Condition.Max)           '   Determine C value
                        LoopC = LoopCcalc(OtherDP_EnteredDP(LoopCount))
                        LoopFlowRate = Results(Condition.Max).FlowRate             '   Corresponding flow rate
                        LoopFS = Results(Condition.Max).FS                         '   Corresponding Fs          '<20080130.5>
                        LoopCondition = Condition.Max                                                           '<20090115.1>

                    Case Else       '   "" > Provides default value to handle error of not having a condition 
                        '               '   value entered.
                        LoopCcalc = New LE_Calc_C_OtherDP(Condition.Max)           '   Determine C value
                        LoopC = LoopCcalc(OtherDP_EnteredDP(LoopCount))
                        LoopFlowRate = Results(Condition.Max).FlowRate             '   Corresponding flow rate
                        LoopFS = Results(Condition.Max).FS                         '   Corresponding Fs          '<20080130.5>
                        LoopCondition = Condition.Max                                                           '<20090115.1>
                End Select


                '   Solve for flow rate based on estimated DP value
                OtherDP_NewFlow(LoopCount) = CSng(LoopC * Math.Sqrt(OtherDP_EnteredDP(LoopCount)))
                If DEBUGFLAG Then Results.DebugListAdd("OtherDP", "Info", LoopCondition, "New Flow", OtherDP_NewFlow(LoopCount))
                If DEBUGFLAG Then Results.DebugListAdd("OtherDP", "Info", LoopCondition, "C", LoopC)
                If DEBUGFLAG Then Results.DebugListAdd("OtherDP", "Info", LoopCondition, "EnteredDP", OtherDP_EnteredDP(LoopCount))

                '   Multiply flow rate by Fs if applicable
                Select Case Results.FlowEquation                                             '   <LE.7r>
                    Case Equations.Eq6, Equations.Eq10, Equations.Eq15
                        ' Fs is applied only after the raw flow has been logged, so the debug list
                        ' shows both values. Equations other than Eq6, Eq10 and Eq15 keep the
                        ' unscaled flow.
                        OtherDP_NewFlow(LoopCount) *= LoopFS
                        If DEBUGFLAG Then Results.DebugListAdd("OtherDP", "", LoopCondition, "New Flow * FS", OtherDP_NewFlow(LoopCount))
                End Select

                '   Update the other DP box with other DP value if box is visible.
                '   For reasons of syncronization, the other DP box update should be the last 
                '   line of code in the calculations
                If frmOtherDP.Visible Then                                        '20051228.1
                    Select Case LoopCount
                        Case 0
                            ' The Single is converted to text implicitly, with no fixed format.
                            ' This differs from the formatted boxes on the main form.
                            frmOtherDP.txtFlow1.Text = OtherDP_NewFlow(LoopCount)
                        Case 1
                            frmOtherDP.txtFlow2.Text = OtherDP_NewFlow(LoopCount)
                        Case 2
                            frmOtherDP.txtFlow3.Text = OtherDP_NewFlow(LoopCount)
                    End Select
                    frmOtherDP.lblCondition.Visible = True
                End If
            Next LoopCount
#End Region

            If DEBUGFLAG Then Results.DebugListAddSpace()

            '   Clear RD and hw for conditions that have an error or no flow rate
            If Results(Condition.Min).Error50 Or Results(Condition.Min).FlowRate = 0 Then
                Results(Condition.Min).RD = 0
                Results(Condition.Min).hw = 0
            End If
            If Results(Condition.Norm).Error50 Or Results(Condition.Norm).FlowRate = 0 Then
                Results(Condition.Norm).RD = 0
                Results(Condition.Norm).hw = 0
            End If
            If Results(Condition.Max).Error50 Or Results(Condition.Max).FlowRate = 0 Then
                Results(Condition.Max).RD = 0
                Results(Condition.Max).hw = 0
            End If

        End If      '   "Verify that the minimum required inputs are available for both the positive and negative condition."

    End Sub


    Private Sub DisplayResults()

        ' A zero flow equation means there is nothing to show. Boxes are cleared and the routine
        ' returns before any other display.
        If Results.FlowEquation = 0 Then

            '   Clear specific text boxes because there is nothing to display
            If chkCustomFluid.Checked = False Then
                txtDensityMin.Text = ""
                txtDensityNorm.Text = ""
                txtDensityMax.Text = ""
                txtSpgMin.Text = ""
                txtSpgNorm.Text = ""
                txtSpgMax.Text = ""
                txtViscosityNorm.Text = ""
                txtZnorm.Text = ""
                txtSpecificHeatRatio.Text = ""
            End If

            chkCalibratedCalc.Visible = False
            chkOtherDPcalc.Visible = False
            txtBeta.Text = ""
            txtReynoldsMin.Text = ""
            txtReynoldsNorm.Text = ""
            txtReynoldsMax.Text = ""
            txtDPmin.Text = ""
            txtDPnorm.Text = ""
            txtDPmax.Text = ""
            txtK.Text = ""
            txtPipe3.Text = ""

            Exit Sub

        End If

        chkCalibratedCalc.Visible = True

        '   Display pipe ID if pipe style = duct.
        If Results.D <> 0 And FormVariables.PipeStyle = "Duct" Then txtPipe3.Text = Format(Results.D, "#,##0.000")

        ' below from change request
        '    This will allow the user to back calc from Temp. to psia when both
        '    are selected as the IO.  The back calc will allow 15 sig fig in temp
        '    so psia will be the correct value.  They will back calc from psia
        '    without requiring the temperature be calced that was the change.
        '    re-calced back to the psia in the meter run.  This ONLY affects the
        '    Units combos for steam.  This is just a cheap fix for the users that
        '    are running steam to super heated steam. Our steam programs will
        '    not move out of ST region.  We have no data in the region and until
        '    1-2-2013 we didn't have the professional relationships to get permission
        '    from the author to calc this region.

        '     **** Steam tables ****
        If FormVariables.FluidType = "Saturated Steam" Then

            ' FluidName names the input side of the steam lookup. A blank input box also blanks
            ' the derived box for that condition. Pressure is shown to three decimals, temperature
            ' to one.
            If FormVariables.FluidName = "Temperature" Then     ' If is temp then calc pressure
                If txtTemperatureMin.Text = "" Then             '   Min
                    txtPressureMin.Text = ""
                Else
                    txtPressureMin.Text = Format(Results(Condition.Min).SteamR4Pressure, "#,###,###,##0.000")
                End If

                If txtTemperatureNorm.Text = "" Then            '   Norm
                    txtPressureNorm.Text = ""
                Else
                    txtPressureNorm.Text = Format(Results(Condition.Norm).SteamR4Pressure, "#,###,###,##0.000")
                End If

                If txtTemperatureMax.Text = "" Then             '   Max
                    txtPressureMax.Text = ""
                Else
                    txtPressureMax.Text = Format(Results(Condition.Max).SteamR4Pressure, "#,###,###,##0.000")
                End If
            End If

            If FormVariables.FluidName = "Pressure" Then        ' if is press then calc temperature
                If txtPressureMin.Text = "" Then                '   Min
                    txtTemperatureMin.Text = ""
                Else
                    txtTemperatureMin.Text = Format(Results(Condition.Min).SteamR4Temperature, "#,###,###,##0.0")
                End If

                If txtPressureNorm.Text = "" Then               '   Norm
                    txtTemperatureNorm.Text = ""
                Else
                    txtTemperatureNorm.Text = Format(Results(Condition.Norm).SteamR4Temperature, "#,###,###,##0.0")
                End If

                If txtPressureMax.Text = "" Then                '   Max
                    txtTemperatureMax.Text = ""
                Else
                    txtTemperatureMax.Text = Format(Results(Condition.Max).SteamR4Temperature, "#,###,###,##0.0")
                End If
            End If
        End If


        '   Flow Rate
        If DB.IO(IOrowIndex).FlowRate = IO.Calculated Then
            ' A condition whose own inputs are incomplete gets a blank box instead of a stale or
            ' zero result.
            If RequiredInputsForSubCalcs(Condition.Min) Then
                txtFlowMin.Text = Format(Results(Condition.Min).FlowRate, "#,###,###,##0.####")
            Else
                txtFlowMin.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtFlowNorm.Text = Format(Results(Condition.Norm).FlowRate, "#,###,###,##0.####")
            Else
                txtFlowNorm.Text = ""
            End If
            If RequiredInputsForSubCalcs(Condition.Max) Then
                txtFlowMax.Text = Format(Results(Condition.Max).FlowRate, "#,###,###,##0.####")
            Else
                txtFlowMax.Text = ""
            End If
        End If

        '   Viscosity
        If DB.IO(IOrowIndex).Viscosity = IO.Calculated Then
            If RequiredInputsForSubCalcs(Condition.Min) Then
                ' The value goes through ToString and is then cut to five significant figures.
                txtViscosityMin.Text = FormatSigFig(Results(Condition.Min).Viscosity.ToString, 5)
            Else
                txtViscosityMin.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtViscosityNorm.Text = FormatSigFig(Results(Condition.Norm).Viscosity.ToString, 5)
            Else
                txtViscosityNorm.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Max) Then
                txtViscosityMax.Text = FormatSigFig(Results(Condition.Max).Viscosity.ToString, 5)
            Else
                txtViscosityMax.Text = ""
            End If
        End If

        '   Density
        If DB.IO(IOrowIndex).Density = IO.Calculated Then
            If RequiredInputsForSubCalcs(Condition.Min) Then
                txtDensityMin.Text = FormatSigFig(Results(Condition.Min).Density.ToString, 5)
            Else
                txtDensityMin.Text = ""
            End If
            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtDensityNorm.Text = FormatSigFig(Results(Condition.Norm).Density.ToString, 5)
            Else
                txtDensityNorm.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Max) Then
                txtDensityMax.Text = FormatSigFig(Results(Condition.Max).Density.ToString, 5)
            Else
                txtDensityMax.Text = ""
            End If
        End If

        '   Fluid specific gravity
        '   The fixed SG is shown in the specificGravityStandard calc in the normal section below

        If DB.IO(IOrowIndex).SGf = IO.Calculated Then
            If RequiredInputsForSubCalcs(Condition.Min) Then
                txtSpgMin.Text = FormatSigFig(Results(Condition.Min).SG.ToString, 5)
            Else
                txtSpgMin.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtSpgNorm.Text = FormatSigFig(Results(Condition.Norm).SG.ToString, 5)
            Else
                txtSpgNorm.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Max) Then
                txtSpgMax.Text = FormatSigFig(Results(Condition.Max).SG.ToString, 5)
            Else
                txtSpgMax.Text = ""
            End If
        End If


        ' Either base flag makes the base SG a computed result.
        If DB.IO(IOrowIndex).SGs = IO.Calculated Or DB.IO(IOrowIndex).SGb = IO.Calculated Then
            If RequiredInputsForSubCalcs(Condition.Base) Then
                txtSpgBase.Text = FormatSigFig(Results(Condition.Base).SG.ToString, 5)
            Else
                txtSpgBase.Text = ""
            End If
        End If

        '   Compressibility factor
        If DB.IO(IOrowIndex).Z = IO.Calculated Then
            If RequiredInputsForSubCalcs(Condition.Min) Then
                txtZmin.Text = Format(Results(Condition.Min).Z, "#,###,###,##0.0000")
            Else
                txtZmin.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtZnorm.Text = Format(Results(Condition.Norm).Z, "#,###,###,##0.0000")
            Else
                txtZnorm.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Max) Then
                txtZmax.Text = Format(Results(Condition.Max).Z, "#,###,###,##0.0000")
            Else
                txtZmax.Text = ""
            End If

            If RequiredInputsForSubCalcs(Condition.Base) Then
                txtZbase.Text = Format(Results(Condition.Base).Z, "#,###,###,##0.0000")
            Else
                txtZbase.Text = ""
            End If
        End If

        '   MW
        If DB.IO(IOrowIndex).MW = IO.Calculated Then       '   Need to make sure enough data is available to calculate MW   '005
            ' Molecular weight is a single value, so it is shown as soon as any one condition has
            ' enough inputs.
            If RequiredInputsForSubCalcs(Condition.Min) Or RequiredInputsForSubCalcs(Condition.Norm) Or RequiredInputsForSubCalcs(Condition.Max) Then
                txtMW.Text = FormatSigFig(CStr(Results.Mgas), 5)
            Else
                txtMW.Text = ""
            End If
        End If

        '   Specific heat ratio
        If DB.IO(IOrowIndex).k = IO.Calculated Then
            ' k is taken from Norm first, then Max, then Min, using the first condition with
            ' complete inputs.
            If RequiredInputsForSubCalcs(Condition.Norm) Then
                txtSpecificHeatRatio.Text = Format(Results(Condition.Norm).k, "#,###,###,##0.000")
            ElseIf RequiredInputsForSubCalcs(Condition.Max) Then
                txtSpecificHeatRatio.Text = Format(Results(Condition.Max).k, "#,###,###,##0.000")
            ElseIf RequiredInputsForSubCalcs(Condition.Min) Then
                txtSpecificHeatRatio.Text = Format(Results(Condition.Min).k, "#,###,###,##0.000")
            Else
                txtSpecificHeatRatio.Text = ""
            End If
        End If


        '   All other results are either dependent upon min, norm, or max criteria, or result from a intermediary calculation (such as the d solution)
        If RequiredInputsForCalcs() Then

            '   Pipe reynolds
            txtReynoldsMin.Text = Format(Results(Condition.Min).RD, "#,###,###,##0.0")
            txtReynoldsNorm.Text = Format(Results(Condition.Norm).RD, "#,###,###,##0.0")
            txtReynoldsMax.Text = Format(Results(Condition.Max).RD, "#,###,###,##0.0")

            '   Pressure differential
            If DB.IO(IOrowIndex).DPmin = IO.Calculated Then txtDPmin.Text = FormatSigFig(Results(Condition.Min).hw.ToString, 4)
            If DB.IO(IOrowIndex).DPnorm = IO.Calculated Then txtDPnorm.Text = FormatSigFig(Results(Condition.Norm).hw.ToString, 4)
            If DB.IO(IOrowIndex).DPmax = IO.Calculated Then txtDPmax.Text = FormatSigFig(Results(Condition.Max).hw.ToString, 4)

            '   k
            Dim KpCondition = Condition.Norm
            ' Kp comes from Norm unless its flow is zero, then from Max. If Max is also zero, Min
            ' is used even when its own flow is zero.
            If Results(Condition.Norm).FlowRate = 0 Then
                KpCondition = Condition.Max
                If Results(Condition.Max).FlowRate = 0 Then KpCondition = Condition.Min
            End If

            If DB.IO(IOrowIndex).Kp = IO.Calculated Then txtK.Text = Format(Results(KpCondition).Kp, "#,###,###,##0.0000")
            ' For a pitot tube, txtBeta is not written in this branch and keeps its previous text.
            If FormVariables.MeterType <> "Pitot Tube" Then
                '   Beta                                                                                    <20171219.2>
                txtBeta.Text = Format(Results.Beta, "#,###,###,##0.0###")
            End If
        Else
            '   Clear specific text boxes because there is nothing to display
            txtReynoldsMin.Text = ""
            txtReynoldsNorm.Text = ""
            txtReynoldsMax.Text = ""
            txtDPmin.Text = ""
            txtDPnorm.Text = ""
            txtDPmax.Text = ""
            txtK.Text = ""
            txtBeta.Text = ""
        End If

    End Sub


    '   Warnings and notes that are saved as public variables in Results object
    Private Sub DisplayErrorLists()

        ' This index is reused for warnings and messages. It holds an upper bound, so the shown
        ' count is LastIndex + 1.
        Dim LastIndex As Integer

        ' When inputs are missing, neither list nor tab title is touched, so the previous warnings
        ' and messages stay on screen.
        If RequiredInputsForCalcs() Then
            '   Create errorList elements
            Results.CreateErrorLists()


            '   Warning List
            Dim ListText As String = ""
            If Results.WarningList_Long IsNot Nothing Then
                LastIndex = Results.WarningList_Long.GetUpperBound(0)
                For ErrorLoop As Integer = 0 To LastIndex
                    '   Display elements in list
                    ListText = ListText & (ErrorLoop + 1) & ")  " & Results.WarningList_Long(ErrorLoop) & vbNewLine & vbNewLine
                Next
            End If

            '   Update warning list on form if different from displayed message
            If ListText <> txtWarnings.Text Then
                If Results.WarningList_Long Is Nothing Then
                    TabControl1.TabPages.Item(0).Text = "Warnings (0)"
                Else
                    ' For example, a list with upper bound 2 gives "Warnings (3)".
                    TabControl1.TabPages.Item(0).Text = "Warnings (" & LastIndex + 1 & ")"
                End If
                txtWarnings.Text = ListText
            End If

            ListText = ""
            If Results.MessageList_Long IsNot Nothing Then
                LastIndex = Results.MessageList_Long.GetUpperBound(0)
                For ErrorLoop As Integer = 0 To Results.MessageList_Long.GetUpperBound(0)
                    ListText = ListText & (ErrorLoop + 1) & ")  " & Results.MessageList_Long(ErrorLoop) & vbNewLine & vbNewLine
                Next
            End If

            '   Update message list on form if different from displayed message
            If ListText <> txtMessages.Text Then
                ' When the list is Nothing, the built text is empty, so the title is set to zero.
                If Results.MessageList_Long Is Nothing Then
                    TabControl1.TabPages.Item(1).Text = "Messages (0)"
                Else
                    TabControl1.TabPages.Item(1).Text = "Messages (" & LastIndex + 1 & ")"
                End If
                txtMessages.Text = ListText
            End If

        End If

    End Sub


    ''' <summary>
    ''' Only raises the ShowReport flag. Nothing in this handler builds or shows a report.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowReport = True
    End Sub

#End Region


End Class
