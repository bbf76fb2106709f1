''' <summary>
''' Density for one condition, computed once per condition and cached in Results(c).Density. Later
''' instances for the same condition only read the cache.
''' </summary>
Public Class LE_Calc_Density

    ''' <summary>
    ''' Working result of this instance. Error exits set it to 0, and branches that match no case
    ''' leave it at its default of 0. The constructor copies it into Results.Flowing for the
    ''' condition.
    ''' </summary>
    Private m_Density As Single
    ''' <summary>
    ''' Selects which form inputs (Min, Norm, Max or Base) every helper reads. Condition.None makes
    ''' the constructor do nothing at all.
    ''' </summary>
    Private m_Condition As Condition
    ''' <summary>
    ''' m_Acentric, m_LiquidPc, m_LiquidTc, m_LiquidMW and m_LiquidZc are filled only by
    ''' GetLiquidProperties. With no matching row they stay 0 for this instance, which makes m_Pvr
    ''' and VCR0 non-finite in the standard liquid path.
    ''' </summary>
    Private m_Acentric As Single
    Private m_LiquidPc As Single
    Private m_LiquidTc As Single
    Private m_LiquidMW As Single
    Private m_LiquidZc As Single
    Private m_Liq_Pv_A As Single
    Private m_Liq_Pv_B As Single
    Private m_Liq_Pv_C As Single
    Private m_Liq_Pv_D As Single
    Private m_Liq_Pv_E As Single
    ''' <summary>
    ''' m_Pv and m_Pvr are set only on the standard liquid path. m_Pvr is m_Pv / m_LiquidPc and
    ''' feeds the C and VS terms.
    ''' </summary>
    Private m_Pv As Single
    Private m_Pvr As Single

    ''' <summary>
    ''' Every construction counts toward Results.CallTotal and does nothing more once CallTotalLimit
    ''' is passed. A stored density of 0 is read as "not yet computed". A condition whose result
    ''' came out 0, from an error exit or a value rejected below, is therefore recalculated by each
    ''' later instance. A nonzero cached value is never refreshed here.
    ''' </summary>
    Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        ' Returns before touching Results, so Condition.None neither counts toward CallTotal nor
        ' caches anything.
        If m_Condition = Condition.None Then Exit Sub

        With Results

            .CallTotal += 1
            If .CallTotal > .CallTotalLimit Then Exit Sub

            If DEBUGFLAG Then .DebugAddEqOrder("Density New" & vbTab & m_Condition)

            If .Flowing(m_Condition).Density = 0 Then

                Calculate_Density()

                ' Anything IsValidNumber rejects is stored as 0, which leaves the cache in its
                ' "not computed" state for the next instance.
                If Not IsValidNumber(m_Density) Then
                    m_Density = 0
                End If

                .Flowing(m_Condition).Density = m_Density

            End If

        End With

    End Sub

    ''' <summary>
    ''' Reads the shared cache rather than m_Density, so every instance for the same condition sees
    ''' the same value. Each read also counts toward CallTotal. Past the limit, Exit Property
    ''' returns the Single default of 0.
    ''' </summary>
    Public ReadOnly Property Density As Single
        Get

            With Results

                .CallTotal += 1
                If .CallTotal > .CallTotalLimit Then Exit Property

                If DEBUGFLAG Then .DebugAddEqOrder("Density PROPERTY")

                Return .Flowing(m_Condition).Density

            End With

        End Get
    End Property

    ''' <summary>
    ''' Gas and Liquid go to SteamDensity only when IsWaterVapor or IsWater is true, while Steam
    ''' always does. Any other FluidMedium string matches no case, leaving m_Density at 0.
    ''' </summary>
    Private Sub Calculate_Density()

        Select Case FormVariables.FluidMedium

            Case "Gas"

                If IsWaterVapor() Then
                    SteamDensity()
                Else
                    GasDensity()
                End If

            Case "Liquid"

                If IsWater() Then
                    SteamDensity()
                Else
                    LiquidDensity()
                End If

            Case "Steam"
                SteamDensity()

        End Select

    End Sub

    ''' <summary>
    ''' Uses ConvertToR for Min, Norm and Max. A condition not listed, such as None, falls through
    ''' the Select, and the function returns the Single default of 0.
    ''' </summary>
    Private Function T() As Single

        Select Case m_Condition
            Case modPublic.Condition.Min
                Return ConvertToR(FormVariables.TemperatureMin)
            Case modPublic.Condition.Norm
                Return ConvertToR(FormVariables.TemperatureNorm)
            Case modPublic.Condition.Max
                Return ConvertToR(FormVariables.TemperatureMax)
            Case modPublic.Condition.Base
                ' Metric base temperatures are scaled by 1.8 and offset by 491.67; otherwise only
                ' the 459.67 offset is added. A Metric base of 15 gives 27 + 491.67 = 518.67, and
                ' an imperial base of 59 gives the same 518.67.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    Return 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    Return FormVariables.BaseTemperature + 459.67
                End If
        End Select

    End Function

    ''' <summary>
    ''' The SG, MW and standard branches all evaluate P × M / (constR0 × T × Z), using Pba for
    ''' Condition.Base and Pfa otherwise, and then convert to selected units. They differ only in
    ''' where M and Z come from: LE_Calc_Mgas with form compressibilities for SG, FormVariables.MW
    ''' with form compressibilities for MW, and LE_Calc_Mgas with LE_Calc_Z for standard input. A
    ''' custom input type matching none of the three cases leaves m_Density at 0.
    ''' </summary>
    Private Sub GasDensity()

        Dim z, TempR, Pfa, z_Input, base_mgas, mgas, Pba As Single
        Dim pressureType As String
        Dim pressureValue As Single

        If FormVariables.CustomFluidProperties Then

            Select Case FormVariables.CustomFluidDataInputType

                ' Entered densities are used as they stand, with no ConvertDensityToSelectedUnits
                ' call. Condition.Base matches no case here, so a Base gas density from this
                ' branch stays 0.
                Case "DENSITY"

                    Dim ZObject As New LE_Calc_Z(m_Condition)
                    z = ZObject.Z

                    Select Case m_Condition
                        Case modPublic.Condition.Min
                            m_Density = FormVariables.DensityMin
                        Case modPublic.Condition.Norm
                            m_Density = FormVariables.DensityNorm
                        Case modPublic.Condition.Max
                            m_Density = FormVariables.DensityMax
                    End Select

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "Input", m_Condition, "Gas Density (Custom Density Input)", m_Density)

                    Dim Mgas_Object As New LE_Calc_Mgas

                    Dim SG_Object As New LE_Calc_SG(Condition.Base)

                ' With everything else fixed, doubling Pfa doubles the density and doubling
                ' z_Input halves it. A z_Input of 0 is a Single division by zero, giving an
                ' infinite or NaN value that reaches the IsValidNumber check in the constructor.
                Case "SG"

                    Dim Base_M_Object As New LE_Calc_Mgas
                    base_mgas = Base_M_Object.Mgas

                    Select Case m_Condition
                        Case modPublic.Condition.Min
                            z_Input = FormVariables.CompressibilityMin
                        Case modPublic.Condition.Norm
                            z_Input = FormVariables.CompressibilityNorm
                        Case modPublic.Condition.Max
                            z_Input = FormVariables.CompressibilityMax
                        Case modPublic.Condition.Base
                            z_Input = FormVariables.CompressibilityBase

                    End Select

                    TempR = T()

                    Dim pfaObject As New LE_Calc_Pfa(m_Condition)
                    Pfa = pfaObject.Pfa

                    Dim Pba_Object As New LE_Calc_Pba
                    Pba = Pba_Object.Pba

                    ' Both pressures are computed on every call, but only one is used. Base
                    ' density takes the LE_Calc_Pba value, and every other condition takes the
                    ' LE_Calc_Pfa value. The chosen name and value are kept for the debug list.
                    If m_Condition = Condition.Base Then
                        m_Density = (Pba * base_mgas) / (constR0 * TempR * z_Input)
                        pressureType = "Pba"
                        pressureValue = Pba
                    Else
                        m_Density = (Pfa * base_mgas) / (constR0 * TempR * z_Input)
                        pressureType = "Pfa"
                        pressureValue = Pfa
                    End If

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (Custom SG Input)", m_Density)

                    ' Conversion comes after the first debug entry, so the debug list shows the
                    ' density both in the formula's own units and in selected units.
                    m_Density = ConvertDensityToSelectedUnits(m_Density)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (in Selected Units)", m_Density)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, pressureType, pressureValue)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Mgas", base_mgas)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "R0", constR0)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "TxR", TempR)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Z", z_Input)

                ' Same formula as the SG branch, with the user's FormVariables.MW in place of the
                ' LE_Calc_Mgas result. The "Mgas" debug entry therefore reports MW.
                Case "MW"

                    Dim MW As Single = FormVariables.MW

                    Dim Base_SG_Object As New LE_Calc_SG(Condition.Base)

                    Select Case m_Condition
                        Case modPublic.Condition.Min
                            z_Input = FormVariables.CompressibilityMin
                        Case modPublic.Condition.Norm
                            z_Input = FormVariables.CompressibilityNorm
                        Case modPublic.Condition.Max
                            z_Input = FormVariables.CompressibilityMax
                        Case modPublic.Condition.Base
                            z_Input = FormVariables.CompressibilityBase

                    End Select

                    TempR = T()

                    Dim pfaObject As New LE_Calc_Pfa(m_Condition)
                    Pfa = pfaObject.Pfa

                    Dim Pba_Object As New LE_Calc_Pba
                    Pba = Pba_Object.Pba

                    If m_Condition = Condition.Base Then
                        m_Density = (Pba * MW) / (constR0 * TempR * z_Input)
                        pressureType = "Pba"
                        pressureValue = Pba
                    Else
                        m_Density = (Pfa * MW) / (constR0 * TempR * z_Input)
                        pressureType = "Pfa"
                        pressureValue = Pfa
                    End If

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (Custom MW Input)", m_Density)

                    m_Density = ConvertDensityToSelectedUnits(m_Density)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (in Selected Units)", m_Density)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, pressureType, pressureValue)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Mgas", MW)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "R0", constR0)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "TxR", TempR)

                    If DEBUGFLAG Then _
                        Results.DebugListAdd("Density", "6.3.1", m_Condition, "Z", z_Input)

            End Select

            ' One spacer closes the custom-input debug block, whichever input type ran.
            If DEBUGFLAG Then _
                    Results.DebugListAddSpace()

        Else ' Standard Input

            ' Mgas and Z come from their calculators. CalcGasPv must run before the density so
            ' that its value can be screened by CheckForError50_51_54.
            Dim Mgas_Object As New LE_Calc_Mgas
            mgas = Mgas_Object.Mgas

            Dim ZObject As New LE_Calc_Z(m_Condition)
            z = ZObject.Z

            Dim Pv As Single = CalcGasPv()

            ' On an error the density is 0, and the sub returns before temperature and pressure
            ' are computed and before any density debug entries. The constructor then caches 0, so
            ' the next instance tries again.
            If CheckForError50_51_54(m_Condition, Pv) Then
                m_Density = 0
                Exit Sub
            End If

            TempR = T()

            Dim pfaObject As New LE_Calc_Pfa(m_Condition)
            Pfa = pfaObject.Pfa

            Dim Pba_Object As New LE_Calc_Pba
            Pba = Pba_Object.Pba

            If m_Condition = Condition.Base Then
                m_Density = (Pba * mgas) / (constR0 * TempR * z)
                pressureType = "Pba"
                pressureValue = Pba
            Else
                m_Density = (Pfa * mgas) / (constR0 * TempR * z)
                pressureType = "Pfa"
                pressureValue = Pfa
            End If

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (Standard Input)", m_Density)

            m_Density = ConvertDensityToSelectedUnits(m_Density)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "Gas Density (in Selected Units)", m_Density)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, pressureType, pressureValue)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "Mgas", mgas)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "R0", constR0)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "TxR", TempR)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.3.1", m_Condition, "Z", z)

            If DEBUGFLAG Then _
            Results.DebugListAddSpace()

        End If

    End Sub

    ''' <summary>
    ''' The error check runs first for every liquid input mode, so an error yields 0 even when the
    ''' density was entered directly. Custom DENSITY takes the entered value as is, and custom SG
    ''' scales a water density. The standard path builds Vliq from Tr, Pr, m_Pvr and the DB row,
    ''' then divides m_LiquidMW by it. Any other custom input type leaves m_Density at 0.
    ''' </summary>
    Private Sub LiquidDensity()

        'Check for 50, 51, and 54 errors.
        Dim Pv As Single = CalcLiquidPv(m_Condition)

        If CheckForError50_51_54(m_Condition, Pv) Then
            m_Density = 0
            Exit Sub
        End If

        If FormVariables.CustomFluidProperties Then

            If FormVariables.CustomFluidDataInputType = "DENSITY" Then

                ' Condition.Base has no entered density here, so it stays 0. No unit conversion is
                ' applied to entered values.
                Select Case m_Condition
                    Case modPublic.Condition.Min
                        m_Density = FormVariables.DensityMin
                    Case modPublic.Condition.Norm
                        m_Density = FormVariables.DensityNorm
                    Case modPublic.Condition.Max
                        m_Density = FormVariables.DensityMax
                End Select

            ElseIf FormVariables.CustomFluidDataInputType = "SG" Then

                ' SG comes per condition from LE_Calc_SG. The water density is converted before
                ' multiplying, so the product is already in selected units. If the converted water
                ' density were 1000, an SG of 0.85 would give 850.
                Dim SG_Object As New LE_Calc_SG(m_Condition)
                Dim SG As Single = SG_Object.SG

                Dim Density_water_60F_14_73psi As Single = ConvertDensityToSelectedUnits(g_pw60F())
                m_Density = SG * Density_water_60F_14_73psi

                If DEBUGFLAG Then _
                    Results.DebugListAdd("Density", "6.3.2", m_Condition, "Liquid Density", m_Density)
                If DEBUGFLAG Then _
                    Results.DebugListAdd("Density", "6.3.2", m_Condition, "SG", SG)
                If DEBUGFLAG Then _
                    Results.DebugListAdd("Density", "6.3.2", m_Condition, "Density_water_60F, 14.73psi", Density_water_60F_14_73psi)

                Exit Sub

            End If

        Else

            ' ---------------------------------------------------------------------------------
            ' Standard Data Input-----------------------------------------------------------------------
            ' ---------------------------------------------------------------------------------

            Dim Tr_Object As New LE_Calc_Tr(m_Condition)
            ' Tr and Pr are taken once per condition and reused by every term below.
            Dim Tr As Single = Tr_Object.Tr

            Dim Pr_Object As New LE_Calc_Pr(m_Condition)
            Dim Pr As Single = Pr_Object.Pr

            'Declare Local variables
            Dim VS0, VS0Bexp, VS0Cexp, VS, VCR0, VRExp, VR0Exp, Vliq As Single
            ' Fixed coefficient sets for the A, B, C, D and E terms. They are Double while the
            ' intermediate results are Single, so each term is rounded to Single precision when
            ' stored.
            Dim VS0A() As Double = {482.8542, -1154.3, 790.0973, -212.144, 93.4904}
            Dim VS0B() As Double = {0.0264, 0.427115, 0.5}
            Dim VS0C() As Double = {9.289224, 2.510397, 0.593972, 0.00109}
            Dim VS0D() As Double = {-1.52816, 1.43907, -0.81446, 0.190454}
            Dim VS0E() As Double = {-0.29612, 0.386914, -0.04273, -0.04806}
            ' Tmax sits just above 1. That keeps (Tr - Tmax) in VRExp nonzero at Tr = 1 and keeps
            ' (Tmax - Tr) in VS positive for Tr up to 1.
            Dim Tmax As Double = 1.00001
            Dim VS0F As Double = 0.80329503

            'Get the Liquid Properties
            GetLiquidProperties()

            m_Pv = CalcLiquidPv(m_Condition)

            ' Needs GetLiquidProperties to have run, since it divides by m_LiquidPc. With no
            ' matching row, Pc is 0 and m_Pvr becomes infinite or NaN.
            m_Pvr = m_Pv / m_LiquidPc

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "14.1.3", m_Condition, "Pvr", m_Pvr)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "14.1.3", m_Condition, "Pv", m_Pv)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "14.1.3", m_Condition, "Pc - Liquid", m_LiquidPc)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' For Tr = 0.7 the numerator is about -0.0627 and the denominator -0.30001, giving a
            ' VR of about 0.209.
            VRExp = (VS0E(0) + VS0E(1) * Tr + VS0E(2) * Tr ^ 2 + VS0E(3) * Tr ^ 3) / (Tr - Tmax)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "VR", VRExp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "e(0)", VS0E(0))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "e(1)", VS0E(1))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "e(2)", VS0E(2))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "e(3)", VS0E(3))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.5", m_Condition, "Tr", Tr)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' Built only from the DB row and constR0, so it is the same for every condition of one
            ' fluid. It is NaN when the row was not found, since all three factors are then 0.
            VCR0 = constR0 * m_LiquidTc * m_LiquidZc / m_LiquidPc

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.4", m_Condition, "VC", VCR0)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.4", m_Condition, "R0", constR0)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.4", m_Condition, "Tc", m_LiquidTc)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.4", m_Condition, "Zc", m_LiquidZc)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.4", m_Condition, "Pc", m_LiquidPc)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' For Tr = 0.7 the five terms are 482.85, -808.01, 271.00, -24.96 and 133.56, summing
            ' to about 54.45. A Tr of 0 divides by zero in the last term.
            VS0 = VS0A(0) + VS0A(1) * Tr + VS0A(2) * Tr ^ 3 + VS0A(3) * Tr ^ 6 + VS0A(4) / Tr

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "A", VS0)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "a(0)", VS0A(0))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "a(1)", VS0A(1))
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "a(2)", VS0A(2))
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "a(3)", VS0A(3))
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "a(4)", VS0A(4))
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1.3.1", m_Condition, "Tr", Tr)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' With an acentric value of 0.25, the result is 0.0264 + 0.427115 / 0.75 ≈ 0.5959. An
            ' acentric value of -0.5 makes the divisor 0.
            VS0Bexp = VS0B(0) + VS0B(1) / (VS0B(2) + m_Acentric)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.2", m_Condition, "B", VS0Bexp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.2", m_Condition, "b(0)", VS0B(0))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.2", m_Condition, "b(1)", VS0B(1))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.2", m_Condition, "b(2)", VS0B(2))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.2", m_Condition, "Acentric", m_Acentric)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' At Tr = 1 the first term vanishes and C equals the exponential alone. For Tr above
            ' 1, 1 - Tr is negative, and raising it to the fractional power VS0C(1) yields NaN,
            ' which carries through to the density.
            VS0Cexp = VS0C(0) * (1 - Tr) ^ VS0C(1) + (1.0 - (1 - Tr) ^ VS0C(1)) * _
                                   Math.Exp(VS0C(2) + VS0C(3) * (Pr - m_Pvr))

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "C", VS0Cexp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "c(0)", VS0C(0))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "c(1)", VS0C(1))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "c(2)", VS0C(2))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "c(3)", VS0C(3))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "Tr", Tr)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "Pr", Pr)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3.3", m_Condition, "Pvr", m_Pvr)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' When Pr equals m_Pvr, both (Pr - m_Pvr)^VS0F terms are 0 and VS is VS0 / VS0 = 1. A
            ' Pr below m_Pvr raises a negative base to a fractional power and gives NaN.
            VS = (VS0 + VS0Cexp ^ ((Tmax - Tr) ^ VS0Bexp) * (Pr - m_Pvr) ^ VS0F) / (VS0 + VS0Cexp * (Pr - m_Pvr) ^ VS0F)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", VS)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", VS0)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", VS0Bexp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", VS0Cexp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", Tmax)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", VS0F)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", Pr)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.3", m_Condition, "VS", m_Pvr)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' VR0 is exactly 1 at Tr = 1, since every (1 - Tr) term is 0. Tr above 1 gives NaN
            ' through the fractional powers of a negative number.
            VR0Exp = 1.0 + VS0D(0) * (1 - Tr) ^ (1.0 / 3.0) + VS0D(1) * (1 - Tr) ^ (2.0 / 3.0) + _
                          VS0D(2) * (1 - Tr) + VS0D(3) * (1 - Tr) ^ (4.0 / 3.0)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "VR0", VR0Exp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "d(0)", VS0D(0))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "d(1)", VS0D(1))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "d(2)", VS0D(2))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "d(3)", VS0D(3))
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.2", m_Condition, "Tr", Tr)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' With VR about 0.209 at Tr 0.7 and an acentric value of 0.25, the last factor is 1 -
            ' 0.25 × 0.209 ≈ 0.948, scaling the product of VR0, VS and VC.
            Vliq = VR0Exp * VS * VCR0 * (1 - m_Acentric * VRExp)

            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "Vliq", Vliq)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "VR0", VR0Exp)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "VS", VS)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "VC", VCR0)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "Acentric", m_Acentric)
            If DEBUGFLAG Then _
                 Results.DebugListAdd("Density", "6.2.1.1", m_Condition, "VR", VRExp)

            If DEBUGFLAG Then _
                 Results.DebugListAddSpace()

            ' Density in the formula's own units, before conversion. A Vliq of 0 is a Single
            ' division by zero.
            m_Density = m_LiquidMW / Vliq

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1", m_Condition, "Liquid Density (Standard Input)", m_Density)
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1", m_Condition, "Density", m_LiquidMW)
            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1", m_Condition, "Density", Vliq)

            m_Density = ConvertDensityToSelectedUnits(m_Density)

            If DEBUGFLAG Then _
                Results.DebugListAdd("Density", "6.2.1", m_Condition, "Liquid Density (in Selected Units)", m_Density)

            If DEBUGFLAG Then _
            Results.DebugListAddSpace()

        End If

    End Sub

    ''' <summary>
    ''' Converts the condition's temperature with ConvertToK and its pressure with ConvertToPSIA,
    ''' then to MPa, and hands them to clsSteam. For saturated steam only the quantity named by
    ''' FluidName is set, and the other is back-calculated into Results. For other steam both are
    ''' set, and clsSteam.Pv is screened by CheckForError50_51_54. Density comes from clsSteam
    ''' unless the temperature is at or below 273.15.
    ''' </summary>
    Private Sub SteamDensity()

        Dim Steam As New clsSteam()
        Dim Mgas As New LE_Calc_Mgas
        Dim temperature As Single

        Dim pressure As Single

        Select Case m_Condition
            Case modPublic.Condition.Min
                temperature = ConvertToK(FormVariables.TemperatureMin)
                pressure = ConvertToPSIA(FormVariables.PressureMin)
            Case modPublic.Condition.Norm
                temperature = ConvertToK(FormVariables.TemperatureNorm)
                pressure = ConvertToPSIA(FormVariables.PressureNorm)
            Case modPublic.Condition.Max
                temperature = ConvertToK(FormVariables.TemperatureMax)
                pressure = ConvertToPSIA(FormVariables.PressureMax)
            Case modPublic.Condition.Base
                ' Only the Metric branch rescales BasePressure, by 0.14503773801. The imperial
                ' BasePressure is used as is, and both then go through the same MPa conversion
                ' below.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    'Temp is in C
                    temperature = FormVariables.BaseTemperature + 273.15
                    pressure = FormVariables.BasePressure * 0.14503773801
                Else
                    ' An imperial base of 60 gives 28 / 1.8 + 273.15 ≈ 288.71.
                    temperature = (FormVariables.BaseTemperature - 32) / 1.8 + 273.15
                    pressure = FormVariables.BasePressure
                End If
        End Select

        'Convert pressure to MPa
        pressure = pressure * 0.006894757

        ' The saturated path never runs the error check, and its back-calculated values are side
        ' results stored in Results. They do not change how the density below is obtained.
        If FormVariables.FluidType = "Saturated Steam" Then

            Steam.Saturated = True

            If FormVariables.FluidName = "Temperature" Then

                Steam.TemperatureK = temperature

                Dim totalp As Single
                totalp = Steam.R4BackCalcPressure

                ' Dividing by the same factor used for the MPa conversion returns the
                ' back-calculated pressure to psi before the gauge adjustment and unit conversion.
                totalp = totalp / 0.006894757

                ' For gauge display the base pressure, in psi, is subtracted from the absolute value.
                If FormVariables.PressureGauge Then
                    totalp = totalp - FormVariables.BasePressure * C5b()
                End If

                totalp = ConvertPSIAtoSelectedUnits(totalp)
                Results(m_Condition).SteamR4Pressure = totalp

            End If

            ' Tested independently of the Temperature check. A FluidName that is neither leaves
            ' clsSteam with only Saturated set before Density is read.
            If FormVariables.FluidName = "Pressure" Then
                Steam.PressureMPa = pressure

                Dim temp As Single
                temp = Steam.R4BackCalcTemperature

                temp = ConvertKtoSelectedUnits(temp)
                Results(m_Condition).SteamR4Temperature = temp

            End If

        Else
            ' For non-saturated steam both pressure and temperature are given, so nothing is
            ' back-calculated.
            Steam.Saturated = False

            Steam.PressureMPa = pressure
            Steam.TemperatureK = temperature

            Dim Pv As Double = Steam.Pv
            ' The clsSteam value is scaled by 145.03773801 before screening, so 0.1 becomes about
            ' 14.5038.
            Pv = Pv * 145.03773801

            'Check for ERRORS 50, 51, 54
            If CheckForError50_51_54(m_Condition, Convert.ToSingle(Pv)) Then
                m_Density = 0
                Exit Sub
            End If
        End If

        ' At or below 273.15, clsSteam is skipped and g_pw60F is used for both saturated and other
        ' steam. A Metric base temperature of 0 becomes 273.15 as a Single, which compares as not
        ' above 273.15 and takes this branch.
        If temperature <= 273.15 Then
            m_Density = g_pw60F()
            m_Density = ConvertDensityToSelectedUnits(m_Density)
        Else
            ' clsSteam.Density is scaled by 0.06242796 before the same
            ' ConvertDensityToSelectedUnits call the other branch uses.
            m_Density = Steam.Density
            m_Density *= 0.06242796
            m_Density = ConvertDensityToSelectedUnits(m_Density)
        End If


    End Sub

    ''' <summary>
    ''' Takes the first DB.LiquidProperties row whose Name1 and Name2 match FluidType and FluidName,
    ''' ignoring later duplicates. A missing table or no match leaves all five fields at 0.
    ''' </summary>
    Private Sub GetLiquidProperties()
        Dim I As Integer

        If DB.LiquidProperties Is Nothing Then Exit Sub

        For I = 0 To DB.LiquidProperties.GetUpperBound(0)
            If FormVariables.FluidType = DB.LiquidProperties(I).Name1 And _
                FormVariables.FluidName = DB.LiquidProperties(I).Name2 Then
                m_Acentric = DB.LiquidProperties(I).AcentricFactor
                m_LiquidPc = DB.LiquidProperties(I).Pc
                m_LiquidTc = DB.LiquidProperties(I).Tc
                m_LiquidMW = DB.LiquidProperties(I).MolWeight
                m_LiquidZc = DB.LiquidProperties(I).Zc

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Looks up five coefficients for the current FluidType and FluidName in DB.GasProperties. It
    ''' evaluates 10^(A + B/TfK + C·log10 TfK + D·TfK + E·TfK²), scaled by 0.019336777871. In this
    ''' class the result only feeds the error screen in GasDensity.
    ''' </summary>
    Private Function CalcGasPv() As Single
        Dim TfExp, TfK, PvExp, PvExp_A, PvExp_B, PvExp_C, PvExp_D, PvExp_E As Single

        ' TfK is T() divided by 1.8, so a T() of 518.67 gives 288.15. If T() returns 0 for an
        ' unlisted condition, B/TfK and Log10 of 0 make the exponent non-finite.
        TfExp = T()
        TfK = TfExp / 1.8

        ' A missing table returns 0 at once, before any debug entries are written.
        If DB.GasProperties Is Nothing Then
            Return 0
        End If

        Dim intI As Integer


        For intI = 0 To DB.GasProperties.GetUpperBound(0)


            If FormVariables.FluidType = DB.GasProperties(intI).Name1 And _
                FormVariables.FluidName = DB.GasProperties(intI).Name2 Then


                PvExp_A = DB.GasProperties(intI).Pv_A
                PvExp_B = DB.GasProperties(intI).Pv_B
                PvExp_C = DB.GasProperties(intI).Pv_C
                PvExp_D = DB.GasProperties(intI).Pv_D
                PvExp_E = DB.GasProperties(intI).Pv_E

                Exit For
            End If


        Next

        ' If no row matches, all coefficients stay 0 and the result is 10^0 × 0.019336777871 =
        ' 0.019336777871 rather than 0. TfK must be positive for Log10 and the B term.
        PvExp = 10 ^ (PvExp_A + PvExp_B / TfK + PvExp_C * Math.Log10(TfK) + PvExp_D * TfK + PvExp_E * TfK ^ 2) * 0.019336777871


        If DEBUGFLAG Then _
            Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas", PvExp)

        If DEBUGFLAG Then _
            Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas A", PvExp_A)

        If DEBUGFLAG Then _
              Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas B", PvExp_B)

        If DEBUGFLAG Then _
              Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas C", PvExp_C)

        If DEBUGFLAG Then _
              Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas D", PvExp_D)

        If DEBUGFLAG Then _
              Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas E", PvExp_E)

        If DEBUGFLAG Then _
              Results.DebugListAdd("Density", "6.2.1.6", m_Condition, "Pv-Gas Tf", TfK)

        If DEBUGFLAG Then _
        Results.DebugListAddSpace()

        Return PvExp

    End Function

End Class
