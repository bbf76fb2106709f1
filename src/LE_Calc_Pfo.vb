#Region "Imports"
Imports RenteRen.modPublic
#End Region

''' <summary>
''' Divides the absolute flowing pressure by C5 for one condition and caches the result in
''' Results as Pfo.
''' </summary>
Public Class LE_Calc_Pfo

#Region "Property Variables"

    Private m_Pfo As Object
    Private m_Condition As Condition

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Same rules as the other calculators: None exits uncounted, and past CallTotalLimit
    ''' nothing is calculated or cached.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition

        'Check if flowing condition is a real condition
        If m_Condition = Condition.None Then Exit Sub

        'Calls: Check call total limit
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then Results.DebugAddEqOrder("Pfo New" & vbTab & m_Condition)

        'Find and run calculation
        If Results(m_Condition).Pfo = Nothing Then
            Calculate_Pfo()
            Results(m_Condition).Pfo = m_Pfo
        End If
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Pfo As Single
        Get
            'Calls: Check call total limit
            Results.CallTotal += 1
            ' Past the limit this returns 0, the default for Single.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("Pfo PROPERTY")

            Return Results(m_Condition).Pfo
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Calculates Pfa and then converts to standard/outlet condition: Pfo
    ''' </summary>
    Private Sub Calculate_Pfo()
        'Pfo = Pfa / C5
        Dim tempC5 As Single = C5()
        Dim tempPfa As Single = (New LE_Calc_Pfa(m_Condition)).Pfa
        ' In gauge mode this equals Pf + Pba / C5. For example, Pf 50, Pba 14.7 and C5 1 give
        ' 64.7. A zero C5 yields Infinity or NaN.
        m_Pfo = tempPfa / tempC5
        If DEBUGFLAG Then Results.DebugListAdd("Pfo", "2.3.4", m_Condition, "Pfo", m_Pfo)
        If DEBUGFLAG Then Results.DebugListAdd("Pfo", "2.3.4", m_Condition, "Pfa", tempPfa)
        If DEBUGFLAG Then Results.DebugListAdd("Pfo", "2.3.4", m_Condition, "C5", tempC5)

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

#End Region

End Class
