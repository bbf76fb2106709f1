#Region "Imports"
Imports RenteRen.modPublic
#End Region

''' <summary>
''' Absolute flowing pressure for one condition, cached in Results as Pfa. Pfo, MaxFlowInlet and
''' MaxFlowMeter build on it.
''' </summary>
Public Class LE_Calc_Pfa

#Region "Property Variables"

    Private m_Pfa As Object
    Private m_Condition As Condition

#End Region

#Region "Constructor"

    ''' <summary>
    ''' A None condition exits before counting a call. Past CallTotalLimit, Pfa is neither
    ''' calculated nor cached.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition

        'Check if flowing condition is a real condition
        If m_Condition = Condition.None Then Exit Sub

        'Calls: Check call total limit
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then Results.DebugAddEqOrder("Pfa New" & vbTab & m_Condition)

        'Find and run calculation
        If Results(m_Condition).Pfa = Nothing Then
            Calculate_Pfa()
            Results(m_Condition).Pfa = m_Pfa
        End If
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Pfa As Single
        Get
            'Calls: Check call total limit
            Results.CallTotal += 1
            ' Exit Property returns 0 here, not the cached Pfa.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("Pfa PROPERTY")

            Return Results(m_Condition).Pfa
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Calculates absolute flowing pressure (Pfa) at the given Condition
    ''' based on if entered pressure value is gauge or absolute
    ''' </summary>
    Private Sub Calculate_Pfa()
        'Get required inputs
        Dim tempPf As Single
        Dim tempC5 As Single = C5()
        ' Pba is fetched before the gauge check, so it counts against CallTotal in both modes.
        Dim tempPba As Single = (New LE_Calc_Pba).Pba

        ' Any condition other than Min, Norm or Max leaves Pf at 0.
        Select Case m_Condition
            Case Condition.Min
                tempPf = FormVariables.PressureMin

            Case Condition.Norm
                tempPf = FormVariables.PressureNorm

            Case Condition.Max
                tempPf = FormVariables.PressureMax

        End Select

        ' Gauge entry adds Pba after scaling: Pf 50, C5 1 and Pba 14.7 give 64.7. Absolute
        ' entry uses Pf * C5 alone, so the same inputs give 50.
        If FormVariables.PressureGauge = True Then
            'Gauge: Pfa = Pf *C5 + Pba
            m_Pfa = tempPf * tempC5 + tempPba
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.2", m_Condition, "Pfa", m_Pfa)
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.2", m_Condition, "Pf", tempPf)
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.2", m_Condition, "C5", tempC5)
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.2", m_Condition, "Pba", tempPba)
        Else
            'Absolute: Pfa = Pf*C5
            m_Pfa = tempPf * tempC5
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.3", m_Condition, "Pfa", m_Pfa)
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.3", m_Condition, "Pf", tempPf)
            If DEBUGFLAG Then Results.DebugListAdd("Pfa", "2.3.3", m_Condition, "C5", tempC5)
        End If

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

#End Region

End Class
