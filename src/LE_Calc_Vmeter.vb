''' <summary>
''' Computes Vmeter for one flowing condition from the flow rate and the area Am, and caches it in
''' the per-condition Results entry. The constructor counts the call against the shared limit,
''' returns early for Condition.None or an already stored nonzero value, and otherwise runs
''' Calculate_Vmeter. FindEquation selects a density formula, a plain formula, or one corrected by
''' the Pba/Pfa, temperature and Z ratios. The formulas mirror the Vinlet calculator with Am in
''' place of Ain. The property only reads the cached entry back, so construction for the same
''' condition has to come first.
''' </summary>
Public Class LE_Calc_Vmeter
    Private m_Vmeter
    Private m_Condition As Condition

    '**************************
    '***   Main Function    ***
    '**************************
    Public Sub New(ByVal FlowingCondition As RenteRen.Condition)

        m_Condition = FlowingCondition
        ' Condition.None returns before the counter is incremented, so nothing is counted or
        ' computed.
        If m_Condition = RenteRen.Condition.None Then Exit Sub

        Results.CallTotal = Results.CallTotal + 1
        ' After the shared counter exceeds CallTotalLimit, this constructor stores nothing.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vmeter New" & vbTab & m_Condition)

        ' A nonzero cached Vmeter for this condition is reused. A zero entry is treated as
        ' uncomputed and triggers a recalculation.
        If Results(m_Condition).Vmeter <> 0 Then Exit Sub

        Call Calculate_Vmeter()

        Results(FlowingCondition).Vmeter = m_Vmeter  'Record the result into the global record

    End Sub

    Public ReadOnly Property Vmeter As Single
        Get
            Results.CallTotal = Results.CallTotal + 1
            ' Beyond the limit, the getter exits with the Single default of 0 rather than reading
            ' Results.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vmeter PROPERTY")

            Vmeter = Results(m_Condition).Vmeter
        End Get
    End Property

    Private Sub Calculate_Vmeter()

        Dim LE_Calc_Q_obj As New LE_Calc_FlowRate(m_Condition)
        Dim Q As Single = LE_Calc_Q_obj.FlowRate
        Dim LE_Calc_Am_obj As New LE_Calc_Am(m_Condition)
        Dim Am As Single = LE_Calc_Am_obj.Am

        ' The equation number from FindEquation picks the formula: 1, 4, 9, 11 and 13 use density;
        ' 2, 5, 7, 12 and 14 use the plain area division; 3, 6, 8, 10 and 15 add pressure,
        ' temperature and compressibility corrections.
        Select Case FindEquation()
            Case 1, 4, 9, 11, 13
                Dim LE_Calc_DensityNow_obj As New LE_Calc_Density(m_Condition)
                Dim DensityNow As Single = LE_Calc_DensityNow_obj.Density
                ' Divides the flow by the product of density, C1, C2, C4, Am and 60.
                m_Vmeter = Q / (DensityNow * C1() * C2() * C4() * Am * 60)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "Vm", m_Vmeter)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "Density", DensityNow)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "Am", Am)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "C1", C1())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "C2", C2())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.1", m_Condition, "C4", C4())

            Case 2, 5, 7, 12, 14
                ' Plain form: the flow divided by Am, C1, C2 and 60, with no density or C4 term.
                m_Vmeter = Q / (Am * C1() * C2() * 60)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.2", m_Condition, "Vmeter", m_Vmeter)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.2", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.2", m_Condition, "Am", Am)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.2", m_Condition, "C1", C1())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.2", m_Condition, "C2", C2())

            Case 3, 6, 8, 10, 15
                Dim TbR As Single = FormVariables.BaseTemperature
                Dim TfR As Single = T()
                ' Constructing this calculator fills Results(m_Condition).Vsonic through its
                ' constructor, using the same cache and call limit.
                Dim LE_Calc_Vsonic_Obj As New LE_Calc_Vsonic(m_Condition)
                Dim LE_Calc_Z_obj As New LE_Calc_Z(m_Condition)
                Dim Zf As Single = LE_Calc_Z_obj.Z
                Dim Zb As Single = FormVariables.CompressibilityBase
                Dim C_1 As Single = C1()
                Dim C_2 As Single = C2()

                ' Both branches overwrite TbR. Metric gives 1.8 times the base temperature plus
                ' 491.67, so 15 becomes 518.67. Every other selection string adds 459.67, so 60
                ' becomes 519.67.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    TbR = 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    TbR = FormVariables.BaseTemperature + 459.67
                End If

                Dim LE_Calc_Pfa_obj As New LE_Calc_Pfa(m_Condition)
                Dim Pfa As Single = LE_Calc_Pfa_obj.Pfa
                Dim LE_Calc_Pba_Obj As New LE_Calc_Pba
                Dim Pba As Single = LE_Calc_Pba_Obj.Pba
                ' Multiplies the plain result by Pba/Pfa, TfR/TbR and Zf/Zb. For example, Pba/Pfa
                ' of 0.2 with both other ratios at 1 gives one fifth of the plain velocity.
                m_Vmeter = Q / (Am * C_1 * C_2 * 60) * (Pba / Pfa) * (TfR / TbR) * (Zf / Zb)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Vmeter", m_Vmeter)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Am", Am)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Pba", Pba)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Pfa", Pfa)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Tf", TfR)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "TbR", TbR)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Zf", Zf)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "Zb", Zb)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "C1", C_1)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vmeter", "10.2.4.3", m_Condition, "C2", C_2)

        End Select

        If DEBUGFLAG = True Then Results.DebugListAddSpace()

    End Sub

    ''' <summary>
    ''' Gives the pressure for the current condition through ConvertToPSIA. Any condition other than
    ''' Min, Norm or Max leaves the Single default of 0.
    ''' </summary>
    Private Function P() As Single

        Select Case m_Condition
            Case RenteRen.Condition.Min
                P = ConvertToPSIA(FormVariables.PressureMin)
            Case RenteRen.Condition.Norm
                P = ConvertToPSIA(FormVariables.PressureNorm)
            Case RenteRen.Condition.Max
                P = ConvertToPSIA(FormVariables.PressureMax)
        End Select

    End Function

    ''' <summary>
    ''' Gives the flowing temperature for the current condition through ConvertToR. Unlisted
    ''' conditions return 0.
    ''' </summary>
    Private Function T() As Single

        Select Case m_Condition
            Case RenteRen.Condition.Min
                T = ConvertToR(FormVariables.TemperatureMin)
            Case RenteRen.Condition.Norm
                T = ConvertToR(FormVariables.TemperatureNorm)
            Case RenteRen.Condition.Max
                T = ConvertToR(FormVariables.TemperatureMax)
        End Select

    End Function

End Class
