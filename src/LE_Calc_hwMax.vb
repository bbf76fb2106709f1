''' <summary>
''' Computes the maximum differential pressure for one flowing condition and caches it in Results,
''' with the same call-limit and fill-when-empty steps as the constructor-driven calculators beside
''' it. Only liquid service gets a value: the condition's Pfa minus the Pv from CalcLiquidPv, scaled
''' by 1728 over g_pwb() and passed through ConvertInH2OToDP. Gas and steam leave the result at 0.
''' </summary>
Public Class LE_Calc_hwMax
    Private m_hwMax As Single
    Private m_Condition As Condition

    Private m_Liq_Pv_A, m_Liq_Pv_B, m_Liq_Pv_C, m_Liq_Pv_D, m_Liq_Pv_E, m_Pv As Single

    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition  'Set the condition

        ' None returns before any counting or caching.
        If m_Condition = Condition.None Then Exit Sub

        'HOOK
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("hwMax New" & vbTab & CInt(m_Condition))
        ' A stored 0, as gas and steam produce, equals Nothing and is therefore recalculated by
        ' every new instance.
        If Results(m_Condition).hwMax = Nothing Then
            Calculate_hwMax()
            Results(m_Condition).hwMax = m_hwMax
        End If
    End Sub

    Public ReadOnly Property hwMax() As Single
        Get
            'HOOK
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("hwMax PROPERTY")
            ' Returns the cached slot, which holds 0 if the constructor stopped at None or at the
            ' call limit.
            Return Results(m_Condition).hwMax
        End Get
    End Property

    Private Sub Calculate_hwMax()
        Const PW_Constant = 1728

        Dim PWB = g_pwb()
        Dim Pfa = (New LE_Calc_Pfa(m_Condition)).Pfa

        Select Case FormVariables.FluidMedium

            Case "Gas"
                'Keep class level variable defaults

            Case "Steam"
                'Keep class level variable defaults

            Case "Liquid"
                'CALCULATE
                m_Pv = CalcLiquidPv(m_Condition)
                ' Example: Pfa − Pv = 10 and PWB = 64 give 10 × 1728 / 64 = 270 before the
                ' conversion on the next line.
                m_hwMax = (Pfa - m_Pv) * (PW_Constant / PWB)
                m_hwMax = ConvertInH2OToDP(m_hwMax)

                'INFO
                If DEBUGFLAG Then Results.DebugListAdd("hwMax", "10.3.1", m_Condition, "hwMax, Liquid", CStr(m_hwMax))
                If DEBUGFLAG Then Results.DebugListAdd("hwMax", "10.3.1", m_Condition, "Pfa", CStr(Pfa))
                If DEBUGFLAG Then Results.DebugListAdd("hwMax", "10.3.1", m_Condition, "Pv", CStr(m_Pv))
                If DEBUGFLAG Then Results.DebugListAdd("hwMax", "10.3.1", m_Condition, "Density Water Base", CStr(PWB))

        End Select

        'INFO
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Function T() As Single
        Select Case m_Condition
            Case Condition.Min : Return ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm : Return ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max : Return ConvertToR(FormVariables.TemperatureMax)
        End Select
    End Function
End Class
