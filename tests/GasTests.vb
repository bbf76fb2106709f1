''' <summary>
''' The live gas calculation (air through a 0.63 classical venturi) and the compressibility (Z) method. Estimates: air
''' ideal gas with the real Z (0.9975 at 114.73 psia and 70 °F, 0.9996 at 14.73 psia and 60 °F);
''' venturi hw = (m·√(1-β⁴)/(C·Y·A))² / (2·gc·ρ·5.2023 lbf/ft² per inH2O), C 0.995, Y 0.998.
''' </summary>
Public Class GasTests

    Private Const RhoAir As Double = 0.58609, RhoAirStd As Double = 0.076534

    ''' <summary>The air job: air through a 0.63 classical venturi, 6 inch schedule 40, 100 psig, 70 °F.</summary>
    Private Shared Sub AirJob(ByVal unit As String, ByVal base As String, ByVal flow() As String)
        NewJob()
        Fluid("Gas", "Air")
        Meter("Venturi", "Classical (SSL)", "0.63 (SSL-3)")
        Pipe("Carbon Steel", "40", "6")
        Conditions(unit, flow, {"100", "100", "100"}, {"70", "70", "70"})
        If base <> "" Then Pick(Main().cboBase, base)
        Tick()
    End Sub

    Private Shared Function VenturiDP(ByVal lbPerS As Double, ByVal rho As Double) As Double
        Dim a As Double = Math.PI / 4 * (0.63 * 6.065 / 12) ^ 2
        Return (lbPerS * Math.Sqrt(1 - 0.63 ^ 4) / (0.995 * 0.998 * a)) ^ 2 / (2 * 32.174 * 5.2023 * rho)
    End Function

    Private Shared Sub Near(ByVal expected As Double, ByVal actual As Double, ByVal relTol As Double)
        Assert.InRange(actual, expected * (1 - relTol), expected * (1 + relTol))
    End Sub

    <Fact>
    Public Sub AirThroughClassicalVenturiInStandardCubicFeet()
        OnUi(Sub()
                 Dim f = Main()
                 AirJob("CFM", "Standard", {"1500", "3000", "4000"})
                 Assert.Equal(6, Results.FlowEquation)
                 Near(VenturiDP(1500 / 60 * RhoAirStd, RhoAir), Value(f.txtDPmin), 0.02)
                 Near(VenturiDP(3000 / 60 * RhoAirStd, RhoAir), Value(f.txtDPnorm), 0.02)
                 Near(VenturiDP(4000 / 60 * RhoAirStd, RhoAir), Value(f.txtDPmax), 0.02)
                 Near(RhoAir, Value(f.txtDensityNorm), 0.01)
                 Assert.InRange(Value(f.txtMW), 28.94, 28.98)
                 Assert.InRange(Value(f.txtSpecificHeatRatio), 1.39, 1.41)
                 Assert.InRange(Value(f.txtZnorm), 0.99, 1.0)
                 Assert.NotEqual("", f.lblZtype.Text)
                 Assert.True(f.BarButtonZ.Enabled)
                 Assert.Equal("", f.txtWarnings.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' Ctrl+M opens the Z method form without blocking; the checked method is the one the next
    ''' calculation uses and names. Methane at 1000 psia and 60 °F (measured Z about 0.88): each row
    ''' gives what that equation of state gives there (PR 0.852, RK 0.872, SRK 0.882, Patel-Teja 0.875
    ''' from the published forms; PR-Gasem near PR; Esmaeilzadeh-Roshanfekr, with no independent
    ''' figure, in a wider band near the measured value). Air at 114.73 psia and 70 °F: every method
    ''' within 0.7 % of Z = 1.
    ''' </summary>
    <Theory>
    <InlineData("rdoPeng_Robinson", "Peng Robinson", 0.852, 0.005)>
    <InlineData("rdoPeng_Robinson_Gassem", "Peng Robinson Gassem", 0.855, 0.01)>
    <InlineData("rdoRedlich_Kwong", "Redlich Kwong", 0.872, 0.005)>
    <InlineData("rdoSoave_Redlich_Kwong", "Soave Redlich Kwong", 0.882, 0.005)>
    <InlineData("rdoAPI_SRK", "API SRK", 0.882, 0.005)>
    <InlineData("rdoPatel_Teja", "Patel Teja", 0.875, 0.005)>
    <InlineData("rdoEsmaeilzadeh_Roshanfekr", "Esmaeilzadeh Roshanfekr", 0.875, 0.012)>
    Public Sub ZMethodChosenInItsFormIsUsedAndNamed(ByVal radio As String, ByVal label As String, ByVal zMethane As Double, ByVal tol As Double)
        OnUi(Sub()
                 Dim f = Main()
                 NewJob()
                 Fluid("Gas", "Methane")
                 Meter("Venturi", "Classical (SSL)", "0.63 (SSL-3)")
                 Pipe("Carbon Steel", "40", "6")
                 Conditions("lb/hr", {"30000", "30000", "30000"}, {"1000", "1000", "1000"}, {"60", "60", "60"})
                 f.chkAbsolute.Checked = True
                 Invoke(f, "chkAbsolute_Click", f.chkAbsolute, EventArgs.Empty)
                 Dim z As frmZcalculationMethod = f.GetType().GetField("frmZCalcMethod", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                 z.Hide()
                 Invoke(f, "ProcessCmdKey", New Message, Keys.Control Or Keys.M)
                 Try
                     Assert.True(z.Visible)
                     CType(z.Controls.Find(radio, False)(0), RadioButton).Checked = True
                     Tick()
                     Assert.Equal(radio, "rdo" & FormVariables.ZcalcMethod.ToString)
                     Assert.Equal(label, f.lblZtype.Text)
                     Assert.InRange(Results(Condition.Norm).Z, zMethane - tol, zMethane + tol)
                     Pick(f.cboFluidType, "Air")
                     f.txtPressureMin.Text = "114.73" : f.txtPressureNorm.Text = "114.73" : f.txtPressureMax.Text = "114.73"
                     f.txtTemperatureMin.Text = "70" : f.txtTemperatureNorm.Text = "70" : f.txtTemperatureMax.Text = "70"
                     Tick()
                     Assert.InRange(Results(Condition.Norm).Z, 0.993, 1.0)
                 Finally
                     z.Hide()
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Library air in mass, actual and standard units (equations 4, 5, 6), then the same gas made
    ''' custom by the typed density, SG or MW (modFindEquation's table). Halving the typed value must
    ''' double hw for mass flow (hw ~ 1/ρ) and halve it for volume flow (hw ~ ρ, SG or MW).
    ''' </summary>
    <Theory>
    <InlineData("lb/hr", "", 14000, 4, "DENSITY", 4)>
    <InlineData("lb/hr", "", 14000, 4, "SG", 11)>
    <InlineData("lb/hr", "", 14000, 4, "MW", 13)>
    <InlineData("CFM", "Actual", 400, 5, "DENSITY", 5)>
    <InlineData("CFM", "Actual", 400, 5, "SG", 12)>
    <InlineData("CFM", "Actual", 400, 5, "MW", 14)>
    <InlineData("CFM", "Standard", 3000, 6, "DENSITY", 10)>
    <InlineData("CFM", "Standard", 3000, 6, "SG", 6)>
    <InlineData("CFM", "Standard", 3000, 6, "MW", 15)>
    Public Sub FlowUnitsAndCustomGasPickTheEquation(ByVal unit As String, ByVal base As String, ByVal flow As Double, ByVal libraryEq As Integer, ByVal input As String, ByVal customEq As Integer)
        OnUi(Sub()
                 Dim f = Main()
                 AirJob(unit, base, {CStr(flow), CStr(flow), CStr(flow)})
                 Assert.Equal(libraryEq, Results.FlowEquation)
                 Dim m As Double = If(base = "", flow / 3600, flow / 60 * If(base = "Actual", RhoAir, RhoAirStd))
                 Near(VenturiDP(m, RhoAir), Value(f.txtDPnorm), 0.02)

                 f.chkCustomFluid.Checked = True
                 Dim rdo = If(input = "SG", f.rdoSG, If(input = "MW", f.rdoMW, f.rdoDensity))
                 Dim box = If(input = "SG", f.txtSpgBase, If(input = "MW", f.txtMW, f.txtDensityNorm))
                 rdo.Checked = True
                 Tick()
                 Dim dp0 As Double = Value(f.txtDPnorm)
                 box.Text = CStr(Value(box) / 2)
                 If input = "DENSITY" Then f.txtDensityMin.Text = box.Text : f.txtDensityMax.Text = box.Text
                 Tick()
                 Assert.Equal(customEq, Results.FlowEquation)
                 Near(If(base = "", dp0 * 2, dp0 / 2), Value(f.txtDPnorm), 0.01)
             End Sub)
    End Sub

    ''' <summary>
    ''' Far above what the meter passes: the throat goes sonic at Norm (Error1B) and the inlet at Max
    ''' (Error1A), each warned, with the flow capped at the sonic limit (a = √(k·gc·R·T/M), 1128 ft/s).
    ''' </summary>
    <Fact>
    Public Sub ChokedGasFlowIsWarnedNotZeroed()
        OnUi(Sub()
                 Dim f = Main()
                 AirJob("CFM", "Standard", {"3000", "60000", "150000"})
                 Assert.False(Results(Condition.Min).Error1A Or Results(Condition.Min).Error1B)
                 Assert.True(Results(Condition.Norm).Error1B)
                 Assert.True(Results(Condition.Max).Error1A)
                 Near(41279, Results(Condition.Norm).FlowRate, 0.01)
                 Near(104004, Results(Condition.Max).FlowRate, 0.01)
                 Assert.Contains("Inlet conditions exceed sonic velocity at (Max)", f.txtWarnings.Text)
                 Assert.Contains("Exceeds max DP at (Norm)", f.txtWarnings.Text)
                 Assert.True(Value(f.txtDPnorm) > 0 And Value(f.txtDPmax) > 0)
             End Sub)
    End Sub

    ''' <summary>
    ''' Other DPs of a gas give the same flows in any DP units: 40 inH2O is 9.9636 kPa.
    ''' </summary>
    <Theory>
    <InlineData("Venturi", "Classical (SSL)", "0.63 (SSL-3)")>
    <InlineData("Gemini", "Gemini", "-6")>
    Public Sub OtherDPFlowsOfAGasDoNotHangOnTheDPUnits(ByVal type As String, ByVal series As String, ByVal size As String)
        OnUi(Sub()
                 Dim f = Main()
                 AirJob("lb/hr", "", {"14000", "14000", "14000"})
                 Meter(type, series, size)
                 Dim d = Global.RenteRen.My.MyProject.Forms.frmOtherDP
                 d.Show()
                 d.txtDP1.Text = "40"
                 Tick()
                 Dim flow As Double = CDbl(d.txtFlow1.Text)
                 Pick(f.cboUnitsDP, "kPa")
                 d.txtDP1.Text = CStr(40 / 4.014631)
                 Tick()
                 Near(flow, CDbl(d.txtFlow1.Text), 0.002)
                 Pick(f.cboUnitsDP, "inH2O")
                 d.Close()
             End Sub)
    End Sub

    ''' <summary>
    ''' The coin's throat is the open segment of the pipe, so its area is beta² of the pipe's.
    ''' </summary>
    <Fact>
    Public Sub CoinThroatAreaIsTheOpenSegmentOfThePipe()
        OnUi(Sub()
                 AirJob("lb/hr", "", {"14000", "14000", "14000"})
                 Meter("Coin Segmented Wedge", "Standard", "Coin-3 (R=0.4)")
                 Tick()
                 Dim open As Double = Results(Condition.Norm).Betaf ^ 2 * New LE_Calc_Ain(Condition.Norm).Ain
                 Near(open, Results(Condition.Norm).Am, 0.001)
             End Sub)
    End Sub

End Class
