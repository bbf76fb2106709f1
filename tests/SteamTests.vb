''' <summary>
''' The live steam calculation and clsSteam. Estimates: steam tables (164.73 psia:
''' Tsat 365.9 °F, vg 2.759 ft³/lb; 500 °F: v 3.338 ft³/lb) and the ISA 1932 nozzle,
''' C = 0.99 - 0.2262·β^4.1, Y 0.995.
''' </summary>
Public Class SteamTests

    Private Shared Function NozzleDP(ByVal lbPerHr As Double, ByVal rho As Double) As Double
        Dim a As Double = Math.PI / 4 * (0.63 * 4.026 / 12) ^ 2, c As Double = 0.99 - 0.2262 * 0.63 ^ 4.1
        Return (lbPerHr / 3600 * Math.Sqrt(1 - 0.63 ^ 4) / (c * 0.995 * a)) ^ 2 / (2 * 32.174 * 5.2023 * rho)
    End Function

    ''' <summary>A steam job: 0.63 nozzle in 4 inch schedule 40 pipe, mass flow 5000 / 10000 / 12000 lb/hr.</summary>
    Private Shared Sub SteamJob(ByVal type As String, ByVal side As String, ByVal p As String, ByVal t As String)
        NewJob()
        Fluid("Steam", type)
        If side <> "" Then Pick(Main().cboFluidName, side)
        Meter("Venturi", "Nozzle (SSM)", "0.63 (SSM-3)")
        Pipe("Carbon Steel", "40", "4")
        Conditions("lb/hr", {"5000", "10000", "12000"}, {p, p, p}, {t, t, t})
    End Sub

    <Fact>
    Public Sub SaturatedSteamByPressureThroughNozzle()
        OnUi(Sub()
                 Dim f = Main()
                 NewJob()
                 Fluid("Steam", "Saturated Steam")
                 Assert.Equal({"Saturated Steam", "Superheated Steam"}, f.cboFluidType.Items.Cast(Of String).ToArray())
                 Assert.Equal("Pressure", f.cboFluidName.Text)
                 Assert.Equal("lb/hr", f.cboUnitsFlow.Text)
                 Assert.Equal(DB.FlowParameters.Count(Function(r) Not r.Volume), f.cboUnitsFlow.Items.Count)
                 Meter("Venturi", "Nozzle (SSM)", "0.63 (SSM-3)")
                 Pipe("Carbon Steel", "40", "4")
                 Conditions("lb/hr", {"5000", "10000", "12000"}, {"150", "150", "150"}, Nothing)
                 Assert.False(f.BarButtonZ.Enabled)
                 Assert.Equal(4, Results.FlowEquation)
                 Assert.True(f.txtTemperatureNorm.ReadOnly)
                 Assert.InRange(Value(f.txtTemperatureNorm), 365.6, 366.2)
                 Assert.InRange(Value(f.txtDensityNorm), 0.3624 * 0.99, 0.3624 * 1.01)
                 Assert.InRange(Value(f.txtDPmin), NozzleDP(5000, 0.3624) * 0.98, NozzleDP(5000, 0.3624) * 1.02)
                 Assert.InRange(Value(f.txtDPnorm), NozzleDP(10000, 0.3624) * 0.98, NozzleDP(10000, 0.3624) * 1.02)
                 Assert.InRange(Value(f.txtDPmax), NozzleDP(12000, 0.3624) * 0.98, NozzleDP(12000, 0.3624) * 1.02)
                 Assert.Equal("", f.txtWarnings.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' Saturated by temperature (366 °F: 165.03 psia, the pressure derived and read-only) and
    ''' superheated (150 psig and 500 °F, both typed).
    ''' </summary>
    <Theory>
    <InlineData("Saturated Steam", "Temperature", "", "366", 150.3, 0.3626)>
    <InlineData("Superheated Steam", "", "150", "500", 150, 0.2996)>
    Public Sub SteamTakesTheTypedSide(ByVal type As String, ByVal side As String, ByVal p As String, ByVal t As String, ByVal psig As Double, ByVal rho As Double)
        OnUi(Sub()
                 Dim f = Main()
                 SteamJob(type, side, p, t)
                 Assert.Equal(p = "", f.txtPressureNorm.ReadOnly)
                 Assert.False(f.txtTemperatureNorm.ReadOnly)
                 Assert.InRange(Value(f.txtPressureNorm), psig - 0.3, psig + 0.3)
                 Assert.InRange(Value(f.txtDensityNorm), rho * 0.99, rho * 1.01)
                 Assert.InRange(Value(f.txtDPnorm), NozzleDP(10000, rho) * 0.98, NozzleDP(10000, rho) * 1.02)
             End Sub)
    End Sub

    <Fact>
    Public Sub SaturatedByTemperatureTakesOffTheMetricBaseInPsi()
        OnUi(Sub()
                 Dim f = Main()
                 SteamJob("Saturated Steam", "Temperature", "", "366")
                 f.cboBaseUnitSelection.SelectedIndex = 1
                 Tick()
                 ' 165.03 psia less 101.325 kPa (14.696 psi).
                 Assert.InRange(Value(f.txtPressureNorm), 150.0, 150.7)
                 f.cboBaseUnitSelection.SelectedIndex = 0
             End Sub)
    End Sub

    ''' <summary>
    ''' Saturated steam above 623.15 K (region 3) is vapour, by temperature and by pressure alike:
    ''' at 633.15 K the vapour is 143.9 kg/m³ and the liquid 528 kg/m³.
    ''' </summary>
    <Fact>
    Public Sub SaturatedSteamInRegion3IsVapour()
        Dim byT As New clsSteam, byP As New clsSteam
        byT.Saturated = True : byT.TemperatureK = 633.15
        Assert.InRange(byT.Density, 140, 148)
        byP.Saturated = True : byP.PressureMPa = byT.R4BackCalcPressure
        Assert.InRange(byP.Density, 140, 148)
    End Sub

    ''' <summary>
    ''' IAPWS-IF97's own verification values (regions 1, 2 both sides of 623.15 K, 3 by the backward
    ''' v(p,T) of subregion 3a, 5, the saturation line both ways) and IAPWS 2008 viscosity at 873.15 K
    ''' and 1 kg/m³. Density is 1/v of the published v. T in K, P in MPa (0 = not set).
    ''' </summary>
    <Theory>
    <InlineData(300, 3, False, "Density", 997.85294)>
    <InlineData(300, 3, False, "Cp", 4.17301218)>
    <InlineData(300, 3, False, "Pv", 0.00353658941)>
    <InlineData(300, 0.0035, False, "Density", 0.025321977)>
    <InlineData(700, 30, False, "Density", 184.18017)>
    <InlineData(630, 50, False, "Density", 679.87755)>
    <InlineData(1500, 0.5, False, "Density", 0.72225586)>
    <InlineData(1500, 0.5, False, "Cp", 2.61609445)>
    <InlineData(300, 0, True, "R4BackCalcPressure", 0.00353658941)>
    <InlineData(0, 0.1, True, "R4BackCalcTemperature", 372.755919)>
    <InlineData(873.15, 0.403, False, "Viscosity", 0.000032619287)>
    Public Sub SteamPropertiesMatchIapws(ByVal tK As Double, ByVal pMPa As Double, ByVal saturated As Boolean, ByVal prop As String, ByVal expected As Double)
        Dim s As New clsSteam
        s.Saturated = saturated
        If pMPa > 0 Then s.PressureMPa = pMPa
        If tK > 0 Then s.TemperatureK = tK
        Dim v As Double = CallByName(s, prop, CallType.Get)
        Assert.InRange(v, expected * (1 - 0.00001), expected * (1 + 0.00001))
    End Sub

End Class
