' Determines the gas molecular weight once for the whole run and caches it in Results.Mgas, which
' every condition shares. The constructor calculates only while that cache is 0, counts the call
' against the limit, and writes 0 for results that fail IsValidNumber so they stay uncomputed.
' Calculate_Mgas uses a fixed value for steam. Otherwise it uses custom form data given as
' density, molecular weight or specific gravity, and failing that, a lookup in the gas-property
' table. The density route builds Z and Pfa objects for one chosen condition and takes its
' temperature from T_Var.
Option Explicit On
Option Infer Off

Public Class LE_Calc_Mgas
    Dim m_Mgas As Single

    ''' <summary>
    ''' Unlike the per-condition classes, this constructor counts a call only while a calculation is
    ''' still needed.
    ''' </summary>
    Sub New()
        'if there is NO results value, then first call the routine & save it to the datastructure
        If Results.Mgas = 0 Then 'if the value does NOT exist, call the function to determine it
            'additional equation call test
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Sub


            If DEBUGFLAG Then
                Results.DebugAddEqOrder("Mgas New")
            End If
            If Results.Mgas = 0 Then
                Calculate_Mgas()
                ' A rejected value is cached as 0, so the next construction tries the calculation
                ' again.
                If Not IsValidNumber(m_Mgas) Then m_Mgas = 0
                Results.Mgas = m_Mgas 'save the value to the datastructure
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the shared cache rather than m_Mgas, and returns 0 once the call limit is exceeded.
    ''' </summary>
    ReadOnly Property Mgas() As Single
        Get
            'additional equation call test
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then
                Mgas = 0
            Else
                If DEBUGFLAG Then
                    Results.DebugAddEqOrder("Mgas PROPERTY")
                End If
                Mgas = Results.Mgas
            End If
        End Get
    End Property


    Private Sub Calculate_Mgas()
        ' Steam bypasses both the custom route and the table route.
        If FormVariables.FluidMedium = "Steam" Then
            m_Mgas = 18.01528F
            Exit Sub
        End If
        If FormVariables.CustomFluidProperties = True Then
            Dim Density As Single
            ' Any input type other than these three leaves m_Mgas at 0.
            Select Case FormVariables.CustomFluidDataInputType
                Case "DENSITY"
                    'set the flowing density for whatever flow condition was selected in the form
                    Dim Condition_Density As Condition
                    ' The first flagged condition in the order Norm, Max, Min supplies the
                    ' density. With none flagged, the result is 0.
                    If FormVariables.FlowNorm Then
                        Condition_Density = Condition.Norm
                        Density = FormVariables.DensityNorm
                    ElseIf FormVariables.FlowMax Then
                        Condition_Density = Condition.Max
                        Density = FormVariables.DensityMax
                    ElseIf FormVariables.FlowMin Then
                        Condition_Density = Condition.Min
                        Density = FormVariables.DensityMin
                    Else
                        m_Mgas = 0
                        Exit Sub
                    End If
                    Dim Zobj As New LE_Calc_Z(Condition_Density)
                    Dim Z As Single = Zobj.Z
                    Dim T As Single = T_Var(Condition_Density)
                    Dim PfaObj As New LE_Calc_Pfa(Condition_Density)
                    Dim Pfa As Single = PfaObj.Pfa
                    ' This is the real-gas relation P·M = ρ·Z·R·T solved for M, with C4 as an
                    ' extra factor. A higher Z or temperature raises Mgas, and a higher Pfa lowers
                    ' it.
                    m_Mgas = Density * mod_C_conversions.C4() * StringConst.constR0 * T * Z / Pfa
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "Mgas: Custom -- Density Input", m_Mgas)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "Density", Density)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "C4", mod_C_conversions.C4())
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "constR0", StringConst.constR0)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "TfR", T)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "Z", Z)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.13", Condition.Norm, "Pfa", Pfa)
                Case "MW"
                    m_Mgas = FormVariables.MW
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "Info", Condition.All, "Mgas: Custom -- MW Input", m_Mgas)
                Case "SG"
                    ' Scales the base specific gravity, which is taken relative to air, by
                    ' constMair.
                    m_Mgas = FormVariables.BaseSPG * StringConst.constMair
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.12", Condition.All, "Mgas: Custom -- SG Input", m_Mgas)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.12", Condition.All, "Base SPG", FormVariables.BaseSPG)
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "6.3.12", Condition.All, "Mair", StringConst.constMair)
            End Select
            If DEBUGFLAG Then Results.DebugListAddSpace()
        Else

            Dim DBcount As Integer = 0
            ' Linear scan of the table: the first row matching both FluidType and FluidName wins,
            ' and no match leaves m_Mgas at 0.
            For DBcount = 0 To DB.GasProperties.GetUpperBound(0)
                If FormVariables.FluidType = DB.GasProperties(DBcount).Name1 And FormVariables.FluidName = DB.GasProperties(DBcount).Name2 Then
                    m_Mgas = DB.GasProperties(DBcount).MolWeight
                    If DEBUGFLAG Then Results.DebugListAdd("Mgas", "Table", Condition.All, "Mgas: DB lookup", m_Mgas)
                    If DEBUGFLAG Then Results.DebugListAddSpace()
                    Exit For
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Converts the chosen condition's temperature with ConvertToR. Any condition besides Min, Norm
    ''' and Max returns 0.
    ''' </summary>
    Private Function T_Var(ByVal cond As Condition) As Single
        Dim The_Temperature As Single
        Select Case cond
            Case Condition.Min
                The_Temperature = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm
                The_Temperature = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max
                The_Temperature = ConvertToR(FormVariables.TemperatureMax)
        End Select
        T_Var = The_Temperature
    End Function

End Class
