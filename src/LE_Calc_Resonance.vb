''' <summary>
''' Computes, for one flowing condition, a low and a high flow rate at which the inserted sensor may
''' resonate, and stores both in the shared results table row for that condition. The constructor
''' runs the calculation only when that row holds no nonzero low value yet. Later instances
''' therefore reuse the stored figures, and the two properties read the table rather than this
''' object's fields. Calculate_Resonance first gets the sensor's stiffness and length factors
''' through GetPitotProperties, then the material's modulus at the flowing temperature and its
''' density. From these it forms two velocities and converts them to rates with the equation group
''' chosen by FindEquation. The constructor and both properties bump a shared call counter and stop
''' once it passes its limit.
''' </summary>
Public Class LE_Calc_Resonance

    ''' <summary>
    ''' Effective span used in both velocity formulas: the pipe diameter or duct height scaled by
    ''' C6, minus the sensor length factor. It is copied to Results.L after a fresh calculation.
    ''' </summary>
    Private m_L As Single
    ''' <summary>
    ''' Selects the results table row this object reads and writes, and which temperature and
    ''' compressibility inputs are used.
    ''' </summary>
    Private m_Condition As modPublic.Condition

    ''' <summary>
    ''' Low and high rates set by Calculate_Resonance. They stay 0 when FindEquation returns a
    ''' number outside the three handled groups.
    ''' </summary>
    Private m_Vres_low As Single
    Private m_Vres_high As Single

    Private m_TbR As Single ' base temp in degrees rankine
    Private m_Tf As Single ' Flowing temperature degrees rankine
    Private m_Zf As Single ' Compressibility at flowing conditions Zf
    ''' <summary>
    ''' Stiffness factor from the matched pitot properties row, picked by single or double support.
    ''' It stays 0 when no row matches or the support value is neither.
    ''' </summary>
    Private m_K As Single
    ''' <summary>
    ''' Length factor from the same row, subtracted from the span. It stays 0 if no row matched.
    ''' </summary>
    Private m_FL As Single

    Public Sub New(ByVal FlowingCondition As modPublic.Condition)
        m_Condition = FlowingCondition

        ' No need to calculate if there is no such condition
        If m_Condition = modPublic.Condition.None Then
            Exit Sub
        End If
        ' The shared counter caps the total number of calculation calls. Once past CallTotalLimit,
        ' the constructor returns without computing or storing anything.
        modPublic.Results.CallTotal += 1
        If modPublic.Results.CallTotal > modPublic.Results.CallTotalLimit Then
            Exit Sub
        End If

        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugAddEqOrder("Resonance New" & vbTab & m_Condition)

        ' A nonzero stored low value marks this condition as already computed, so nothing is
        ' recalculated. A result of 0 is never treated as cached and is recomputed by each new
        ' instance, for instance when no pitot row matched and K is 0.
        If modPublic.Results(m_Condition).ResonanceLow <> 0 Then

        Else

            ' Must run before the stores below, since it fills m_Vres_low, m_Vres_high and m_L.
            Calculate_Resonance()
            ' Save values to results table, these are class level variables
            modPublic.Results(m_Condition).ResonanceLow = m_Vres_low
            modPublic.Results(m_Condition).ResonanceHigh = m_Vres_high

            ' Overall vars ---------------------------
            modPublic.Results.L = m_L

        End If
    End Sub


    Public ReadOnly Property ResonanceLow() As Single
        Get
            ' Past the call limit, Exit Property returns the Single default, 0, instead of the
            ' stored value.
            modPublic.Results.CallTotal += 1

            If modPublic.Results.CallTotal > modPublic.Results.CallTotalLimit Then
                Exit Property
            End If
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugAddEqOrder("Resonance PROPERTY")
            ' Reads the table rather than m_Vres_low, so an instance that skipped the calculation
            ' because a value was cached still reports it.
            Return modPublic.Results(m_Condition).ResonanceLow
        End Get
    End Property
    Public ReadOnly Property ResonanceHigh() As Single
        Get
            modPublic.Results.CallTotal += 1

            If modPublic.Results.CallTotal > modPublic.Results.CallTotalLimit Then
                Exit Property
            End If
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugAddEqOrder("Resonance PROPERTY")
            Return modPublic.Results(m_Condition).ResonanceHigh
        End Get
    End Property

    ''' <summary>
    ''' The steps depend on each other in order: diameters and constants, material properties,
    ''' temperature, pitot factors, span, modulus, the two velocities, and finally conversion to
    ''' rates.
    ''' </summary>
    Private Sub Calculate_Resonance()
        Dim Df As Single
        Dim da As Single
        Dim Af As Single

        ' chapter 8.3.1
        Dim Emtl As Single

        Dim Tf1 As Single

        Dim Density As Single
        Dim Nreso As Single

        Dim Vres1 As Single
        Dim Vres2 As Single

        Dim C1 As Single
        Dim C2 As Single

        Dim C4 As Single
        Dim C6 As Single

        Dim Pfa1 As Single
        Dim Pba1 As Single
        Dim Zb1 As Single

        Dim Densityf As Single
        Dim Am As Single


        ' da comes from the orifice calculation and Df from the pipe calculation, both for the
        ' same condition. da also scales both velocities below.
        Dim DafOrifice As New LE_Calc_df_orifice(m_Condition)
        da = DafOrifice.df
        Dim DfPipe As New LE_Calc_Df_Pipe(m_Condition)
        Df = DfPipe.Df

        C1 = mod_C_conversions.C1
        C2 = mod_C_conversions.C2

        C4 = mod_C_conversions.C4
        C6 = mod_C_conversions.C6


        ' The material must be set before the modulus coefficients and density are read, because
        ' those getters answer for the currently selected material.
        DB.PipeTable.Material = modPublic.FormVariables.PrimaryMaterial

        Dim ModulusA As Single = DB.PipeTable.GetModulusA
        Dim ModulusB As Single = DB.PipeTable.GetModulusB
        Dim ModulusC As Single = DB.PipeTable.GetModulusC
        Dim ModulusD As Single = DB.PipeTable.GetModulusD
        Dim ModulusE As Single = DB.PipeTable.GetModulusE

        ' Temperature in Rankine for this condition. T gives 0 for a condition other than Min,
        ' Norm or Max, but the constructor has already returned for None.
        Tf1 = T()

        ' Fills m_K and m_FL, which the span and velocity formulas below depend on, so it must
        ' come before them.
        GetPitotProperties()

        If modPublic.FormVariables.PipeStyle = "Duct" Then
            ' Duct span uses the duct height only; the width enters only the area.
            m_L = modPublic.FormVariables.DuctH * C6 - m_FL
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.2", m_Condition, "L Duct", m_L)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.2", m_Condition, "Duct height", modPublic.FormVariables.DuctH)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.2", m_Condition, "C6", C6)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.2", m_Condition, "FL", m_FL)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()

            Af = modPublic.FormVariables.DuctH * modPublic.FormVariables.DuctW - (Df * da)

            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.4", m_Condition, "Af Duct", Af)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.4", m_Condition, "Duct height", modPublic.FormVariables.DuctH)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.4", m_Condition, "Duct width", modPublic.FormVariables.DuctW)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.4", m_Condition, "Df", Df)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.4", m_Condition, "daf", da)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()

        Else
            ' Round pipe span: D from Results, scaled by C6, minus the sensor length factor.
            m_L = modPublic.Results.D * C6 - m_FL
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.1", m_Condition, "L Pipe)", m_L)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.1", m_Condition, "D", modPublic.Results.D)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.1", m_Condition, "C6", C6)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.1", m_Condition, "FL", m_FL)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()

            ' Pipe cross-section less the projected sensor area Df times da. Example: Df = 10 and
            ' da = 1 give 78.54 - 10 = 68.54.
            Af = (Math.PI * (Df ^ 2) / 4) - (Df * da)

            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.3", m_Condition, "Af pipe", Af)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.3", m_Condition, "Df", Df)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "3.6.3", m_Condition, "daf", da)
            If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()


        End If




        'calculate the modulus of elasticity of the meter tube material at a specific temperature

        Emtl = ModulusA + ModulusB * Tf1 + ModulusC * (Tf1 ^ 2) + ModulusD * (Tf1 ^ 3) + ModulusE * (Tf1 ^ 4)

        ' Emtl above is a fourth-order polynomial in the Rankine temperature, using the material
        ' coefficients A to E. For example, A = 30,000,000 and B = -1,000 with the rest 0 give
        ' 29,500,000 at Tf = 500.
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "Emtl", Emtl)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "A", ModulusA)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "B", ModulusB)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "C", ModulusC)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "D", ModulusD)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "E", ModulusE)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "8.3.1", m_Condition, "Tf", Tf1)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()


        ' Read for the material selected earlier. It divides Emtl under the square root in both
        ' velocity formulas.
        Density = DB.PipeTable.GetDensity ' in lb/inch^3

        ' 386.0886 equals the logged gc value 32.17405 times 12. Its square root is about 19.649,
        ' so Nreso comes to roughly 0.0987.
        Nreso = Math.Sqrt(386.0886F) / 199.0513105314493
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.5", m_Condition, "Nres", Nreso)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.5", m_Condition, "gc", 32.17405)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()


        ' Low velocity: 0.8 times Nreso, times K times da over L squared, times the square root of
        ' Emtl over density. Because these are floating-point values, an L of 0 yields infinity
        ' rather than raising an error.
        Vres1 = 0.8 * Nreso * (m_K * da / (m_L ^ 2)) * Math.Sqrt(Emtl / Density)

        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "V Low", Vres1)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "Nres", Nreso)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "K", m_K)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "daf", da)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "L", m_L)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "Emtl", Emtl)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.3", m_Condition, "Density", Density)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()


        ' Same term with 1.2 instead of 0.8, so the high velocity is always exactly 1.5 times the
        ' low one.
        Vres2 = 1.2 * Nreso * (m_K * da / (m_L ^ 2)) * Math.Sqrt(Emtl / Density)

        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "V high", Vres2)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "Nres", Nreso)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "K", m_K)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "daf", da)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "L", m_L)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "Emtl", Emtl)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.4", m_Condition, "Density", Density)
        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()

        ' Flowing density is used only by the first equation group, while Am is used by all three.
        Dim DensityCalc As New LE_Calc_Density(m_Condition)
        Densityf = DensityCalc.Density
        Dim AmCalc As New LE_Calc_Am(m_Condition)
        Am = AmCalc.Am

        ' Volume flow rate

        Select Case modFindEquation.FindEquation
            ' These equations multiply by flowing density and C4 as well as area, C1 and C2. The
            ' factor 60 is applied in every group.
            Case 1, 4, 9, 11, 13

                m_Vres_low = 60 * Densityf * Vres1 * Am * C1 * C2 * C4
                m_Vres_high = 60 * Densityf * Vres2 * Am * C1 * C2 * C4


                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "Vres low", m_Vres_low)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "Vres high", m_Vres_high)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "V low", Vres1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "V high", Vres2)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "Densityf", Densityf)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "Am", Am)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "C1", C1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "C2", C2)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.7", m_Condition, "C4", C4)


            ' These equations use velocity times area and the conversion constants only, without
            ' density.
            Case 2, 5, 7, 12, 14

                m_Vres_low = 60 * Vres1 * Am * C1 * C2
                m_Vres_high = 60 * Vres2 * Am * C1 * C2

                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "Vres low", m_Vres_low)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "Vres high", m_Vres_high)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "V low", Vres1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "V high", Vres2)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "Am", Am)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "C1", C1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.8", m_Condition, "C2", C2)


            Case 3, 6, 8, 10, 15
                ' Standards Cases

                Zb1 = modPublic.FormVariables.CompressibilityBase
                ' Standard cases correct the flowing rate to base conditions with three ratios:
                ' pressure Pfa/Pba, temperature TbR/Tf and compressibility Zb/Zf.
                Dim PfaCalc As New LE_Calc_Pfa(m_Condition)
                Pfa1 = PfaCalc.Pfa
                Dim PbaCalc As New LE_Calc_Pba
                Pba1 = PbaCalc.Pba
                ' Must run before the two formulas, since it sets m_TbR and m_Zf; without it both
                ' would still be 0 here.
                GetFormVariablesForStandardEqs()
                m_Vres_low = 60 * Vres1 * Am * C1 * C2 * (Pfa1 / Pba1) * (m_TbR / Tf1) * (Zb1 / m_Zf)
                m_Vres_high = 60 * Vres2 * Am * C1 * C2 * (Pfa1 / Pba1) * (m_TbR / Tf1) * (Zb1 / m_Zf)

                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Resonance (Vres low)", m_Vres_low)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Resonance (Vres high)", m_Vres_high)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "V low", Vres1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "V high", Vres2)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Am", Am)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "C1", C1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "C2", C2)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Pfa", Pfa1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Pba", Pba1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "TbR", m_TbR)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Tf", Tf1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Zb", Zb1)
                If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAdd("Resonance", "10.1.9", m_Condition, "Zf", m_Zf)
        End Select

        If modPublic.DEBUGFLAG = True Then modPublic.Results.DebugListAddSpace()


    End Sub

    ''' <summary>
    ''' Converts the form temperature of the current condition to Rankine. Any other condition
    ''' leaves the result at 0.
    ''' </summary>
    Private Function T() As Single
        Select Case m_Condition
            Case modPublic.Condition.Min
                T = modPublic.ConvertToR(modPublic.FormVariables.TemperatureMin)
            Case modPublic.Condition.Norm
                T = modPublic.ConvertToR(modPublic.FormVariables.TemperatureNorm)
            Case modPublic.Condition.Max
                T = modPublic.ConvertToR(modPublic.FormVariables.TemperatureMax)
        End Select
    End Function

    ''' <summary>
    ''' Base temperature goes to Rankine: metric input in Celsius uses 1.8 C + 491.67, so 15 C gives
    ''' 518.67. Otherwise the input is taken as Fahrenheit plus 459.67, so 60 F gives 519.67. It
    ''' then picks the flowing compressibility for the condition.
    ''' </summary>
    Private Sub GetFormVariablesForStandardEqs()
        If modPublic.FormVariables.BaseUnitSelection = "Metric" Then
            m_TbR = 1.8 * modPublic.FormVariables.BaseTemperature + 491.67  'in C
        Else
            m_TbR = modPublic.FormVariables.BaseTemperature + 459.67    'in F
        End If

        Select Case m_Condition

            Case modPublic.Condition.Min
                m_Zf = modPublic.FormVariables.CompressibilityMin

            Case modPublic.Condition.Norm
                m_Zf = modPublic.FormVariables.CompressibilityNorm

            Case modPublic.Condition.Max
                m_Zf = modPublic.FormVariables.CompressibilityMax

        End Select

    End Sub

    ''' <summary>
    ''' Builds Type and Size strings from the meter series and sensor size, then takes the first
    ''' pitot row matching both. With no table or no match, m_K and m_FL keep their previous values.
    ''' </summary>
    Private Sub GetPitotProperties()

        'Function gets the correct info from the databased depending on the Type and Size of the meter

        Dim Type As String = ""
        Dim Size As String = ""
        Dim AyrSizeLimit As Single
        Dim PipeDCalc As New LE_Calc_D
        Dim D As Single = PipeDCalc.D


        'Only certain size available with the round, ellipse and annular. In the database, you only see the different sizes. 
        ' changes <1/2, 1/2, 3/4,1 1/4,2 1/4in to s1/2, s3/4,s1 1/4, s 2 1/4 in database


        Select Case modPublic.FormVariables.MeterSeries

            Case "Ellipse"
                Type = "ELLIPSE"
            Case "Round"
                ' Round meters are looked up under ANNULAR, and AYR meters share the ELLIPSE rows.
                Type = "ANNULAR"
            Case "AYR / ARYSS"
                Type = "ELLIPSE"

        End Select

        Select Case modPublic.FormVariables.MeterSensorSize
            Case "3/8"" (9mm)"
                Size = "s3/8"

            Case "1/2"" (12mm)"
                Size = "s1/2"

            Case "7/8"" (22mm)"
                Size = "s7/8"

            Case "1 1/4"" (32mm)"
                ' AYR meters of this sensor size split into two rows by pipe size: AYR2 at or
                ' above 10 in or 250 mm, otherwise AYR1. Example: 12 in gives AYR2 and 200 mm
                ' gives AYR1. A non-numeric nominal size stays AYR1, and other pipe units leave
                ' the limit at 0, so any numeric size gives AYR2.
                If modPublic.FormVariables.MeterSeries = "AYR / ARYSS" Then
                    Select Case modPublic.FormVariables.PipeUnits
                        Case "in"
                            AyrSizeLimit = 10
                        Case "mm"
                            AyrSizeLimit = 250
                    End Select

                    Size = "AYR1"

                    If IsNumeric(modPublic.FormVariables.PipeNominalSize) = True Then
                        If modPublic.FormVariables.PipeNominalSize >= AyrSizeLimit Then
                            Size = "AYR2"
                        Else
                            Size = "AYR1"
                        End If


                    End If

                Else
                    Size = "s1 1/4"

                End If

            Case "2 1/4"" (57mm)"
                Size = "s2 1/4"

            Case "5/16"" (8mm)"
                Size = "s5/16"

            Case "1"" (25mm)"
                Size = "s1"


        End Select

        Dim DataFound As Boolean = False

        If DB.PitotProperties IsNot Nothing Then
            For index As Integer = 0 To DB.PitotProperties.GetUpperBound(0)

                ' Both strings must match exactly, including case and spacing.
                If Type = DB.PitotProperties(index).Type And Size = DB.PitotProperties(index).Size Then
                    DataFound = True
                End If

                If DataFound = True Then

                    ' A support value other than Single or Double leaves m_K unchanged, while m_FL
                    ' is still taken from the row.
                    Select Case modPublic.FormVariables.MeterSupport
                        Case "Single"
                            m_K = DB.PitotProperties(index).ResonanceSingle
                        Case "Double"
                            m_K = DB.PitotProperties(index).ResonanceDouble

                    End Select

                    m_FL = DB.PitotProperties(index).Lfactor

                    ' Stops at the first match, so a later row with the same Type and Size is
                    ' never read.
                    Exit Sub

                End If

            Next

        End If

    End Sub

End Class
