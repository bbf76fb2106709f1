''' <summary>
''' Provides program-wide shared state and the unit, fluid-property and formatting helpers the rest
''' of the program calls. Every conversion reads the user's selected unit string from the shared
''' FormVariables object and either applies a fixed formula or scans a DB parameter table for the
''' row whose Units matches, then scales by that row's factor to reach the internal units: Kelvin or
''' Rankine, psia, inches of water, lbm/ft3 and ft3/s. Property routines such as g_pwb, paf and
''' CalcLiquidPv build on these conversions and on clsSteam. CheckForError50_51_54 records its
''' findings in the shared Results object, indexed by Condition. A unit or fluid that matches
''' nothing usually leaves the function returning the Single default of 0.
''' </summary>
Module modPublic

    ''' <summary>
    ''' Min, Norm and Max are 0, 1 and 2. The same values index Results, as CheckForError50_51_54
    ''' does, and select which FormVariables min/norm/max fields a routine reads.
    ''' </summary>
    Public Enum Condition
        Min
        Norm
        Max
        Base
        None
        All
    End Enum

    ''' <summary>
    ''' The path ends in a backslash, so a report file name can be appended directly.
    ''' </summary>
    Public ReportsFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\RenteRen Reports\"
    Public InstallShieldProductCode As String = "{E9A177CA-3038-45AB-82FA-E1F6C4903092}"
    ''' <summary>
    ''' These are single shared instances. Changing a unit selection on FormVariables changes the
    ''' result of every conversion below, and error flags from all conditions are written into the
    ''' one Results object.
    ''' </summary>
    Public FormVariables As New clsFormVariables, Results As New clsResults
    Public DEBUGFLAG As Boolean = False

#Region " Unit Conversion "

    ''' <summary>
    ''' This is the inverse of ConvertToK for the same selected unit. For example, 300 K with "°F"
    ''' selected gives 1.8 × 26.85 + 32 = 80.33. An unrecognised unit string matches no Case and
    ''' returns 0.
    ''' </summary>
    Function ConvertKtoSelectedUnits(ByVal Value As Single) As Single
        Select Case FormVariables.UnitsTemperature
            Case "°F"
                Return 1.8 * (Value - 273.15) + 32
            Case "°C"
                Return (Value - 273.15)
            Case "K"
                Return Value
            Case "R"
                Return 1.8 * (Value - 273.15) + 491.67
        End Select
    End Function
    ''' <summary>
    ''' This converts the value from the currently selected temperature unit into Kelvin, so it is
    ''' correct only while UnitsTemperature still describes how Value was entered.
    ''' </summary>
    Function ConvertToK(ByVal Value As Single) As Single
        Select Case FormVariables.UnitsTemperature
            Case "°F"
                Return (Value - 32) / 1.8 + 273.15
            Case "°C"
                Return (Value + 273.15)
            Case "K"
                Return Value
            Case "R"
                Return (Value - 491.67) / 1.8 + 273.15
        End Select
    End Function
    ''' <summary>
    ''' Converts from the selected unit to °F. With "R" selected, 519.67 gives 60.
    ''' </summary>
    Function ConvertToF(ByVal Value As Single) As Single
        Select Case FormVariables.UnitsTemperature
            Case "°F"
                Return Value
            Case "°C"
                Return 1.8 * Value + 32
            Case "K"
                Return 1.8 * (Value - 273.15) + 32
            Case "R"
                Return Value - 459.67
        End Select
    End Function
    ''' <summary>
    ''' Converts from the selected unit to Rankine. For example, 20 with "°C" selected gives 36 +
    ''' 491.67 = 527.67.
    ''' </summary>
    Function ConvertToR(ByVal Value As Single) As Single
        Select Case FormVariables.UnitsTemperature
            Case "°F"
                Return Value + 459.67
            Case "°C"
                Return 1.8 * Value + 491.67
            Case "K"
                Return 1.8 * (Value - 273.15) + 491.67
            Case "R"
                Return Value
        End Select
    End Function

    ''' <summary>
    ''' This divides by the matching row's C5, so it reverses only the absolute-pressure scaling
    ''' step of ConvertToPSIA. If no row matches, nothing is returned and the result is 0.
    ''' </summary>
    Function ConvertPSIAtoSelectedUnits(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.PressureParameters.GetUpperBound(0)
            If FormVariables.UnitsPressure = DB.PressureParameters(i).Units Then
                Return Value / DB.PressureParameters(i).C5
            End If
        Next
    End Function
    ''' <summary>
    ''' Value is in the selected pressure units. When gauge pressure is selected, the base pressure
    ''' is first expressed in those same units and added, and only then is the sum scaled to psia.
    ''' </summary>
    Function ConvertToPSIA(ByVal Value As Single) As Single
        Dim GaugeOffset As Single, ReturnValue As Single
        'Handle Gauge Pressure Conversion First
        If FormVariables.PressureGauge = True Then
            GaugeOffset = FormVariables.BasePressure
            If FormVariables.BaseUnitSelection = "Metric" Then
                For i As Integer = 0 To DB.PressureParameters.GetUpperBound(0)
                    If FormVariables.UnitsPressure = DB.PressureParameters(i).Units Then
                        ' On the metric path, BasePressure is in kPa. Dividing by 6.89475728 gives
                        ' psi, and dividing by C5 gives selected units. For example, with C5 = 1 a
                        ' 101.325 kPa base adds 14.696 to the reading.
                        GaugeOffset = GaugeOffset / DB.PressureParameters(i).C5 / 6.89475728   'convert back to PSI
                        Exit For
                    End If
                Next
            Else
                For i As Integer = 0 To DB.PressureParameters.GetUpperBound(0)
                    If FormVariables.UnitsPressure = DB.PressureParameters(i).Units Then
                        ' On the imperial path, BasePressure is already in psi, so only the C5
                        ' division is needed.
                        GaugeOffset = GaugeOffset / DB.PressureParameters(i).C5
                        Exit For
                    End If
                Next
            End If
            Value = Value + GaugeOffset
        End If

        'Handle absolute pressures
        For i As Integer = 0 To DB.PressureParameters.GetUpperBound(0)
            If FormVariables.UnitsPressure = DB.PressureParameters(i).Units Then
                ReturnValue = Value * DB.PressureParameters(i).C5
                ' A gauge reading below the negative base pressure would give a negative absolute
                ' pressure, so the result is clamped at 0. If no unit row matches, ReturnValue
                ' stays 0 as well.
                If ReturnValue < 0 Then ReturnValue = 0
                Exit For
            End If
        Next
        Return ReturnValue
    End Function

    ''' <summary>
    ''' C3 converts the selected differential-pressure unit to inches of water. ConvertInH2OToDP
    ''' divides by the same factor to reverse it.
    ''' </summary>
    Function ConvertDPtoInOfH2O(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.DPpressureParameters.GetUpperBound(0)
            If FormVariables.UnitsDP = DB.DPpressureParameters(i).Units Then
                Return Value * DB.DPpressureParameters(i).C3
            End If
        Next
    End Function
    Function ConvertDPToPSI(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.DPpressureParameters.GetUpperBound(0)
            If FormVariables.UnitsDP = DB.DPpressureParameters(i).Units Then
                ' 27.67990459 inches of water equal one psi, so the inH2O value from C3 is divided
                ' down to psi.
                Return (Value * DB.DPpressureParameters(i).C3) / 27.67990459 'Conver to PSI
            End If
        Next
    End Function
    Function ConvertInH2OToDP(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.DPpressureParameters.GetUpperBound(0)
            If FormVariables.UnitsDP = DB.DPpressureParameters(i).Units Then
                Return (Value / DB.DPpressureParameters(i).C3)
            End If
        Next
    End Function

    ''' <summary>
    ''' This reverses ConvertDensityToLbmFt3, since both use the matching row's C4, one dividing and
    ''' one multiplying.
    ''' </summary>
    Function ConvertDensityToSelectedUnits(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.DensityParameters.GetUpperBound(0)
            If FormVariables.UnitsDensity = DB.DensityParameters(i).Units Then
                Return Value / DB.DensityParameters(i).C4
            End If
        Next
    End Function
    Function ConvertDensityToLbmFt3(ByVal Value As Single) As Single
        For i As Integer = 0 To DB.DensityParameters.GetUpperBound(0)
            If FormVariables.UnitsDensity = DB.DensityParameters(i).Units Then
                Return Value * DB.DensityParameters(i).C4
            End If
        Next
    End Function

    ''' <summary>
    ''' If no flow row matches, C1 and C2 stay 0 and the Single division gives infinity, or NaN for
    ''' a zero input. IsValidNumber can detect either.
    ''' </summary>
    Function ConvertFlowToFt3s_Lbms(ByVal Value As Single) As Single
        Dim C1 As Single, C2 As Single
        For i As Integer = 0 To DB.FlowParameters.GetUpperBound(0)
            If FormVariables.UnitsFlow = DB.FlowParameters(i).Units Then
                C1 = DB.FlowParameters(i).C1
                C2 = DB.FlowParameters(i).C2
                Exit For
            End If
        Next
        ' Multiplying by 0.016666667 divides by 60, turning a per-minute rate into a per-second
        ' one.
        Return (Value / (C1 * C2)) * 0.016666667      '- convert rate value to cubic ft. per second
    End Function

    Function g_pwb() As Single
        '----------------------------------------------------------------------------
        ' Calculate density of saturated water vapor given temperature, pressure
        ' Input pressure in PSIA
        ' Input temperature in Rankin
        ' compute FT3/S or Lb/S (Return value in FT3/S)
        '
        ' Input 1. Td range  491.69 to 1448.33
        '           Result = 457.77

        '           This subroutine calculates the Density, pw as a function
        '           of Pressure (KPa), Temperature (K) and 'saturation' in (#/ft3)
        '           Function call g_pwb(P in kpa, Base_temperature K)
        '           g_pwb = pw(kg/M3) * .0624
        '
        '----------------------------------------------------------------------------
        Dim ofWater As New clsSteam(), TK As Single, PMPa As Single

        ' The base temperature and pressure are stored in °C and kPa for metric and in °F and psi
        ' otherwise, and both are brought to K and MPa for clsSteam.
        If FormVariables.BaseUnitSelection = "Metric" Then
            TK = FormVariables.BaseTemperature + 273.15    'Convert °C to K
            PMPa = FormVariables.BasePressure * 0.001           'Convert kPa to MPa
        Else
            TK = (FormVariables.BaseTemperature - 32) / 1.8 + 273.15            'Convert F to K
            PMPa = FormVariables.BasePressure * 0.006894757     'Convert PSI to MPa
        End If
        ' At or below 273.15 K, the fixed 60°F reference density is used instead. A metric base of
        ' 0°C gives TK = 273.15 exactly and takes this path.
        If TK <= 273.15 Then Return g_pw60F()   'Keeps Error 50 from showing up if the default temperature and pressure give a zero flow input (temperature = 0°C)
        ofWater.Saturated = False
        ofWater.TemperatureK = TK
        ofWater.PressureMPa = PMPa
        Return ofWater.Density * 0.06242796 'g_pwb = pw(kg/M3) * .0624
    End Function
    ''' <summary>
    ''' The fixed point matches the imperial g_pwb conversion of a 60°F and 14.73 psi base: (60 −
    ''' 32) / 1.8 + 273.15 = 288.7056 K, and 14.73 × 0.006894757 = 0.1015598 MPa.
    ''' </summary>
    Function g_pw60F() As Single
        '----------------------------------------------------------------------------
        ' Calculate density of saturated water vapor at 60F (15.55°C) & 6.894 kPa
        '----------------------------------------------------------------------------
        Dim ofWater As New clsSteam(), Temp_K As Single = 288.7056, Pressure_MPa As Single = 0.1015598
        ofWater.Saturated = False
        ofWater.TemperatureK = Temp_K
        ofWater.PressureMPa = Pressure_MPa
        Return ofWater.Density * 0.06242796
    End Function

    Public MW_WATER As Single
    Private m_Zc_water As Single, m_Tc_water As Single, m_Pc_water As Single, m_Acentric_water As Single
    ''' <summary>
    ''' This copies the first row named "Water" into the module fields. If DB.LiquidProperties is
    ''' Nothing or no such row exists, the previous values, or 0, remain.
    ''' </summary>
    Sub GetWaterProperties()
        If DB.LiquidProperties Is Nothing = False Then
            For i As Integer = 0 To DB.LiquidProperties.GetUpperBound(0)
                If DB.LiquidProperties(i).Name1 = "Water" Then
                    m_Acentric_water = DB.LiquidProperties(i).AcentricFactor
                    m_Pc_water = DB.LiquidProperties(i).Pc
                    m_Tc_water = DB.LiquidProperties(i).Tc
                    m_Zc_water = DB.LiquidProperties(i).Zc
                    MW_WATER = DB.LiquidProperties(i).MolWeight
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Pressure and temperature are taken only for Min, Norm and Max. Any other Condition leaves
    ''' both at 0, so the final expression is 0/0 and returns NaN.
    ''' </summary>
    Function paf(Optional ByVal FlowCondition As Condition = Condition.Min) As Single
        'Purpose     : Returns the flowing air density
        'Calculated Properties: paf
        Dim Z As New LE_Calc_Z(FlowCondition), myZ As Single = Z.Z
        Dim Pflowing As Single, Tflowing_R As Single
        Select Case FlowCondition
            Case Condition.Min 'Minimum Conditions
                Pflowing = ConvertToPSIA(FormVariables.PressureMin)
                Tflowing_R = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm 'Normal Conditions
                Pflowing = ConvertToPSIA(FormVariables.PressureNorm)
                Tflowing_R = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max 'Maximum Conditions
                Pflowing = ConvertToPSIA(FormVariables.PressureMax)
                Tflowing_R = ConvertToR(FormVariables.TemperatureMax)
        End Select
        ' Density from P·M / (R·T·Z), with P in psia and T in Rankine. The compressibility Z is
        ' built from FlowCondition before the pressure and temperature are picked.
        Return Pflowing * constMair / (constR0 * Tflowing_R * myZ)
    End Function

    ''' <summary>
    ''' Negative values are less than 0.001, so they take the scientific branch. From 10000 up to
    ''' 1e9, CInt rounds to a whole number, so 12345.6 shows as "12346". Values of 1e9 and above use
    ''' scientific form again. For example, 1234.567 gives "1,234.57".
    ''' </summary>
    Function FormatNumber(ByVal Value As Single) As String
        If Value < 0.001 Then
            Return Format(Value, "0.#####e+00")
        ElseIf Value < 1 Then
            Return Format(Value, "0.########")
        ElseIf Value < 100 Then
            Return Format(Value, "#,##0.####")
        ElseIf Value < 10000 Then
            Return Format(Value, "#,###,##0.##")
        ElseIf Value < 1000000000 Then
            Return CStr(CInt(Value))
        Else
            Return Format(Value, "0.####e+00")
        End If
    End Function
    ''' <summary>
    ''' The result is a string rounded to Digits significant figures. "-1" is returned when the
    ''' rounded value strays too far from the input, and "0" is returned for non-numeric input or
    ''' any runtime error caught by the handler.
    ''' </summary>
    Function FormatSigFig(Number As String, Digits As Short) As String
        'Purpose : Format a string variable to specified significant digits
        '          The function works for numbers 0 < x < +(2^63 -1) and for
        '          numbers in scientific notation thus .000001 to 9.2e+18
        '          CAUTION: Ensure the input variable passed to this function
        '          IS in fact a number (use IMathFieldEdit)
        'Arguments: Number  = string input IS A NUMBER otherwise undefined
        '           Digits  = desired number significant digits
        'Note(s)  : Returns Number = "0" at function call
        'Example  : x = FormatSigFig("2.3500000",4) ==> x = "2.350"
        'Case "0" converted correctly to 0e+00
        'Case ".000000000005427" converted correctly to 0.00000000000
        ' 543e-12
        'Case "12350000000000" converted correctly to 1.235e+13
        Dim x As String, DigitChar As String, i As Integer
        Dim xl As Integer, Ipos As Integer, Num As Decimal

        'On Error defaults number to zero
        On Error GoTo ErrHandler

        If Not IsNumeric(Number) Then Return "0"

        Num = CDec(Number)
        x = CStr(Num)
        ' Digits is clamped to 1 through 11, so the later Select Case on Digits never sees 0.
        If Digits < 1 Then Digits = 1
        If Digits > 11 Then Digits = 11

        'Locate the decimal point
        Ipos = InStr(x, ".")
        If InStr(x, "E") > 0 Then
            x = Format(Number, "scientific")
        ElseIf Num < 1 Then
            xl = x.Length
            ' This loop leaves i at the 1-based position of the first character that is neither
            ' "0" nor ".". Together with Ipos, that position sets how many decimals keep Digits
            ' significant figures.
            For i = 1 To xl
                DigitChar = Mid(x, i, 1)
                If DigitChar <> "0" And DigitChar <> "." Then Exit For
            Next
            ' For example, "0.002345" with Digits 2 has Ipos = 2 and i = 5, so it rounds to 2 + 5
            ' − 2 − 1 = 4 decimals, giving 0.0023.
            Num = System.Math.Round(Num, Digits + i - Ipos - 1)
            x = Num.ToString
        ElseIf Ipos > 0 And Ipos <= Digits Then
            ' Here the decimal point sits within the first Digits characters. "2.3500000" with
            ' Digits 4 rounds to 4 − 2 + 1 = 3 decimals, giving "2.350", because Decimal rounding
            ' keeps the trailing zero.
            Num = System.Math.Round(Num, Digits - Ipos + 1)
            x = Num.ToString
        Else
            ' Numbers whose integer part already has at least Digits characters are rounded to a
            ' whole number. This can leave more figures than requested, for example "12345.6" with
            ' Digits 3 gives "12346".
            x = CStr(CLng(Number)) 'Integer value less than 9223372036854775807
        End If
        'Convert zeros to scientific notation if the string length > 11
        If x.Length > 11 Then
            Num = CDec(x)
            Select Case (Digits)
                Case 0
                    x = Format(Num, "0e+00")
                Case 1
                    x = Format(Num, "0e+00")
                Case 2
                    x = Format(Num, "0.0e+00")
                Case 3
                    x = Format(Num, "0.00e+00")
                Case 4
                    x = Format(Num, "0.000e+00")
                Case 5
                    x = Format(Num, "0.0000e+00")
                Case Else
                    x = Format(Num, "0.00000e+00")
            End Select
        End If

        'Convert to scientific if sig figures does match the orginal
        'value when "e" is not the original number format
        Num = CDec(x)
        ' A zero input returns before the ratio check, which would otherwise divide by zero.
        If CDbl(Number) = 0 Then Return x       'Avoids division with zero
        ' Num becomes rounded ÷ original. The allowed band narrows as Digits grows: 0.5 to 1.5 for
        ' one digit, 0.9 to 1.1 for two, and 0.99 to 1.01 otherwise. A ratio outside the band
        ' returns "-1".
        Num = Num / CDec(Number)
        Select Case Digits
            Case 1
                If (System.Convert.ToDouble(Num) > 3 / 2) Or _
                        (System.Convert.ToDouble(Num) < 1 / 2) Then Return "-1"
                Return x
            Case 2
                If (System.Convert.ToDouble(Num) > 11 / 10) Or _
                            (System.Convert.ToDouble(Num) < 9 / 10) Then Return "-1"
                Return x
            Case Else
                If System.Convert.ToDouble(Num) > 101 / 100 Or _
                        System.Convert.ToDouble(Num) < 99 / 100 Then Return "-1"
                Return x
        End Select

' This label is reached only through On Error, because every branch above returns first.
ErrHandler:
        Return "0"
    End Function

    ''' <summary>
    ''' The result is in psia. The water path handles only Min, Norm and Max. The organic path also
    ''' accepts Base, using the base temperature stored in °C or °F.
    ''' </summary>
    Function CalcLiquidPv(ByVal FlowingCondition As Condition) As Single
        'Purpose     : Returns the vapour pressure in psi
        'Calculated Properties: Pf, pv
        Dim ofWater As clsSteam, TKf As Single, PPSIA As Single, Pv_A As Single, Pv_B As Single, Pv_C As Single, Pv_D As Single, Pv_E As Single, TRf As Single, PvFluid As Single
        If IsWater() Then
            'The "Water" database uses model from the IAPWS-IF97
            ofWater = New clsSteam()
            Select Case FlowingCondition
                Case Condition.Min
                    TKf = ConvertToK(FormVariables.TemperatureMin)           'Convert °F to K
                    PPSIA = ConvertToPSIA(FormVariables.PressureMin)
                Case Condition.Norm
                    TKf = ConvertToK(FormVariables.TemperatureNorm)           'Convert °F to K
                    PPSIA = ConvertToPSIA(FormVariables.PressureNorm)
                Case Condition.Max
                    TKf = ConvertToK(FormVariables.TemperatureMax)           'Convert °F to K
                    PPSIA = ConvertToPSIA(FormVariables.PressureMax)
            End Select
            ' clsSteam takes pressure in MPa and returns Pv in MPa, so the pressure is scaled down
            ' here and the result is scaled back to psia afterwards.
            PPSIA = PPSIA * 0.006894757     '[M.Pa] = [psia] x 0.001/(14.7256/101.325)= [psia] x 0.006894757
            ofWater.Saturated = False
            ofWater.PressureMPa = PPSIA
            ofWater.TemperatureK = TKf
            PvFluid = ofWater.Pv              '[M.Pa]
            PvFluid = PvFluid * 145.03773801  '[psia] = [M.Pa] x 1/0.006894757
            Return PvFluid
        Else
            'The "Organic" databases use model from Shrader's Encyclopedia
            Select Case FlowingCondition
                Case Condition.Min
                    TRf = ConvertToR(FormVariables.TemperatureMin)
                Case Condition.Norm
                    TRf = ConvertToR(FormVariables.TemperatureNorm)
                Case Condition.Max
                    TRf = ConvertToR(FormVariables.TemperatureMax)
                Case Condition.Base
                    If FormVariables.BaseUnitSelection = "Metric" Then
                        TRf = FormVariables.BaseTemperature * 1.8 + 491.67
                    Else
                        TRf = FormVariables.BaseTemperature + 459.67
                    End If
            End Select
            ' The correlation works in Kelvin, obtained from Rankine by dividing by 1.8.
            TKf = TRf / 1.8
            If DB.LiquidProperties Is Nothing = False Then
                For i As Integer = 0 To DB.LiquidProperties.GetUpperBound(0)
                    If FormVariables.FluidType = DB.LiquidProperties(i).Name1 And FormVariables.FluidName = DB.LiquidProperties(i).Name2 Then
                        Pv_A = DB.LiquidProperties(i).Pv_A
                        Pv_B = DB.LiquidProperties(i).Pv_B
                        Pv_C = DB.LiquidProperties(i).Pv_C
                        Pv_D = DB.LiquidProperties(i).Pv_D
                        Pv_E = DB.LiquidProperties(i).Pv_E
                        Exit For
                    End If
                Next
                ' If no row matches, every coefficient is 0, the power of ten is 1, and the result
                ' is just 0.019336777871. If DB.LiquidProperties is Nothing, no value is returned
                ' and the function gives 0.
                Return 0.019336777871 * 10 ^ (Pv_A + Pv_B / TKf + Pv_C * System.Math.Log10(TKf) + Pv_D * TKf + Pv_E * TKf ^ 2) 'psi
            End If
        End If
    End Function
    ''' <summary>
    ''' The checks run in order: pressure below vapour pressure for liquids (Error50), then
    ''' temperature below melting point (Error51), then pressure above PVpsi for gas or steam
    ''' (Error54). The first hit sets its flag on Results for that condition and returns True.
    ''' Conditions other than Min, Norm and Max set nothing.
    ''' </summary>
    Function CheckForError50_51_54(ByVal FlowCondition As Condition, ByVal PVpsi As Single) As Boolean
        Dim Tmelt As Single
        CheckForError50_51_54 = False
        If (FormVariables.CustomFluidProperties = False) And (FormVariables.FluidMedium = "Liquid") Then
            Select Case FlowCondition
                Case Condition.Min
                    If ConvertToPSIA(FormVariables.PressureMin) < PVpsi Then
                        Results(Condition.Min).Error50 = True
                        Return True
                    End If
                Case Condition.Norm
                    If ConvertToPSIA(FormVariables.PressureNorm) < PVpsi Then
                        Results(Condition.Norm).Error50 = True
                        Return True
                    End If
                Case Condition.Max
                    If ConvertToPSIA(FormVariables.PressureMax) < PVpsi Then
                        Results(Condition.Max).Error50 = True
                        Return True
                    End If
            End Select
        End If

        'Check if Temperature < Tmelt
        If DB.LiquidProperties Is Nothing = False Then
            For i As Integer = 0 To DB.LiquidProperties.GetUpperBound(0)
                If FormVariables.FluidType = DB.LiquidProperties(i).Name1 And FormVariables.FluidName = DB.LiquidProperties(i).Name2 Then
                    ' Tmelt is compared with a Rankine temperature. If no row matches, it stays 0,
                    ' so Error51 cannot trigger.
                    Tmelt = DB.LiquidProperties(i).Tmelt
                    Exit For
                End If
            Next
            Select Case FlowCondition
                Case Condition.Min
                    If ConvertToR(FormVariables.TemperatureMin) < Tmelt Then
                        Results(Condition.Min).Error51 = True
                        Return True
                    End If
                Case Condition.Norm
                    If ConvertToR(FormVariables.TemperatureNorm) < Tmelt Then
                        Results(Condition.Norm).Error51 = True
                        Return True
                    End If
                Case Condition.Max
                    If ConvertToR(FormVariables.TemperatureMax) < Tmelt Then
                        Results(Condition.Max).Error51 = True
                        Return True
                    End If
            End Select

            'Gas Phase Only: Check if Pin > Pv
            If (FormVariables.CustomFluidProperties = False) And ((FormVariables.FluidMedium = "Gas") Or (FormVariables.FluidMedium = "Steam")) Then
                Select Case FlowCondition
                    Case Condition.Min
                        If ConvertToPSIA(FormVariables.PressureMin) > PVpsi Then
                            Results(Condition.Min).Error54 = True
                            Return True
                        End If
                    Case Condition.Norm
                        If ConvertToPSIA(FormVariables.PressureNorm) > PVpsi Then
                            Results(Condition.Norm).Error54 = True
                            Return True
                        End If
                    Case Condition.Max
                        If ConvertToPSIA(FormVariables.PressureMax) > PVpsi Then
                            Results(Condition.Max).Error54 = True
                            Return True
                        End If
                End Select
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' A Condition other than Min, Norm or Max leaves Qin at 0 and so reports a zero flow.
    ''' </summary>
    Function CheckZeroFlowInput(ByVal FlowCondition As Condition) As Boolean
        Dim Qin As Single
        Select Case FlowCondition
            Case Condition.Min
                Qin = FormVariables.FlowMin
            Case Condition.Norm
                Qin = FormVariables.FlowNorm
            Case Condition.Max
                Qin = FormVariables.FlowMax
        End Select
        If Qin = 0 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Both bounds are exclusive, so InRange(5, 5, 10) is False.
    ''' </summary>
    Function InRange(ByVal Number As Single, ByVal MinRange As Single, ByVal MaxRange As Single) As Boolean
        If (Number > MinRange) And (Number < MaxRange) Then Return True Else Return False
    End Function
    ''' <summary>
    ''' FileID starts at 0 and is taken from the first liquid row matching FluidType and FluidName.
    ''' The result is True only when that row's FileID is 1.
    ''' </summary>
    Function IsWater() As Boolean
        'Purpose     : Query Database #2 for fluid properties
        Dim FileID As Integer

        If FormVariables.FluidMedium <> "Liquid" Then 'Water is a liquid
            Return False
        Else
            If Not DB.LiquidProperties Is Nothing Then
                'Query Database #2  (Liquid) for Water (array index: 0) to get the FileID Number
                For i As Integer = 0 To DB.LiquidProperties.GetUpperBound(0)
                    If (FormVariables.FluidType = DB.LiquidProperties(i).Name1) And (FormVariables.FluidName = DB.LiquidProperties(i).Name2) Then
                        FileID = DB.LiquidProperties(i).FileID
                        Exit For
                    End If
                Next
            End If
            If FileID = 1 Then Return True Else Return False
        End If
    End Function
    ''' <summary>
    ''' This works like IsWater but over the gas table, and is True only when the matched row's
    ''' FileID is 38.
    ''' </summary>
    Function IsWaterVapor() As Boolean
        'Purpose     : Query Database for fluid properties
        Dim FileID As Integer

        If FormVariables.FluidMedium <> "Gas" Then 'Water vapor is a gas
            Return False
        Else
            If Not DB.GasProperties Is Nothing Then
                'Query Database (Gas) for Water vapor to get the FileID Number
                For i As Integer = 0 To DB.GasProperties.GetUpperBound(0)
                    If (FormVariables.FluidType = DB.GasProperties(i).Name1) And (FormVariables.FluidName = DB.GasProperties(i).Name2) Then
                        FileID = DB.GasProperties(i).FileID
                        Exit For
                    End If
                Next
            End If
            If FileID = 38 Then Return True Else Return False
        End If
    End Function

    Function IsValidNumber(ByVal Number As Double) As Boolean
        IsValidNumber = True
        ' Double.IsInfinity already covers both signed infinities, so the result is False exactly
        ' for NaN or either infinity.
        If Double.IsInfinity(Number) Or Double.IsNaN(Number) Or Double.IsNegativeInfinity(Number) Or Double.IsPositiveInfinity(Number) Then
            IsValidNumber = False
        End If
    End Function
    Function IsValidNumber(ByVal Number As Single) As Boolean
        IsValidNumber = True
        If Single.IsInfinity(Number) Or Single.IsNaN(Number) Or Single.IsNegativeInfinity(Number) Or Single.IsPositiveInfinity(Number) Then
            IsValidNumber = False
        End If
    End Function

    ''' <summary>
    ''' The loop runs CInt(ms / 100) + 1 times. Each pass pumps window messages and then blocks for
    ''' 100 ms, so the actual wait is rounded to 100 ms steps. Sleep(250) rounds 2.5 to 2 and waits
    ''' about 300 ms, and Sleep(0) still waits about 100 ms.
    ''' </summary>
    Sub Sleep(ByVal ms As Integer)
        For i As Integer = 0 To CInt(ms / 100)
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Public Enum IO
        Standard
        ExactSize
        OtherDP
        DensityInput
        SGsInput
        SGfInput
        SGbInput
        MWInput
        OtherDPinput
        Input
        Locked
        Calculated
        Hidden
        Blank
    End Enum
    Public Enum Z_CalcMethod
        Peng_Robinson
        Peng_Robinson_Gassem
        Redlich_Kwong
        Soave_Redlich_Kwong
        API_SRK
        Patel_Teja
        Esmaeilzadeh_Roshanfekr
    End Enum
End Module
