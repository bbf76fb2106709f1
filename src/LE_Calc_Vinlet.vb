''' <summary>
''' Computes Vinlet for one flowing condition and caches it in the per-condition Results entry. The
''' constructor counts the call against the shared limit, returns early for Condition.None or an
''' already stored nonzero value, and otherwise runs Calculate_Vinlet. Calculate_Vinlet builds the
''' flow-rate and inlet-area calculators and reads their properties. FindEquation then picks one of
''' three formulas, which builds further calculators for density, or for Z, Pfa and Pba. The
''' property reads the cached entry back, so a constructor call for the same condition has to come
''' first.
''' </summary>
Public Class LE_Calc_Vinlet
    Private m_Vinlet
    Private m_Condition As Condition

    '**************************
    '***   Main Function    ***
    '**************************
    Public Sub New(ByVal FlowingCondition As RenteRen.Condition)

        m_Condition = FlowingCondition
        ' Condition.None exits before the counter is touched, so it neither counts against the
        ' limit nor computes anything.
        If m_Condition = RenteRen.Condition.None Then Exit Sub

        Results.CallTotal = Results.CallTotal + 1
        ' Once the shared counter passes CallTotalLimit, this constructor returns without
        ' computing or storing a value.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vinlet New" & vbTab & m_Condition)

        ' Results keeps one Vinlet per condition. A nonzero entry is reused, while zero means not
        ' yet computed.
        If Results(m_Condition).Vinlet <> 0 Then Exit Sub

        Call Calculate_Vinlet()

        Results(FlowingCondition).Vinlet = m_Vinlet 'Record the result into the global record

    End Sub

    Public ReadOnly Property Vinlet As Single
        Get
            Results.CallTotal = Results.CallTotal + 1
            ' Past the limit, the getter exits and returns the Single default of 0 instead of the
            ' cached value.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vinlet PROPERTY")

            Vinlet = Results(m_Condition).Vinlet
        End Get
    End Property

    Private Sub Calculate_Vinlet()

        Dim LE_Calc_Q_obj As New LE_Calc_FlowRate(m_Condition)
        Dim Q As Single = LE_Calc_Q_obj.FlowRate
        Dim LE_Calc_Ain_obj As New LE_Calc_Ain(m_Condition)
        Dim Ain As Single = LE_Calc_Ain_obj.Ain

        ' The three Case lists split the fifteen equation numbers into a density formula, a plain
        ' formula and a formula corrected by pressure, temperature and compressibility ratios.
        Select Case FindEquation()
            Case 1, 4, 9, 11, 13
                Dim LE_Calc_DensityNow_obj As New LE_Calc_Density(m_Condition)
                Dim DensityNow As Single = LE_Calc_DensityNow_obj.Density
                ' Divides the flow by the product of density, inlet area, C1, C2, C4 and 60.
                m_Vinlet = Q / (DensityNow * Ain * C1() * C2() * C4() * 60)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "Vinlet", m_Vinlet)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "Density", DensityNow)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "Ain", Ain)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "C1", C1())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "C2", C2())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.1", m_Condition, "C4", C4())

            Case 2, 5, 7, 12, 14
                ' Same division as the density case, but without the density and C4 terms.
                m_Vinlet = Q / (Ain * C1() * C2() * 60)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.2", m_Condition, "Vinlet", m_Vinlet)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.2", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.2", m_Condition, "Ain", Ain)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.2", m_Condition, "C1", C1())
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.2", m_Condition, "C2", C2())

            Case 3, 6, 8, 10, 15
                Dim TbR As Single = FormVariables.BaseTemperature
                Dim TfR As Single = T()
                Dim LE_Calc_Z_obj As New LE_Calc_Z(m_Condition)
                Dim Zf As Single = LE_Calc_Z_obj.Z
                Dim Zb As Single = FormVariables.CompressibilityBase
                Dim C_1 As Single = C1()
                Dim C_2 As Single = C2()

                ' TbR is replaced in both branches. Metric uses 1.8 times the base temperature
                ' plus 491.67, so 15 gives 518.67. Any other selection string adds 459.67, so 60
                ' gives 519.67.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    TbR = 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    TbR = FormVariables.BaseTemperature + 459.67
                End If

                Dim LE_Calc_Pfa_obj As New LE_Calc_Pfa(m_Condition)
                Dim Pfa As Single = LE_Calc_Pfa_obj.Pfa
                Dim LE_Calc_Pba_Obj As New LE_Calc_Pba
                Dim Pba As Single = LE_Calc_Pba_Obj.Pba
                ' Scales the plain velocity by Pba/Pfa, TfR/TbR and Zf/Zb. With ratios of 0.147,
                ' 1.1 and 0.95, the plain result is multiplied by about 0.1536.
                m_Vinlet = Q / (Ain * C_1 * C_2 * 60) * (Pba / Pfa) * (TfR / TbR) * (Zf / Zb)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Vinlet", m_Vinlet)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Flow", Q)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Ain", Ain)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Pba", Pba)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Pfa", Pfa)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Tf", TfR)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "TbR", TbR)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Zf", Zf)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "Zb", Zb)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "C1", C_1)
                If DEBUGFLAG = True Then Results.DebugListAdd("Vinlet", "10.2.2.3", m_Condition, "C2", C_2)

        End Select

        ' Closes this calculation's block of debug entries with a spacer, whichever formula ran.
        If DEBUGFLAG = True Then Results.DebugListAddSpace()

    End Sub

    ''' <summary>
    ''' Gives the flowing temperature for the current condition through ConvertToR. Conditions other
    ''' than Min, Norm and Max leave the Single default of 0.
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
