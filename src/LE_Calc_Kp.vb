''' <summary>
''' Works out the flow coefficient Kp for one flowing condition and keeps it in the shared Results
''' store, so later instances for that condition reuse it. The constructor does the work. The
''' default property returns the stored value, and for the Norm condition with a nonzero beta it
''' first recomputes through the exact-sizing iteration path. Kp comes from one of several routes
''' chosen by FormVariables settings: a calibrated constant; table coefficients from DB feeding a
''' discharge-coefficient or pitot formula; or a ratio built from the N, Df, Y, C and density-factor
''' calculators. Every entry increments Results.CallTotal and gives up once it passes
''' CallTotalLimit.
''' </summary>
Public Class LE_Calc_Kp

    ''' <summary>
    ''' Holds the working result, which reaches Results only after validation in the constructor or
    ''' after the iteration in the property.
    ''' </summary>
    Private m_Kp As Single
    Private m_Condition As Condition
    ''' <summary>
    ''' Set only by the default property, just before Calculate_Kp_Iteration reads it for Y.
    ''' </summary>
    Private m_Betaf As Single
    ''' <summary>
    ''' CD_A to CD_C come from the first matching NonPitotProperties row; a fresh instance leaves
    ''' them 0 when no row matches.
    ''' </summary>
    Private m_CD_A As Single
    Private m_CD_B As Single
    Private m_CD_C As Single
    Private m_CD As Single

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        ' Condition.None leaves Results and the call counter untouched, with m_Kp still 0.
        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1

        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then Results.DebugAddEqOrder("Kp New" & vbTab & m_Condition)

        ' A stored nonzero Kp counts as already calculated. A stored 0 means not yet done, so a
        ' genuine zero result is recomputed by every new instance.
        If Results(m_Condition).Kp <> 0 Then Exit Sub

        Calculate_Kp()

        ' NaN or infinity is stored as 0, which the check above then treats as uncalculated.
        If Not IsValidNumber(m_Kp) Then m_Kp = 0

        Results(m_Condition).Kp = m_Kp

    End Sub

    Default Public ReadOnly Property Kp(ByVal NewBetaf As Single) As Single
        Get

            Results.CallTotal += 1

            ' Exit Property here returns the Single default of 0, not the stored value.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("Kp PROPERTY")

            ' Only the Norm condition recomputes; other conditions and a zero beta just return
            ' what the constructor stored.
            If NewBetaf <> 0 And m_Condition = Condition.Norm Then
                m_Betaf = NewBetaf
                Calculate_Kp_Iteration()
                Results(m_Condition).Kp = m_Kp
            End If

            Return Results(m_Condition).Kp

        End Get
    End Property

    Private Sub Calculate_Kp()

        ' A calibrated calculation skips every formula and takes EllenixK as Kp.
        If FormVariables.CalibratedCalc Then
            m_Kp = FormVariables.EllenixK
            Exit Sub
        End If

        ' A CalcType outside the three cases below leaves m_Kp at 0.
        Select Case FormVariables.CalcType

            Case "Standard"

                Select Case FormVariables.MeterType

                    Case "Venturi", "Coin Segmented Wedge", "Gemini"

                        Dim Betaf As Single = New LE_Calc_Betaf(m_Condition).Betaf
                        ' For example, with Betaf 0.5, Betaf^4 is 0.0625 and E is 1/sqrt(0.9375),
                        ' about 1.0328.
                        Dim E As Single = 1 / System.Math.Sqrt(1 - (Betaf ^ 4))
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1.1", m_Condition, "E", E)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1.1", m_Condition, "Betaf", Betaf)
                        GetCD()
                        ' With CD 0.98 and Betaf 0.5, Kp is 0.98 × 0.25 × 1.0328, about 0.253.
                        m_Kp = m_CD * Betaf ^ 2 * E

                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1", m_Condition, "Kp - Venturi/Coin", m_Kp)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1", m_Condition, "CD", m_CD)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1", m_Condition, "Betaf", Betaf)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.1", m_Condition, "E", E)

                    Case "Pitot Tube"

                        Dim Betaf As Single = New LE_Calc_Betaf(m_Condition).Betaf

                        Dim PitotType As String = ""
                        Dim PitotSize As String = ""

                        Dim D As Single = New LE_Calc_D().D
                        Dim D_in As Single
                        If FormVariables.PipeUnits = "mm" Then
                            D_in = D / 25.4
                        Else
                            D_in = D
                        End If

                        ' An unlisted series leaves PitotType empty, so no table row matches, Kp_A
                        ' and Kp_B stay 0, and the formula below gives Kp = 1.
                        Select Case FormVariables.MeterSeries
                            Case "Ellipse" : PitotType = "ELLIPSE"
                            Case "Round" : PitotType = "ANNULAR"
                            Case "AYR / ARYSS" : PitotType = "ELLIPSE"
                        End Select

                        Select Case FormVariables.MeterSensorSize
                            Case "1/2"" (12mm)" : PitotSize = "s1/2"
                            Case "7/8"" (22mm)" : PitotSize = "s7/8"
                            Case "1 1/4"" (32mm)"
                                ' AYR / ARYSS 1 1/4" sensors switch to the AYR2 row at nominal
                                ' sizes of at least 10 in or 250 mm. A non-numeric nominal size
                                ' keeps AYR1, and other pipe units leave the limit at 0, so any
                                ' non-negative numeric size picks AYR2.
                                If FormVariables.MeterSeries = "AYR / ARYSS" Then
                                    Dim Ayr_Ayrss_Application_limit As Single
                                    Select Case FormVariables.PipeUnits
                                        Case "in"
                                            Ayr_Ayrss_Application_limit = 10
                                        Case "mm"
                                            Ayr_Ayrss_Application_limit = 250
                                    End Select
                                    PitotSize = "AYR1"
                                    If IsNumeric(FormVariables.PipeNominalSize) Then
                                        If CType(FormVariables.PipeNominalSize, Double) >= Ayr_Ayrss_Application_limit Then
                                            PitotSize = "AYR2"
                                        Else
                                            PitotSize = "AYR1"
                                        End If
                                    End If
                                Else
                                    PitotSize = "s1 1/4"
                                End If

                            Case "2 1/4"" (57mm)" : PitotSize = "s2 1/4"
                            Case "5/16"" (8mm)" : PitotSize = "s5/16"
                            Case "3/8"" (9mm)" : PitotSize = "s3/8"
                            Case "1"" (25mm)" : PitotSize = "s1"
                        End Select

                        Dim Kp_A As Single
                        Dim Kp_B As Single
                        ' The first row whose Type and Size both match supplies the coefficients.
                        If DB.PitotProperties Is Nothing = False Then
                            For i = 0 To DB.PitotProperties.GetUpperBound(0)
                                If PitotType = DB.PitotProperties(i).Type And PitotSize = DB.PitotProperties(i).Size Then
                                    Kp_A = DB.PitotProperties(i).Kp_A
                                    Kp_B = DB.PitotProperties(i).Kp_B
                                    Exit For
                                End If
                            Next
                        End If

                        ' With Kp_A 0.1, Kp_B 0.5 and Betaf 0.5: 1 − 0.025 = 0.975, and 1 + 0.5 ×
                        ' 0.950625 = 1.4753 has a square root of about 1.2146, so Kp ≈ 0.803.
                        m_Kp = (1 - Kp_A * Betaf ^ 2) / System.Math.Sqrt(1 + Kp_B * (1 - Kp_A * Betaf ^ 2) ^ 2)

                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.1", m_Condition, "Kp - Pitot Tube", m_Kp)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.1", m_Condition, "KpA - Pitot Tube", Kp_A)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.1", m_Condition, "KpB - Pitot Tube", Kp_B)
                        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.1", m_Condition, "Betaf", Betaf)

                End Select

            Case "Other DP"
                m_Kp = FormVariables.EllenixK
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "Info", m_Condition, "Kp - Other DP", m_Kp)

            Case "Venturi Exact Sizing"

                ' Exact sizing always draws its inputs from the Norm condition, whatever
                ' m_Condition is, and evaluates Y and C at an argument of 0.
                Dim N As Single = New LE_Calc_N(Condition.Norm).N
                Dim Df As Single = New LE_Calc_Df_Pipe(Condition.Norm).Df
                Dim Y As Single = (New LE_Calc_Y(Condition.Norm)).Y(0)
                Dim C As Single = (New LE_Calc_C(Condition.Norm)).C(0)
                Dim DensityFactor As Single = New LE_Calc_DensityFactor(Condition.Norm).DensityFactor

                ' Kp = C / (N · Df² · Y · DensityFactor); the property path later repeats this
                ' with Y taken at the current beta.
                m_Kp = C / (N * (Df ^ 2) * Y * DensityFactor)

                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "Kp - Venturi/Coin - Exact Sizing", m_Kp)
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "C", C)
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "N", N)
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "Df", Df)
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "Y", Y)
                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "Density Factor", DensityFactor)

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Sub Calculate_Kp_Iteration() 'Iteration loop - in exact sizing, N, Df, Y and C are determined using norm condition

        ' The branch is chosen by MeterType here, unlike the initial calculation, which chooses
        ' exact sizing by CalcType. Any other meter type leaves m_Kp unchanged.
        Select Case FormVariables.MeterType

            Case "Coin Exact Sizing", "Venturi Exact Sizing", "Gemini"

                Dim N As Single = New LE_Calc_N(Condition.Norm).N
                Dim Df As Single = New LE_Calc_Df_Pipe(Condition.Norm).Df

                ' Only Y follows the new beta; C is still evaluated at 0.
                Dim Y As Single = (New LE_Calc_Y(Condition.Norm)).Y(m_Betaf)
                Dim C As Single = (New LE_Calc_C(Condition.Norm)).C(0)
                Dim DensityFactor As Single = New LE_Calc_DensityFactor(Condition.Norm).DensityFactor

                m_Kp = C / (N * (Df ^ 2) * Y * DensityFactor)

                If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.1.2", m_Condition, "Kp - Iteration Venturi/Coin, Exact Sizing", m_Kp)

        End Select


    End Sub

    ''' <summary>
    ''' Builds the discharge coefficient as CD = A − B · Betaf^C, taking A, B and C from the table
    ''' row named after the meter series.
    ''' </summary>
    Private Sub GetCD()

        Dim D As LE_Calc_D = New LE_Calc_D()
        Dim Dpipe As Single = D.D
        Dim Dpipe_in As Single
        If FormVariables.PipeUnits = "mm" Then
            Dpipe_in = Dpipe / 25.4
        Else
            Dpipe_in = Dpipe
        End If

        Dim NonPitotPropertiesName As String = ""

        ' An unlisted series leaves the name empty, so the table row lookup matches nothing unless
        ' a row has an empty name.
        Select Case FormVariables.MeterSeries
            Case "Low Loss (V/LPL)" : NonPitotPropertiesName = "LPL"
            Case "Classical (SSL)" : NonPitotPropertiesName = "SSL"
            Case "Nozzle (SSM)" : NonPitotPropertiesName = "SSM"
            Case "Standard" : NonPitotPropertiesName = "COIN"
            Case "Remote Seals" : NonPitotPropertiesName = "COIN"
            Case "CV" : NonPitotPropertiesName = "CV"
            Case "V-Brass" : NonPitotPropertiesName = "V Brass"
            Case "Gemini" : NonPitotPropertiesName = "Gemini"
        End Select

        If DB.NonPitotProperties Is Nothing = False Then
            For i = 0 To DB.NonPitotProperties.GetUpperBound(0)
                If DB.NonPitotProperties(i).Name = NonPitotPropertiesName Then
                    m_CD_A = DB.NonPitotProperties(i).Cd_A
                    m_CD_B = DB.NonPitotProperties(i).Cd_B
                    m_CD_C = DB.NonPitotProperties(i).Cd_C
                    Exit For
                End If
            Next
        End If

        Dim Betaf As LE_Calc_Betaf = New LE_Calc_Betaf(m_Condition)
        Dim Betaf_Num As Single = Betaf.Betaf

        ' With A 0.99, B 0.1, C 2 and Betaf 0.5, CD = 0.99 − 0.1 × 0.25 = 0.965.
        m_CD = (m_CD_A - (m_CD_B * (Betaf_Num ^ m_CD_C)))

        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.2", m_Condition, "CD", m_CD)
        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.2", m_Condition, "A : " & NonPitotPropertiesName, m_CD_A)
        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.2", m_Condition, "B : " & NonPitotPropertiesName, m_CD_B)
        If DEBUGFLAG Then Results.DebugListAdd("Kp", "4.3.2", m_Condition, "C : " & NonPitotPropertiesName, m_CD_C)

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub


End Class
