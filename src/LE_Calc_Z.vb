''' <summary>
''' Compressibility factor Z for one condition, cached in Results like Tr and Pr. A gas solves the
''' cubic equation of state chosen in FormVariables.ZcalcMethod for its vapour (largest) root;
''' steam and water vapour take Z from the IAPWS density; a liquid gets 1. A custom fluid uses the Z
''' entered on the form and, where that is 0, the Z of its base gas.
''' </summary>
Public Class LE_Calc_Z

    Private m_Z As Single
    Private m_Condition As Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("Z New" & vbTab & m_Condition)

        ' Zero marks an uncalculated slot; invalid results are stored as 0 and tried again.
        If Results(m_Condition).Z <> 0 Then Exit Sub

        Call Calculate_Z()
        If Not IsValidNumber(m_Z) Then m_Z = 0
        Results(m_Condition).Z = m_Z

    End Sub

    Public ReadOnly Property Z As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("Z PROPERTY")

            Return Results(m_Condition).Z
        End Get
    End Property

    Private Sub Calculate_Z()

        If FormVariables.CustomFluidProperties Then
            Select Case m_Condition
                Case Condition.Min : m_Z = FormVariables.CompressibilityMin
                Case Condition.Norm : m_Z = FormVariables.CompressibilityNorm
                Case Condition.Max : m_Z = FormVariables.CompressibilityMax
                Case Condition.Base : m_Z = FormVariables.CompressibilityBase
            End Select
            ' "Z not entered": the base gas (first row of FluidType, as in Tr and Pr) is used.
            If m_Z <> 0 Then Exit Sub
        End If

        If FormVariables.FluidMedium = "Steam" OrElse IsWaterVapor() Then
            m_Z = SteamZ()
        ElseIf FormVariables.FluidMedium = "Gas" Then
            m_Z = EosZ()
        Else
            m_Z = 1
        End If

        If DEBUGFLAG Then Results.DebugListAdd("Z", "EOS", m_Condition, "Z (" & FormVariables.ZcalcMethod.ToString & ")", m_Z)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    ''' <summary>
    ''' Real-gas law solved for Z = M * P / (rho * R0 * T), with the steam density in lbm/ft3, P in
    ''' psia and T in Rankine.
    ''' </summary>
    Private Function SteamZ() As Single

        Dim T As Single
        Select Case m_Condition
            Case Condition.Min : T = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm : T = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max : T = ConvertToR(FormVariables.TemperatureMax)
            Case Condition.Base
                If FormVariables.BaseUnitSelection = "Metric" Then
                    T = 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    T = FormVariables.BaseTemperature + 459.67
                End If
        End Select

        Dim P As Single = If(m_Condition = Condition.Base, (New LE_Calc_Pba).Pba, (New LE_Calc_Pfa(m_Condition)).Pfa)
        Dim Rho As Single = (New LE_Calc_Density(m_Condition)).Density * mod_C_conversions.C4()

        Return (New LE_Calc_Mgas).Mgas * P / (Rho * StringConst.constR0 * T)

    End Function

    ''' <summary>
    ''' Cubic EOS P = RT/(v-b) - a/(v^2 + u*v + w). Each method only sets Omega a and b, the
    ''' reduced u and w terms and alpha(Tr); all share one cubic in Z.
    ''' </summary>
    Private Function EosZ() As Single

        Dim Tr As Double = (New LE_Calc_Tr(m_Condition)).Tr
        Dim Pr As Double = (New LE_Calc_Pr(m_Condition)).Pr
        Dim w As Double = AcentricFactor()
        Dim Oa, Ob, Oc, Ou, Ow, Al, m, Zc As Double

        Select Case FormVariables.ZcalcMethod
            Case Z_CalcMethod.Redlich_Kwong
                Oa = 0.42748 : Ob = 0.08664 : Ou = Ob : Al = 1 / Math.Sqrt(Tr)

            Case Z_CalcMethod.Soave_Redlich_Kwong, Z_CalcMethod.API_SRK
                If FormVariables.ZcalcMethod = Z_CalcMethod.API_SRK Then
                    m = 0.48508 + 1.55171 * w - 0.15613 * w * w    ' Graboski-Daubert (API)
                Else
                    m = 0.48 + 1.574 * w - 0.176 * w * w
                End If
                Oa = 0.42748 : Ob = 0.08664 : Ou = Ob : Al = (1 + m * (1 - Math.Sqrt(Tr))) ^ 2

            Case Z_CalcMethod.Patel_Teja, Z_CalcMethod.Esmaeilzadeh_Roshanfekr
                ' F and zeta-c from omega (Patel-Teja 1982); Omegas from the critical-point
                ' conditions. PT: v(v+b)+c(v-b); ER: v(v+c)+c(v-c).
                m = 0.452413 + 1.30982 * w - 0.295937 * w * w
                Zc = 0.329032 - 0.076799 * w + 0.0211947 * w * w
                Al = (1 + m * (1 - Math.Sqrt(Tr))) ^ 2
                Oc = 1 - 3 * Zc
                If FormVariables.ZcalcMethod = Z_CalcMethod.Patel_Teja Then
                    Ob = LargestRoot(2 - 3 * Zc, 3 * Zc * Zc, -Zc ^ 3)
                    Oa = 3 * Zc * Zc + 3 * (1 - 2 * Zc) * Ob + Ob * Ob + Oc : Ou = Ob + Oc : Ow = -Ob * Oc
                Else
                    Ob = LargestRoot(Oc + 0.75, Oc / 2 + 3 * Zc * Zc, -(Oc * Oc / 4 + Zc ^ 3))
                    Oc = (Ob + Oc) / 2
                    Oa = 3 * Zc * Zc + Oc * Oc + 2 * Ob * Oc + 2 * Oc : Ou = 2 * Oc : Ow = -Oc * Oc
                End If

            Case Else ' Peng_Robinson, Peng_Robinson_Gassem
                Oa = 0.45724 : Ob = 0.0778 : Ou = 2 * Ob : Ow = -Ob * Ob
                If FormVariables.ZcalcMethod = Z_CalcMethod.Peng_Robinson_Gassem Then
                    Al = Math.Exp((2 + 0.836 * Tr) * (1 - Tr ^ (0.134 + 0.508 * w - 0.0467 * w * w)))   ' Gasem et al. 2001
                Else
                    m = 0.37464 + 1.54226 * w - 0.26992 * w * w
                    Al = (1 + m * (1 - Math.Sqrt(Tr))) ^ 2
                End If
        End Select

        Dim r As Double = Pr / Tr
        Dim A As Double = Oa * Al * Pr / (Tr * Tr), B As Double = Ob * r, U As Double = Ou * r, W2 As Double = Ow * r * r

        If DEBUGFLAG Then Results.DebugListAdd("Z", "EOS", m_Condition, "Tr", Tr)
        If DEBUGFLAG Then Results.DebugListAdd("Z", "EOS", m_Condition, "Pr", Pr)
        If DEBUGFLAG Then Results.DebugListAdd("Z", "EOS", m_Condition, "Acentric", w)

        Return LargestRoot(U - B - 1, W2 - B * U - U + A, -(A * B + W2 * B + W2))

    End Function

    ''' <summary>
    ''' Largest real root of x^3 + a2*x^2 + a1*x + a0 = 0 (trigonometric or Cardano form).
    ''' </summary>
    Private Shared Function LargestRoot(ByVal a2 As Double, ByVal a1 As Double, ByVal a0 As Double) As Double

        Dim q As Double = (a2 * a2 - 3 * a1) / 9
        Dim r As Double = (2 * a2 ^ 3 - 9 * a2 * a1 + 27 * a0) / 54

        If r * r < q ^ 3 Then Return -2 * Math.Sqrt(q) * Math.Cos((Math.Acos(r / Math.Sqrt(q ^ 3)) + 2 * Math.PI) / 3) - a2 / 3

        Dim s As Double = If(r < 0, 1, -1) * (Math.Abs(r) + Math.Sqrt(r * r - q ^ 3)) ^ (1 / 3)
        Return s + If(s = 0, 0, q / s) - a2 / 3

    End Function

    ''' <summary>
    ''' Same row rule as LE_Calc_Tr: Name1 = FluidType, and Name2 = FluidName unless custom.
    ''' </summary>
    Private Function AcentricFactor() As Single

        If DB.GasProperties Is Nothing Then Return 0

        For i As Integer = 0 To DB.GasProperties.GetUpperBound(0)
            If FormVariables.FluidType = DB.GasProperties(i).Name1 AndAlso
                (FormVariables.CustomFluidProperties OrElse FormVariables.FluidName = DB.GasProperties(i).Name2) Then
                Return DB.GasProperties(i).AcentricFactor
            End If
        Next

    End Function

End Class
