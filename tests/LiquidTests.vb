Imports System.Text.RegularExpressions

''' <summary>
''' Live liquid calculation: the water job, every meter type, calibrated Kp, custom fluid
''' properties, base conditions and units, and the warning branches. Expected values are physics
''' estimates: 200 US gpm of water in a 4.026 in bore runs at 5.04 ft/s, so its dynamic pressure
''' rho*v^2/2 is 0.171 psi = 4.74 inH2O, and any meter's DP is that divided by Kp^2.
''' </summary>
Public Class LiquidTests

    ''' <summary>
    ''' This is in inH2O: 62.37·5.04²/2/32.174 lbf/ft² ≈ 0.171 psi. DPnorm·Kp² of any meter should
    ''' come back to it.
    ''' </summary>
    Private Const PipeDynamicDP As Double = 4.74

    ''' <summary>
    ''' The water job in the default units and base, whatever an earlier test left.
    ''' </summary>
    Private Shared Function WaterJobInDefaultUnits() As frmMain
        Dim f = Main()
        ' The base selection is reset first. Each Pick below ticks once, so the units are back to
        ' the defaults before WaterJob types the job values in them.
        f.cboBaseUnitSelection.SelectedIndex = 0
        Pick(f.cboUnitsDP, "inH2O") : Pick(f.cboUnitsPressure, "psi") : Pick(f.cboUnitsTemperature, "°F")
        Pick(f.cboUnitsDensity, "lbm/ft3") : Pick(f.cboUnitsViscosity, "cP")
        WaterJob()
        Return f
    End Function

    Private Shared Sub Near(ByVal expected As Double, ByVal actual As Double, ByVal tolerance As Double)
        ' This is a relative band: 78 with 0.01 spans 77.22 to 78.78. It needs a positive expected
        ' value, since a negative one puts the lower bound above the upper.
        Assert.InRange(actual, expected * (1 - tolerance), expected * (1 + tolerance))
    End Sub

    Private Shared Sub Fill(ByVal text As String, ParamArray boxes() As TextBox)
        ' All boxes are set before the one tick, so the calculation never sees a mix of old and
        ' new Min, Norm and Max values.
        For Each b In boxes : b.Text = text : Next
        Tick()
    End Sub

    Private Shared Sub Flow(ByVal unit As String, ByVal min As String, ByVal norm As String, ByVal max As String)
        Dim f = Main()
        ' Pick ticks once with the old numbers read in the new unit. The new numbers then get
        ' their own tick.
        Pick(f.cboUnitsFlow, unit)
        f.txtFlowMin.Text = min : f.txtFlowNorm.Text = norm : f.txtFlowMax.Text = max
        Tick()
    End Sub

    <Fact>
    Public Sub WaterThroughClassicalVenturiGivesDPAndReynolds()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 ' Kp = 0.995 * 0.49^2 / sqrt(1 - 0.49^4) = 0.246; Re = rho*v*D/mu = 70,000 per 100 gpm.
                 For Each unit In {"gpm", "lb/hr"}
                     ' 50,000 lb/hr is 0.9994 of 100 gpm, so DP (∝ flow²) moves by 0.12 % and the
                     ' gpm expectations below still hold within 1 %.
                     If unit = "lb/hr" Then Flow(unit, "50000", "100000", "150000") ' 100 gpm of water is 50,030 lb/hr
                     ' Flows of 100, 200 and 300 give DPs of 1:4:9: 19.5, 78 and 175.5 ≈ 176. Also
                     ' 78·0.246² ≈ 4.72, close to the pipe's 4.74.
                     Near(19.5, Value(f.txtDPmin), 0.01) : Near(78, Value(f.txtDPnorm), 0.01) : Near(176, Value(f.txtDPmax), 0.01)
                     ' Re grows linearly with flow: 70,000 per 100 gpm.
                     Near(70000, Value(f.txtReynoldsMin), 0.01) : Near(140000, Value(f.txtReynoldsNorm), 0.01) : Near(210000, Value(f.txtReynoldsMax), 0.01)
                     Near(62.37, Value(f.txtDensityNorm), 0.003) : Near(1.12, Value(f.txtViscosityNorm), 0.02)
                     Assert.Equal(0.49, Value(f.txtBeta))
                     ' A volume flow gives equation 2 and a mass flow gives equation 1.
                     Assert.Equal(If(unit = "gpm", 2, 1), Results.FlowEquation)
                     ' Neither the solid nor the gaseous state warning may appear for water at 60
                     ' °F and 100 psig.
                     Assert.DoesNotContain("state", f.txtWarnings.Text)
                 Next
             End Sub)
    End Sub

    <Theory>
    <InlineData("Venturi", "Low Loss (V/LPL)", "(V-38)", "Carbon Steel", "2", "24", 0.6164)>
    <InlineData("Venturi", "Classical (SSL)", "0.63 (SSL-3)", "Carbon Steel", "2", "24", 0.63)>
    <InlineData("Venturi", "Nozzle (SSM)", "0.49 (SSM-2)", "Carbon Steel", "2", "20", 0.49)>
    <InlineData("Venturi", "CV", "(V-65)", "Cast Iron", "2", "24", 0.8062)>
    <InlineData("Venturi", "V-Brass", "(V-20)", "Brass", "0.5", "4", 0.4472)>
    <InlineData("Pitot Tube", "Ellipse", "1/2"" (12mm)", "Carbon Steel", "2", "12", 0)>
    <InlineData("Pitot Tube", "Round", "1"" (25mm)", "Carbon Steel", "4", "24", 0)>
    <InlineData("Pitot Tube", "AYR / ARYSS", "1 1/4"" (32mm)", "Carbon Steel", "2", "24", 0)>
    <InlineData("Coin Segmented Wedge", "Standard", "Coin-3 (R=0.4)", "Carbon Steel", "0.5", "24", 0.6112)>
    <InlineData("Coin Segmented Wedge", "Remote Seals", "Coin-5 (R=0.6)", "Carbon Steel", "0.5", "24", 0.7915)>
    <InlineData("Gemini", "Gemini", "-6", "Carbon Steel", "0.5", "24", 0.6)>
    Public Sub EveryMeterTypeGivesTheDPOfItsKp(type As String, series As String, size As String, material As String, firstSize As String, lastSize As String, beta As Double)
        OnUi(Sub()
                 ' Switched from the water job's classical venturi, as a user changes the meter. Beta from the
                 ' list text: V-n is sqrt(n/100); a wedge of height ratio R leaves the circular
                 ' segment of that height open, e.g. R = 0.4 gives beta 0.611.
                 Dim f = WaterJobInDefaultUnits()
                 ' The meter is changed before the material and pipe, so the pipe lists are
                 ' rebuilt for the new meter.
                 Meter(type, series, size)
                 Pick(f.cboPipeMaterial, material)
                 ' If the meter change left no primary material selected, the first one is taken
                 ' so the calculation has one.
                 If f.cboPrimaryMaterial.SelectedIndex < 0 Then Pick(f.cboPrimaryMaterial, f.cboPrimaryMaterial.Items(0).ToString())
                 Assert.Contains("40", f.cboPipeSchedule.Items.Cast(Of String))
                 Pick(f.cboPipeSchedule, "40") : Pick(f.cboPipeSize, "4")
                 ' The size list of the chosen schedule must run from this meter's smallest to its
                 ' largest pipe.
                 Assert.Equal({firstSize, lastSize}, {f.cboPipeSize.Items(0), f.cboPipeSize.Items(f.cboPipeSize.Items.Count - 1)})
                 Assert.Equal("4.026", f.lblID.Text)
                 Near(PipeDynamicDP, Value(f.txtDPnorm) * Value(f.txtK) ^ 2, 0.01)
                 ' (300/200)² = 2.25 and (100/200)² = 0.25, whatever the meter's Kp.
                 Near(2.25, Value(f.txtDPmax) / Value(f.txtDPnorm), 0.005)
                 Near(0.25, Value(f.txtDPmin) / Value(f.txtDPnorm), 0.005)
                 ' Pitot rows pass beta 0, which skips the check.
                 If beta > 0 Then Near(beta, Value(f.txtBeta), 0.001)
                 If f.cboMeterSupport.Visible Then
                     ' The DP text is compared exactly: the support choice must leave the DP
                     ' unchanged.
                     Dim dp = f.txtDPnorm.Text
                     Pick(f.cboMeterSupport, "Double")
                     Assert.Equal(dp, f.txtDPnorm.Text)
                 End If
             End Sub)
    End Sub

    <Fact>
    Public Sub CalibratedKpSetsTheDP()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 ' In the computed mode, K is shown but not editable.
                 Assert.True(f.chkCalibratedCalc.Visible)
                 Assert.True(f.txtK.ReadOnly)
                 f.chkCalibratedCalc.Checked = True
                 Tick()
                 Assert.False(f.txtK.ReadOnly)
                 ' Calibrated mode opens K for typing and disables GroupBox1.
                 Assert.False(f.GroupBox1.Enabled)
                 Assert.Contains("Calibrated", f.pnlCalculations.Text)
                 For Each k In {0.5, 0.25}
                     Fill(CStr(k), f.txtK)
                     ' For k = 0.5 the DP is 4.74/0.25 = 18.96. For k = 0.25 it is 75.84.
                     Near(PipeDynamicDP / k ^ 2, Value(f.txtDPnorm), 0.01)
                     Near(PipeDynamicDP * 2.25 / k ^ 2, Value(f.txtDPmax), 0.01)
                 Next
                 f.chkCalibratedCalc.Checked = False
                 Tick()
                 ' Unchecking goes back to the computed Kp and its 78 inH2O.
                 Near(78, Value(f.txtDPnorm), 0.01)
                 Assert.True(f.GroupBox1.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub CustomDensityOrSGReplacesTheLibraryValueAndPicksTheEquation()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 f.chkCustomFluid.Checked = True
                 Tick()
                 Assert.True(f.rdoDensity.Checked)
                 Assert.Equal("Water - Modified", f.txtFluidName.Text)
                 ' A custom density with volume flow in the actual base gives equation 7.
                 Assert.Equal(7, Results.FlowEquation)
                 ' Volume flow: DP goes as rho and Re as rho/mu; mass flow: DP goes as 1/rho.
                 Fill("50", f.txtDensityMin, f.txtDensityNorm, f.txtDensityMax)
                 Fill("2.24", f.txtViscosityMin, f.txtViscosityNorm, f.txtViscosityMax)
                 ' 78·50/62.37 = 62.5. Re also halves because viscosity doubled: 140,000·0.8017/2
                 ' ≈ 56,100.
                 Near(78 * 50 / 62.37, Value(f.txtDPnorm), 0.01)
                 Near(140000 * 50 / 62.37 / 2, Value(f.txtReynoldsNorm), 0.01)
                 ' SG is the typed density over water's 62.37, which is 0.8017.
                 Near(50 / 62.37, Value(f.txtSpgNorm), 0.003)
                 Flow("lb/hr", "50000", "100000", "150000")
                 Assert.Equal(1, Results.FlowEquation)
                 ' For mass flow, DP goes as 1/ρ: 78·62.37/50 ≈ 97.3.
                 Near(78 * 62.37 / 50, Value(f.txtDPnorm), 0.01)
                 Flow("gpm", "100", "200", "300")
                 Pick(f.cboBase, "Standard")
                 ' The same custom density in the standard base gives equation 8.
                 Assert.Equal(8, Results.FlowEquation)

                 f.rdoSG.Checked = True
                 Fill("0.8", f.txtSpgMin, f.txtSpgNorm, f.txtSpgMax)
                 ' SG input in the standard base (still set from above) gives equation 3.
                 Assert.Equal(3, Results.FlowEquation)
                 Pick(f.cboBase, "Actual")
                 Assert.Equal(2, Results.FlowEquation)
                 ' 0.8·62.37 = 49.9, and a volume-flow DP of 78·0.8 = 62.4.
                 Near(0.8 * 62.37, Value(f.txtDensityNorm), 0.003)
                 Near(78 * 0.8, Value(f.txtDPnorm), 0.01)
                 Flow("lb/hr", "50000", "100000", "150000")
                 Assert.Equal(9, Results.FlowEquation)
                 ' With mass flow and SG, equation 9 applies and DP = 78/0.8 = 97.5.
                 Near(78 / 0.8, Value(f.txtDPnorm), 0.01)
             End Sub)
    End Sub

    <Fact>
    Public Sub BaseConditionsAndUnitsGiveTheSameState()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 Try
                     Dim dp = Value(f.txtDPnorm)
                     ' Standard, Normal, then Standard again. Each must fill in its own base
                     ' fields and leave the flowing state, and so DP, unchanged within 0.3 %.
                     For Each b In {"Standard|Base (SI)|14.73|60", "Normal|Base (Metric)|101.325|4", "Standard|Base (SI)|14.73|60"}
                         Dim p = b.Split("|"c)
                         Pick(f.cboBase, p(0))
                         Assert.Equal({p(1), p(2), p(3)}, {f.cboBaseUnitSelection.Text, f.txtPressureBase.Text, f.txtTemperatureBase.Text})
                         Assert.Equal(3, Results.FlowEquation)
                         Near(dp, Value(f.txtDPnorm), 0.003)
                     Next
                     Pick(f.cboBase, "Actual")
                     Assert.Equal(2, Results.FlowEquation)
                     ' 100 psig on the 14.73 psi base is 114.73 psia = 791.03 kPa; 60 F = 15.556 C.
                     Dim rho = f.txtDensityNorm.Text
                     f.chkAbsolute.Checked = True
                     ' Setting Checked does not raise Click, so the handler is called directly, as
                     ' a user's click would.
                     Invoke(f, "chkAbsolute_Click", f.chkAbsolute, EventArgs.Empty)
                     Fill("114.73", f.txtPressureMin, f.txtPressureNorm, f.txtPressureMax)
                     Assert.False(f.chkGauge.Checked)
                     Assert.Equal(rho, f.txtDensityNorm.Text)
                     ' These are 100, 200 and 300 US gpm times 3.78541 L per gallon.
                     Flow("L/min", "378.541", "757.082", "1135.624")
                     Pick(f.cboUnitsPressure, "kPa")
                     Fill("791.03", f.txtPressureMin, f.txtPressureNorm, f.txtPressureMax)
                     Pick(f.cboUnitsTemperature, "°C")
                     Fill("15.556", f.txtTemperatureMin, f.txtTemperatureNorm, f.txtTemperatureMax)
                     ' After every unit change the state is the water job's own, so DP must still
                     ' match the first reading.
                     Near(dp, Value(f.txtDPnorm), 0.002)
                     Pick(f.cboUnitsDensity, "kg/m3")
                     Near(999.1, Value(f.txtDensityNorm), 0.002)
                     Pick(f.cboUnitsViscosity, "Pa-s")
                     Near(0.00112, Value(f.txtViscosityNorm), 0.02)
                     Pick(f.cboUnitsDP, "kPa")
                     ' 1 kPa is 4.0146 inH2O, so the same DP reads dp/4.0146.
                     Near(dp / 4.0146, Value(f.txtDPnorm), 0.002)
                 Finally
                     ' This restores the default units even when an assertion failed, since later
                     ' tests share this form.
                     WaterJobInDefaultUnits()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub EmptyFlowTooMuchFlowAndFrozenOrBoilingWaterAreReported()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 ' An empty Min flow gives DP 0 with no Min warning, and Norm is untouched.
                 Fill("", f.txtFlowMin)
                 Assert.Equal(0, Value(f.txtDPmin))
                 Near(78, Value(f.txtDPnorm), 0.01)
                 Assert.DoesNotContain("(Min)", f.txtWarnings.Text)
                 ' The liquid limit is the inlet pressure less the vapour pressure: (114.73 - 0.26)
                 ' psi = 3170 inH2O, which 300 gpm * sqrt(3170 / 176) = 1270 gpm reaches.
                 f.txtFlowMin.Text = "100"
                 Fill("2000", f.txtFlowMax)
                 Assert.Contains("Exceeds max dp at (Max)", f.txtWarnings.Text)
                 Near(3170, Value(f.txtDPmax), 0.01)
                 ' The capped flow is read from the number after "Max flow Is" in the warning
                 ' text.
                 Near(1270, CDbl(Regex.Match(f.txtWarnings.Text, "Max flow Is ([\d.]+)").Groups(1).Value), 0.01)
                 f.txtFlowMax.Text = "300"
                 ' 20 °F is below freezing at this pressure, so Min is flagged solid and its DP is
                 ' zeroed.
                 Fill("20", f.txtTemperatureMin)
                 Assert.Contains("solid state at (Min)", f.txtWarnings.Text)
                 Assert.Equal(0, Value(f.txtDPmin))
                 ' Water boils at 338 F at 114.7 psia.
                 Fill("400", f.txtTemperatureMin)
                 Assert.Contains("gaseous state at (Min)", f.txtWarnings.Text)
                 ' A bad Min state must leave Max at its 176 inH2O.
                 Near(176, Value(f.txtDPmax), 0.01)
             End Sub)
    End Sub

    <Fact>
    Public Sub ATickThatFailsLeavesTheCalculationRunning()
        OnUi(Sub()
                 Dim f = WaterJobInDefaultUnits()
                 ' A flow of 1 followed by 40 zeros makes the timer routine throw. It comes
                 ' through reflection, so any exception type is accepted.
                 f.txtFlowNorm.Text = "1" & New String("0"c, 40)
                 Assert.ThrowsAny(Of Exception)(Sub() Invoke(f, "TimerRoutine"))
                 f.txtFlowNorm.Text = "100"
                 Tick()
                 ' After a valid Norm of 100 gpm, the next ticks give 100 gpm's 19.5 inH2O again.
                 Near(19.5, Value(f.txtDPnorm), 0.01)
             End Sub)
    End Sub

    <Fact>
    Public Sub VenturiModelBetaWithoutTheBetaTableIsZero()
        OnUi(Sub()
                 WaterJobInDefaultUnits()
                 ' The table is saved so the Finally can put it back for the tests that follow.
                 Dim table = DB.BetaTable
                 Try
                     DB.BetaTable = Nothing
                     For Each model In {"(V-10)", "(V-20)", "(V-38)", "(V-65)"}
                         FormVariables.MeterBeta = model
                         ' Results.Beta is zeroed before each model. With no beta table, every V-n
                         ' model is expected to give 0.
                         Results.Beta = 0
                         Assert.Equal(0.0F, New LE_Calc_Beta().Beta)
                     Next
                 Finally
                     DB.BetaTable = table
                     Results.Beta = 0
                 End Try
                 ' The restored table is exercised once more by a normal tick.
                 Tick()
             End Sub)
    End Sub

End Class
