' Computes a flow coefficient C for one flowing condition at a caller-supplied DP value, as N × Kp
' × Df² × Y × DensityFactor, with each factor taken from its own LE_Calc_* object. Nothing is
' cached: every read of the default property stores the DP in m_Hw and recomputes from scratch.
' GetY picks the factor Y by FluidMedium and MeterType. Calc_r converts m_Hw in place and turns it
' into the ratio r. FindABC fills coefficient fields from DB.NonPitotProperties.
Option Explicit On
Option Infer Off

Public Class LE_Calc_C_OtherDP
    Private m_C As Single
    Private m_Condition As Condition
    ''' <summary>
    ''' Holds the DP for the current read. It starts in the caller's units and is overwritten with
    ''' inches of water once Calc_r runs.
    ''' </summary>
    Private m_Hw As Single
    ''' <summary>
    ''' These coefficients are set by FindABC; they keep earlier values (0 at first) when no
    ''' database row matches.
    ''' </summary>
    Private m_ABC_A As Single
    Private m_ABC_B As Single
    Private m_ABC_C As Single

    Default Public ReadOnly Property C(ByVal OtherDP As Single) As Single
        Get
            Results.CallTotal += 1
            ' Once CallTotal exceeds CallTotalLimit nothing is computed and the getter returns the
            ' Single default 0.
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("C_OtherDP PROPERTY")
                ' Resetting m_Hw on every read matters because Calc_r converts it in place;
                ' reusing an already converted value would convert it a second time.
                m_Hw = OtherDP
                Calculate_C()

                Return m_C
            End If
        End Get
    End Property
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal <= Results.CallTotalLimit Then
            If DEBUGFLAG Then Results.DebugAddEqOrder("C_OtherDP New" & vbTab & CStr(m_Condition))
        End If
    End Sub
    Private Sub Calculate_C()

        Dim Y As Single
        Dim Kp As Single
        Dim Df_Pipe As Single
        Dim Density_Factor As Single
        Dim N As Single

        Dim KpObject As LE_Calc_Kp
        KpObject = New LE_Calc_Kp(m_Condition)

        Kp = KpObject.Kp(0)

        Dim DfPipeObject As LE_Calc_Df_Pipe
        DfPipeObject = New LE_Calc_Df_Pipe(m_Condition)

        Df_Pipe = DfPipeObject.Df

        Dim DensityFactorObject As LE_Calc_DensityFactor
        DensityFactorObject = New LE_Calc_DensityFactor(m_Condition)

        Density_Factor = DensityFactorObject.DensityFactor

        Dim NObject As LE_Calc_N
        NObject = New LE_Calc_N(m_Condition)

        N = NObject.N

        Y = GetY()

        ' Any factor of 0 gives C = 0. GetY returns 0 for zero-flow input, for a non-positive r,
        ' or for an unhandled fluid medium or meter type.
        m_C = N * Kp * Df_Pipe ^ 2 * Y * Density_Factor

        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "C initial - Standard / Other DP", CStr(m_C))
        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "N", CStr(N))
        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "Kp", CStr(Kp))
        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "Df", CStr(Df_Pipe))
        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "Y", CStr(Y))
        If DEBUGFLAG Then Results.DebugListAdd("C_OtherDP", "1.5.1", m_Condition, "DensityFactor", CStr(Density_Factor))

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub
    Private Function GetY() As Single

        Dim Y As Single

        If CheckZeroFlowInput(m_Condition) Then
            Return 0
        End If

        Select Case FormVariables.FluidMedium
            Case "Gas", "Steam"

                Select Case FormVariables.MeterType

                    Case "Pitot Tube"

                        Y = 1

                        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "", m_Condition, "Y Iteration - Pitot Tube", CStr(Y))

                    Case "Coin Segmented Wedge"

                        Dim BetaFObject As LE_Calc_BetaF
                        BetaFObject = New LE_Calc_BetaF(m_Condition)

                        Dim BetaF As Single
                        BetaF = BetaFObject.BetaF

                        Dim kObject As LE_Calc_k_IsentropicExp
                        kObject = New LE_Calc_k_IsentropicExp(m_Condition)

                        Dim k As Single
                        k = kObject.k

                        Dim r As Single

                        Call FindABC()
                        r = CSng(Calc_r())
                        ' Exit Function returns GetY's default of 0, not the local Y, so whenever
                        ' g_pwb()·m_Hw reaches 1728·Pfa the coefficient C becomes 0.
                        If r <= 0 Then
                            Exit Function
                        End If

                        ' Builds Y = sqrt[(1−β⁴)·k/(k−1)·r^(2/k)·(1−r^((k−1)/k)) /
                        ' ((1−β⁴·r^(2/k))·(1−r))] one factor at a time. As r approaches 1 the
                        ' ratio tends to 1, so a small DP gives Y just below 1.
                        Y = 1 - BetaF ^ 4
                        Y *= k / (k - 1)
                        Y *= r ^ (2 / k)
                        Y *= (1 - r ^ ((k - 1) / k))
                        Y /= (1 - BetaF ^ 4 * r ^ (2 / k)) * (1 - r)
                        Y = Y ^ 0.5


                        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "9.3.1", m_Condition, "Y - Coin", CStr(Y))

                    Case "Venturi", "Venturi Exact Sizing"

                        Dim BetaF As Single
                        Dim k As Single
                        Dim r As Single
                        ' When CalcType is Venturi Exact Sizing and the condition is Norm, Y uses
                        ' the same formula without the critical floor. Every other Venturi case
                        ' goes to the Else branch.
                        If (FormVariables.CalcType = "Venturi Exact Sizing" And m_Condition = Condition.Norm) Then

                            Dim BetaFObject As LE_Calc_BetaF
                            BetaFObject = New LE_Calc_BetaF(m_Condition)

                            BetaF = BetaFObject.BetaF

                            Dim kObject As LE_Calc_k_IsentropicExp
                            kObject = New LE_Calc_k_IsentropicExp(m_Condition)

                            k = kObject.k
                            r = CSng(Calc_r())
                            If r <= 0 Then
                                Exit Function
                            End If

                            Y = 1 - BetaF ^ 4
                            Y *= k / (k - 1)
                            Y *= r ^ (2 / k)
                            Y *= (1 - r ^ ((k - 1) / k))
                            Y /= (1 - BetaF ^ 4 * r ^ (2 / k)) * (1 - r)
                            Y = Y ^ 0.5

                            If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "9.2.1", m_Condition, "Y - Venturi Exact Sizing", CStr(Y))
                        Else
                            Dim BetaFObject As LE_Calc_BetaF
                            BetaFObject = New LE_Calc_BetaF(m_Condition)

                            BetaF = BetaFObject.BetaF

                            Dim kObject As LE_Calc_k_IsentropicExp
                            kObject = New LE_Calc_k_IsentropicExp(m_Condition)

                            k = kObject.k

                            Dim Ycrit As Single

                            ' Computes Ycrit = sqrt(k·(2/(k+1))^((k+1)/(k−1))). For k = 1.4 the
                            ' exponent is 6, (0.8333)^6 ≈ 0.3349, times 1.4 ≈ 0.4689, and the root
                            ' is ≈ 0.685.
                            Ycrit = (k + 1) / (k - 1)
                            Ycrit = (2 / (k + 1)) ^ Ycrit
                            Ycrit = k * Ycrit
                            Ycrit = CSng(Math.Sqrt(Ycrit))

                            r = CSng(Calc_r())
                            If r <= 0 Then
                                Exit Function
                            End If

                            Y = 1 - BetaF ^ 4
                            Y *= k / (k - 1)
                            Y *= r ^ (2 / k)
                            Y *= (1 - r ^ ((k - 1) / k))
                            Y /= (1 - BetaF ^ 4 * r ^ (2 / k)) * (1 - r)
                            Y = Y ^ 0.5

                            ' Y is floored at Ycrit, and -1 is recorded in
                            ' Results(condition).Ycrit. A Y above Ycrit leaves that field
                            ' untouched.
                            If Y <= Ycrit Then
                                Y = Ycrit
                                Results(m_Condition).Ycrit = -1
                            End If

                            If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "10.2.1", m_Condition, "Ycritical - Venturi", CStr(Ycrit))
                            If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "9.2.1", m_Condition, "Y - Venturi", CStr(Y))
                        End If

                    Case "Gemini"

                        Dim BetaFObject As LE_Calc_BetaF
                        BetaFObject = New LE_Calc_BetaF(m_Condition)

                        Dim BetaF As Single
                        BetaF = BetaFObject.BetaF

                        Dim kObject As LE_Calc_k_IsentropicExp
                        kObject = New LE_Calc_k_IsentropicExp(m_Condition)

                        Dim DP As Single
                        Dim k As Single
                        Dim Pfa As Single

                        k = kObject.k
                        ' Gemini takes m_Hw in DP units, which C3 turns into inches of water below,
                        ' and never calls Calc_r, so m_Hw is left unchanged here.
                        DP = m_Hw
                        Dim PfaObject As LE_Calc_Pfa
                        PfaObject = New LE_Calc_Pfa(m_Condition)

                        Pfa = PfaObject.Pfa

                        ' With BetaF 0 the coefficient is 0.649, rising to 1.345 at BetaF 1. Y
                        ' falls linearly as DP grows.
                        Y = 1 - (0.649 + 0.696 * BetaF ^ 4) * (g_pwb() * DP * C3() / (1728 * Pfa * k))


                        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "9.3.1", m_Condition, "Y - Gemini", CStr(Y))

                End Select

            Case "Liquid"

                Y = 1

        End Select

        ' Any FluidMedium other than Gas, Steam or Liquid, and any gas MeterType without a Case,
        ' leaves Y at 0.
        Return Y

    End Function
    ''' <summary>
    ''' No return type is declared, so the result is an Object holding the Single r; each caller
    ''' converts it back with CSng.
    ''' </summary>
    Private Function Calc_r()

        Dim r As Single
        Dim Pfa As Single

        Select Case m_Condition
            Case Else
                ' m_Hw is converted in place, so Calc_r must run at most once per property read;
                ' each GetY branch calls it exactly once.
                m_Hw = ConvertDPtoInOfH2O(m_Hw)
                Dim PfaObject As LE_Calc_Pfa
                PfaObject = New LE_Calc_Pfa(m_Condition)

                Pfa = PfaObject.Pfa
                ' Computes r = 1 − g_pwb()·Hw/(1728·Pfa). It drops to 0 when g_pwb()·Hw equals
                ' 1728·Pfa, and GetY then returns 0.
                r = 1 - g_pwb() * m_Hw / (1728 * Pfa)
        End Select

        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "", m_Condition, "OtherDP Passed into r", CStr(m_Hw))
        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "", m_Condition, "Pfa Passed into r", CStr(Pfa))
        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "9.2.1.1", m_Condition, "r", CStr(r))

        Return r

    End Function
    Private Sub FindABC()

        Dim Dpipe As Single
        Dim Dpipe_in As Single

        Dim DObject As LE_Calc_D
        DObject = New LE_Calc_D
        Dpipe = DObject.D

        ' Millimetre diameters are divided by 25.4 before being compared with the row limits; for
        ' example, D of 101.6 mm becomes 4.
        If FormVariables.PipeUnits = "mm" Then
            Dpipe_in = CSng(Dpipe / 25.4)
        Else
            Dpipe_in = Dpipe
        End If

        Dim NonPitotPropertiesName As String

        NonPitotPropertiesName = "COIN"

        If DB.NonPitotProperties IsNot Nothing Then
            For i As Int32 = 0 To DB.NonPitotProperties.GetUpperBound(0)
                ' The first COIN row whose limits strictly bracket the diameter wins. With limits
                ' 2 and 4, a diameter of exactly 4 is excluded and a later row may match.
                If DB.NonPitotProperties(i).Name = NonPitotPropertiesName And Dpipe_in > DB.NonPitotProperties(i).Limit_Dmin_Factor And Dpipe_in < DB.NonPitotProperties(i).Limit_Dmax_Factor Then
                    m_ABC_A = DB.NonPitotProperties(i).Y_A
                    m_ABC_B = DB.NonPitotProperties(i).Y_B
                    m_ABC_C = DB.NonPitotProperties(i).Y_C
                    Exit For
                End If
            Next
        End If

        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "Constants Y_A", m_Condition, NonPitotPropertiesName, CStr(m_ABC_A))
        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "Constants Y_B", m_Condition, NonPitotPropertiesName, CStr(m_ABC_B))
        If DEBUGFLAG Then Results.DebugListAdd("Y_OtherDP", "Constants Y_C", m_Condition, NonPitotPropertiesName, CStr(m_ABC_C))

    End Sub

End Class
