Imports RenteRen.modPublic

''' <summary>
''' Computes the flow constant C for one flowing condition and caches it in
''' Results.Item(condition).C, where 0 means not yet calculated.
''' </summary>
Public Class LE_Calc_C

    Private m_C As Single
    Private m_Condition As Condition
    Private m_Hw As Single

    '----------------------------------------------------------------------------
    'CONSTRUCTOR
    '----------------------------------------------------------------------------
    Public Sub New(ByVal FlowingCondition As Condition)

        ' Condition.None leaves the cache untouched, so the C property then reads the entry for
        ' None.
        m_Condition = FlowingCondition

        'check condition
        If m_Condition = Condition.None Then Exit Sub

        '------------------------------------------------------------------------
        'CALC CONTROLS
        '------------------------------------------------------------------------
        Results.CallTotal += 1
        'For array errors
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then Results.DebugAddEqOrder("C New" & vbTab & m_Condition)

        'Check that C has not been calculated - calculate it
        If Results.Item(m_Condition).C = 0 Then

            ' Runs only while the cached C is 0, so a C that really is 0 (zero flow input) is
            ' recomputed on every construction.
            Calculate_C()

            'Set result
            Results.Item(m_Condition).C = m_C

        End If


    End Sub

    '----------------------------------------------------------------------------
    'PROPERTY
    '----------------------------------------------------------------------------
    Public ReadOnly Property C(Optional ByVal NewHw As Single = 0) As Single
        Get
            '------------------------------------------------------------------------
            'CALC CONTROLS
            '------------------------------------------------------------------------
            Results.CallTotal += 1
            'For array errors
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("C PROPERTY")

            'Iteration for new hw
            If NewHw <> 0 Then

                ' A nonzero NewHw recomputes C with that hw and overwrites the cached value. Zero
                ' just returns the cache.
                m_Hw = NewHw

                Calculate_C_Iteration()

                'Set result
                Results.Item(m_Condition).C = m_C

            End If

            ' Returns the cached value, not m_C. When the call limit is exceeded, Exit Property
            ' returns 0 instead.
            Return Results.Item(m_Condition).C

        End Get

    End Property

    '----------------------------------------------------------------------------
    'REGULAR FUNCTIONS
    '----------------------------------------------------------------------------
    Private Sub Calculate_C()

        ' Zero flow input stores C = 0, which the cache also reads as not calculated.
        If CheckZeroFlowInput(m_Condition) Then
            m_C = 0
            Exit Sub
        End If

        ' DPType is a local copy so that exact-sizing Min and Max can be routed through the
        ' standard equation while Norm still reaches FindCforExactSize.
        Dim DPType As String = FormVariables.CalcType

        'For Exact Size Mass and Vol-Actual across the board, use calcType Standard
        'Treat exact Size Mass and Vol-Actual like standard to get Kp
        'Use exact Size Mass and Vol-Actual equations to get final C
        If DPType = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then DPType = "Standard"

        Select Case DPType

            Case "Standard", "Other DP"

                'CALCTYPE = Standard - Standard equation to get C for 3 conditions - Standard equation to get C for Exact Size Vol-Standard - Exact Size Mass and Exact Size Vol-Actual get C differently
                'OTHER DP - Use Standard eq to get C for info table

                Dim Kp As Single
                ' Tests FormVariables.CalcType rather than DPType, because DPType has already been
                ' rewritten to "Standard" for these conditions.
                If FormVariables.CalcType = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then
                    'Use final Kp from Kp sections for exact sizing - use Kp of calculated exact size - not calced by (in DLL) in case in DLL Norm Kp is less than Min Kp
                    Kp = Results.KpFinal
                Else
                    Kp = New LE_Calc_Kp(m_Condition).Kp(0) 'No Hw for venturi
                End If
                Dim Df As Single = New LE_Calc_Df_Pipe(m_Condition).Df
                Dim Y As Single = New LE_Calc_Y(m_Condition).Y(0) 'No Hw for venturi
                Dim DensityFactor As Single = New LE_Calc_DensityFactor(m_Condition).DensityFactor
                Dim N = New LE_Calc_N(m_Condition).N
                ' Example: N 1, Kp 0.6, Df 2, Y 0.98, DensityFactor 1 gives C = 1 * 0.6 * 4 * 0.98
                ' * 1 = 2.352.
                m_C = N * Kp * Df ^ 2 * Y * DensityFactor

                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "C initial - Standard / Other DP", m_C)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "N", N)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "Kp", Kp)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "Df", Df)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "Y", Y)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "DensityFactor", DensityFactor)

            Case "Venturi Exact Sizing"

                'EXACT SIZE (Venturi only)

                FindCforExactSize()

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    ''' <summary>
    ''' Same as Calculate_C except that Y uses the stored hw, and a zero flow input is not
    ''' short-circuited.
    ''' </summary>
    Private Sub Calculate_C_Iteration()

        Dim DPType As String = FormVariables.CalcType

        'For Exact Size Mass and Vol-Actual across the board, use calcType Standard
        'Treat exact Size Mass and Vol-Actual like standard to get Kp
        'Use exact Size Mass and Vol-Actual equations to get final C
        If DPType = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then DPType = "Standard"

        Select Case DPType

            Case "Standard", "Other DP"

                Dim Kp As Single
                If FormVariables.CalcType = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then
                    'Use final Kp from Kp sections for exact sizing - use Kp of calculated exact size - not calced by (in DLL) in case in DLL Norm Kp is less than Min Kp
                    Kp = Results.KpFinal
                Else
                    Kp = New LE_Calc_Kp(m_Condition).Kp(0) 'No Hw for venturi
                End If
                Dim Df As Single = New LE_Calc_Df_Pipe(m_Condition).Df
                Dim DensityFactor As Single = New LE_Calc_DensityFactor(m_Condition).DensityFactor
                Dim N = New LE_Calc_N(m_Condition).N
                ' This hw-dependent Y is the only term that changes between iterations.
                Dim Y As Single = New LE_Calc_Y(m_Condition).Y(m_Hw)
                m_C = N * Kp * Df ^ 2 * Y * DensityFactor

                If DEBUGFLAG Then Results.DebugListAdd("C", "1.5.1", m_Condition, "C Iteration - Standard / Other DP", m_C)

            Case "Venturi Exact Sizing"

                'EXACT SIZE (Venturi only)

                FindCforExactSize()

        End Select

    End Sub

    ''' <summary>
    ''' Always uses the normal flow and normal DP, whatever m_Condition is. Through the DPType
    ''' rewrite, only Norm and All reach here.
    ''' </summary>
    Private Sub FindCforExactSize()

        Dim hw As Single = FormVariables.DPnorm
        Dim Flow As Single = FormVariables.FlowNorm

        ' An equation number outside these cases leaves m_C unchanged: 0 on a new instance, or the
        ' previous value during iteration.
        Select Case FindEquation()

            Case 1, 4, 9, 11, 13

                ' Example: Flow 100, hw 25 gives C = 100 / 5 = 20.
                m_C = Flow / Math.Sqrt(hw)

                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.1", m_Condition, "C initial - Exact Size Mass", m_C)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.1", m_Condition, "Flow:  Mass", Flow)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.1", m_Condition, "hw", hw)

            Case 2, 5, 7, 12, 14

                m_C = Flow / Math.Sqrt(hw)

                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.2", m_Condition, "C initial - Exact Size Volume", m_C)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.2", m_Condition, "Flow:  Vol-Actual", Flow)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.2", m_Condition, "hw", hw)

            Case 3, 6, 8, 10, 15

                ' FS is always taken for the Norm condition, to match the normal flow and DP.
                Dim FS As Single = New LE_Calc_FS(Condition.Norm).FS

                ' Example: Flow 100, FS 2, hw 25 gives C = 100 / (2 * 5) = 10.
                m_C = Flow / (FS * Math.Sqrt(hw))

                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.3", m_Condition, "C initial - Exact Size Volume Standard", m_C)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.3", m_Condition, "Flow:  Vol-Standard", Flow)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.3", m_Condition, "hw", hw)
                If DEBUGFLAG Then Results.DebugListAdd("C", "1.4.3", m_Condition, "FS", FS)

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
