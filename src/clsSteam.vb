''' <summary>
''' Computes density, heat capacities, speed of sound and viscosity of water and steam from a
''' temperature in kelvin and a pressure in MPa, using region-based steam-table equations whose
''' coefficients come from a clsSteamTables instance. The write-only inputs clear the m_Calculated
''' flag. The first result read then runs CalculateRegionValues, which classifies the state with
''' DetermineRegion and dispatches to one region routine that fills the shared result fields. Region
''' 3 first picks a subregion letter to get density before its Helmholtz step. Region 4 derives the
''' missing saturation value and then reuses region 2 or 3, and viscosity is recomputed from the
''' cached density on each read.
''' </summary>
Public Class clsSteam

    ''' <summary>
    ''' When True, DetermineRegion reports region 4 no matter what T and P are.
    ''' </summary>
    Private m_Saturated As Boolean
    ''' <summary>
    ''' Temperature in kelvin. Region 4 overwrites it with the saturation temperature when pressure
    ''' was the last input.
    ''' </summary>
    Private m_T As Double
    ''' <summary>
    ''' Pressure in MPa. Region 4 overwrites it with the saturation pressure when temperature was
    ''' the last input.
    ''' </summary>
    Private m_P As Double
    ''' <summary>
    ''' Region 1 to 5, or 0 when the inputs fall outside every band that DetermineRegion checks.
    ''' </summary>
    Private m_Region As Integer
    ''' <summary>
    ''' These result fields are shared by all region routines: density in kg/m³, heat capacities in
    ''' kJ/(kg·K) and speed of sound in m/s, given the unit scaling in the formulas. Only a region
    ''' routine that actually runs writes them, so a state that computes nothing keeps the earlier
    ''' values.
    ''' </summary>
    Private m_rho As Double
    Private m_Cp As Double
    Private m_Cv As Double
    Private m_w As Double
    ''' <summary>
    ''' Viscosity in Pa·s, written only by CalculateViscosity.
    ''' </summary>
    Private m_u As Double
    ''' <summary>
    ''' Saturation temperature or pressure derived by region 4. Both are reset to zero before every
    ''' recalculation, so they read zero for states outside region 4.
    ''' </summary>
    Private m_R4BackCalcTemperature As Double
    Private m_R4BackCalcPressure As Double
    ''' <summary>
    ''' Boundary pressure stored as a side effect of DetermineRegion. It holds the vapour pressure
    ''' below 623.15 K, the region 2/3 boundary pressure up to 863.15 K, and DummyPv above that.
    ''' </summary>
    Private m_Pv As Double
    ''' <summary>
    ''' Lazy-evaluation flag. Every setter clears it, and CalculateRegionValues sets it once a
    ''' region from 1 to 5 has been dispatched.
    ''' </summary>
    Private m_Calculated As Boolean = False
    ''' <summary>
    ''' After a temperature or pressure setter runs, exactly one of these two flags is True, and the
    ''' later setter wins. Region 4 uses them to decide whether to derive T from P or P from T.
    ''' </summary>
    Private m_TemperatureInput As Boolean = False
    Private m_PressureInput As Boolean = False
    ''' <summary>
    ''' Supplies every coefficient table and reducing value. Arrays read by the region loops are
    ''' used from index 1, while the viscosity tables are used from index 0.
    ''' </summary>
    Private SteamDB As clsSteamTables

    Private Enum ArrayType
        J
        n
        I
    End Enum

    ''' <summary>
    ''' Critical temperature in K, critical pressure in MPa and critical density in kg/m³. Pc splits
    ''' the near-critical subregion bands, and Tc and Pc anchor the linear ef boundary.
    ''' </summary>
    Private Const constTc As Double = 647.096
    Private Const constPc As Double = 22.064
    Private Const constDc As Double = 322
    ''' <summary>
    ''' Specific gas constant in kJ/(kg·K). R times T times 1000 gives J/kg, which is why each
    ''' speed-of-sound calculation scales by 1000 before the square root.
    ''' </summary>
    Private Const constR As Double = 0.461526
    ''' <summary>
    ''' Scales the dimensionless viscosity product to Pa·s.
    ''' </summary>
    Private Const constMs As Double = 0.000001
    Private Const constTt As Double = 273.16
    Private Const constPt As Double = 611.657
    Private Const constMWwater As Double = 18.01528
    ''' <summary>
    ''' Placeholder stored in m_Pv above 863.15 K, where DetermineRegion computes no boundary
    ''' pressure.
    ''' </summary>
    Private Const DummyPv As Double = 70000000

    ''' <summary>
    ''' The tables object is created once per instance and reused for every calculation.
    ''' </summary>
    Sub New()
        SteamDB = New clsSteamTables
    End Sub

    ''' <summary>
    ''' Setting this does not change the input flags, so region 4 back-calculates whichever of T or
    ''' P was not set last.
    ''' </summary>
    Public WriteOnly Property Saturated() As Boolean
        Set(ByVal value As Boolean)
            m_Calculated = False
            m_Saturated = value
        End Set
    End Property

    ''' <summary>
    ''' Marks temperature as the independent input, so a saturated calculation will derive the
    ''' pressure from this value.
    ''' </summary>
    Public WriteOnly Property TemperatureK() As Double
        Set(ByVal value As Double)
            m_Calculated = False
            m_TemperatureInput = True
            m_PressureInput = False
            m_T = value
        End Set
    End Property

    ''' <summary>
    ''' Marks pressure as the independent input, so a saturated calculation will derive the
    ''' temperature from this value.
    ''' </summary>
    Public WriteOnly Property PressureMPa() As Double
        Set(ByVal value As Double)
            m_Calculated = False
            m_TemperatureInput = False
            m_PressureInput = True
            m_P = value
        End Set
    End Property

    ''' <summary>
    ''' Every result getter except Region runs the lazy calculation first. Reading several
    ''' properties after one input change therefore computes the region only once.
    ''' </summary>
    Public ReadOnly Property Density() As Double
        Get
            CalculateRegionValues()
            Return m_rho
        End Get
    End Property

    ''' <summary>
    ''' kJ/(kg·K); Cv uses the same unit.
    ''' </summary>
    Public ReadOnly Property Cp() As Double
        Get
            CalculateRegionValues()
            Return m_Cp
        End Get
    End Property

    Public ReadOnly Property Cv() As Double
        Get
            CalculateRegionValues()
            Return m_Cv
        End Get
    End Property

    ''' <summary>
    ''' m/s, because of the J/kg scaling in the region routines.
    ''' </summary>
    Public ReadOnly Property SpeedOfSound() As Double
        Get
            CalculateRegionValues()
            Return m_w
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other results, viscosity is recomputed on every read. CalculateRegionValues must
    ''' run first because CalculateViscosity uses the density and temperature it leaves behind.
    ''' </summary>
    Public ReadOnly Property Viscosity() As Double
        Get
            CalculateRegionValues()
            CalculateViscosity()
            Return m_u
        End Get
    End Property

    ''' <summary>
    ''' Classifies the current inputs without computing any properties and without touching
    ''' m_Calculated, though it may store a new m_Pv.
    ''' </summary>
    Public ReadOnly Property Region() As Integer
        Get
            DetermineRegion()
            Return m_Region
        End Get
    End Property

    ''' <summary>
    ''' Nonzero only when the state was saturated and pressure was the last input; it then equals
    ''' the saturation temperature that replaced m_T.
    ''' </summary>
    Public ReadOnly Property R4BackCalcTemperature() As Double
        Get
            CalculateRegionValues()
            Return m_R4BackCalcTemperature
        End Get
    End Property

    ''' <summary>
    ''' Nonzero only when the state was saturated and temperature was the last input; it then equals
    ''' the saturation pressure that replaced m_P.
    ''' </summary>
    Public ReadOnly Property R4BackCalcPressure() As Double
        Get
            CalculateRegionValues()
            Return m_R4BackCalcPressure
        End Get
    End Property

    ''' <summary>
    ''' Reports the m_Pv value left by DetermineRegion. For a saturated state DetermineRegion
    ''' returns before setting it, so the value comes from an earlier non-saturated classification.
    ''' </summary>
    Public ReadOnly Property Pv() As Double
        Get
            CalculateRegionValues()
            Return m_Pv
        End Get
    End Property

    ''' <summary>
    ''' Runs at most one region routine per input change. For region 0 the flag stays False and
    ''' nothing is overwritten, so the next read tries again with the same inputs.
    ''' </summary>
    Private Sub CalculateRegionValues()
        If m_Calculated = False Then
            ' Immer zuerst Region bestimmen
            DetermineRegion()
            ' Cleared before dispatch so that back-calculated values from an earlier saturated
            ' state do not carry into a non-saturated one.
            m_R4BackCalcPressure = 0
            m_R4BackCalcTemperature = 0
            Select Case m_Region
                Case 1
                    CalculateRegion1()
                    m_Calculated = True
                Case 2
                    CalculateRegion2()
                    m_Calculated = True
                Case 3
                    CalculateRegion3()
                    m_Calculated = True
                Case 4
                    CalculateRegion4()
                    m_Calculated = True
                Case 5
                    CalculateRegion5()
                    m_Calculated = True
                Case Else
                    Return
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Maps (T, P) to a region using temperature bands in kelvin and pressure limits in MPa.
    ''' Example: T = 900 K with P = 10 MPa falls in the third band and gives region 2 with m_Pv =
    ''' DummyPv. T = 1200 K with P = 60 MPa gives 0, because region 5 stops at 50 MPa.
    ''' </summary>
    Private Sub DetermineRegion()
        Dim Pv1 As Double

        If m_Saturated = True Then
            m_Region = 4
            Return
        End If

        ' Falls eine Region ermittelt wird, muss das Flag "m_Calculated" = False gesetzt werden
        ' Andernfalls wird die Berechnung der Rho etc. nicht durchgeführt.

        If m_T > 273.15 And m_T <= 623.15 Then
            ' Below 623.15 K the saturation pressure splits the states. At or under it the state
            ' is vapour (region 2), and above it up to 100 MPa the state is liquid (region 1).
            ' CalculatePv also stores the value in m_Pv.
            Pv1 = CalculatePv()
            If (m_P > 0) And (m_P <= Pv1) Then
                m_Region = 2
                Return
            ElseIf (m_P > Pv1) And (m_P <= 100) Then
                m_Region = 1
                Return
            Else
                ' Zero or negative pressure, or pressure above 100 MPa.
                m_Region = 0
                Return
            End If
        ElseIf m_T > 623.15 And m_T <= 863.15 Then
            ' Between 623.15 and 863.15 K the quadratic boundary pressure separates region 2 (at
            ' or below it) from region 3 (above it).
            Pv1 = CalculatePB23()
            If (m_P > 0) And (m_P <= Pv1) Then
                m_Region = 2
                m_Pv = Pv1 'Pv1 muss auch als Pv (Property) zurückgegeben werden
                Return
            ElseIf (m_P > Pv1) And (m_P <= 100) Then
                m_Region = 3
                m_Pv = Pv1
                Return
            Else
                ' On this path m_Pv keeps its previous value.
                m_Region = 0
                Return
            End If
        ElseIf m_T > 863.15 And m_T <= 1073.15 Then
            ' Up to 1073.15 K every pressure in (0, 100] MPa is region 2.
            If (m_P > 0) And (m_P <= 100) Then
                m_Region = 2
                m_Pv = DummyPv
                Return
            Else
                m_Region = 0
                Return
            End If
        ElseIf m_T > 1073.15 And m_T <= 2273.15 Then
            ' Region 5 covers only pressures up to 50 MPa.
            If (m_P > 0) And (m_P <= 50) Then
                m_Region = 5
                m_Pv = DummyPv
                Return
            Else
                m_Region = 0
                Return
            End If
        End If

        ' Reached for T at or below 273.15 K or above 2273.15 K. Here m_Pv is not touched.
        m_Region = 0
        Return
    End Sub

    ''' <summary>
    ''' Boundary pressure between regions 2 and 3, computed as a quadratic in the unreduced
    ''' temperature and scaled by the tables' Pst. Coefficients come from indices 1 to 3.
    ''' </summary>
    Private Function CalculatePB23() As Double
        Dim ni As Double()

        ni = SteamDB.P_B23_ni
        Return SteamDB.Pst * (ni(1) + ni(2) * m_T + ni(3) * m_T ^ 2)
    End Function

    ''' <summary>
    ''' Saturation pressure from m_T. D shifts the reduced temperature, a quadratic in D gives A, B
    ''' and C, and the root is raised to the fourth power and scaled by Pst. The function writes
    ''' m_Pv as well as returning it, which DetermineRegion relies on in its first band.
    ''' </summary>
    Private Function CalculatePv() As Double
        Dim A, B, C, D, E As Double
        Dim ni As Double()
        Dim Tst As Double
        Dim Pst As Double

        ni = SteamDB.PvTv_ni
        Tst = SteamDB.Tst
        Pst = SteamDB.Pst

        ' ni(10) sits in a denominator, so a reduced temperature equal to it divides by zero.
        D = m_T / Tst + ni(9) / (m_T / Tst - ni(10))
        E = D ^ 2
        A = E + ni(1) * D + ni(2)
        B = ni(3) * E + ni(4) * D + ni(5)
        C = ni(6) * E + ni(7) * D + ni(8)
        ' A negative discriminant gives NaN through Math.Sqrt rather than an exception.
        m_Pv = Pst * (2 * C / (-B + Math.Sqrt((B ^ 2) - 4 * A * C))) ^ 4

        Return m_Pv
    End Function

#Region "Region Calculations"
    ''' <summary>
    ''' Region 1 uses the derivatives of a dimensionless Gibbs polynomial in (7.1 - pi) and (tau -
    ''' 1.222). The four sums are the first and second derivatives with respect to pi and tau, which
    ''' is all the property formulas need; the function value itself is never formed.
    ''' </summary>
    Private Sub CalculateRegion1()
        Dim Tst, Pst As Double
        Dim p, tau As Double
        Dim gp As Double        'gamma p
        Dim gpp As Double       'gamma_pp
        Dim gtt As Double       'gamma_tautau
        Dim gpt As Double       'gamma_ptau
        Dim I As Integer()
        Dim J As Integer()
        Dim n As Double()

        Tst = SteamDB.Region1.Tst
        Pst = SteamDB.Region1.Pst
        ' pi is pressure over Pst and tau is Tst over temperature, so a higher temperature lowers
        ' tau.
        p = m_P / Pst
        tau = Tst / m_T
        gp = 0
        gpp = 0
        gtt = 0
        gpt = 0

        I = SteamDB.Region1.Ii
        J = SteamDB.Region1.Ji
        n = SteamDB.Region1.ni

        Dim i_t As Integer
        ' The term count of 34 is fixed here, so the I, J and n tables must each hold entries at
        ' indices 1 to 34.
        For i_t = 1 To 34
            gp = gp + (-n(i_t) * I(i_t) * (7.1 - p) ^ (I(i_t) - 1) * (tau - 1.222) ^ J(i_t))
            gpp = gpp + (n(i_t) * I(i_t) * (I(i_t) - 1) * (7.1 - p) ^ (I(i_t) - 2)) * (tau - 1.222) ^ J(i_t)
            gtt = gtt + n(i_t) * (7.1 - p) ^ I(i_t) * J(i_t) * (J(i_t) - 1) * (tau - 1.222) ^ (J(i_t) - 2)
            gpt = gpt + (-n(i_t) * I(i_t) * (7.1 - p) ^ (I(i_t) - 1)) * J(i_t) * (tau - 1.222) ^ (J(i_t) - 1)
        Next

        ' Because p = m_P / Pst, this reduces to Pst*1000/(R*T*gp). The 1000 converts MPa to kPa,
        ' so dividing by R in kJ/(kg·K) times T yields kg/m³.
        m_rho = m_P * 1000 / (constR * m_T * p * gp)
        m_Cp = -tau ^ 2 * gtt * constR
        ' Cv corrects the tau-curvature term by (gp - tau*gpt)²/gpp. A state where gpp is zero
        ' divides by zero here.
        m_Cv = (-tau ^ 2 * gtt + (gp - tau * gpt) ^ 2 / gpp) * constR
        ' Built in steps: w² = R·T·1000·gp² / ((gp - tau·gpt)²/(tau²·gtt) - gpp). The square root
        ' at the end gives m/s.
        m_w = (gp - tau * gpt) ^ 2 / (tau ^ 2 * gtt)
        m_w = m_w - gpp
        m_w = gp ^ 2 / m_w
        m_w = m_w * (constR * m_T * 1000)
        m_w = Math.Sqrt(m_w)

    End Sub

    ''' <summary>
    ''' Region 2 splits the Gibbs function into an ideal part and a residual part in pi and (tau -
    ''' 0.5). Every property adds the matching derivatives of the two parts before applying the same
    ''' formulas as region 5.
    ''' </summary>
    Private Sub CalculateRegion2()
        Dim Tst, Pst As Double
        Dim p, tau As Double
        Dim g0, g0tt As Double      'gamma 0
        Dim g_rp, g_rpp, g_rtt, g_rpt As Double        'gamma r
        Dim I As Integer()
        Dim J As Integer()
        Dim n As Double()
        Dim Jo As Integer()
        Dim no As Double()

        Tst = SteamDB.Region2.Tst
        Pst = SteamDB.Region2.Pst

        p = m_P / Pst
        tau = Tst / m_T
        g0 = 0
        g0tt = 0
        g_rp = 0
        g_rpp = 0
        g_rtt = 0
        g_rpt = 0

        I = SteamDB.Region2.Ii
        J = SteamDB.Region2.Ji
        n = SteamDB.Region2.ni
        Jo = SteamDB.Region2.Jio
        no = SteamDB.Region2.nio

        ' g0 stands for the pi-derivative of the ideal part, 1/pi.
        g0 = 1 / p
        ' Nine ideal-part terms; only their second tau-derivative is accumulated.
        For i_t As Integer = 1 To 9
            g0tt = g0tt + no(i_t) * Jo(i_t) * (Jo(i_t) - 1) * tau ^ (Jo(i_t) - 2)
        Next

        ' 43 residual terms, so the I, J and n tables must hold indices 1 to 43.
        For i_t As Integer = 1 To 43
            g_rp = g_rp + n(i_t) * I(i_t) * p ^ (I(i_t) - 1) * (tau - 0.5) ^ J(i_t)
            g_rpp = g_rpp + (n(i_t) * I(i_t) * (I(i_t) - 1) * p ^ (I(i_t) - 2)) * (tau - 0.5) ^ J(i_t)
            g_rtt = g_rtt + (n(i_t) * p ^ I(i_t) * J(i_t) * (J(i_t) - 1)) * (tau - 0.5) ^ (J(i_t) - 2)
            g_rpt = g_rpt + (n(i_t) * I(i_t) * p ^ (I(i_t) - 1)) * J(i_t) * (tau - 0.5) ^ (J(i_t) - 1)
        Next

        ' pi·(g0 + g_rp) equals 1 + pi·g_rp, so with no residual contribution this is the
        ' ideal-gas density. Example: P = 1 MPa, T = 500 K and g_rp = 0 give 1000/(0.461526·500) ≈
        ' 4.333 kg/m³.
        m_rho = m_P * 1000 / (p * (g0 + g_rp) * constR * m_T)
        m_Cp = -tau ^ 2 * (g0tt + g_rtt) * constR
        m_Cv = -tau ^ 2 * (g0tt + g_rtt)
        ' Cv removes the pressure–temperature coupling term from the tau-curvature term, with
        ' every residual derivative weighted by powers of pi.
        m_Cv = m_Cv - ((1 + p * g_rp - tau * p * g_rpt) ^ (2)) / (1 - p ^ 2 * g_rpp)
        m_Cv = m_Cv * constR
        ' The numerator is (1 + pi·g_rp)² written out. The denominator combines the pressure
        ' curvature with the same coupling term used for Cv.
        m_w = (1 + 2 * p * g_rp + p ^ 2 * g_rp ^ 2)
        m_w = m_w / (1 - p ^ 2 * g_rpp + ((1 + p * g_rp - tau * p * g_rpt) ^ (2)) / (tau ^ 2 * (g0tt + g_rtt)))
        m_w = Math.Sqrt(m_w * constR * m_T * 1000)
    End Sub

    ''' <summary>
    ''' Region 3 works in two stages. First, a subregion letter and its volume equation give the
    ''' density directly from T and P. Then that density feeds a Helmholtz expression in delta and
    ''' tau, whose derivatives give Cp, Cv and speed of sound. An empty letter means no pressure
    ''' band matched, and nothing is written.
    ''' </summary>
    Private Sub CalculateRegion3()
        Dim SubRegion As String ' Enthält Unterteilung "a" bis "z"
        Dim R3Index As Integer

        SubRegion = CalculateSubRegion3()
        If Not SubRegion = "" Then
            Dim R3Vst As Double     'Standardwert für v der Unterregion
            Dim R3Pst As Integer    'Standartwerte für T und P der Unterregion
            Dim R3Tst As Integer    'Standartwerte für T und P der Unterregion
            Dim R3N As Integer

            Dim Pc As Double
            Dim Tc As Double
            Dim I As Integer()      'Array I
            Dim J As Integer()      ' "     J
            Dim N As Double()        ' "     n

            Dim p As Double         'p Punkt (tatsächlicher Wert P geteilt durch Pst)
            Dim T As Double         'tau Punkt (Tst geteilt durch T)
            Dim delta As Double     'del (tatsächl. Wert rho geteilt durch Dst)

            Dim t_Phi As Double         'ITERATIONSVARIABLE
            Dim t_Phi_d As Double       '           "
            Dim t_Phi_dd As Double       '           "
            Dim t_Phi_tt As Double     '           "
            Dim t_Phi_dt As Double      '           "

            Dim R3a As Double
            Dim R3b As Double
            Dim R3c As Double
            Dim R3d As Double
            Dim R3e As Double

            Dim Phi As Double

            ' Letters a to z map to rows 0 to 25 of the subregion parameter table; for example "e"
            ' reads row 4.
            Select Case SubRegion
                Case "a"
                    R3Index = 0
                Case "b"
                    R3Index = 1
                Case "c"
                    R3Index = 2
                Case "d"
                    R3Index = 3
                Case "e"
                    R3Index = 4
                Case "f"
                    R3Index = 5
                Case "g"
                    R3Index = 6
                Case "h"
                    R3Index = 7
                Case "i"
                    R3Index = 8
                Case "j"
                    R3Index = 9
                Case "k"
                    R3Index = 10
                Case "l"
                    R3Index = 11
                Case "m"
                    R3Index = 12
                Case "n"
                    R3Index = 13
                Case "o"
                    R3Index = 14
                Case "p"
                    R3Index = 15
                Case "q"
                    R3Index = 16
                Case "r"
                    R3Index = 17
                Case "s"
                    R3Index = 18
                Case "t"
                    R3Index = 19
                Case "u"
                    R3Index = 20
                Case "v"
                    R3Index = 21
                Case "w"
                    R3Index = 22
                Case "x"
                    R3Index = 23
                Case "y"
                    R3Index = 24
                Case "z"
                    R3Index = 25
            End Select

            'Region3 Array entspricht dem Array aus Seite 35
            R3Vst = SteamDB.Region3.Density.Variables.Table(R3Index, 0)
            ' The row columns are, in order: reducing volume, reducing pressure, reducing
            ' temperature, term count, then the shift and power parameters a to e. CInt rounds the
            ' pressure and temperature to whole numbers, and R3N sets how many I, J and n entries
            ' are read.
            R3Pst = CInt(SteamDB.Region3.Density.Variables.Table(R3Index, 1))
            R3Tst = CInt(SteamDB.Region3.Density.Variables.Table(R3Index, 2))
            R3N = CInt(SteamDB.Region3.Density.Variables.Table(R3Index, 3))
            R3a = SteamDB.Region3.Density.Variables.Table(R3Index, 4)
            R3b = SteamDB.Region3.Density.Variables.Table(R3Index, 5)
            R3c = SteamDB.Region3.Density.Variables.Table(R3Index, 6)
            R3d = SteamDB.Region3.Density.Variables.Table(R3Index, 7)
            R3e = SteamDB.Region3.Density.Variables.Table(R3Index, 8)
            ' GetRegion3Array returns an untyped Array, which is converted implicitly to the typed
            ' arrays here.
            I = GetRegion3Array(SubRegion, ArrayType.I)
            J = GetRegion3Array(SubRegion, ArrayType.J)
            N = GetRegion3Array(SubRegion, ArrayType.n)

            Phi = 0

            ' Both inputs are scaled by the subregion's reducing values, so T here is temperature
            ' over R3Tst.
            p = m_P / R3Pst
            T = m_T / R3Tst

            ' Subregion n uses an exponential form, Phi = exp(sum N·(p - a)^I·(T - b)^J), which
            ' ignores c, d and e.
            If SubRegion = "n" Then
                For jj As Integer = 1 To R3N
                    Phi = Phi + N(jj) * (p - R3a) ^ I(jj) * (T - R3b) ^ J(jj)
                Next
                Phi = Math.Exp(Phi)
            Else
                For jj As Integer = 1 To R3N
                    ' Every other subregion uses Phi = (sum N·((p - a)^c)^I·((T - b)^d)^J)^e. A
                    ' negative base raised to a fractional c or d gives NaN.
                    Phi = Phi + N(jj) * ((p - R3a) ^ R3c) ^ I(jj) * ((T - R3b) ^ R3d) ^ J(jj)
                Next
                Phi = Phi ^ R3e
            End If

            ' Phi is specific volume over R3Vst, so the density is its reciprocal after scaling
            ' back by R3Vst.
            m_rho = 1 / (Phi * R3Vst)

            Pc = SteamDB.Region3.Pst
            Tc = SteamDB.Region3.Tst

            ' From here on, the region-wide Helmholtz tables with 40 coefficients are used, and
            ' the critical density reduces the density just obtained.
            I = SteamDB.Region3.Standard.Ii
            J = SteamDB.Region3.Standard.Ji
            N = SteamDB.Region3.Standard.ni

            ' t_Phi holds tau = Tc/T, and delta is the density over 322 kg/m³.
            t_Phi = Tc / m_T
            delta = m_rho / constDc
            t_Phi_d = 0
            t_Phi_dd = 0
            t_Phi_tt = 0
            t_Phi_dt = 0

            ' Term 1 is left out because its delta dependence is logarithmic rather than a power;
            ' its derivatives are added after the loop.
            For k1 As Integer = 2 To 40
                t_Phi_d = t_Phi_d + N(k1) * I(k1) * delta ^ (I(k1) - 1) * t_Phi ^ J(k1)
                t_Phi_dd = t_Phi_dd + N(k1) * I(k1) * (I(k1) - 1) * delta ^ (I(k1) - 2) * t_Phi ^ J(k1)
                t_Phi_tt = t_Phi_tt + N(k1) * delta ^ I(k1) * J(k1) * (J(k1) - 1) * t_Phi ^ (J(k1) - 2)
                t_Phi_dt = t_Phi_dt + N(k1) * I(k1) * delta ^ (I(k1) - 1) * J(k1) * t_Phi ^ (J(k1) - 1)
            Next
            ' N(1)·ln(delta) has first derivative N(1)/delta and second derivative -N(1)/delta².
            ' Neither depends on tau, so the term adds nothing to the tau sums.
            t_Phi_d = t_Phi_d + N(1) / delta
            t_Phi_dd = t_Phi_dd + (-N(1) / delta ^ 2)

            ' Cp = R·(-tau²·phi_tt + (delta·phi_d - delta·tau·phi_dt)² / (2·delta·phi_d +
            ' delta²·phi_dd)).
            m_Cp = -t_Phi ^ 2 * t_Phi_tt
            m_Cp = m_Cp + (delta * t_Phi_d - delta * t_Phi * t_Phi_dt) ^ 2 / (2 * delta * t_Phi_d + delta ^ 2 * t_Phi_dd)
            m_Cp = m_Cp * constR
            '----------------------------------------------------------------------------------

            m_Cv = -t_Phi ^ 2 * t_Phi_tt * constR
            ' w² = R·T·1000·(2·delta·phi_d + delta²·phi_dd - (delta·phi_d -
            ' delta·tau·phi_dt)²/(tau²·phi_tt)), with the same J/kg scaling as the other regions.
            m_w = 2 * delta * t_Phi_d + delta ^ 2 * t_Phi_dd
            m_w = m_w - (delta * t_Phi_d - delta * t_Phi * t_Phi_dt) ^ 2 / (t_Phi ^ 2 * t_Phi_tt)
            m_w = m_w * (constR * m_T * 1000)
            m_w = Math.Sqrt(m_w)
        End If

    End Sub

    ''' <summary>
    ''' Chooses the region 3 subregion letter. It first tests m_P against fixed pressure bands from
    ''' high to low. It then compares m_T with boundary temperatures that depend on pressure (GetT3)
    ''' and with the saturation temperature at that pressure. Pressures at or below 16.5292 MPa or
    ''' above 100 MPa match no band, and the function returns an empty string.
    ''' </summary>
    Private Function CalculateSubRegion3() As String
        Dim T3 As Double
        Dim R4_T3 As Double
        Dim P As Double
        Dim R3SubRegions As String = ""

        ' P stays in MPa, the unit the boundary functions take directly.
        P = m_P
        T3 = m_T

        ' => ZUERST R4_T3 berechnen
        R4_T3 = CalculateRegion4Tv()
        ' A saturated state lies on the saturation line itself, so it is put on the vapour side, as
        ' region 2 gives it below 623.15 K.
        If m_Saturated Then R4_T3 = T3 - 0.000001

        ' Above 40 MPa only the ab boundary matters: a temperature at or below T3ab gives a, and
        ' anything above gives b.
        If (P > 40) And (P <= 100) Then
            '-------------------P-------------------------
            '100                   - - - -  a
            '                              -
            '40              - - - - - - - -  b
            '----------------------------------------------------T3
            Dim T3ab As Double
            T3ab = GetT3("ab")
            If T3 <= T3ab Then
                R3SubRegions = "a"
            Else
                R3SubRegions = "b"
            End If

        ElseIf (P > 25) And (P <= 40) Then
            '----------------------------T-------------------------
            '   40                   - - - -   b	  	   f                   
            '                        	     -  	  -
            '   25              - - - - - - - -  c	c  -  e 
            '----------------------------------------------------T3
            ' 	                   R4_T3      ab        ef
            Dim T3cd, T3ab, T3ef As Double
            ' Four subregions are separated by the cd, ab and ef temperatures. Example: at P = 30
            ' MPa, T3ef = 3.72788004·(30 - 22.064) + 647.096 ≈ 676.68 K, so a temperature above
            ' T3ab and up to that value lands in e.
            T3cd = GetT3("cd")
            T3ab = GetT3("ab")
            T3ef = GetT3("ef")
            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= T3ab) Then ' ab = T3 bei P
                R3SubRegions = "d"
            ElseIf (T3 > T3ab) And (T3 <= T3ef) Then
                R3SubRegions = "e"
            ElseIf (T3 > T3ef) Then
                R3SubRegions = "f"
            End If

        ElseIf (P > 23.5) And (P <= 25) Then
            '-------------P-----------------------------------                
            ' Obere Grenze 	           -  k	   k  -  g	g  -
            '               - - - - - c - - - - - - - -  c  -  e - - - - - - - - -
            ' 	                   R4_T3     jk    	 ij h		     gh				ef	cd
            '-------------------------------------------------T3
            Dim T3cd, T3gh, T3ef, T3ij, T3jk As Double
            ' Between 23.5 and 25 MPa, six subregions c, g, h, i, j and k lie between the cd, gh,
            ' ef, ij and jk boundaries, tested in that order.
            T3cd = GetT3("cd")
            T3gh = GetT3("gh")
            T3ef = GetT3("ef")
            T3ij = GetT3("ij")
            T3jk = GetT3("jk")
            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= T3gh) Then ' gh = T3 bei P
                R3SubRegions = "g"
            ElseIf (T3 > T3gh) And (T3 <= T3ef) Then
                R3SubRegions = "h"
            ElseIf (T3 > T3ef) And (T3 <= T3ij) Then
                R3SubRegions = "i"
            ElseIf (T3 > T3ij) And (T3 <= T3jk) Then
                R3SubRegions = "j"
            ElseIf (T3 > T3jk) Then
                R3SubRegions = "k"
            End If

        ElseIf (P > 23) And (P <= 23.5) Then
            '-------------P-----------------------------------                
            '                             l - - - 
            ' Obere Grenze    - - - -  k	   k  -   -  g	 - - - - - -
            '               - - - - - c - - - - - - - - -  c  -  e - - - - - - - - -
            ' 	                   R4_T3      JK    	 IJ         GH		           EF   cd
            '-------------------------------------------------T3
            Dim T3cd, T3gh, T3ef, T3ij, T3jk As Double
            T3cd = GetT3("cd")
            T3gh = GetT3("gh")
            T3ef = GetT3("ef")
            T3ij = GetT3("ij")
            T3jk = GetT3("jk")
            ' The boundaries are the same as in the band above, except that the second slice is
            ' named l rather than g.
            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= T3gh) Then ' gh = T3 bei P
                R3SubRegions = "l"
            ElseIf (T3 > T3gh) And (T3 <= T3ef) Then
                R3SubRegions = "h"
            ElseIf (T3 > T3ef) And (T3 <= T3ij) Then
                R3SubRegions = "i"
            ElseIf (T3 > T3ij) And (T3 <= T3jk) Then
                R3SubRegions = "j"
            ElseIf (T3 > T3jk) Then
                R3SubRegions = "k"
            End If

        ElseIf (P > 22.5) And (P <= 23) Then
            ' --------------P------------------------------------ - - - - - - - - - - - - - -
            '				   n - - - - -
            ' Obere Grenze              - - - - -	p	r	m 
            '	    q			  - - - - - - - - -  o    - -  l - - -
            '	    -	  -  k   - - - - - - - - -  c - - - - - - - - -  e - - - - - - - - - - -
            '	R4_T3    UV	    jk    	ij        gh          mn           op  	ef		cd
            '-------------------------------------------------T3
            Dim T3cd, T3gh, T3mn, T3ef, T3ij, T3jk, T3op As Double
            ' Seven boundaries split this band into c, l, m, n, o, p, j and k.
            T3cd = GetT3("cd")
            T3gh = GetT3("gh")
            T3mn = GetT3("mn")
            T3ef = GetT3("ef")
            T3op = GetT3("op")
            T3ij = GetT3("ij")
            T3jk = GetT3("jk")

            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= T3gh) Then ' gh = T3 bei P
                R3SubRegions = "l"
            ElseIf (T3 > T3gh) And (T3 <= T3mn) Then
                R3SubRegions = "m"
            ElseIf (T3 > T3mn) And (T3 <= T3ef) Then
                R3SubRegions = "n"
            ElseIf (T3 > T3ef) And (T3 <= T3op) Then
                R3SubRegions = "o"
            ElseIf (T3 > T3op) And (T3 <= T3ij) Then
                R3SubRegions = "p"
            ElseIf (T3 > T3ij) And (T3 <= T3jk) Then
                R3SubRegions = "j"
            ElseIf (T3 > T3jk) Then
                R3SubRegions = "k"
            End If

        ElseIf (P > 21.04336732) And (P <= 22.5) Then
            '--------------------------------------------------------P-----------------------------------
            ' ------------------------------------ - - - - - - - - - - - - - - 22.064
            ' Obere Grenze              - - - - -   t         x     21.9
            '              z                     s                     21.90096265
            '	     y			  - - - - - - - - -         - - - - - - - - - - - - - - - - - - - - - - - - - 21.043
            '	    -       -  k   - - - - - - - - -  c - - - - - - - - - - - - - - - - - - - - - - - - - - 20.5
            '	R4_T3    	    jk      ij        gh  qu rx                wx    uv  ef		cd
            '                						  		r'=f(P)
            '-------------------------------------------------T3

            ' pcrit, 21.90096265, T3rx(f(T3), wx(f(T3)), uv(f(PCrit)), ef und cd
            Dim T3cd, T3qu, T3rx, T3uv, T3ef, T3wx, T3jk As Double
            ' Near the critical point the band is split further by pressure inside the slice from
            ' qu to rx. The uv, ef and wx temperatures are computed only in the sub-branches that
            ' use them.
            T3cd = GetT3("cd")
            T3qu = GetT3("qu")
            T3rx = GetT3("rx")
            T3jk = GetT3("jk")

            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= T3qu) Then ' gh = T3 bei P
                R3SubRegions = "q"
            ElseIf (T3 > T3qu) And (T3 <= T3rx) Then

                ' Between 22.11 and 22.5 MPa, the qu–rx slice holds u, v, w and x. Each is an
                ' interval between two of the qu, uv, ef, wx and rx temperatures.
                If (P > 22.11) And (P <= 22.5) Then
                    T3uv = GetT3("uv")
                    T3ef = GetT3("ef")
                    T3wx = GetT3("wx")
                    If (T3 > T3qu) And (T3 <= T3uv) Then
                        R3SubRegions = "u"
                    ElseIf (T3 > T3ef) And (T3 <= T3wx) Then
                        R3SubRegions = "w"
                    ElseIf (T3 > T3uv) And (T3 <= T3ef) Then
                        R3SubRegions = "v"
                    ElseIf (T3 > T3wx) And (T3 <= T3rx) Then
                        R3SubRegions = "x"
                    End If
                ElseIf (P > constPc) And (P <= 22.11) Then
                    ' Just above the critical pressure, the same intervals are named y and z in
                    ' place of v and w.
                    T3uv = GetT3("uv")
                    T3ef = GetT3("ef")
                    T3wx = GetT3("wx")
                    If (T3 > T3qu) And (T3 <= T3uv) Then
                        R3SubRegions = "u"
                    ElseIf (T3 > T3ef) And (T3 <= T3wx) Then
                        R3SubRegions = "z"
                    ElseIf (T3 > T3uv) And (T3 <= T3ef) Then
                        R3SubRegions = "y"
                    ElseIf (T3 > T3wx) And (T3 <= T3rx) Then
                        R3SubRegions = "x"
                    End If
                ElseIf T3 <= R4_T3 Then
                    ' Wenn P + T3 unterhalb der Geraden X r'=g(T3) sich befinden!!!
                    ' - - - - - - - - - - - - - - - q - - - - ^ - - - - - x - - r' - = g(P) - - - - - - - - -
                    ' - - - - - - - - - - - - - - - - - - - -  r - - - - - - - - - - - - - - - - - - - - - -  
                    '								      x
                    '												 -
                    ' -r--------------- 21.04336732 - - - - -y- - - - - - - - - - - - - - - - - - - - - - - - - - 
                    ' -									 -		  
                    ' - - - - - - -r' - = f(P) - - - - w - - - - - - - - - - - - - - - - - - - - - - - - - - -
                    '									  -
                    '								    v	   u
                    '----------------------------------------------------q---------------------------------- Tc wenn P(rein rechnerisch "gedacht" weiter ginge)  
                    '        f                        u       v                                                     
                    '                             -         -                                         
                    '       ------------------------p - - - -q------------------r--------------------------------T3
                    If (P > 21.93161551) And (P <= constPc) Then
                        ' 21.93161551 bis 22.064 (PC)
                        ' T3 und T3uv
                        T3uv = GetT3("uv")
                        ' At or below the critical pressure, on the liquid side of saturation, u
                        ' lies between qu and uv and y lies above uv. This split applies only for
                        ' P above 21.93161551 MPa.
                        If (T3 > T3qu) And (T3 <= T3uv) Then
                            R3SubRegions = "u"
                        ElseIf (T3 > T3uv) Then
                            R3SubRegions = "y"
                        End If
                    ElseIf (P > 21.04336732) And (P <= 21.93161551) Then
                        ' 21.04336732 bis 21.93161551
                        ' -r---------21.04336732
                        If T3 > T3qu Then
                            ' In the lower-pressure part of the liquid side, everything above qu
                            ' in this slice is u.
                            R3SubRegions = "u"
                        End If
                    End If
                ElseIf T3 > R4_T3 Then
                    ' - - - - - - - - - - - - - - - q - - - - ^ - - - - - x - - r' - = g(P) - - - - - - - - -
                    ' - - - - - - - - - - - - - - - - - - - -  r - - - - - - - - - - - - - - - - - - - - - -  
                    '								         x
                    '										 -
                    ' -r--------------- 21.04336732 - - - - -y - - - - - - - - - - - - - - - - - - - - - - - - - 
                    ' -									z		  
                    ' - - - - - - -r' - = f(P) - - - - w - - - - - - - - - - - - - - - - - - - - - - - - - - -
                    '									  -
                    '								    v	   u
                    '----------------------------------------------------q---------------------------------- Tc wenn P(rein rechnerisch "gedacht" weiter ginge)  
                    '        f                        u       v                                                     
                    '                             -         -                                         
                    '       ------------------------p - - - -q------------------r--------------------------------T3
                    If (P > 21.90096265) And (P <= constPc) Then
                        ' 21.90096265 bis 22.064 (PC)
                        ' T3 und T3wx
                        T3wx = GetT3("wx")
                        ' This is the vapour side, which a saturated state takes because of the
                        ' R4_T3 shift. Above 21.90096265 MPa, z lies at or below wx and x lies
                        ' between wx and rx.
                        If T3 <= T3wx Then
                            R3SubRegions = "z"
                        ElseIf (T3 > T3wx) And (T3 <= T3rx) Then
                            R3SubRegions = "x"
                        End If
                    ElseIf (P > 21.04336732) And (P <= 21.90096265) Then
                        ' 21.04336732 bis 21.90096265
                        ' r' (wx)
                        If T3 <= T3rx Then
                            ' Below 21.90096265 MPa, the vapour side of the slice is x up to rx.
                            R3SubRegions = "x"
                        End If
                    End If
                End If
            ElseIf (T3 > T3rx) And (T3 <= T3jk) Then
                ' Above rx the band continues with r up to jk and k beyond.
                R3SubRegions = "r"
            ElseIf (T3 > T3jk) Then
                R3SubRegions = "k"
            End If

        ElseIf P > 20.5 And P <= 21.04336732 Then
            '                       - - - - - -                                        				 - - - - - - - - - - - - - - - - - t         x     21.9
            '       z				  s                     			 21.90096265
            '	    t  					  v       -u                  - - - - - - - - - - - - - - 21.043
            '	    -       -  k   - - - - - - - - -  c 		-                                          20.5
            '	R4_T3    	    jk      ij        gh  qu   c'	   wx    uv  ef		cd
            '                						  		r'=f(P)
            '-------------------------------------------------T3
            Dim T3cd, T3jk, T3rx, T3qu As Double
            ' Between 20.5 and 21.04336732 MPa, the saturation temperature R4_T3 itself separates
            ' s on the liquid side from r on the vapour side.
            T3cd = GetT3("cd")
            T3qu = GetT3("qu")
            T3rx = GetT3("rx")
            T3jk = GetT3("jk")

            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= R4_T3) Then
                R3SubRegions = "s"
            ElseIf (T3 > R4_T3) And (T3 <= T3jk) Then
                R3SubRegions = "r"
            ElseIf (T3 > T3jk) Then
                R3SubRegions = "k"
            End If


        ElseIf P > 19.00881189173929 And P <= 20.5 Then
            '--------------------------------------------------------------------					 - - - - - - - - -
            '       						                       	- - - - - - - - - - 
            '		z				  									-     -
            '	    											 -       -
            '	    -       -  k   - - - - - - - - -  c	-       - 
            '	R4_T3    	    jk      ij        gh  qu   c'	   wx    uv  ef		cd
            '                						  		r'=f(P)
            '-------------------------------------------------T3
            Dim T3cd As Double
            ' Only cd and the saturation temperature matter here: c, then s up to R4_T3, then t.
            T3cd = GetT3("cd")

            If T3 <= T3cd Then
                R3SubRegions = "c"
            ElseIf (T3 > T3cd) And (T3 <= R4_T3) Then
                R3SubRegions = "s"
            ElseIf T3 > R4_T3 Then
                R3SubRegions = "t"
            End If

        ElseIf P > 16.5292 And P <= 19.00881189173929 Then
            '		             00        81789     1
            '                				 	- - - - - - - - - - 
            '	    											 -       - - - - - - - - - - - - - - - - - - b v Pb(T) - - - - - - -
            '	R4_T3    	    jk      ij        gh  qu   c'
            '                			  			r'=f(P)
            '-------------------------------------------------T3
            If T3 <= R4_T3 Then
                ' In the lowest band, the saturation temperature alone splits c on the liquid side
                ' from t on the vapour side.
                R3SubRegions = "c"
            ElseIf T3 > R4_T3 Then
                R3SubRegions = "t"
            End If

        End If


        ' Empty when no band matched, in which case CalculateRegion3 writes nothing.
        Return R3SubRegions


    End Function

    ''' <summary>
    ''' Maps a two-letter boundary name to its coefficient tables and evaluates it at the current
    ''' pressure through CalculateT3. The ef boundary is linear, so dummy one-element arrays are
    ''' passed and ignored. An unknown name yields 0 K, which makes "T3 &lt;= boundary" tests fail
    ''' and "T3 &gt; boundary" tests pass for any positive temperature.
    ''' </summary>
    Private Function GetT3(ByVal SubRegionBorder As String) As Double
        Dim T3 As Double = 0

        Select Case SubRegionBorder
            Case "ab"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3ab, SteamDB.Region3.Borders.ni.T3ab)
            Case "op"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3op, SteamDB.Region3.Borders.ni.T3op)
            Case "wx"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3wx, SteamDB.Region3.Borders.ni.T3wx)
            Case "cd"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3cd, SteamDB.Region3.Borders.ni.T3cd)
            Case "gh"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3gh, SteamDB.Region3.Borders.ni.T3gh)
            Case "ij"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3ij, SteamDB.Region3.Borders.ni.T3ij)
            Case "jk"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3jk, SteamDB.Region3.Borders.ni.T3jk)
            Case "mn"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3mn, SteamDB.Region3.Borders.ni.T3mn)
            Case "qu"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3qu, SteamDB.Region3.Borders.ni.T3qu)
            Case "rx"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3rx, SteamDB.Region3.Borders.ni.T3rx)
            Case "uv"
                T3 = CalculateT3(SubRegionBorder, SteamDB.Region3.Borders.Ii.T3uv, SteamDB.Region3.Borders.ni.T3uv)
            Case "ef"
                T3 = CalculateT3(SubRegionBorder, {0}, {0})
            Case Else
                T3 = 0

        End Select


        Return T3

    End Function

    Private Function CalculateT3(ByVal SubRegionBorder As String, ByVal I() As Integer, ByVal n() As Double) As Double
        Dim R3P As Double
        Dim T3 As Double

        R3P = m_P
        Select Case SubRegionBorder
            Case "cd", "gh", "ij", "jk", "mn", "qu", "rx", "uv"
                For i_n As Integer = 1 To n.GetUpperBound(0)
                    T3 = T3 + n(i_n) * R3P ^ I(i_n)
                Next
            Case "ab", "op", "wx"
                For i_n As Integer = 1 To n.GetUpperBound(0)
                    ' Math.Log(x, Math.E) is the natural logarithm. Callers reach this branch only
                    ' from bands above 21.04336732 MPa, so the logarithm is always of a positive
                    ' number.
                    T3 = T3 + n(i_n) * Math.Log(R3P, Math.E) ^ I(i_n)
                Next
            ' A line with slope 3.72788004 K/MPa through (Pc, Tc). Example: at P = 25 MPa, T3ef ≈
            ' 647.096 + 3.72788004·2.936 ≈ 658.04 K.
            Case "ef"
                ' n15 = 3.72788004
                ' Tc = 647.096
                ' Pc = 22.064
                T3 = 3.72788004 * (R3P - constPc) + constTc
        End Select

        ' Names matching no case leave T3 at its default of 0.
        Return T3

    End Function

    ''' <summary>
    ''' Returns the exponent or coefficient array of one subregion's volume equation. A letter
    ''' outside a to z returns Nothing, but CalculateSubRegion3 produces only letters a to z.
    ''' </summary>
    Private Function GetRegion3Array(ByVal SubRegion As String, ByVal ArrayType As ArrayType) As Array
        Dim R3Array As Array = Nothing
        Select Case SubRegion
            Case "a"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.a
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.a
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.a
                    ' Not reached for any of the three defined ArrayType values.
                    Case Else
                        'ERROR
                End Select
            Case "b"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.b
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.b
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.b
                    Case Else
                        'ERROR
                End Select
            Case "c"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.c
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.c
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.c
                    Case Else
                        'ERROR
                End Select
            Case "d"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.d
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.d
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.d
                    Case Else
                        'ERROR
                End Select
            Case "e"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.e
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.e
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.e
                    Case Else
                        'ERROR
                End Select
            Case "f"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.f
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.f
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.f
                    Case Else
                        'ERROR
                End Select
            Case "g"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.g
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.g
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.g
                    Case Else
                        'ERROR
                End Select
            Case "h"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.h
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.h
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.h
                    Case Else
                        'ERROR
                End Select
            Case "i"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.i
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.i
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.i
                    Case Else
                        'ERROR
                End Select
            Case "j"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.j
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.j
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.j
                    Case Else
                        'ERROR
                End Select
            Case "k"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.k
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.k
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.k
                    Case Else
                        'ERROR
                End Select
            Case "l"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.l
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.l
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.l
                    Case Else
                        'ERROR
                End Select
            Case "m"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.m
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.m
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.m
                    Case Else
                        'ERROR
                End Select
            Case "n"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.n
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.n
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.n
                    Case Else
                        'ERROR
                End Select
            Case "o"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.o
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.o
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.o
                    Case Else
                        'ERROR
                End Select
            Case "p"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.p
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.p
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.p
                    Case Else
                        'ERROR
                End Select
            Case "q"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.q
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.q
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.q
                    Case Else
                        'ERROR
                End Select
            Case "r"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.r
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.r
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.r
                    Case Else
                        'ERROR
                End Select
            Case "s"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.s
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.s
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.s
                    Case Else
                        'ERROR
                End Select
            Case "t"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.t
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.t
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.t
                    Case Else
                        'ERROR
                End Select
            Case "u"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.u
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.u
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.u
                    Case Else
                        'ERROR
                End Select
            Case "v"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.v
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.v
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.v
                    Case Else
                        'ERROR
                End Select
            Case "w"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.w
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.w
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.w
                    Case Else
                        'ERROR
                End Select
            Case "x"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.x
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.x
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.x
                    Case Else
                        'ERROR
                End Select
            Case "y"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.y
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.y
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.y
                    Case Else
                        'ERROR
                End Select
            Case "z"
                Select Case ArrayType
                    Case clsSteam.ArrayType.I
                        R3Array = SteamDB.Region3.Density.Ii.z
                    Case clsSteam.ArrayType.J
                        R3Array = SteamDB.Region3.Density.Ji.z
                    Case clsSteam.ArrayType.n
                        R3Array = SteamDB.Region3.Density.ni.z
                    Case Else
                        'ERROR
                End Select

        End Select

        Return R3Array
    End Function

    ''' <summary>
    ''' Handles saturated states. The missing half of the pair is derived from the given one and
    ''' written back into m_T or m_P. Vapour properties then come from region 2 or region 3 at that
    ''' point on the saturation line.
    ''' </summary>
    Private Sub CalculateRegion4()
        If m_PressureInput Then
            ' The saturation temperature replaces m_T and stays there, even if Saturated is later
            ' cleared, until TemperatureK is set again.
            m_T = CalculateRegion4Tv()
            m_R4BackCalcTemperature = m_T
        ElseIf m_TemperatureInput Then
            ' The saturation pressure replaces m_P, and region 3's subregion choice below depends
            ' on this updated value.
            m_P = CalculateRegion4Pv()
            m_R4BackCalcPressure = m_P
        Else
            ' Neither setter has run, so m_T and m_P are still 0 and no region routine below runs.
            m_R4BackCalcPressure = 0
            m_R4BackCalcTemperature = 0
        End If

        ' Nur noch 2 Möglichkeiten: 1 <= T < Ts oder Ts < T <=2
        ' Wenn P > Pc(22.064) ->  Subcooled  Region 1
        ' Wenn T > Tc(647.096) -> Superheated steam Region 2

        If (m_P <= constPc) AndAlso (m_T <= constTc) Then

            ' Below the critical point, region 2 gives saturated vapour up to 623.15 K and region
            ' 3 gives it above that; m_Saturated keeps region 3's subregion choice on the vapour
            ' side. Above Tc or Pc, or below 273.15 K, nothing is computed, yet
            ' CalculateRegionValues still sets m_Calculated, so the earlier results are returned.
            If (m_T >= 273.15) And (m_T <= 623.15) Then
                CalculateRegion2()
            ElseIf m_T > 623.15 Then
                CalculateRegion3()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Saturation pressure from m_T using the region 4 reducing values. The algebra is the same as
    ''' in CalculatePv, but m_Pv is not changed.
    ''' </summary>
    Private Function CalculateRegion4Pv() As Double
        Dim ni As Double()
        Dim Tst As Double
        Dim Pst As Double
        Dim R4D, R4E As Double
        Dim R4F, R4G, R4H As Double

        ni = SteamDB.PvTv_ni
        Tst = SteamDB.Region4.Tst
        Pst = SteamDB.Region4.Pst

        R4D = m_T / Tst + ni(9) / (m_T / Tst - ni(10))
        R4E = R4D ^ 2
        R4F = R4E + ni(1) * R4D + ni(2)
        R4G = ni(3) * R4E + ni(4) * R4D + ni(5)
        R4H = ni(6) * R4E + ni(7) * R4D + ni(8)

        ' Raising to the fourth power matches Beta = (P/Pst)^0.25 in CalculateRegion4Tv, so the
        ' two functions invert each other.
        Return Pst * (2 * R4H / (-R4G + Math.Sqrt((R4G ^ 2) - 4 * R4F * R4H))) ^ 4

    End Function

    ''' <summary>
    ''' Saturation temperature from m_P. Beta is the fourth root of the reduced pressure, a
    ''' quadratic in Beta yields C, and a second quadratic gives the reduced temperature, which is
    ''' then scaled by Tst.
    ''' </summary>
    Private Function CalculateRegion4Tv() As Double
        Dim A, C As Double
        Dim ni As Double()
        Dim Tst As Double
        Dim Pst As Double
        Dim Beta As Double
        Dim E, G, H As Double
        Dim R4Tv As Double = 0

        ni = SteamDB.PvTv_ni
        Tst = SteamDB.Region4.Tst
        Pst = SteamDB.Region4.Pst

        ' A negative m_P gives NaN here, since a fractional power of a negative Double has no real
        ' value.
        Beta = (m_P / Pst) ^ 0.25
        E = Beta ^ 2
        G = E + ni(3) * Beta + ni(6)
        H = ni(1) * E + ni(4) * Beta + ni(7)
        A = ni(2) * E + ni(5) * Beta + ni(8)
        ' C is a root of G·x² + H·x + A = 0: 2A/(-H - sqrt(H² - 4GA)) equals (-H + sqrt(H² -
        ' 4GA))/(2G).
        C = 2 * A / (-H - (H ^ 2 - 4 * G * A) ^ 0.5)
        ' The next lines form (n10 + C - sqrt((n10 + C)² - 4(n9 + n10·C)))/2. This is the smaller
        ' root of x² - (n10 + C)·x + (n9 + n10·C) = 0, and it is then scaled by Tst.
        R4Tv = ((ni(10) + C) ^ 2 - 4 * (ni(9) + ni(10) * C)) ^ 0.5
        R4Tv = ni(10) + C - R4Tv
        R4Tv = R4Tv / 2
        R4Tv = R4Tv * Tst

        Return R4Tv

    End Function

    ''' <summary>
    ''' The ideal and residual sums share one loop, so both sets of tables must hold exactly 6
    ''' entries from index 1. JoArray holds the ideal-part exponents from Jio.
    ''' </summary>
    Private Sub CalculateRegion5()
        Dim Tst, Pst As Double
        Dim Tau, Pi As Double
        Dim Gamma_0, G0_TT As Double
        Dim G_rP, G_rPP, G_rTT, G_rPT As Double
        Dim JoArray() As Integer
        Dim ni0Array() As Double
        Dim IArray() As Integer
        Dim JArray() As Integer
        Dim niArray() As Double

        Tst = SteamDB.Region5.Tst
        Pst = SteamDB.Region5.Pst

        ' Pi and Tau are reduced by the region 5 values. Unlike region 2, the residual terms use
        ' Tau directly rather than Tau - 0.5.
        Pi = m_P / Pst
        Tau = Tst / m_T
        Gamma_0 = 0.0
        G0_TT = 0.0
        G_rP = 0.0
        G_rPP = 0.0
        G_rTT = 0.0
        G_rPT = 0.0
        JoArray = SteamDB.Region5.Jio
        ni0Array = SteamDB.Region5.nio
        IArray = SteamDB.Region5.Ii
        JArray = SteamDB.Region5.Ji
        niArray = SteamDB.Region5.ni

        Dim Index_I As Integer
        ' Gamma_0 is the ideal part's pressure derivative, 1/Pi, as in region 2.
        Gamma_0 = 1 / Pi
        For Index_I = 1 To 6
            G0_TT = G0_TT + ni0Array(Index_I) * JoArray(Index_I) * (JoArray(Index_I) - 1) * Tau ^ (JoArray(Index_I) - 2)
            G_rP = G_rP + niArray(Index_I) * IArray(Index_I) * Pi ^ (IArray(Index_I) - 1) * Tau ^ JArray(Index_I)
            G_rPP = G_rPP + niArray(Index_I) * IArray(Index_I) * (IArray(Index_I) - 1) * Pi ^ (IArray(Index_I) - 2) * Tau ^ JArray(Index_I)
            G_rTT = G_rTT + niArray(Index_I) * Pi ^ (IArray(Index_I)) * JArray(Index_I) * (JArray(Index_I) - 1) * Tau ^ (JArray(Index_I) - 2)
            G_rPT = G_rPT + niArray(Index_I) * IArray(Index_I) * Pi ^ (IArray(Index_I) - 1) * JArray(Index_I) * Tau ^ (JArray(Index_I) - 1)
        Next

        ' The density, Cp, Cv and speed-of-sound formulas match region 2, including the 1000
        ' factors that convert MPa to kPa and kJ to J.
        m_rho = m_P * 1000 / (Pi * (Gamma_0 + G_rP) * constR * m_T)
        m_Cp = -Tau ^ 2 * (G0_TT + G_rTT) * constR
        m_Cv = -Tau ^ 2 * (G0_TT + G_rTT)
        m_Cv = m_Cv - (1 + Pi * G_rP - Tau * Pi * G_rPT) ^ 2 / (1 - Pi ^ 2 * G_rPP)
        m_Cv = m_Cv * constR
        ' The numerator expands (1 + Pi·G_rP)². The denominator repeats the Cv coupling term
        ' divided by the tau curvature.
        m_w = 1 + 2 * Pi * G_rP + Pi ^ 2 * G_rP ^ 2
        m_w = m_w / (1 - Pi ^ 2 * G_rPP + (1 + Pi * G_rP - Tau * Pi * G_rPT) ^ 2 / (Tau ^ 2 * (G0_TT + G_rTT)))
        m_w = Math.Sqrt(m_w * constR * m_T * 1000)

    End Sub


    ''' <summary>
    ''' Computes viscosity as the product of a factor that depends only on temperature and a factor
    ''' that depends on density and temperature, scaled by constMs. It reads m_rho and m_T, so
    ''' CalculateRegionValues must already have run. A state for which no region routine ran
    ''' therefore uses whatever density is cached.
    ''' </summary>
    Private Sub CalculateViscosity()
        Dim Hi() As Double
        Dim Hij(,) As Double
        Dim Dc, Tc, tau, delta As Double
        Dim Frost, Fest, my_null As Double
        Dim bracket, Summe_i As Double
        Dim k As Integer
        Dim I As Integer

        Hi = SteamDB.Viscosity.Hi
        Hij = SteamDB.Viscosity.Hij
        ' Here tau is temperature over the reducing temperature, not its inverse as in the region
        ' routines.
        Tc = SteamDB.Viscosity.Tst
        Dc = SteamDB.Viscosity.Dc

        ' UMBERECHNUNG DER TEMPERATURE
        tau = m_T / Tc

        ' umrechnung der Dichte in kg / m³
        delta = m_rho / Dc

        ' Konstante für Viskosität einfügen
        my_null = constMs

        'Faktorisiertes Verhalten des Fluids bei tatsächlicher Dichte
        Frost = 0.0
        Fest = 0.0
        bracket = 0.0
        Summe_i = 0.0

        ' Frost = 100·sqrt(tau) / (Hi(0) + Hi(1)/tau + Hi(2)/tau² + Hi(3)/tau³), with Hi indexed
        ' from 0.
        For k = 0 To 3
            Frost = Frost + Hi(k) / (tau ^ (k))
        Next
        Frost = 100 * Math.Sqrt(tau) / Frost

        ' Fest = exp(delta · sum over k = 0..5 of (1/tau - 1)^k · sum over i = 0..6 of Hij(k,
        ' i)·(delta - 1)^i).
        For k = 0 To 5
            ' For k = 0 this is 1 even at tau = 1, because ^ evaluates 0^0 as 1.
            bracket = (1.0 / tau - 1) ^ k
            ' Reset for each k so that every inner sum stays separate.
            Summe_i = 0
            For I = 0 To 6
                Summe_i = Summe_i + Hij(k, I) * (delta - 1) ^ I
            Next I
            Fest = Fest + bracket * Summe_i
        Next k
        ' The outer factor delta multiplies the whole double sum before the exponential.
        Fest = Fest * delta
        Fest = Math.Exp(Fest)

        'Berechnung der Viskosität in Pas
        m_u = Frost * Fest * my_null
    End Sub

#End Region


End Class
