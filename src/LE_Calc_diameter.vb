''' <summary>
''' Works out the meter's bore diameter for one flowing condition and caches it in the shared
''' Results store, so later instances for the same condition read the stored value instead of
''' recomputing it. The constructor does the work: it counts the call against
''' Results.CallTotalLimit, runs Calculate_d only when the condition's slot is empty, and writes the
''' result back, while the d property just reads that slot. The formula is picked by
''' FormVariables.MeterType and draws Beta, pipe D, df and Fad from their own calculator classes.
''' </summary>
Public Class LE_Calc_diameter
    Private m_d As Single
    Private m_Condition As Condition

    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition  'Set the condition

        ' With None the constructor returns before counting or caching anything, so there is no
        ' slot for d to read.
        If m_Condition = Condition.None Then Exit Sub

        'HOOK
        Results.CallTotal += 1
        ' Once the shared call counter passes the limit, nothing is computed or cached for this
        ' condition.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("diameter New" & vbTab & CInt(m_Condition))
        ' Nothing for a Single equals 0, so a stored diameter of exactly 0, including the one left
        ' by an unmatched meter type, counts as not yet computed and is recalculated.
        If Results(m_Condition).diameter = Nothing Then
            Calculate_d()
            Results(m_Condition).diameter = m_d
        End If

    End Sub

    Public ReadOnly Property d() As Single
        Get
            'HOOK
            Results.CallTotal += 1
            ' Exit Property here returns the Single default of 0 instead of the cached diameter.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("diameter PROPERTY")
            Return Results(m_Condition).diameter
        End Get
    End Property

    Private Sub Calculate_d()
        Select Case FormVariables.MeterType

            Case "Venturi"

                Dim Beta = (New LE_Calc_Beta()).Beta  'Reference:  4.1.2
                Dim D = New LE_Calc_D().D
                ' Example: Beta 0.6 and D 4 give d = 2.4.
                m_d = Beta * D  'Reference:  3.1.1.1
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.1", m_Condition, "Venturi diameter", CStr(m_d))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.1", m_Condition, "Beta", CStr(Beta))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.1", m_Condition, "D", CStr(D))

            Case "Venturi Exact Sizing"

                Dim df = (New LE_Calc_df_orifice(m_Condition)).df
                Dim Fad_Primary = (New LE_Calc_Fa(m_Condition)).Fad_Primary
                m_d = df / Fad_Primary
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.2", m_Condition, "Venturi diameter exact sizing", CStr(m_d))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.2", m_Condition, "df", CStr(df))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.2", m_Condition, "Fad", CStr(Fad_Primary))

            Case "Gemini"

                Dim Beta = (New LE_Calc_Beta()).Beta  'Reference:  4.1.2
                Dim D = (New LE_Calc_D()).D
                ' Example: Beta 0.6 gives Rg = sqrt(1 − 0.36) = 0.8, so with D 4 the diameter
                ' becomes 3.2.
                Dim Rg As Single = Math.Sqrt(1 - Beta ^ 2) 'Reference  3.4.4.2
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.4.4.2", m_Condition, "Gemini Ratio", CStr(Rg))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.4.4.2", m_Condition, "Gemini Beta", CStr(Beta))
                m_d = Rg * D  'Reference 3.1.1.4
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.4", m_Condition, "dg", CStr(m_d))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.4", m_Condition, "Rg", CStr(Rg))
                If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.1.1.4", m_Condition, "D", CStr(D))

        End Select

        'INFO
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub
End Class
