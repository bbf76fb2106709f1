' Computes three quantities for a flowing condition (N, Nr and Pr), each in its own class whose
' constructor does the calculation and whose read-only property only reads the shared Results
' store for that condition. N and Nr are built from the C1 to C7 factors and a base constant, and
' the integer returned by FindEquation selects which formula applies. Pr divides an absolute
' pressure by a critical pressure looked up in the gas or liquid property tables. Each constructor
' (for any condition other than None) and each property read increments Results.CallTotal, and
' does nothing once the count passes Results.CallTotalLimit. A stored zero means "not yet
' computed", so a class must be constructed for a condition before its property returns anything
' useful.
Imports RenteRen.modPublic
Imports RenteRen.mod_C_conversions
Imports RenteRen.modFindEquation
Imports RenteRen.StringConst

''' <summary>
''' Construct with a flowing condition to compute N and cache it in Results(condition).N; a later
''' instance for the same condition reuses that cached value instead of recomputing it.
''' </summary>
Public Class LE_Calc_N

    Private m_N As Single
    Private m_Condition As Condition
    Private m_Pressure As Single
    Private m_Temperature As Single

    ''' <summary>
    ''' Evaluated in Double and narrowed to Single, giving about 0.7578 (8.0217 × 0.7854 / 144 ×
    ''' 0.2887 × 60); every N formula starts from this factor.
    ''' </summary>
    Private ReadOnly m_Nbase As Single = Math.Sqrt(64.3481) * Math.PI / 4 * (1 / 144) * Math.Sqrt(1 / 12) * 60
    ''' <summary>
    ''' Base pressure and Rankine base temperature are filled in by Calculate_N before any equation
    ''' runs; only EquationF and EquationG read them.
    ''' </summary>
    Private m_Pb, m_TbR As Single
    Private m_C1 As Single
    Private m_C2 As Single
    Private m_C3 As Single
    Private m_C4 As Single
    Private m_C5 As Single
    Private m_C6 As Single
    Private m_pwb As Single

    Private m_Equation As String

    Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition
        ' Condition.None skips everything, including the call counter, and leaves Results
        ' untouched.
        If Not m_Condition = Condition.None Then

            ' The counter is shared by every calculator, so once it exceeds CallTotalLimit this
            ' constructor computes nothing and the cache keeps whatever it already held.
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("N New" & vbTab & CInt(m_Condition))
                ' Zero is the not-yet-computed marker, so a condition whose N truly works out to
                ' 0, or whose equation number matched no case, is recomputed on every
                ' construction.
                If Results(m_Condition).N = 0 Then
                    Calculate_N()
                    Results(m_Condition).N = m_N
                End If
            End If
        End If

    End Sub

    Public ReadOnly Property N() As Single
        Get
            Dim Value As Single

            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("N PROPERTY")
                ' When the limit is exceeded, Value stays at the Single default of 0, which
                ' callers cannot tell apart from an uncomputed N. This read also counts against
                ' the limit and does not check for Condition.None.
                Value = Results(m_Condition).N
            End If
            Return Value
        End Get
    End Property

    Private Sub Calculate_N()

        ' A number outside 1 to 15 matches no Case below and leaves m_N at 0, which is then
        ' stored.
        Dim EquationNumber As Integer = FindEquation()

        ' All factors are fetched up front even though each formula uses only some of them: C4
        ' only in A, B and H, and C5 only in F and G.
        m_C1 = C1()
        m_C2 = C2()
        m_C3 = C3()
        m_C4 = C4()
        m_C5 = C5()
        m_C6 = C6()
        m_pwb = g_pwb()

        ' Metric inputs are converted to the units of the imperial branch. For example, 101.325 ×
        ' 0.1450377 ≈ 14.696, and 15 °C gives 1.8 × 15 + 491.67 = 518.67 °R; an imperial 60 °F
        ' gives 60 + 459.67 = 519.67 °R.
        If FormVariables.BaseUnitSelection = "Metric" Then
            m_Pb = FormVariables.BasePressure * 0.1450377
            m_TbR = 1.8 * FormVariables.BaseTemperature + 491.67
        Else
            m_Pb = FormVariables.BasePressure
            m_TbR = FormVariables.BaseTemperature + 459.67
        End If

        ' Several equation numbers share a formula: 1, 4, 11 and 13 use EquationA; 5, 7, 10, 12
        ' and 14 use EquationB; 2 and 3 use EquationD. LE_Calc_Nr maps the same numbers
        ' differently, so compare the two tables when changing either.
        Select Case EquationNumber
            Case 1
                EquationA()
            Case 7
                EquationB()
            Case 8
                EquationH()
            Case 4
                EquationA()
            Case 5
                EquationB()
            Case 10
                EquationB()
            Case 9
                EquationC()
            Case 2
                EquationD()
            Case 3
                EquationD()
            Case 11
                EquationA()
            Case 12
                EquationB()
            Case 6
                EquationF()
            Case 13
                EquationA()
            Case 14
                EquationB()
            Case 15
                EquationG()
        End Select

    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.1 (page 11)
    ''' 'Orifice Meters with Flange Taps [and without Vena Contracta Taps]'.
    ''' </remarks>
    Private Sub EquationA()
        m_Equation = "2.1.1"
        ' ^ binds tighter than *, so only C6 is squared. Because ^ yields a Double, the whole
        ' product is computed in Double and rounded to Single on assignment.
        m_N = m_Nbase * Math.Sqrt(m_pwb) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3) * Math.Sqrt(m_C4)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C4", CStr(m_C4))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.7 (page 13)
    ''' 'Orifice Meters with Corner Taps'.
    ''' </remarks>
    Private Sub EquationB()
        m_Equation = "2.1.7"
        ' Differs from EquationA only in dividing by sqrt(C4) instead of multiplying by it.
        m_N = m_Nbase * Math.Sqrt(m_pwb) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3) * (1 / Math.Sqrt(m_C4))
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C4", CStr(m_C4))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.9 (page 13)
    ''' </remarks>
    Private Sub EquationC()
        m_Equation = "2.1.9"
        Dim pw60F As Single = g_pw60F()
        ' Multiplies by sqrt(pw60F) as well as sqrt(pwb), and uses no C4.
        m_N = m_Nbase * Math.Sqrt(m_pwb) * Math.Sqrt(pw60F) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "pw60F", CStr(pw60F))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.2 (page 13)
    ''' 'Small Orifice Meters with Flange Taps'.
    ''' </remarks>
    Private Sub EquationD()
        m_Equation = "2.1.2"
        Dim pw60F As Single = g_pw60F()
        ' The water-density term is sqrt(pwb) divided by sqrt(pw60F), the reciprocal of
        ' EquationC's pw60F term.
        m_N = m_Nbase * (Math.Sqrt(m_pwb) / Math.Sqrt(g_pw60F())) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "pw60F", CStr(pw60F))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.11 (page 14)
    ''' </remarks>
    Private Sub EquationE()
        m_Equation = "2.1.11"
        m_N = m_Nbase * Math.Sqrt(m_pwb) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.6 (page 13)
    ''' 'AGA Report No. 7 Turbine Meters'.
    ''' </remarks>
    Private Sub EquationF()
        m_Equation = "2.1.6"
        ' This is the same as EquationG except for the extra division by the square root of
        ' constMair. m_Pb and m_TbR must already hold the values converted in Calculate_N.
        m_N = m_Nbase * Math.Sqrt(m_pwb) * (Math.Sqrt(StringConst.constR0 * m_TbR) / (m_Pb * Math.Sqrt(StringConst.constMair))) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3 * m_C5)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C5", CStr(m_C5))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))

        ' The unit-converted base values are logged after the common ones, so they can be checked
        ' against the formula above.
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "R0", CStr(StringConst.constR0))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "TbR", CStr(m_TbR))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "Pb", CStr(m_Pb))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.15 (page 14)
    ''' 'McCrometer V-Cone Flow Meters'.
    ''' </remarks>
    Private Sub EquationG()
        m_Equation = "2.1.15"
        ' Uses the Pb and TbR set in Calculate_N. A Pb of 0 makes the floating-point division
        ' yield infinity rather than throw, and that nonzero result is then cached.
        m_N = m_Nbase * Math.Sqrt(m_pwb) * (Math.Sqrt(StringConst.constR0 * m_TbR) / (m_Pb)) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3 * m_C5)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C5", CStr(m_C5))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))

        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "R0", CStr(StringConst.constR0))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "TbR", CStr(m_TbR))
        If DEBUGFLAG Then Results.DebugListAdd("N", "", m_Condition, "Pb", CStr(m_Pb))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 2.1.8 (page 13)
    ''' </remarks>
    Private Sub EquationH()
        m_Equation = "2.1.8"
        ' Here sqrt(pwb) divides rather than multiplies, unlike every other formula in this class.
        m_N = m_Nbase * ((1) / Math.Sqrt(m_pwb)) * m_C1 * m_C2 * m_C6 ^ 2 * Math.Sqrt(m_C3) * Math.Sqrt(m_C4)
        AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C4", CStr(m_C4))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <summary>
    ''' Logs the current m_N, so each equation calls it only after assigning m_N; the equation then
    ''' adds its own factors and ends the block with a spacer line.
    ''' </summary>
    Private Sub AddDebugValuesCommonToAllEquations()
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "N", CStr(m_N))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "N base", CStr(m_Nbase))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "pwb (Density Water @ Base)", CStr(m_pwb))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("N", m_Equation, m_Condition, "C3", CStr(m_C3))
    End Sub

End Class

''' <summary>
''' Follows the same construct-then-read caching pattern as LE_Calc_N, storing into
''' Results(condition).Nr.
''' </summary>
Public Class LE_Calc_Nr

    Private m_Nr As Single
    Private m_Condition As Condition
    Private m_Pressure As Single
    Private m_Temperature As Single

    ''' <summary>
    ''' Nothing in this class reassigns it; every Nr formula divides it by the product C1·C2·C6·C7.
    ''' </summary>
    Private m_NrBase As Single = 378.95782F

    Private m_C1 As Single
    Private m_C2 As Single
    Private m_C3 As Single
    Private m_C4 As Single
    Private m_C5 As Single
    Private m_C6 As Single
    Private m_C7 As Single

    Private m_Equation As String

    Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition
        If Not m_Condition = Condition.None Then

            ' Uses the same shared call cap as LE_Calc_N, so work done here uses up part of the
            ' budget for all calculators.
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then

                If DEBUGFLAG Then Results.DebugAddEqOrder("Nr New" & vbTab & CInt(m_Condition))
                ' As in LE_Calc_N, a stored 0 means uncomputed, so a zero result is recalculated
                ' on each construction.
                If Results(m_Condition).Nr = 0 Then
                    Calculate_Nr()
                    Results(m_Condition).Nr = m_Nr
                End If
            End If
        End If

    End Sub

    Public ReadOnly Property Nr() As Single
        Get
            Dim Value As Single

            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("Nr PROPERTY")
                ' Returns 0 when the call limit is exceeded or the constructor never stored a
                ' value for this condition.
                Value = Results(m_Condition).Nr
            End If
            Return Value
        End Get
    End Property

    Private Sub Calculate_Nr()

        ' Every factor, including C7, is evaluated before dispatch; an unmatched equation number
        ' leaves m_Nr at 0.
        Dim EquationNumber As Integer = FindEquation()

        m_C1 = C1()
        m_C2 = C2()
        m_C3 = C3()
        m_C4 = C4()
        m_C5 = C5()
        m_C6 = C6()
        m_C7 = C7()

        ' Mapping: 1, 4, 9, 11 and 13 go to A; 5, 7, 8 and 10 go to B; 2 and 3 go to C; 6 and 12
        ' go to D; 14 and 15 go to E. For example, 9 selects EquationC in LE_Calc_N but EquationA
        ' here.
        Select Case EquationNumber
            Case 1
                EquationA()
            Case 7
                EquationB()
            Case 8
                EquationB()
            Case 4
                EquationA()
            Case 5
                EquationB()
            Case 10
                EquationB()
            Case 9
                EquationA()
            Case 2
                EquationC()
            Case 3
                EquationC()
            Case 11
                EquationA()
            Case 12
                EquationD()
            Case 6
                EquationD()
            Case 13
                EquationA()
            Case 14
                EquationE()
            Case 15
                EquationE()
        End Select

    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 5.2.1 (page 15) 
    ''' 'Orifice Meters with Flange Taps [and without Vena Contracta Taps]'
    ''' </remarks>
    Private Sub EquationA()
        ' The division is in Single, so a zero factor product yields infinity instead of an
        ' exception, and that nonzero value is then cached.
        m_Nr = m_NrBase / (m_C1 * m_C2 * m_C6 * m_C7)
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "Nr", CStr(m_Nr))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "Nr Base", CStr(m_NrBase))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.1", m_Condition, "C7", CStr(m_C7))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' Ref AGA Report No. 3 - 4th Ed. - Section 5.2.3 (page 17) 
    ''' 'Orifice Meters with Corner Taps'
    ''' </remarks>
    Private Sub EquationB()
        ' Multiplies by C4, the only Nr formula that uses it.
        m_Nr = m_NrBase * m_C4 / (m_C1 * m_C2 * m_C6 * m_C7)
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "Nr", CStr(m_Nr))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "Nr", CStr(m_NrBase))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "C4", CStr(m_C4))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.3", m_Condition, "C7", CStr(m_C7))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationC()
        Dim pw60F As Single = g_pw60F()
        ' Evaluated left to right: NrBase is divided by the factor product first and then
        ' multiplied by pw60F. For example, 378.96 / (1·1·2·2) × 0.5 ≈ 47.37.
        m_Nr = m_NrBase / (m_C1 * m_C2 * m_C6 * m_C7) * pw60F
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "Nr", CStr(m_Nr))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "Nr", CStr(m_NrBase))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "C7", CStr(m_C7))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.2", m_Condition, "pw60F", CStr(pw60F))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationD()
        ' Scales the EquationA result by Mair / R0 from StringConst.
        m_Nr = m_NrBase / (m_C1 * m_C2 * m_C6 * m_C7) * (StringConst.constMair / StringConst.constR0)
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "Nr", CStr(m_Nr))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "Nr", CStr(m_NrBase))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "C7", CStr(m_C7))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "Mair", CStr(StringConst.constMair))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.4", m_Condition, "R0", CStr(StringConst.constR0))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <remarks>
    ''' REF:  AGA Report No. 3 - 4th Ed. - Section 5.2.5 (page 17) 
    ''' </remarks>
    Private Sub EquationE()
        ' Scales the EquationA result by 1 / R0, which is EquationD without the Mair factor.
        m_Nr = m_NrBase / (m_C1 * m_C2 * m_C6 * m_C7) * (1 / StringConst.constR0)
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "Nr", CStr(m_Nr))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "Nr", CStr(m_NrBase))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "C1", CStr(m_C1))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "C2", CStr(m_C2))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "C6", CStr(m_C6))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "C7", CStr(m_C7))
        If DEBUGFLAG Then Results.DebugListAdd("Nr", "5.2.5", m_Condition, "R0", CStr(StringConst.constR0))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

End Class

''' <summary>
''' Computes Pr for a condition by dividing an absolute pressure by the fluid's critical pressure,
''' and caches it in Results(condition).Pr like N and Nr.
''' </summary>
Public Class LE_Calc_Pr

    Private m_Pr As Single

    Private m_Condition As Condition

    Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition
        If Not m_Condition = Condition.None Then

            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then

                If DEBUGFLAG Then Results.DebugAddEqOrder("Pr New" & vbTab & CInt(m_Condition))
                ' A stored 0 means uncomputed, so a zero Pr is recalculated on each construction.
                If Results(m_Condition).Pr = 0 Then
                    Calculate_Pr()
                    Results(m_Condition).Pr = m_Pr
                End If
            End If
        End If

    End Sub

    Public ReadOnly Property Pr() As Single
        Get
            Dim Value As Single

            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("Pr PROPERTY")
                ' Returns 0 when the call limit is exceeded, with no check for Condition.None.
                Value = Results(m_Condition).Pr
            End If
            Return Value
        End Get
    End Property

    ''' <remarks>
    ''' Based on AGA Report No. 3 - 4th Edition Section 14.1.2 'Critical Area'
    ''' </remarks>
    Private Sub Calculate_Pr()

        Dim Pc As Single

        ' Any FluidMedium other than exactly "Gas" or "Liquid" leaves Pc at 0. The division below
        ' then gives infinity, or NaN when the pressure is also 0, rather than failing.
        Select Case FormVariables.FluidMedium
            Case "Gas"
                Pc = GasPc()
            Case "Liquid"
                Pc = LiquidPc()
        End Select

        'Pr Calculations
        If m_Condition = Condition.Base Then
            ' The Base condition takes its pressure from LE_Calc_Pba, while every other condition
            ' constructs LE_Calc_Pfa for that condition, so building Pr constructs one of those
            ' calculators first.
            Dim Calc_Pba As New LE_Calc_Pba
            Dim Pba As Single = Calc_Pba.Pba
            m_Pr = Pba / Pc
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pr", CStr(m_Pr))
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pba", CStr(Pba))
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pc", CStr(Pc))
            If DEBUGFLAG Then Results.DebugListAddSpace()
        Else
            Dim Calc_Pfa As New LE_Calc_Pfa(m_Condition)
            Dim Pfa As Single = Calc_Pfa.Pfa
            ' For example, a Pfa of 500 with a Pc of 250 gives Pr = 2.
            m_Pr = Pfa / Pc
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pr", CStr(m_Pr))
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pfa", CStr(Pfa))
            If DEBUGFLAG Then Results.DebugListAdd("Pr", "14.1.2", m_Condition, "Pc", CStr(Pc))
            If DEBUGFLAG Then Results.DebugListAddSpace()
        End If

    End Sub

    ''' <summary>
    ''' Returns the Pc of the first row whose Name1 equals FluidType. With custom fluid properties,
    ''' Name2 is ignored; otherwise FluidName must also equal Name2. A missing table or no match
    ''' returns 0.
    ''' </summary>
    Private Function GasPc() As Single

        Dim Index As Integer
        Dim Pc As Single

        If Not DB.GasProperties Is Nothing Then
            For Index = 0 To DB.GasProperties.GetUpperBound(0)
                If FormVariables.FluidType = DB.GasProperties(Index).Name1 Then
                    If FormVariables.CustomFluidProperties Then
                        Pc = DB.GasProperties(Index).Pc
                        Exit For
                    ElseIf FormVariables.FluidName = DB.GasProperties(Index).Name2 Then
                        Pc = DB.GasProperties(Index).Pc
                        Exit For
                    End If
                End If
            Next Index
        End If

        Return Pc

    End Function

    ''' <summary>
    ''' Performs the same lookup as GasPc over the liquid table, with the same first-match and
    ''' zero-on-miss rules.
    ''' </summary>
    Private Function LiquidPc() As Single

        Dim Index As Integer
        Dim Pc As Single

        If Not DB.LiquidProperties Is Nothing Then
            For Index = 0 To DB.LiquidProperties.GetUpperBound(0)
                If FormVariables.FluidType = DB.LiquidProperties(Index).Name1 Then
                    If FormVariables.CustomFluidProperties Then
                        Pc = DB.LiquidProperties(Index).Pc
                        Exit For
                    ElseIf FormVariables.FluidName = DB.LiquidProperties(Index).Name2 Then
                        Pc = DB.LiquidProperties(Index).Pc
                        Exit For
                    End If
                End If
            Next Index
        End If

        Return Pc

    End Function

End Class
