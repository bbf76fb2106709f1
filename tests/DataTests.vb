''' <summary>
''' The reference data as the calculation reads it: unit factors and the water properties.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub UnitFactorsAndWaterPropertiesComeFromTheData()
        OnUi(Sub()
                 Main()
                 FormVariables = New clsFormVariables With {.FluidMedium = "Liquid", .FluidType = "Water", .UnitsPressure = "psi",
                     .UnitsTemperature = "°F", .UnitsDensity = "lbm/ft3", .UnitsViscosity = "cP", .UnitsDP = "kPa", .UnitsFlow = "gpm",
                     .BaseUnitSelection = "SI", .BasePressure = 14.73, .BaseTemperature = 60, .PressureGauge = True,
                     .PressureNorm = 100, .TemperatureNorm = 60, .FlowNorm = 100}
                 Assert.Equal(114.73, ConvertToPSIA(100), 3)
                 Assert.Equal(100 / 7.480519 / 60, ConvertFlowToFt3s_Lbms(100), 4)
                 Assert.Equal(4.0146, ConvertDPtoInOfH2O(1), 3)
                 Results.Clear()
                 FormVariables.PressureGauge = False
                 ' Water at 60 °F and 100 psia: 62.37 lbm/ft³ and 1.12 cP.
                 Assert.InRange(New LE_Calc_Density(Condition.Norm).Density, 62.3, 62.45)
                 Assert.InRange(New LE_Calc_u(Condition.Norm).u, 1.1, 1.14)
                 Tick(1)
             End Sub)
    End Sub

    ''' <summary>
    ''' A schedule that the material does not have, or a size that the units do not have, lists
    ''' nothing, as after switching material or units.
    ''' </summary>
    <Fact>
    Public Sub PipeListsOfAnUnknownScheduleOrSizeAreEmpty()
        OnUi(Sub()
                 Main()
                 With DB.PipeTable
                     .Material = "316 Stainless Steel" : .Metric = False : .Schedule = "40"
                     Assert.Equal({CStr(Nothing)}, .GetValidNominalArray)
                     .Schedule = "40S"
                     Assert.Contains("4", .GetValidNominalArray)
                     .Nominal = "4" : .Metric = True
                     Assert.Equal({CStr(Nothing)}, .GetValidScheduleArray)
                 End With
                 Tick(1)
             End Sub)
    End Sub

End Class
