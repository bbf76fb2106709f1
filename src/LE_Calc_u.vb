''' <summary>
''' Computes the viscosity for one condition and caches it in Results(condition).Viscosity, with the
''' same call-limit and nonzero-cache checks as the other calculators. Custom fluids take the
''' entered viscosity directly. Standard fluids go to a gas correlation, a liquid correlation or the
''' steam package, each of which leaves centipoise in m_u. Calculate_u then converts m_u to the
''' chosen unit through ViscosityParameters. The fields TfR and A to D carry the temperature and
''' coefficients into the correlations, so FindTfR must run before either formula.
''' </summary>
Public Class LE_Calc_u

    Private m_u As Single
    Private m_Condition As Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("u New" & vbTab & m_Condition)

        ' A nonzero stored viscosity is reused, while a stored 0 from a zero-flow or error result
        ' is recalculated by each new instance.
        If Results(m_Condition).Viscosity <> 0 Then Exit Sub

        Call Calculate_u()
        ' Anything IsValidNumber rejects is cached as 0.
        If Not IsValidNumber(m_u) Then m_u = 0
        Results(m_Condition).Viscosity = m_u

    End Sub

    Public ReadOnly Property u As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("u PROPERTY")

            Return Results(m_Condition).Viscosity
        End Get
    End Property

    ''' <summary>
    ''' TfR is the flowing temperature in Rankine, set by FindTfR.
    ''' A to D keep their last values when no list entry matches, which is 0 on a new instance.
    ''' </summary>
    Private TfR, A, B, C, D As Single

    Private Sub Calculate_u()

        ' Zero-flow input gives viscosity 0 without any lookup.
        If CheckZeroFlowInput(m_Condition) Then m_u = 0 : Exit Sub

        ' CUSTOM Fluid
        If FormVariables.CustomFluidProperties Then

            ' Custom values are used as entered, with no unit conversion. Base has no case, so a
            ' custom Base viscosity stays 0.
            Select Case m_Condition
                Case Condition.Min : m_u = FormVariables.ViscosityMin
                Case Condition.Norm : m_u = FormVariables.ViscosityNorm
                Case Condition.Max : m_u = FormVariables.ViscosityMax
            End Select

            Select Case FormVariables.FluidMedium
                Case "Gas" ' Do nothing as value is fixed.
                Case "Liquid" ' Do nothing as value is fixed.
            End Select

        Else ' NON-CUSTOM

            Select Case FormVariables.FluidMedium
              Case "Gas"
                  ' Water vapour among gases and water among liquids both use the steam package,
                  ' just as Steam does.
                  If IsWaterVapor() Then
                      SteamViscosity()
                  Else
                      GasViscosity()
                  End If

              Case "Liquid"
                  If IsWater() Then
                      SteamViscosity()
                  Else
                      LiquidViscosity()
                  End If
              Case "Steam" : SteamViscosity()
            End Select

            ' Convert from cP to Unit Option
            For i = 0 To ViscosityParameters.GetUpperBound(0)
                ' Every routine leaves m_u in cP, and dividing by the C7 of the first entry whose
                ' Units matches the selected unit converts it. For example, a C7 of 0.001 turns 1
                ' cP into 1000. With no matching entry, m_u stays in cP.
                If FormVariables.UnitsViscosity = ViscosityParameters(i).Units Then
                    m_u = m_u / ViscosityParameters(i).C7
                    Exit Sub
                End If
            Next

        End If

    End Sub

    Private Sub GasViscosity()

        ' TfR must be set before the formula below reads it.
        FindTfR()

        If Not (GasProperties Is Nothing) Then

            ' Gases List
            For i = 0 To GasProperties.GetUpperBound(0)
                If (FormVariables.FluidType = GasProperties(i).Name1) And (FormVariables.FluidName = GasProperties(i).Name2) Then
                    A = GasProperties(i).Gas_A
                    B = GasProperties(i).Gas_B
                    C = GasProperties(i).Gas_C
                    Exit For
                End If
            Next

        End If

        ' CEA. (7.1.2)
        m_u = A + (B * TfR) + (C * (TfR ^ 2))
        ' The quadratic in Rankine temperature gives cP directly. For example, A 0.01, B 0.00002
        ' and C 0 at 500 R give 0.02.
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.2", m_Condition, "Gas Viscosity", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.2", m_Condition, "A", A)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.2", m_Condition, "B", B)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.2", m_Condition, "C", C)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.2", m_Condition, "TR", TfR)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub LiquidViscosity()

        Dim Pv As Single

        ' As in the SG calculation, a flagged vapour-pressure error makes the viscosity 0 before
        ' any coefficients are read.
        Pv = CalcLiquidPv(m_Condition)

        ' Error Checks from LE_Calc_Pv 
        If CheckForError50_51_54(m_Condition, Pv) Then m_u = 0 : Exit Sub

        FindTfR()

        If Not (LiquidProperties Is Nothing) Then

            ' Liquids List
            For i = 0 To LiquidProperties.GetUpperBound(0)
                If (FormVariables.FluidType = LiquidProperties(i).Name1) And (FormVariables.FluidName = LiquidProperties(i).Name2) Then
                    A = LiquidProperties(i).Liq_A
                    B = LiquidProperties(i).Liq_B
                    C = LiquidProperties(i).Liq_C
                    D = LiquidProperties(i).Liq_D
                    Exit For
                End If
            Next

        End If

        ' CEA. (7.1.1)
        m_u = A + (B / TfR) + (C * TfR) + (D * (TfR ^ 2))

        ' The correlation gives the base-10 logarithm of the viscosity. For example, a sum of 0
        ' gives 1 cP and a sum of -1 gives 0.1 cP.
        m_u = 10 ^ m_u
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "Liquid Viscosity", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "A", A)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "B", B)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "C", C)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "D", D)
        If DEBUGFLAG Then Results.DebugListAdd("u", "7.1.1", m_Condition, "TR", TfR)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub SteamViscosity()
        Dim SteamPackage = New clsSteam()
        Dim Temp As Single
        Dim Pressure As Single

        ' Base has no case, so Temp and Pressure stay 0 for it.
        Select Case m_Condition
            Case Condition.Min
                Temp = ConvertToK(FormVariables.TemperatureMin)
                Pressure = ConvertToPSIA(FormVariables.PressureMin)
            Case Condition.Norm
                Temp = ConvertToK(FormVariables.TemperatureNorm)
                Pressure = ConvertToPSIA(FormVariables.PressureNorm)
            Case Condition.Max
                Temp = ConvertToK(FormVariables.TemperatureMax)
                Pressure = ConvertToPSIA(FormVariables.PressureMax)
        End Select

        ' Convert to MPaa
        Pressure = Pressure * 0.006894757

        ' For saturated steam, only the property named by FluidName is passed to the package, and
        ' the vapour-pressure error check is skipped.
        If FormVariables.FluidType = "Saturated Steam" Then
            SteamPackage.Saturated = True
            If FormVariables.FluidName = "Temperature" Then
                SteamPackage.TemperatureK = Temp
            End If
            If FormVariables.FluidName = "Pressure" Then
                SteamPackage.PressureMPa = Pressure
            End If

        Else
            SteamPackage.Saturated = False

            SteamPackage.PressureMPa = Pressure
            SteamPackage.TemperatureK = Temp

            Dim Pv As Double = SteamPackage.Pv
            ' The factor 145.03773801 is the reciprocal of the 0.006894757 used above. It returns
            ' Pv to the units that ConvertToPSIA produced before the error check.
            Pv = Pv * 145.03773801
            If CheckForError50_51_54(Me.m_Condition, Pv) Then m_u = 0 : Exit Sub
        End If

        m_u = SteamPackage.Viscosity
        If DEBUGFLAG Then Results.DebugListAdd("u", "Info", m_Condition, "Steam Viscosity (Pa-s)", m_u)
        ' The debug labels give the package value in Pa·s, and multiplying by 1000 gives cP for
        ' the conversion in Calculate_u. For example, 0.000012 Pa·s becomes 0.012 cP.
        m_u *= 1000
        If DEBUGFLAG Then Results.DebugListAdd("u", "Info", m_Condition, "Steam Viscosity (cP)", m_u)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub FindTfR()

        ' Base has no case and leaves TfR unchanged, which is 0 on a new instance.
        Select Case m_Condition
            Case Condition.Min : TfR = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm : TfR = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max : TfR = ConvertToR(FormVariables.TemperatureMax)
        End Select

    End Sub

End Class
