' Works out the differential pressure hw for one flow condition and stores it in the shared
' Results table, returning it through the hw property. The constructor counts each call against a
' shared limit, then calculates only when that condition's hw is still zero. Calculate_hw picks
' the flow for the condition, caps it when inlet or meter velocity exceeds sonic velocity, and
' compares it with the maximum flow at hwMax. Otherwise it solves hw = (Flow / C)^2, scaled by Fs
' for some equations. For the equations checked against sonic velocity, IterateHw then refines hw
' and C together, reading the Flow and m_hw fields that Calculate_hw set.
Imports System.Math

Public Class LE_Calc_hw

    ' CALCULATES INITIAL hw
    ' EQUATION 10.1.2.1, 10.1.2.2, 10.1.2.3, 10.1.2.4 

    Private m_hw As Single
    ''' <summary>
    ''' Condition this instance works on; None makes the constructor do nothing further.
    ''' </summary>
    Private m_Condition As Condition

    ''' <summary>
    ''' Last C and hw from IterateHw, kept as fields so Calculate_hw can log the final C after the
    ''' loop.
    ''' </summary>
    Private NewC As Single
    Private NewHw As Single
    ''' <summary>
    ''' Flow for the condition, possibly replaced by a sonic maximum; set in Calculate_hw and read
    ''' by IterateHw.
    ''' </summary>
    Private Flow As Single
    ''' <summary>
    ''' Equation number from FindEquation, set first in the constructor, even for Condition.None. It
    ''' chooses the formula and whether iteration runs.
    ''' </summary>
    Private Eq As Integer

    ''' <summary>
    ''' Computes and stores hw for one condition unless Results already holds a non-zero value for
    ''' it. A real result of zero, as for zero flow, is therefore recalculated on each new instance.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)

        'Set our Global Eq #
        Eq = FindEquation()
        'Set the Local Condition
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then
            Exit Sub 'If passed no condition, don't do anything more..
        End If

        'Increment Our Call Count
        With Results
            ' The call counter is shared, so nested calculator objects all count toward one limit.
            ' Past the limit the constructor returns with Results unchanged.
            .CallTotal += 1
            'Check if we are deep in a rabbit hole
            If .CallTotal > .CallTotalLimit Then
                Exit Sub
            End If
        End With

        If DEBUGFLAG Then
            Results.DebugAddEqOrder("hw New" & vbTab & m_Condition)
        End If

        'Only Calculate Variables if it's not been previously calculated.
        'Prevent Clobbering
        'Set the Requested Variable

        If Results(m_Condition).hw = 0 Then
            Calculate_hw()

            ' Other DP fills all three conditions at once: Min and Max take the entered DPmin and
            ' DPmax, and Norm takes m_hw, which Calculate_hw set to DPnorm unless the flow input
            ' was zero.
            If FormVariables.CalcType() = "Other DP" Then
                Results(Condition.Min).hw = FormVariables.DPmin
                Results(Condition.Norm).hw = m_hw
                Results(Condition.Max).hw = FormVariables.DPmax
            Else
                Results(m_Condition).hw = m_hw
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns the stored hw for this condition, not m_hw. It also counts as a call, and past the
    ''' limit it returns Nothing, which is 0 for a Single.
    ''' </summary>
    Public ReadOnly Property hw As Single
        Get
            'Increment Our Call Count
            With Results
                .CallTotal += 1
                'Check if we are deep in a rabbit hole
                If .CallTotal > .CallTotalLimit Then
                    Return Nothing
                End If
            End With
            If DEBUGFLAG Then
                Results.DebugAddEqOrder("Hw PROPERTY")
            End If
            Return Results(m_Condition).hw
        End Get
    End Property

    ''' <summary>
    ''' Fills m_hw and can also set error flags and FlowRate in Results; the constructor writes m_hw
    ''' into Results afterwards.
    ''' </summary>
    Private Sub Calculate_hw()
        Dim CalcType As String
        Dim _hwMax As Single
        Dim _C As Single = New LE_Calc_C(m_Condition).C
        Dim _MaxFlow As Single
        Dim Fs As Single

        If CheckZeroFlowInput(m_Condition) Then
            m_hw = 0
            Exit Sub
        End If

        'Get Calc Type
        CalcType = FormVariables.CalcType()

        ' For Venturi Exact Sizing, only Norm takes the entered DPnorm; Min and Max are treated as
        ' Standard so they are computed from their flows.
        If CalcType = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then
            CalcType = "Standard"
        End If

        'Occurs for Venturi Exact Size and Orifice Other DP (No DpMin/DpMax)
        If CalcType = "Venturi Exact Sizing" Or CalcType = "Other DP" Then
            m_hw = FormVariables.DPnorm
            Exit Sub
        End If

        Select Case m_Condition
            Case Condition.Min
                Flow = FormVariables.FlowMin
            Case Condition.Norm
                Flow = FormVariables.FlowNorm
            Case Condition.Max
                Flow = FormVariables.FlowMax
        End Select

        'Check Input Flow, !Vsonic based equations only!
        If Eq >= 4 And Eq <= 6 Or Eq >= 10 Then
            Dim Vinlet As Single = New LE_Calc_Vinlet(m_Condition).Vinlet
            Dim VMeter As Single = New LE_Calc_Vmeter(m_Condition).Vmeter
            Dim Vs As Single = New LE_Calc_Vsonic(m_Condition).Vsonic

            'Check if inlet or throat mach number is greater 
            If Vinlet > Vs Then
                ' The inlet is checked first; the meter check runs only when inlet velocity is
                ' within sonic. Either way, hw below is computed from the capped flow, which is
                ' also recorded as FlowRate.
                Dim _Qmax As Single = New LE_Calc_MaxFlowInlet(m_Condition).MaxFlowInlet
                Flow = _Qmax
                Results(m_Condition).Error1A = True
                Results(m_Condition).FlowRate = _Qmax
                If DEBUGFLAG Then Results.DebugListAdd("hw", "error 1a", m_Condition, "FlowRate is now SET to MaxFlowInlet", _Qmax)
            ElseIf VMeter > Vs Then
                Dim _Qmax As Single = New LE_Calc_MaxFlowMeter(m_Condition).MaxFlowMeter
                Flow = _Qmax
                Results(m_Condition).Error1B = True
                Results(m_Condition).FlowRate = _Qmax
                If DEBUGFLAG Then Results.DebugListAdd("hw", "error 1b", m_Condition, "FlowRate is now SET to MaxFlow", _Qmax)
            End If
        End If

        'New Flow 
        'Calculate Hw, and Check Flow Against MaxFlow 
        _hwMax = New LE_Calc_hwMax(m_Condition).hwMax

        Select Case Eq

            Case 3, 6, 8, 10, 15
                Dim _Fs = New LE_Calc_FS(m_Condition).FS
                ' Maximum flow is C * sqrt(hwMax), with Fs included for the standard-volume
                ' equations 3, 6, 8, 10 and 15, as in hw below. Example: C = 50, hwMax = 100 gives 500.
                _MaxFlow = _C * _Fs * Sqrt(_hwMax)
            ' Example: C = 50 and hwMax = 100 give a maximum flow of 50 * 10 = 500, so a liquid
            ' flow of 600 takes the error branch below.
            Case Else
                _MaxFlow = _C * Sqrt(_hwMax)
        End Select

        'Compare our input flow to the Actual MaxFlow (only liquids have a max DP; gas and steam are checked above for sonic flow)
        If FormVariables.FluidMedium = "Liquid" AndAlso Flow > _MaxFlow Then

            'Set the Error Flags on a case by case basis with FLOW

            If Results(m_Condition).Error50 _
                Or Results(m_Condition).Error51 _
                Or Results(m_Condition).Error54 Then

                'Dont set 2/0
                m_hw = 0
            Else
                ' hw becomes hwMax, or stays 0 when error 50, 51 or 54 is already set. Either way
                ' the flow is clipped to the maximum, and the normal calculation is skipped.
                m_hw = _hwMax
            End If

            Results(m_Condition).FlowRate = _MaxFlow
            If DEBUGFLAG Then Results.DebugListAdd("hw", "error 2", m_Condition, "hw is now SET TO HwMax", m_hw)
            If DEBUGFLAG Then Results.DebugListAdd("hw", "error 2", m_Condition, "FlowRate is now SET to MaxFlow", _MaxFlow)
            'Exit the function, now that we are finished
            Exit Sub

        End If

        'Not above Max, Calculate normally...
        Select Case Eq
            ' Mass-flow group. Example: Flow = 200 and C = 50 give hw = (200 / 50)^2 = 16.
            Case 1, 4, 9, 11, 13
                'Obtain Equation Number, Equation Number affects the initial calculation
                'Equation #1 specific
                'TEST 1.2.1 Uniformly Annular-66829
                'Eq #9 FLOWMEAS_171
                m_hw = (Flow / _C) ^ 2

                ' For these equations, (Flow / C)^2 is only a first guess, because C itself
                ' depends on hw.
                If Eq >= 4 And Eq <= 6 Or Eq >= 10 Then

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "hw - Gas - Initial", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "W  (Mass Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "C", _C)

                    ' Needs Flow and m_hw already set, since IterateHw reads both fields.
                    IterateHw()

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "hw - Gas - Final Iteration", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "C - Final Iteration", NewC)
                Else

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "hw - Liquid", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "W  (Mass Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.1", m_Condition, "C", _C)

                End If


            ' Actual-volume group, with the same (Flow / C)^2 start and the same iteration rule as
            ' the mass group.
            Case 2, 5, 7, 12, 14
                'Equation #2 specific
                'TEST 1.2.2 Uniformly Annular-66829
                'Eq #10 FLOWMEAS_171
                m_hw = (Flow / _C) ^ 2


                If Eq >= 4 And Eq <= 6 Or Eq >= 10 Then

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "hw - Gas - Initial Iteration", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "Qa  (Vol-Actual Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "C", _C)

                    IterateHw()

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "hw - Gas - Final Iteration", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "C - Final Iteration", NewC)

                Else

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "hw - Liquid", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "Qa  (Vol-Actual Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.2", m_Condition, "C", _C)

                End If

            ' Standard-volume group, where Fs enters alongside C.
            Case 3, 6, 8, 10, 15
                'Equation #3 specific
                'TEST 1.2.3 Uniformly Annular-66829
                'Eq #11 FLOWMEAS_171
                Fs = New LE_Calc_FS(m_Condition).FS
                ' Example: Flow = 200, Fs = 2 and C = 50 give hw = (200 / 100)^2 = 4.
                m_hw = ((Flow) / (Fs * _C)) ^ 2

                If Eq >= 4 And Eq <= 6 Or Eq >= 10 Then

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "hw - Gas - Initial Iteration", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "Qs  (Vol-Standard Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "FS", Fs)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "C", _C)

                    IterateHw()

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "hw - Gas - Final Iteration", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "C - Final Iteration", NewC)


                Else

                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "hw - Liquid", m_hw)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "Qs  (Vol-Standard Flow)", Flow)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "FS", Fs)
                    If DEBUGFLAG Then Results.DebugListAdd("hw", "1.2.3", m_Condition, "C", _C)

                End If
        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()

        ' Errors 50, 51 and 54 override any computed hw with 0, the same rule applied in the
        ' maximum-flow branch above.
        If (Results(m_Condition).Error50 _
            Or Results(m_Condition).Error51 _
            Or Results(m_Condition).Error54) Then
            m_hw = 0
        End If

    End Sub

    ''' <summary>
    ''' Repeatedly re-evaluates C at the current hw and solves for hw again until the relative
    ''' change falls below 0.00001 percent, the change stops shrinking, or 20 passes run out. m_hw
    ''' always holds the latest estimate when it returns.
    ''' </summary>
    Private Sub IterateHw()
        ' Starts very large so the first pass cannot count as a failure to converge unless its
        ' delta is invalid.
        Dim PrevDeltaPercent As Single = 10000000
        Dim _DeltaPercent As Single
        Dim HwTester As Single
        ' One LE_Calc_C instance is kept so that C can be re-evaluated at each new hw inside the
        ' loop.
        Dim CalcC As New LE_Calc_C(m_Condition)
        Dim _C As Single = CalcC.C
        Dim _MaxFlow As Single


        '------------------------------------------------------------------------------------------------
        '   Gemini / Big Ass Ass-tuary : Compare Flow Rate To MaxFlow as Limit
        '------------------------------------------------------------------------------------------------
        If FormVariables.MeterType = "Gemini" Then
            Dim Y As Single
            Dim Kp As Single
            Dim Df_Pipe As Single
            Dim DensityFactor As Single
            Dim Betaf As Single
            Dim k As Single
            Dim Pfa As Single
            Dim _DPmax As Single
            ' This local Eq hides the Eq field only inside the Gemini block; the loop below reads
            ' the field.
            Dim Eq As Integer
            Dim Fs As Single

            'Vent - hw at Pf which is equal to Pwb
            If FormVariables.CalcType() = "Venturi Exact Sizing" And (m_Condition = Condition.Min Or m_Condition = Condition.Max) Then
                ' At Min and Max under Venturi Exact Sizing, the Kp already stored in Results is
                ' reused instead of being recomputed.
                Kp = Results.KpFinal
            Else
                Kp = New LE_Calc_Kp(m_Condition).Kp(0)
            End If

            Df_Pipe = New LE_Calc_Df_Pipe(m_Condition).Df
            DensityFactor = New LE_Calc_DensityFactor(m_Condition).DensityFactor

            ' Y carries the fixed 0.675 factor, the same value stored as Y and logged as Ymax
            ' below.
            Y = New LE_Calc_N(m_Condition).N * Kp * Math.Pow(Df_Pipe, 2) * 0.675F * DensityFactor
            If DEBUGFLAG Then Results.DebugListAdd("C-Ymax", "", m_Condition, "", Y)

            Betaf = New LE_Calc_Betaf(m_Condition).Betaf
            k = New LE_Calc_k_IsentropicExp(m_Condition).k
            Pfa = New LE_Calc_Pfa(m_Condition).Pfa

            ' Maximum differential pressure for this meter type, computed from Pfa, k, Betaf,
            ' g_pwb and C3.
            _DPmax = 561.6F * Pfa * k / ((0.649 + 0.696 * (Betaf ^ 4)) * g_pwb() * C3())
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "hwMax - Gemini - Err Check", _DPmax)

            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "Ymax", 0.675F)
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "Pfa", Pfa)
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "k", k)
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "betaf", Betaf)
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "pwb", g_pwb())
            If DEBUGFLAG Then Results.DebugListAdd("HwMax", "10.2.6.2", m_Condition, "C3", C3())

            'Get Equation Number
            Eq = FindEquation()

            ' Maximum flow is Y * sqrt(DPmax), with an extra Fs factor for the standard-volume
            ' group. That Fs is always taken from the Norm condition.
            Select Case Eq
                Case 1, 4, 9, 11, 13
                    '1.2.1
                    _MaxFlow = Y * Math.Sqrt(_DPmax)
                    If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "10.2.6.2", m_Condition, "Max Flow Rate - Mass", _MaxFlow)

                Case 2, 5, 7, 12, 14
                    '1.2.2
                    _MaxFlow = Y * Math.Sqrt(_DPmax)
                    If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "10.2.6.2", m_Condition, "Max Flow Rate - Volume", _MaxFlow)
                Case 3, 6, 8, 10, 15
                    '1.2.3
                    Fs = New LE_Calc_FS(Condition.Norm).FS
                    _MaxFlow = Y * Fs * Math.Sqrt(_DPmax)
                    If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "10.2.6.2", m_Condition, "Max Flow Rate - Volume Standard", _MaxFlow)
                    If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "10.2.6.2", m_Condition, "FS", Fs)

            End Select

            ' When exceeded, error 55 is recorded with its maximum flow and the fixed Y, and the
            ' iteration loop is skipped entirely.
            If HwTester > _MaxFlow Then
                Results(m_Condition).Y = 0.675F
                Results(m_Condition).hw = _DPmax
                Results(m_Condition).Err55MaxFlow = _MaxFlow
                Results(m_Condition).Error55 = True
                Exit Sub
            Else
                Results(m_Condition).Error55 = False
            End If

        End If

        '------------------------------------------------------------------------------------------------
        '   Loop
        '------------------------------------------------------------------------------------------------
        For i As Integer = 1 To 20
            ' C is re-evaluated at the current estimate of hw.
            NewC = CalcC.C(m_hw)
            ' These are the only members of the standard-volume group that reach this loop, so Fs
            ' is needed only here.
            If Eq = 6 Or Eq = 10 Or Eq = 15 Then
                Dim _Fs As Single = New LE_Calc_FS(m_Condition).FS
                NewHw = (Flow / (_Fs * NewC)) ^ 2
            Else
                NewHw = (Flow / NewC) ^ 2
            End If

            ' Percent change relative to the previous estimate. Example: hw = 16 and new C = 49
            ' with Flow = 200 give NewHw about 16.66, a change of about 4.1 percent.
            _DeltaPercent = ((Abs(NewHw - m_hw)) / m_hw) * 100

            m_hw = NewHw

            ' ********************************************************************************
            'Determine whether a solution for hw has been reached.
            '   Exit loop if the convergence criteria is satisfied.
            ' ********************************************************************************
            If _DeltaPercent < 0.00001 Then Exit For

            ' ********************************************************************************
            'No Solution Reached, Loop Exhausted...
            ' ********************************************************************************
            If i = 20 Then
                ' Reaching pass 20 is only logged; the last estimate stays in m_hw.
                If DEBUGFLAG Then Results.DebugListAdd("hw", "1.1.1 / 1.1.2", m_Condition, "hw - Failed", m_hw)
            End If

            ' ********************************************************************************
            'Exit loop if there is no convergence.
            ' ********************************************************************************
            If _DeltaPercent >= PrevDeltaPercent _
            Or Not IsValidNumber(_DeltaPercent) Then

                ' Exits when the change grows or stays the same instead of shrinking, or when
                ' IsValidNumber rejects it. m_hw already holds this pass's value, and Y is set to
                ' the fixed 0.675.
                If DEBUGFLAG Then Results.DebugListAdd("Hw", "", m_Condition, "Hw, C iteration FAIL", 0)
                Results(m_Condition).Y = 0.675F
                Exit Sub

            End If

            ' Kept so the next pass can tell whether the change is still shrinking.
            PrevDeltaPercent = _DeltaPercent

        Next
    End Sub

End Class
