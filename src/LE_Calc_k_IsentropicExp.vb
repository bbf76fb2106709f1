''' <summary>
''' Computes the isentropic exponent k for one flow condition (Min, Norm or Max) and caches it in
''' the shared Results entry for that condition. The constructor does the work: it raises the shared
''' call counter, and only when the counter is within its limit and the cached k is still zero does
''' it run Calculate_k, turn an invalid result into zero and store it. Calculate_k takes one of
''' three routes: a user-entered ratio for custom fluids, a Cp polynomial from the gas table for
''' gases, or Cp/Cv from a steam object for steam. The k property reads the cached value back, so a
''' constructor for that condition has to run first.
''' </summary>
Public Class LE_Calc_k_IsentropicExp

    ''' <summary>
    ''' Working result of Calculate_k; only the constructor copies it into Results, and that cached
    ''' value is what other code reads.
    ''' </summary>
    Private m_k As Single

    ''' <summary>
    ''' Selects which Min, Norm or Max inputs and which Results slot are used; Condition.None skips
    ''' all work in the constructor.
    ''' </summary>
    Private m_Condition As Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        If m_Condition <> Condition.None Then
            ' The shared counter rises on every construction and every k read, and once it passes
            ' CallTotalLimit no calculation or read takes place.
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("k New")
                ' Zero means not yet computed, so k is calculated at most once per condition while
                ' it stays nonzero; a result set to zero is calculated again by the next instance.
                If Results(m_Condition).k = 0 Then
                    Me.Calculate_k()
                    ' Any value that IsValidNumber rejects is stored as zero rather than passed
                    ' on.
                    If IsValidNumber(m_k) = False Then m_k = 0
                    Results(m_Condition).k = m_k
                End If
            End If
        End If

    End Sub

    Public ReadOnly Property k() As Single
        Get
            ' Past the call limit the Get ends without a Return, so the property yields the Single
            ' default of 0.
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("k PROPERTY")
                Return Results(m_Condition).k
            End If
        End Get
    End Property

    ''' <summary>
    ''' Leaves its result in m_k; the early exits for zero flow and custom fluids skip the
    ''' temperature lookup and all debug output.
    ''' </summary>
    Private Sub Calculate_k()

        'The k for a natural gas is calculated from P, T, and composition.
        'First, calculate the specific heat for the gas. 
        'Calculate the specific heat for the individual components and multiply by the % composition of each component to obtain the mixture specific heat (in kJ/kgC).
        '         Cp = SUM[(%C)(cp)]
        'Then calculate k.
        '         k = (Cp / (Cp - Constant_R0)

        Dim A As Single
        Dim B As Single 'K-1
        Dim C As Single 'K-2
        Dim D As Single 'K-3
        Dim E As Single 'K-4

        If CheckZeroFlowInput(m_Condition) = True Then
            m_k = 0
            Exit Sub
        ElseIf FormVariables.CustomFluidProperties = True Then 'Incase of Custom fluid, use k directly instead of calculating
            ' Example: an entered ratio of 0.9 or exactly 1.0 becomes 1.01, while 1.4 is used as
            ' it is.
            If FormVariables.SpecificHeatRatio <= 1.0 Then
                m_k = 1.01 '1.01 assumed since value below 1 is not realistic. Slightly bigger than 1 is assumed to stay away from complex number. k=1 causes division by zero
            Else
                m_k = FormVariables.SpecificHeatRatio
            End If
            Exit Sub
        End If

        Dim Cp As Single  'Specific Heat Gas
        Dim Cv As Single  'Specific Heat Gas
        Dim TfR As Single 'Flowing temp (R)

        ' The Rankine temperature feeds only the gas polynomial; the steam route converts the same
        ' temperature to Kelvin on its own.
        Select Case m_Condition
            Case Condition.Min
                TfR = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm
                TfR = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max
                TfR = ConvertToR(FormVariables.TemperatureMax)
        End Select

        Dim fluidMediumForK As String
        ' Water vapour goes to the steam branch whatever FluidMedium says; a medium that is
        ' neither Gas nor Steam matches no case and leaves m_k at zero.
        If IsWaterVapor() = True Then
            fluidMediumForK = "Steam"
        Else
            fluidMediumForK = FormVariables.FluidMedium
        End If

        Select Case fluidMediumForK

            Case "Gas"

                Dim objTr As LE_Calc_Tr = New LE_Calc_Tr(m_Condition)
                Dim objPr As LE_Calc_Pr = New LE_Calc_Pr(m_Condition)
                Dim tmp_Tr = objTr.Tr
                Dim tmp_Pr = objPr.Pr
                Dim Mgas As LE_Calc_Mgas = New LE_Calc_Mgas
                Dim tmp_Mgas = Mgas.Mgas

                If DB.GasProperties IsNot Nothing Then
                    ' The first row whose Name1 equals FluidType supplies the five coefficients
                    ' and ends the search; with no match or no table they stay zero, which makes
                    ' Cp zero.
                    For I As Integer = 0 To DB.GasProperties.GetUpperBound(0)

                        If DB.GasProperties(I).Name1 = FormVariables.FluidType Then

                            A = DB.GasProperties(I).Cp_A
                            B = DB.GasProperties(I).Cp_B
                            C = DB.GasProperties(I).Cp_C
                            D = DB.GasProperties(I).Cp_D
                            E = DB.GasProperties(I).Cp_E

                            Exit For
                        End If
                    Next
                End If

                ' Cp is a quartic in Rankine temperature; for example with A = 1, B = 0.001 and
                ' the rest zero at 500 R, Cp = 1 + 0.5 = 1.5.
                Cp = A + (B * TfR) + (C * TfR ^ 2) + (D * TfR ^ 3) + (E * TfR ^ 4)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "Cp Gas", Cp)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "A", A)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "B", B)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "C", C)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "D", D)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "E", E)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.2", m_Condition, "TR", TfR)
                If DEBUGFLAG Then Results.DebugListAddSpace()
                ' k is Cp over Cp minus R0; with Cp = 4 and R0 = 1 in matching units, k = 4 / 3,
                ' about 1.333.
                m_k = Cp / (Cp - StringConst.constR0)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1", m_Condition, "k, kappa - Gas", m_k)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1", m_Condition, "Cp", Cp)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1", m_Condition, "R0", StringConst.constR0)

            Case "Steam"
                Dim SteamPackage As New clsSteam
                Dim TemperatureK As Single 'Temperature of flow (in Kelvin)
                Dim PressureMPa As Single 'Pressure of flow (in MPa)
                Select Case m_Condition
                    Case Condition.Min
                        TemperatureK = ConvertToK(FormVariables.TemperatureMin)
                        PressureMPa = ConvertToPSIA(FormVariables.PressureMin)
                    Case Condition.Norm
                        TemperatureK = ConvertToK(FormVariables.TemperatureNorm)
                        PressureMPa = ConvertToPSIA(FormVariables.PressureNorm)
                    Case Condition.Max
                        TemperatureK = ConvertToK(FormVariables.TemperatureMax)
                        PressureMPa = ConvertToPSIA(FormVariables.PressureMax)
                End Select
                ' The converter returns psia, and multiplying by 0.006894757 turns it into MPa, so
                ' 14.7 psia becomes about 0.1014 MPa.
                PressureMPa = PressureMPa * 0.006894757
                ' Saturated steam is fixed by one input, temperature or pressure as chosen by
                ' FluidName; superheated steam is given both.
                If FormVariables.FluidType = "Saturated Steam" Then
                    SteamPackage.Saturated = True
                    'Calc and set Property based on condition. It is a 2-input param equation
                    If FormVariables.FluidName = "Temperature" Then '                                        2 Phase
                        SteamPackage.TemperatureK = TemperatureK
                    End If
                    If FormVariables.FluidName = "Pressure" Then '                                              2 Phase
                        SteamPackage.PressureMPa = PressureMPa
                    End If
                Else
                    SteamPackage.Saturated = False
                    SteamPackage.PressureMPa = PressureMPa
                    SteamPackage.TemperatureK = TemperatureK
                End If
                Cp = SteamPackage.Cp
                Cv = SteamPackage.Cv
                ' For steam, k is the ratio of the two specific heats from the steam object, with
                ' no use of R0.
                m_k = Cp / Cv
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1.1", m_Condition, "k, kappa - Steam", m_k)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1.1", m_Condition, "Cp - Steam", Cp)
                If DEBUGFLAG Then Results.DebugListAdd("IsentropicExp", "9.1.1.1", m_Condition, "Cv - Steam", Cv)
        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
