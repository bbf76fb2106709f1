''' <summary>
''' Holds every input of one sizing case as public fields, covering fluid, meter, pipe, units, base
''' conditions and the Min, Norm and Max operating values. CalcType reduces the meter selection to a
''' calculation family. CompareWith uses that family together with a field-by-field check to tell
''' whether another instance describes the same case. The comparison covers only a subset of the
''' fields, so a field outside it can change without CompareWith returning False.
''' </summary>
Public Class clsFormVariables

    Public ReadAttempts As Short

    ''' <summary>
    ''' The k calculation sends a value of Gas down the gas-table polynomial route and Steam down
    ''' the steam route.
    ''' </summary>
    Public FluidMedium As String
    ''' <summary>
    ''' Matched against the gas table's Name1 in the k calculation, and compared with Saturated
    ''' Steam to decide the steam state.
    ''' </summary>
    Public FluidType As String
    ''' <summary>
    ''' For saturated steam, Temperature or Pressure here picks the single property that fixes the
    ''' state.
    ''' </summary>
    Public FluidName As String

    Public Property MeterType As String
    Public Property MeterSeries As String
    Public MeterBeta As String
    Public Property MeterSensorSize As String
    Public MeterSupport As String
    Public MeterBetaCustom As String

    Public PipeStyle As String
    Public PipeUnits As String
    Public PipeNominalSize As String
    Public PipeSchedule As String
    Public PipeMaterial As String

    Public PrimaryMaterial As String

    Public UnitsFlow As String
    Public UnitsPressure As String
    Public UnitsTemperature As String
    Public UnitsDensity As String
    Public UnitsViscosity As String
    Public UnitsDP As String

    Public BaseTemperature As Single
    Public BasePressure As Single
    Public BaseDensity As Single
    Public BaseSPG As Single
    Public BaseUnitSelection As String

    Public FlowMin As Single
    Public FlowMax As Single
    Public FlowNorm As Single

    ''' <summary>
    ''' Each Min, Norm and Max triple is read by condition, so the value used depends on which
    ''' Condition a calculation runs for.
    ''' </summary>
    Public PressureMin As Single
    Public PressureMax As Single
    Public PressureNorm As Single

    Public TemperatureMin As Single
    Public TemperatureMax As Single
    Public TemperatureNorm As Single

    Public DensityMin As Single
    Public DensityMax As Single
    Public DensityNorm As Single

    Public SpgMin As Single
    Public SpgMax As Single
    Public SpgNorm As Single

    Public DPmin As Single
    Public DPnorm As Single
    Public DPmax As Single

    Public ViscosityMin As Single
    Public ViscosityNorm As Single
    Public ViscosityMax As Single

    Public CompressibilityMin As Single
    Public CompressibilityNorm As Single
    Public CompressibilityMax As Single
    Public CompressibilityBase As Single

    ''' <summary>
    ''' Used directly as k when CustomFluidProperties is set, with values at or below 1 raised to
    ''' 1.01; CompareWith checks only SpecificHeatRatioEdit, not this value.
    ''' </summary>
    Public SpecificHeatRatio As Single
    Public SpecificHeatRatioEdit As Boolean

    Public StandardFlowUnits As Boolean
    Public NormalFlowUnits As Boolean

    Public EllenixK As Single

    Public MaxDP As Single

    Public QuoteNum As String
    Public WorkNum As String
    Public TagNum As String

    Public MW As Single
    Public Beta As Single

    Public TubeID As Single
    Public TubeDescription As String
    Public DuctWT As Single
    Public DuctH As Single
    Public DuctW As Single
    ''' <summary>
    ''' When True, the k calculation skips the gas table and steam routes entirely.
    ''' </summary>
    Public CustomFluidProperties As Boolean
    Public CustomFluidDataInputType As String
    Public CalibratedCalc As Boolean
    Public OtherDpCalc As Boolean
    Public OtherDP1 As Single
    Public OtherDP2 As Single
    Public OtherDP3 As Single
    Public OtherDPCondition As String
    Public OtherDPdisplayOnReport As Boolean
    Public CustomGasK As Single
    Public CustomPIPE_MaterialDescription As String
    Public CustomPIPE_MaterialThermalExpFactor As Single
    Public CustomPRIMARY_MaterialDescription As String
    Public CustomPRIMARY_MaterialThermalExpFactor As Single


    Public PreviousDPmin As Single
    Public PreviousDPnorm As Single
    Public PreviousDPmax As Single
    Public PreviousKp As Single
    Public PressureGauge As Boolean

    Public ZcalcMethod As Z_CalcMethod

    Public Version As String


    ''' <summary>
    ''' OtherDpCalc takes priority over the meter type; otherwise only the two exact-sizing meter
    ''' names give Venturi Exact Sizing, and every other name, listed or not, gives Standard. For
    ''' example, MeterType Venturi yields Standard, and the same meter with OtherDpCalc True yields
    ''' Other DP.
    ''' </summary>
    Public Function CalcType() As String
        If OtherDpCalc = True Then
            CalcType = "Other DP"
        Else
            Select Case MeterType
                Case "Coin Segmented Wedge", "Venturi", "Pitot Tube", "Gemini"
                    CalcType = "Standard"

                Case "Coin Exact Sizing", "Venturi Exact Sizing"
                    CalcType = "Venturi Exact Sizing"

                Case Else
                    CalcType = "Standard"

            End Select
        End If
    End Function


    ''' <summary>
    ''' Returns True unless some compared field differs; every check runs even after a mismatch, and
    ''' a Nothing argument also yields True. Fields left out include the density, specific gravity,
    ''' viscosity, compressibility and DP triples, MW, Beta and the Previous values.
    ''' </summary>
    Public Function CompareWith(LastFormVariables As clsFormVariables)

        ' Starting from True means each check only has to clear the flag when it finds a
        ' difference.
        CompareWith = True

        If LastFormVariables IsNot Nothing AndAlso Me IsNot Nothing Then

            With LastFormVariables

                If CalcType() <> .CalcType() Then CompareWith = False
                ' String checks use the VB string operators, under which a Nothing string and an
                ' empty string compare as equal.
                If FluidMedium <> .FluidMedium Then CompareWith = False
                If FluidType <> .FluidType Then CompareWith = False
                If FluidName <> .FluidName Then CompareWith = False

                If MeterType <> .MeterType Then CompareWith = False
                If MeterSeries <> .MeterSeries Then CompareWith = False
                If MeterBeta <> .MeterBeta Then CompareWith = False
                If MeterSensorSize <> .MeterSensorSize Then CompareWith = False
                If MeterSupport <> .MeterSupport Then CompareWith = False
                If MeterBetaCustom <> .MeterBetaCustom Then CompareWith = False

                If PipeStyle <> .PipeStyle Then CompareWith = False
                If PipeUnits <> .PipeUnits Then CompareWith = False
                If PipeNominalSize <> .PipeNominalSize Then CompareWith = False
                If PipeSchedule <> .PipeSchedule Then CompareWith = False
                If PipeMaterial <> .PipeMaterial Then CompareWith = False

                If UnitsFlow <> .UnitsFlow Then CompareWith = False
                If UnitsPressure <> .UnitsPressure Then CompareWith = False
                If UnitsTemperature <> .UnitsTemperature Then CompareWith = False
                If UnitsDensity <> .UnitsDensity Then CompareWith = False
                If UnitsViscosity <> .UnitsViscosity Then CompareWith = False
                If UnitsDP <> .UnitsDP Then CompareWith = False

                ' Single fields are compared exactly, so 20.0 against 20.01 counts as a change.
                If BaseTemperature <> .BaseTemperature Then CompareWith = False
                If BasePressure <> .BasePressure Then CompareWith = False
                If BaseDensity <> .BaseDensity Then CompareWith = False
                If BaseSPG <> .BaseSPG Then CompareWith = False

                If CustomFluidProperties <> .CustomFluidProperties Then CompareWith = False

                If FlowMin <> .FlowMin Then CompareWith = False
                If FlowMax <> .FlowMax Then CompareWith = False
                If FlowNorm <> .FlowNorm Then CompareWith = False

                If PressureMin <> .PressureMin Then CompareWith = False
                If PressureMax <> .PressureMax Then CompareWith = False
                If PressureNorm <> .PressureNorm Then CompareWith = False

                If TemperatureMin <> .TemperatureMin Then CompareWith = False
                If TemperatureMax <> .TemperatureMax Then CompareWith = False
                If TemperatureNorm <> .TemperatureNorm Then CompareWith = False

                If StandardFlowUnits <> .StandardFlowUnits Then CompareWith = False
                If NormalFlowUnits <> .NormalFlowUnits Then CompareWith = False

                ' Only the edit flag is compared here; the SpecificHeatRatio value itself is not.
                If SpecificHeatRatioEdit <> .SpecificHeatRatioEdit Then CompareWith = False

                If CalibratedCalc <> .CalibratedCalc Then CompareWith = False
                If OtherDpCalc <> .OtherDpCalc Then CompareWith = False

                ' Identification strings count too, so changing only the tag makes CompareWith
                ' return False.
                If QuoteNum <> .QuoteNum Then CompareWith = False
                If WorkNum <> .WorkNum Then CompareWith = False
                If TagNum <> .TagNum Then CompareWith = False

                If TubeID <> .TubeID Then CompareWith = False
                If TubeDescription <> .TubeDescription Then CompareWith = False
                If DuctWT <> .DuctWT Then CompareWith = False
                If DuctH <> .DuctH Then CompareWith = False
                If DuctW <> .DuctW Then CompareWith = False

                If CustomPIPE_MaterialDescription <> .CustomPIPE_MaterialDescription Then CompareWith = False
                If CustomPIPE_MaterialThermalExpFactor <> .CustomPIPE_MaterialThermalExpFactor Then CompareWith = False
                If CustomPRIMARY_MaterialDescription <> .CustomPRIMARY_MaterialDescription Then CompareWith = False
                If CustomPRIMARY_MaterialThermalExpFactor <> .CustomPRIMARY_MaterialThermalExpFactor Then CompareWith = False

                If PressureGauge <> .PressureGauge Then CompareWith = False

                If ZcalcMethod <> .ZcalcMethod Then CompareWith = False

            End With
        End If
    End Function

End Class
