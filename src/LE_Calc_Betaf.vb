' Computes the flowing beta ratio for one condition and caches it in Results(condition).Betaf.
' Results.h receives the coin height found along the way. Calculate_Betaf branches on
' FormVariables.MeterType. Most branches derive beta directly from the flowing diameters that
' LE_Calc_df_orifice and LE_Calc_Df_Pipe produce. The exact-sizing branch iterates instead: a
' discharge-coefficient loop, which uses constants that FindABC looks up by meter series and pipe
' size, wraps a loop that refines Kp. Get_hf supplies the orifice height for the coin wedge
' branch. The shared counter Results.CallTotal caps the work, as in the other calculators.
Option Explicit On
Option Strict On

Public Class LE_Calc_Betaf
    ''' <summary>
    ''' m_h is set only inside Get_hf for a recognised coin MeterBeta; otherwise it stays 0 and is
    ''' still copied to Results.h.
    ''' </summary>
    Private m_Betaf, m_h As Single
    Private m_Condition As Condition
    ''' <summary>
    ''' Discharge coefficient constants filled by FindABC; if no table row matches, they keep their
    ''' previous values, which are 0 on a fresh instance.
    ''' </summary>
    Private m_A, m_B, m_C As Single
    Private m_CD As Single
#Region " CTOR  "
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then Exit Sub
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("Betaf New" & vbTab & CInt(m_Condition))
        ' Only the first successful computation per condition fills the cache. Results.h is a
        ' single shared value, so the last condition computed decides it.
        If Results(m_Condition).Betaf = 0 Then
            Calculate_Betaf()
            Results(m_Condition).Betaf = m_Betaf
            Results.h = m_h
        End If
    End Sub

#End Region
#Region "PROPERTIES"
    Public ReadOnly Property Betaf() As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("Betaf PROPERTY")
            ' The getter never computes; it returns whatever the constructor cached, or 0 if the
            ' counter limit was already passed.
            Return Results(m_Condition).Betaf
        End Get
    End Property
#End Region
#Region "FUNCTIONS"
    Private Sub Calculate_Betaf()
        '*******************************************************************************
        ' This function calculates the flowing plate bore.
        '*******************************************************************************
        Select Case FormVariables.MeterType
            Case "Venturi"
                ' 3.5.1.1
                Dim p_df_Orifice = (New LE_Calc_df_orifice(m_Condition)).df
                Dim p_Df_Pipe = (New LE_Calc_Df_Pipe(m_Condition)).Df
                ' Beta is the plain diameter ratio d/D; for example, d = 2 and D = 4 give 0.5.
                m_Betaf = p_df_Orifice / p_Df_Pipe
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.1", m_Condition, "Venturi Flowing Beta", CStr(m_Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.1", m_Condition, "df_Orifice", CStr(p_df_Orifice))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.1", m_Condition, "Df Pipe", CStr(p_Df_Pipe))
            Case "Pitot Tube"
                ' 3.5.3
                Dim p_Df_Pipe = (New LE_Calc_Df_Pipe(m_Condition)).Df
                Dim p_df_Orifice = (New LE_Calc_df_orifice(m_Condition)).df
                Dim mC6 = C6()
                ' Beta = √(4/π · d / (D·C6)); the order of the Df and df calls differs from the
                ' Venturi branch but uses the same inputs.
                m_Betaf = CSng(Math.Sqrt(4 / Math.PI * (p_df_Orifice / (p_Df_Pipe * mC6))))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.3", m_Condition, "Pitot / Ellipse Flowing Beta", CStr(m_Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.3", m_Condition, "daf", CStr(p_df_Orifice))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.3", m_Condition, "Df", CStr(p_Df_Pipe))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.3", m_Condition, "mC6", CStr(mC6))
            Case "Coin Segmented Wedge"
                ' 3.5.2 - (EQ 16)
                Dim p_Df_Pipe = (New LE_Calc_Df_Pipe(m_Condition)).Df
                Dim mhf As Single = Get_hf() ' Get height
                Dim Rwf As Single
                ' Rwf is the relative wedge height. The flowing beta below is √((acos(1−2R) −
                ' 2(1−2R)·√(R−R²)) / π); for R = 0.5, acos(0) = π/2 and the second term vanishes,
                ' so beta = √0.5 ≈ 0.707.
                Rwf = mhf / p_Df_Pipe
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.2.1", m_Condition, "Rwf", CStr(Rwf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.2.1", m_Condition, "hf", CStr(mhf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.2.1", m_Condition, "Df", CStr(p_Df_Pipe))
                If DEBUGFLAG Then Results.DebugListAddSpace()
                ' FINALLY - FlowingBore
                m_Betaf = CSng(Math.Sqrt(1.0 / Math.PI * (Math.Acos(1 - (2 * Rwf)) - _
                    (2 * (1 - (2 * Rwf)) * Math.Sqrt(Rwf - Rwf ^ 2.0)))))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.2.3", m_Condition, "Coin Flowing Beta", CStr(m_Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.2.3", m_Condition, "Coin Flowing Beta", CStr(m_Betaf))
            Case "Venturi Exact Sizing", "Coin Exact Sizing"
                ' Both exact-sizing meters solve for beta iteratively from a Kp value, since CD
                ' depends on beta and beta depends on CD and Kp.
                Dim KpCalc As New LE_Calc_Kp(m_Condition)
                Dim KpCurrent = KpCalc(0) 'kp_Initial
                Dim Differance As Single 'Percent Difference between iterations
                Dim Differance_betaf As Single 'Percent Difference between iterations
                Dim Differance_Outer As Single 'Percent Difference between outer iterations
                Dim CD As Single 'Discharge coefficient CD = A - B*Betaf^C from the current beta
                Dim K As Integer
                Dim i As Integer
                ' FindABC must run before CD is used, because it sets m_A, m_B and m_C; if they
                ' stay 0, CD is 0 and the initial beta becomes (Kp²/Kp²)^0.25 = 1.
                FindABC()
                ' 3.5.1.2
                m_CD = m_A
                ' This inverts Kp = CD·β²/√(1−β⁴); for example, Kp = 1 and CD = 1 give β =
                ' 0.5^0.25 ≈ 0.841.
                m_Betaf = CSng(((KpCurrent ^ 2) / ((m_CD ^ 2) + (KpCurrent ^ 2))) ^ 0.25) 'for nonpitot tubes (initial guess)
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "Betaf - Initial", CStr(m_Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "Kp", CStr(KpCurrent))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "m_CD", CStr(m_CD))
                If DEBUGFLAG Then Results.DebugListAddSpace()
                Dim BetafCorrected As Single ' the value to check with

                For K = 1 To 20
                    ' Each pass recomputes CD from the current beta, then applies the same inverse
                    ' relation as the initial guess, rewritten as 1/((CD/Kp)²+1)^0.25.
                    CD = CSng(m_A - (m_B * (m_Betaf ^ m_C)))

                    ' next equation 3.5.1.2
                    BetafCorrected = CSng(1 / (((CD / KpCurrent) ^ 2 + 1) ^ 0.25))
                    'get % difference using betaf
                    Differance_betaf = Math.Abs(BetafCorrected - m_Betaf) / m_Betaf * 100.0F '% Difference

                    ' Beta is replaced before the convergence test, so a later exit keeps the
                    ' newest value.
                    m_Betaf = BetafCorrected

                    If DEBUGFLAG Then Results.DebugListAdd("Betaf", "", m_Condition, "Betaf, CD iteration", CStr(m_Betaf))

                    ' exit condition.
                    If Differance_betaf < 0.00001 Then
                        If DEBUGFLAG Then Results.DebugListAdd("Betaf", "", m_Condition, "Betaf, CD iteration complete", CStr(m_Betaf))

                        'inner and outer loop to caculate y and kp until they converge
                        ' Betaf / yi, Kp*y, and y 
                        ' KpCurrent = kp for initial guess
                        ' BetafCorrected = the last betaf value, m_Co
                        Dim KpCorrected As Single 'the current value of Kp

                        Dim BetafFinished As Single ' the finished value of betaf (top of loop)

                        ' The beta at entry is kept so the outer check can compare it with the
                        ' beta after Kp has been refined.
                        BetafFinished = BetafCorrected ' what it is ending at.
                        Dim Differance_Kp As Single 'Percent Difference between iterations

                        For i = 1 To 20
                            ' Only Norm recomputes Kp from the current beta; Min and Max reuse
                            ' Results.KpFinal, which is the value the most recent run stored
                            ' below.
                            If m_Condition = Condition.Norm Then
                                KpCorrected = KpCalc(m_Betaf)
                            Else
                                KpCorrected = Results.KpFinal
                            End If
                            ' equation 3.5.1.2
                            ' KpCorrected = Kp ,  CD = (A-(B*(m_Betaf ^ C)))
                            BetafCorrected = CSng(1 / (((CD / KpCorrected) ^ 2 + 1) ^ 0.25))

                            ' The Kp loop stops as divergent when the percent change is not
                            ' smaller than the last recorded change, or is not a valid number. The
                            ' CD term stays fixed here and only Kp moves.
                            Differance_Kp = Math.Abs(BetafCorrected - m_Betaf) / m_Betaf * 100.0F
                            m_Betaf = BetafCorrected

                            'exit tesing if condition.
                            If Differance_Kp < 0.00001 Then
                                Exit For
                            ElseIf (Differance > 0 And Differance_Kp >= Differance) Or Not IsValidNumber(Differance_Kp) Then
                                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "", m_Condition, "Kp/Y iteration FAIL", CStr(0))
                                Exit For
                            Else
                                ' Differance is declared outside both loops and never reset, so
                                ' the divergence test compares against the last recorded change
                                ' even across outer passes; its starting 0 keeps the first pass
                                ' from counting as divergent.
                                Differance = Differance_Kp
                            End If
                        Next i

                        ' If the inner loop ended without running, KpCorrected keeps its earlier
                        ' value, which is 0 on the first pass.
                        KpCurrent = KpCorrected ' last y*Kp

                        Results.KpFinal = KpCurrent
                        ' A NaN Kp ends the outer loop at once, leaving beta as it stands.
                        If Single.IsNaN(KpCurrent) Then
                            Exit For
                        End If

                        ' The outer loop converges when one round of Kp refinement moves beta by
                        ' less than 0.00001 percent; otherwise the next K pass recomputes CD from
                        ' the new beta.
                        Differance_Kp = Math.Abs(BetafCorrected - BetafFinished) / BetafFinished * 100.0F '% Difference
                        If Differance_Kp < 0.00001 Then
                            Results.KpFinal = KpCurrent
                            Exit For ' FLOW IS FINISHED
                        ElseIf (Differance_Outer > 0 And Differance_Kp >= Differance_Outer) Or Not IsValidNumber(Differance_Kp) Then
                            If DEBUGFLAG Then Results.DebugListAdd("Betaf", "", m_Condition, "Betaf iteration FAIL", CStr(0))
                            Exit For
                        Else
                            Differance_Outer = Differance_Kp
                        End If
                    End If
                Next K
                ' A For counter that runs to completion ends at 21, so a value above 20 means the
                ' loop used all its passes without an Exit For; an inner loop that never ran
                ' leaves i at 0.
                If i > 20 Then
                    If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "Betaf, Kp/Y iteration - Failed", CStr(m_Betaf))
                End If
                If K > 20 Then
                    If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "Betaf, CD iteration - Failed", CStr(m_Betaf))
                End If
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.1.2", m_Condition, "Betaf - Last Iteration", CStr(m_Betaf))
            Case "Gemini"
                ' 3.5.4.1 (EQ 23)
                Dim p_Df_Pipe = (New LE_Calc_Df_Pipe(m_Condition)).Df
                Dim p_df_Orifice = (New LE_Calc_df_orifice(m_Condition)).df
                ' Beta = √(1 − rgf²); for example, rgf = 0.6 gives √0.64 = 0.8. An rgf above 1
                ' makes the root NaN.
                Dim rgf As Single = p_df_Orifice / p_Df_Pipe
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.4.1", m_Condition, "Rgf", CStr(rgf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.4.1", m_Condition, "dgf", CStr(p_df_Orifice))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.4.1", m_Condition, "Df", CStr(p_Df_Pipe))
                If DEBUGFLAG Then Results.DebugListAddSpace()
                ' FINALLY - FlowingBore
                m_Betaf = CSng(Math.Sqrt(1.0 - rgf ^ 2))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.4.3", m_Condition, "Gemini Flowing Beta", CStr(m_Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("Betaf", "3.5.4.3", m_Condition, "Rgf", CStr(rgf))
        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub
    ''' <summary>
    ''' Chooses the CD constants for the meter series and the pipe diameter expressed in inches.
    ''' </summary>
    Private Sub FindABC()
        Dim meter_Components As String = ""
        Dim m_DPipe = (New LE_Calc_D()).D ' use custom D, pitfall2 only D pipe that equals Dmeter in V2.0
        Dim DInch As Single
        ' Only "mm" is converted; any other unit is taken as inches. For example, 101.6 mm gives 4
        ' inches.
        If FormVariables.PipeUnits = "mm" Then
            DInch = CSng(m_DPipe / 25.4) ' 2.42   ' 1 inch = 25.4 mm
        Else
            DInch = m_DPipe  ' LET D BE D if INCHES chosen
        End If
        ' An unlisted series leaves meter_Components empty, so no table row can match.
        Select Case FormVariables.MeterSeries
            Case "Low Loss (V/LPL)"
                meter_Components = "LPL"
            Case "Classical (SSL)"
                meter_Components = "SSL"
            Case "Nozzle (SSM)"
                meter_Components = "SSM"
            Case "Standard"
                meter_Components = "COIN"
            Case "Remote Seals"
                meter_Components = "COIN"
            Case "Gemini"
                meter_Components = "Gemini"
        End Select
        If DB.NonPitotProperties IsNot Nothing Then
            For i As Integer = 0 To DB.NonPitotProperties.GetUpperBound(0)
                ' The first row whose name matches and whose limits strictly contain DInch wins; a
                ' diameter exactly on a limit matches neither neighbouring row.
                If DB.NonPitotProperties(i).Name = meter_Components And DInch > DB.NonPitotProperties(i).Limit_Dmin_Factor And DInch < DB.NonPitotProperties(i).Limit_Dmax_Factor Then
                    m_A = DB.NonPitotProperties(i).Cd_A
                    m_B = DB.NonPitotProperties(i).Cd_B
                    m_C = DB.NonPitotProperties(i).Cd_C
                    Exit For
                End If
            Next
        End If

        If DEBUGFLAG Then Results.DebugListAdd("Betaf", "Constants Cd_A", m_Condition, meter_Components, CStr(m_A))
        If DEBUGFLAG Then Results.DebugListAdd("Betaf", "Constants Cd_B", m_Condition, meter_Components, CStr(m_B))
        If DEBUGFLAG Then Results.DebugListAdd("Betaf", "Constants Cd_C", m_Condition, meter_Components, CStr(m_C))
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub
    ''' <summary>
    ''' Returns the flowing orifice height and, for the coin wedge type, stores the unscaled height
    ''' in m_h.
    ''' </summary>
    Private Function Get_hf() As Single
        Dim hf As Single
        Dim m_Df_Pipe = (New LE_Calc_Df_Pipe(m_Condition)).Df
        Select Case FormVariables.MeterType
            Case "Coin Segmented Wedge"
                ' 3.2.2.1
                ' the orifice height
                Dim m_Fa = (New LE_Calc_Fa(m_Condition))
                Dim FaD_Pipe = CSng(m_Fa.FaD_Pipe)
                Dim Fad_Primary = CSng(m_Fa.Fad_Primary)
                Dim m_D = (New LE_Calc_D()).D
                ' h is the coin's R factor times D; for example, Coin-3 with D = 10 gives h = 4.
                ' An unlisted MeterBeta leaves m_h unchanged.
                Select Case FormVariables.MeterBeta
                    Case "Coin-1 (R=0.2)"
                        m_h = CSng(0.2 * m_D)
                    Case "Coin-2 (R=0.3)"
                        m_h = CSng(0.3 * m_D)
                    Case "Coin-3 (R=0.4)"
                        m_h = CSng(0.4 * m_D)
                    Case "Coin-4 (R=0.5)"
                        m_h = CSng(0.5 * m_D)
                    Case "Coin-5 (R=0.6)"
                        m_h = CSng(0.6 * m_D)
                    Case "Coin-6 (R=0.7)"
                        m_h = CSng(0.7 * m_D)
                End Select
                ' hf = Df − √(2·Fad² − FaD²)·(D − h). The root is NaN when 2·Fad² < FaD².
                hf = CSng(m_Df_Pipe - (Math.Sqrt(2 * (Fad_Primary ^ 2) - (FaD_Pipe ^ 2)) * (m_D - m_h)))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(FaD_Pipe))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(m_D))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", Condition.None, "h - Coin Height", CStr(m_h))
            Case "Coin Exact Sizing"
                ' 3.2.2.2 - Eq 12
                Dim mRwf As Single
                hf = mRwf * m_Df_Pipe
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "hf - Coin orifice height - exact sizing", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "Rwf", CStr(mRwf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "Df", CStr(m_Df_Pipe))
        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()
        ' A meter type not handled above returns 0.
        Return hf
    End Function
#End Region
End Class
