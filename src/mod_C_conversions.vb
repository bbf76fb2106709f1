''' <summary>
''' Conversion factors of the selected units, taken from the DB unit tables. C1 and C2 turn
''' lbm/min or ft³/min into flow units, C3 DP units into inches of water, C4 density units into
''' lbm/ft³, C5 pressure units into psi, C6 pipe units into inches and C7 cP into viscosity units.
''' An unmatched unit gives 0.
''' </summary>
Public Module mod_C_conversions

    Public Function C1() As Single
        For i As Integer = 0 To DB.FlowParameters.GetUpperBound(0)
            If FormVariables.UnitsFlow = DB.FlowParameters(i).Units Then Return DB.FlowParameters(i).C1
        Next
    End Function
    Public Function C2() As Single
        For i As Integer = 0 To DB.FlowParameters.GetUpperBound(0)
            If FormVariables.UnitsFlow = DB.FlowParameters(i).Units Then Return DB.FlowParameters(i).C2
        Next
    End Function
    Public Function C3() As Single
        Return ConvertDPtoInOfH2O(1)
    End Function
    Public Function C4() As Single
        Return ConvertDensityToLbmFt3(1)
    End Function
    Public Function C5() As Single
        For i As Integer = 0 To DB.PressureParameters.GetUpperBound(0)
            If FormVariables.UnitsPressure = DB.PressureParameters(i).Units Then Return DB.PressureParameters(i).C5
        Next
    End Function
    ''' <summary>
    ''' The base pressure is in psi for Base (SI) and in kPa for Base (Metric).
    ''' </summary>
    Public Function C5b() As Single
        Return If(FormVariables.BaseUnitSelection = "Metric", 0.1450377, 1)
    End Function
    Public Function C6() As Single
        Return If(FormVariables.PipeUnits = "mm", 1 / 25.4, 1)
    End Function
    Public Function C7() As Single
        For i As Integer = 0 To DB.ViscosityParameters.GetUpperBound(0)
            If FormVariables.UnitsViscosity = DB.ViscosityParameters(i).Units Then Return DB.ViscosityParameters(i).C7
        Next
    End Function

End Module
