''' <summary>
''' Computes the specific gravity for one operating condition and caches it in
''' Results(condition).SG, so later instances for the same condition read the stored value instead
''' of recalculating it. The constructor does all the work: it counts the call against
''' Results.CallTotalLimit, skips the calculation when a nonzero SG is already stored, and then runs
''' Calculate_SG. Calculate_SG chooses the liquefied-gas, gas or liquid routine from the
''' FormVariables fluid type and medium, and each routine writes m_SG. Gas SG is molecular weight
''' over constMair, or the entered base SG. Liquid SG is flowing density over water density from
''' g_pw60F, or the entered SG. The SG property only reads the cache.
''' </summary>
Public Class LE_Calc_SG

    Private m_Condition As Condition
    Private m_SG As Single

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        ' Condition.None returns before the call counter or the cache is touched, so nothing is
        ' calculated or stored for it.
        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        ' Once the shared call counter passes the limit, construction stops before calculating,
        ' and Results keeps whatever it already holds.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("SG New" & vbTab & m_Condition)

        ' A stored nonzero SG counts as a cache hit. A stored zero, which is also what every
        ' failure path writes, is recalculated by each new instance.
        If Results(m_Condition).SG <> 0 Then Exit Sub

        Call Calculate_SG()
        ' Anything IsValidNumber rejects is stored as 0, which the cache check treats as not yet
        ' calculated.
        If Not IsValidNumber(m_SG) Then m_SG = 0
        Results(m_Condition).SG = m_SG

    End Sub

    Public ReadOnly Property SG As Single
        Get
            Results.CallTotal += 1
            ' Past the call limit, Exit Property returns the Single default of 0 instead of the
            ' cached value.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("SG PROPERTY")

            Return Results(m_Condition).SG
        End Get
    End Property

    Private Sub Calculate_SG()

        ' Liquefied gas is tested before FluidMedium, so it always takes the LiquidProperties
        ' molecular-weight lookup. A medium other than Gas, Steam or Liquid leaves m_SG at 0.
        If FormVariables.FluidType = "Liquefied Gas" Then

            GasSGforLiquefiedGas()

        Else

            Select Case FormVariables.FluidMedium
                Case "Gas", "Steam"
                    Call GasSG()
                Case "Liquid"
                    Call LiquidSG()
            End Select

        End If

    End Sub

    Private Sub GasSG()

        Dim Mgas As Single

        'Gas SGs (Non-Custom / MW Input)
        If (Not (FormVariables.CustomFluidProperties)) Or (FormVariables.CustomFluidDataInputType = "MW") Then

            ' Mgas = Sum of Molecular weight * Ki
            Dim MgasCalc = New LE_Calc_Mgas
            ' The standard path, MW input and DENSITY input below all take molecular weight from
            ' LE_Calc_Mgas. For example, a gas with twice constMair's molecular weight gets SG 2.
            Mgas = MgasCalc.Mgas

            ' Eq. (6.3.10)
            m_SG = Mgas / constMair
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Gas SGs (Non-Custom / MW Input)", m_SG)
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mgas", Mgas)

            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mair", constMair)

        ElseIf FormVariables.CustomFluidDataInputType = "DENSITY" Then

            ' Mgas = Sum of Molecular weight * Ki
            Dim MgasCalc = New LE_Calc_Mgas
            Mgas = MgasCalc.Mgas

            ' Eq. (6.3.10)
            m_SG = Mgas / constMair
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Gas SGs (Non-Custom / MW Input)", m_SG)
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mgas", Mgas)

            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mair", constMair)

        ElseIf FormVariables.CustomFluidDataInputType = "SG" Then

            'Gas SGs (Non-Custom / SGs Input)
            m_SG = FormVariables.BaseSPG
            ' SG input ignores the condition and gives every condition the base SG. A custom input
            ' type other than MW, DENSITY or SG leaves m_SG at 0.
            If DEBUGFLAG Then Results.DebugListAdd("SG", "Input", m_Condition, "Gas SGs (Non-Custom / SGs Input)", m_SG)

        End If

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub GasSGforLiquefiedGas()

        Dim Mgas As Single

        'Gas SGs (Non-Custom / MW Input)
        If (Not (FormVariables.CustomFluidProperties)) Or (FormVariables.CustomFluidDataInputType = "MW") Then

            ' Find gas from list
            For i = 0 To LiquidProperties.GetUpperBound(0)
                ' Both FluidType and FluidName must match. With no match, Mgas stays 0 and the
                ' stored SG is 0.
                If (FormVariables.FluidType = LiquidProperties(i).Name1) And (FormVariables.FluidName = LiquidProperties(i).Name2) Then
                    Mgas = LiquidProperties(i).MolWeight
                    Exit For
                End If
            Next

            ' Eq. (6.3.10)
            m_SG = Mgas / constMair
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Gas SGs (Non-Custom / MW Input)", m_SG)
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mgas", Mgas)
            If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.10", m_Condition, "Mair", constMair)


        ElseIf FormVariables.CustomFluidDataInputType = "DENSITY" Then

        ElseIf FormVariables.CustomFluidDataInputType = "SG" Then

            'Gas SGs (Non-Custom / SGs Input)
            m_SG = FormVariables.BaseSPG
            If DEBUGFLAG Then Results.DebugListAdd("SG", "Input", m_Condition, "Gas SGs (Non-Custom / SGs Input)", m_SG)

        End If

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub LiquidSG()

        Dim DensityF As Single
        Dim Density_W As Single
        Dim Pv As Single

        ' The vapour-pressure error check runs first. When it flags the condition, SG is 0 and the
        ' base-condition override at the end is skipped as well.
        Pv = CalcLiquidPv(Me.m_Condition)

        ' Error Checks from LE_Calc_Pv 
        If CheckForError50_51_54(Me.m_Condition, Pv) Then
            m_SG = 0
            If DEBUGFLAG Then Results.DebugListAdd("SG", "Info", m_Condition, "Error: 50, 51", m_SG)
            Exit Sub
        End If

        ' Liquid SGf

        'Liquid SGf(Non - Custom / Density Input)
        If Not (FormVariables.CustomFluidProperties) Or (FormVariables.CustomFluidDataInputType = "DENSITY") Then

            ' Eq. (6.3.4)
            Dim Density = New LE_Calc_Density(Me.m_Condition)
            ' Flowing density and water density are both in the selected density units, so the
            ' ratio has no units. For example, 800 over 1000 gives 0.8.
            DensityF = Density.Density

            Density_W = ConvertDensityToSelectedUnits(g_pw60F())

            If IsNumeric(DensityF) Then
                m_SG = DensityF / Density_W
                If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.4", m_Condition, "Liquid SGf (Non-Custom / Density Input)", m_SG)
                If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.4", m_Condition, "Density Flowing", DensityF)
                If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.4", m_Condition, "Water Density @ Base conditions)", Density_W)
                If DEBUGFLAG Then Results.DebugListAddSpace()
            Else
                Exit Sub
            End If

        ElseIf FormVariables.CustomFluidDataInputType = "SG" Then

            ' Custom SG input uses the entered SG for the matching condition, and Base uses
            ' BaseSPG.
            Select Case m_Condition
                Case Condition.Min : m_SG = FormVariables.SpgMin
                Case Condition.Norm : m_SG = FormVariables.SpgNorm
                Case Condition.Max : m_SG = FormVariables.SpgMax
                Case Condition.Base : m_SG = FormVariables.BaseSPG
            End Select

        End If

        'Liquid SGb(Custom / Density Input) SGB=Density/62.4
        'FYI : SG=DENSITY/WATER DENSITY AT 60F & 14.696 PSIA  THIS EQ ALSO USED FOR CUSTOM/SG ENTRY

        Density_W = ConvertDensityToSelectedUnits(g_pw60F())

        ' For custom fluids at Base only, this replaces the SG set above, chosen by FindEquation's
        ' result. An equation number not listed keeps the earlier value.
        If FormVariables.CustomFluidProperties And m_Condition = Condition.Base Then

            Select Case FindEquation()
                Case 1, 2, 4, 5, 7, 9, 11, 12, 13, 14
                    If FormVariables.CustomFluidDataInputType = "DENSITY" Then
                        ' The base SG here is taken from the Norm density, and for SG input from
                        ' the Norm SG, rather than from a base input.
                        m_SG = FormVariables.DensityNorm / Density_W
                        If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.6", m_Condition, "SGb", m_SG)
                        If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.6", m_Condition, "Density (Norm conditions)", FormVariables.DensityNorm)
                        If DEBUGFLAG Then Results.DebugListAdd("SG", "6.3.6", m_Condition, "Water Density @ Base conditions)", Density_W)
                        If DEBUGFLAG Then Results.DebugListAddSpace()
                    ElseIf FormVariables.CustomFluidDataInputType = "SG" Then
                        m_SG = FormVariables.SpgNorm
                    End If

                ' These equation numbers use the entered base SG whatever the custom input type
                ' is.
                Case 3, 6, 8, 10, 15 : m_SG = FormVariables.BaseSPG
            End Select

        End If

    End Sub

End Class
