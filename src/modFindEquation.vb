''' <summary>
''' Works out which flow equation number the report should show, using the current form settings,
''' and also classifies the selected flow units on their own. Both functions look up the selected
''' units in DB.FlowParameters and read that entry's Volume flag. They combine it with the standard
''' and normal flags to get mass, actual volume or standard volume. FindEquation then picks a number
''' from nested Select Case tables keyed on default versus custom properties, fluid medium and
''' density input type, and writes it to Results.FlowEquation. Both functions stop early when the
''' units or medium are blank.
''' </summary>
Module modFindEquation
    Public Function FindEquation() As Integer
        'This Function finds the Flow Equation Number for Report Display based on UDT Parameters

        Dim CalculationType As eCalculationType
        Dim FluidMedium As eFluidMedium
        Dim DensityType As eDensityType
        Dim UnitType As eRateUnits
        Dim Volume As Boolean
        Dim j As Integer
        Dim StdNor As Boolean

        ' Blank units or medium means no calculation has run, so Results.FlowEquation is reset to
        ' 0 and 0 is returned.
        If FormVariables.UnitsFlow = "" Or FormVariables.FluidMedium = "" Then
            'no calculations have been run
            Results.FlowEquation = 0
            FindEquation = 0
            Exit Function
        End If

        If FormVariables.CustomFluidProperties = True Then
            CalculationType = eCalculationType.CustomCalc
        Else
            CalculationType = eCalculationType.DefaultCalc
        End If

        ' A medium string matching no case leaves FluidMedium at its zero value, Liquid.
        Select Case FormVariables.FluidMedium
            Case "Liquid"
                FluidMedium = eFluidMedium.Liquid
            Case "Gas"
                FluidMedium = eFluidMedium.Gas
            Case "Steam"
                FluidMedium = eFluidMedium.Steam
        End Select

        ' The scan stops at the first entry whose Units equals the selected flow units, and j is
        ' left holding that entry's index.
        For j = 0 To DB.FlowParameters.GetUpperBound(0)
            If DB.FlowParameters(j).Units = FormVariables.UnitsFlow Then Exit For
        Next
        Volume = DB.FlowParameters(j).Volume
        ' StdNor is set when either the standard or the normal flag is on, so both count as
        ' standard volume.
        If FormVariables.StandardFlowUnits Or FormVariables.NormalFlowUnits Then StdNor = True

        ' Example: an entry with Volume False always gives Mass, whatever StdNor is. A volume
        ' entry gives VolActual when StdNor is False and VolStandard when it is True.
        If Volume = False Then
            UnitType = eRateUnits.Mass
        ElseIf StdNor = False Then
            UnitType = eRateUnits.VolActual
        Else
            UnitType = eRateUnits.VolStandard
        End If

        ' An input type matching no case leaves DensityType at its zero value, Density. This value
        ' is only read in the custom branch.
        Select Case FormVariables.CustomFluidDataInputType
            Case "DENSITY"
                DensityType = eDensityType.Density
            Case "SG"
                DensityType = eDensityType.SG
            Case "MW"
                DensityType = eDensityType.MW
        End Select

        ' In the default table, Liquid gives 1, 2 and 3 for Mass, VolActual and VolStandard. Gas
        ' and Steam share the Case Else and give 4, 5 and 6.
        If CalculationType = eCalculationType.DefaultCalc Then
            'use either DefaultCalc or DefaultDensity

            Select Case FluidMedium
                Case eFluidMedium.Liquid
                    Select Case UnitType
                        Case eRateUnits.Mass
                            FindEquation = 1
                        Case eRateUnits.VolActual
                            FindEquation = 2
                        Case eRateUnits.VolStandard
                            FindEquation = 3
                    End Select

                Case Else
                    Select Case UnitType
                        Case eRateUnits.Mass
                            FindEquation = 4
                        Case eRateUnits.VolActual
                            FindEquation = 5
                        Case eRateUnits.VolStandard
                            FindEquation = 6
                    End Select
            End Select

        Else 'custom fluid properties
            ' The custom table reuses the default numbers where the equation is the same. For
            ' example, liquid with SG gives 2 and 3 for the two volume types, and gas with Density
            ' gives 4 for mass. Steam has no branch here, and neither does liquid with MW, so in
            ' those cases FindEquation keeps its initial value of 0.
            Select Case FluidMedium
                Case eFluidMedium.Liquid
                    Select Case DensityType
                        Case eDensityType.Density
                            Select Case UnitType
                                Case eRateUnits.Mass
                                    FindEquation = 1
                                Case eRateUnits.VolActual
                                    FindEquation = 7
                                Case eRateUnits.VolStandard
                                    FindEquation = 8
                            End Select
                        Case eDensityType.SG
                            Select Case UnitType
                                Case eRateUnits.Mass
                                    FindEquation = 9
                                Case eRateUnits.VolActual
                                    FindEquation = 2
                                Case eRateUnits.VolStandard
                                    FindEquation = 3
                            End Select
                    End Select
                Case eFluidMedium.Gas
                    Select Case DensityType
                        Case eDensityType.Density
                            Select Case UnitType
                                Case eRateUnits.Mass
                                    FindEquation = 4
                                Case eRateUnits.VolActual
                                    FindEquation = 5
                                Case eRateUnits.VolStandard
                                    FindEquation = 10
                            End Select
                        Case eDensityType.SG
                            Select Case UnitType
                                Case eRateUnits.Mass
                                    FindEquation = 11
                                Case eRateUnits.VolActual
                                    FindEquation = 12
                                Case eRateUnits.VolStandard
                                    FindEquation = 6
                            End Select
                        Case eDensityType.MW
                            Select Case UnitType
                                Case eRateUnits.Mass
                                    FindEquation = 13
                                Case eRateUnits.VolActual
                                    FindEquation = 14
                                Case eRateUnits.VolStandard
                                    FindEquation = 15
                            End Select
                    End Select
            End Select
        End If

        ' The result is stored for the report, including 0 when no branch assigned a number.
        Results.FlowEquation = FindEquation

    End Function

    ''' <summary>
    ''' Set from CustomFluidProperties, and chooses which of the two equation tables FindEquation
    ''' uses.
    ''' </summary>
    Private Enum eCalculationType
        DefaultCalc     '0
        CustomCalc      '1
    End Enum

    Private Enum eDensityType
        Density         '0
        SG              '1
        MW              '2
    End Enum

    Private Enum eFluidMedium
        Liquid          '0
        Gas             '1
        Steam           '2
    End Enum

    ''' <summary>
    ''' Public because FlowUnitType returns it. None is returned only when the units or medium are
    ''' blank.
    ''' </summary>
    Public Enum eRateUnits
        Mass
        VolActual
        VolStandard
        None
    End Enum
    Public Function FlowUnitType() As eRateUnits
        'returns the Mass, VolActual, VolStandard type for the flow units

        Dim VolType As Boolean
        Dim StdNor As Boolean

        ' Same blank-input guard as FindEquation, but it returns None and leaves Results
        ' untouched.
        If FormVariables.UnitsFlow = "" Or FormVariables.FluidMedium = "" Then
            FlowUnitType = eRateUnits.None
            Exit Function
        End If

        Select Case FormVariables.FluidMedium
            Case "Liquid"

            Case "Gas"

            Case "Steam"

        End Select

        Dim j As Integer
        ' Same lookup as in FindEquation, so both functions classify the units in the same way.
        For j = 0 To DB.FlowParameters.GetUpperBound(0)
            If DB.FlowParameters(j).Units = FormVariables.UnitsFlow Then Exit For
        Next
        VolType = DB.FlowParameters(j).Volume
        If FormVariables.StandardFlowUnits Or FormVariables.NormalFlowUnits Then StdNor = True

        ' Same mapping as FindEquation: Volume False gives Mass, and otherwise the standard/normal
        ' flag chooses between actual and standard volume.
        If VolType = False Then
            Return eRateUnits.Mass
        ElseIf StdNor = False Then
            Return eRateUnits.VolActual
        Else
            Return eRateUnits.VolStandard
        End If
    End Function

End Module
