' Computes the flow area at the meter for one flowing condition and caches it in
' Results(condition).Am, using the same nonzero-means-cached rule and CallTotalLimit counting as
' the inlet-area class. Calculate_Am picks a formula by FormVariables.MeterType, drawing diameters
' from LE_Calc_Df_Pipe and LE_Calc_df_orifice. The segmented-wedge case first asks Get_hf for an
' opening height, derived from LE_Calc_Fa factors, LE_Calc_D and the ratio named in
' FormVariables.MeterBeta. Past the call limit the getter falls through and returns 0.
Option Explicit On
Option Infer Off

Public Class LE_Calc_Am

    ''' <summary>
    ''' This field is typed Object. If MeterType matches no Case it stays Nothing, CSng stores 0,
    ''' and the cache then treats that 0 as not yet computed.
    ''' </summary>
    Private m_Am As Object
    ''' <summary>
    ''' Holds the opening height from the MeterBeta ratio; it keeps its previous value (0 at first)
    ''' when MeterBeta names no listed ratio.
    ''' </summary>
    Private m_h As Single
    Private m_Condition As Condition

    Public ReadOnly Property Am() As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("Am PROPERTY")
                Return Results(m_Condition).Am
            End If
        End Get
    End Property
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal <= Results.CallTotalLimit Then
            If DEBUGFLAG Then Results.DebugAddEqOrder("Am New" & vbTab & CStr(m_Condition))
            If Results(m_Condition).Am <> 0 Then Exit Sub

            Calculate_Am()

            Results(m_Condition).Am = CSng(m_Am)
        End If

    End Sub
    Private Sub Calculate_Am()

        Dim Df_Pipe As Single
        Dim C6 As Single
        Dim C6_Sq As Single
        Dim pi As Single

        ' pi and C6 are held as Single, so every formula below works with single-precision
        ' constants.
        pi = System.Math.PI
        C6 = mod_C_conversions.C6()
        C6_Sq = C6 ^ 2

        Dim DfPipeObject As LE_Calc_Df_Pipe
        DfPipeObject = New LE_Calc_Df_Pipe(m_Condition)

        Df_Pipe = DfPipeObject.Df

        Select Case FormVariables.MeterType
            Case "Venturi", "Venturi Exact Sizing"

                Dim DfVenObject As LE_Calc_df_orifice
                DfVenObject = New LE_Calc_df_orifice(m_Condition)
                Dim df As Single

                df = DfVenObject.df

                ' This is the circle area of the orifice diameter df, computed as pi·df²·C6²/576.
                m_Am = (pi * df ^ 2 * C6_Sq) / (4 * 144)

                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.2", m_Condition, "Am Venturi", CStr(m_Am))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.2", m_Condition, "df_Orifice", CStr(df))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.2", m_Condition, "C6^2", CStr(C6_Sq))

            Case "Coin Segmented Wedge"

                Dim Rwf As Single
                Dim hf As Single

                hf = Me.Get_hf
                ' Rwf is the opening height as a fraction of pipe diameter. The formula below
                ' stays finite only for 0 ≤ Rwf ≤ 1, since Acos and Sqrt return NaN outside that
                ' range.
                Rwf = hf / Df_Pipe

                ' Gives the circular-segment area of a circle of diameter Df_Pipe·C6 cut at
                ' relative height Rwf. Rwf 0 gives Acos(1) = 0 and area 0. Rwf 0.5 gives pi/2
                ' times Df²·C6²/576, half the full circle. Rwf 1 gives pi times that, the full
                ' circle.
                m_Am = (Df_Pipe ^ 2 * C6_Sq / 144 / 4) * (Math.Acos(1 - 2 * Rwf) - 2 * (1 - 2 * Rwf) * Math.Sqrt(Rwf - Rwf ^ 2))

                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.3", m_Condition, "Am Coin", CStr(m_Am))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.3", m_Condition, "Df_Pipe", CStr(Df_Pipe))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.3", m_Condition, "C6^2", CStr(C6_Sq))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.3", m_Condition, "Rwf", CStr(Rwf))

            Case "Pitot Tube"

                Dim DpfObject As LE_Calc_df_orifice
                DpfObject = New LE_Calc_df_orifice(m_Condition)

                Dim Dpf As Single
                Dpf = DpfObject.df

                Dim hd As Single
                Dim wd As Single

                If FormVariables.PipeStyle = "Duct" Then

                    hd = FormVariables.DuctH
                    wd = FormVariables.DuctW

                    ' Takes the duct cross-section hd·wd·C6², subtracts a rectangular blockage
                    ' Df_Pipe·Dpf·C6, then divides by 144.
                    m_Am = (hd * wd * C6_Sq - Df_Pipe * Dpf * C6) * (1 / 144)

                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "Am Pitot Duct", CStr(m_Am))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "hd", CStr(hd))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "wd", CStr(wd))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "Df_Pipe", CStr(Df_Pipe))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "daf", CStr(Dpf))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.2", m_Condition, "C6^2", CStr(C6_Sq))

                Else

                    ' Subtracts the same blockage from a circle of diameter Df_Pipe·C6 instead of
                    ' from a rectangle.
                    m_Am = (pi * (Df_Pipe * C6) ^ 2 / 4 - Df_Pipe * Dpf * C6) * (1 / 144)

                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.1", m_Condition, "Am Pitot Pipe", CStr(m_Am))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.1", m_Condition, "Df_Pipe", CStr(Df_Pipe))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.1", m_Condition, "daf", CStr(Dpf))
                    If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.4.1", m_Condition, "C6^2", CStr(C6_Sq))

                End If

            Case "Gemini"

                Dim Dpf As Single
                Dim DpfObject As LE_Calc_df_orifice
                DpfObject = New LE_Calc_df_orifice(m_Condition)

                Dpf = DpfObject.df

                ' pi/576 equals pi/(4·144), so this is the ring between the pipe and Dpf circles.
                ' Df_Pipe 10 and Dpf 6 with C6 of 1 give pi·64/576 ≈ 0.349.
                m_Am = (pi / 576) * (Df_Pipe ^ 2 - Dpf ^ 2) * C6_Sq

                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.5", m_Condition, "Am Gemini", CStr(m_Am))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.5", m_Condition, "Df_Pipe", CStr(Df_Pipe))
                If DEBUGFLAG Then Results.DebugListAdd("Am", "3.7.5", m_Condition, "C6^2", CStr(C6_Sq))

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub
    ''' <summary>
    ''' Returns the segment height used by the segmented-wedge area formula; for any MeterType
    ''' without a Case it returns 0.
    ''' </summary>
    Private Function Get_hf() As Single

        Dim Rwf As Single
        Dim hf As Single
        Dim Df_Pipe As Single
        Dim FaD_Pipe As Single
        Dim Fad_Primary As Single
        Dim D As Single

        Dim DfPipeObject As LE_Calc_Df_Pipe
        DfPipeObject = New LE_Calc_Df_Pipe(m_Condition)

        Df_Pipe = DfPipeObject.Df

        Select Case FormVariables.MeterType
            Case "Coin Segmented Wedge"

                Dim FaObject As LE_Calc_Fa
                FaObject = New LE_Calc_Fa(m_Condition)

                FaD_Pipe = CSng(FaObject.FaD_Pipe)
                Fad_Primary = CSng(FaObject.Fad_Primary)

                Dim DPipeObject As LE_Calc_D
                DPipeObject = New LE_Calc_D
                D = DPipeObject.D

                ' Each MeterBeta label sets m_h to its ratio times D. Example: Coin-2 with D 10
                ' gives m_h 3. With both Fa factors 1 the root below is 1, so hf = Df_Pipe − (10 −
                ' 3), which is 3 when Df_Pipe equals D.
                Select Case FormVariables.MeterBeta
                    Case "Coin-1 (R=0.2)" : m_h = CSng(0.2 * D)
                    Case "Coin-2 (R=0.3)" : m_h = CSng(0.3 * D)
                    Case "Coin-3 (R=0.4)" : m_h = CSng(0.4 * D)
                    Case "Coin-4 (R=0.5)" : m_h = CSng(0.5 * D)
                    Case "Coin-5 (R=0.6)" : m_h = CSng(0.6 * D)
                    Case "Coin-6 (R=0.7)" : m_h = CSng(0.7 * D)
                End Select

                ' This needs 2 * Fad_Primary^2 >= FaD_Pipe^2; otherwise Sqrt returns NaN and hf
                ' becomes NaN.
                hf = CSng(Df_Pipe - Math.Sqrt(2 * Fad_Primary ^ 2 - FaD_Pipe ^ 2) * (D - m_h))

                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(FaD_Pipe))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", m_Condition, "Coin orifice height", CStr(D))

                ' m_h is logged under Condition.None because it depends only on D and MeterBeta,
                ' not on the flowing condition.
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.1", Condition.None, "h - Coin Height", CStr(m_h))

            Case "Coin Exact Sizing"

                hf = Rwf * Df_Pipe

                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "hf - Coin orifice height - exact sizing", CStr(hf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "Rwf", CStr(Rwf))
                If DEBUGFLAG Then Results.DebugListAdd("hf", "3.2.2.2", m_Condition, "Df", CStr(Df_Pipe))

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

        Return hf

    End Function

End Class
