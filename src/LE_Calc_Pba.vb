''' <summary>
''' Computes Pba as the form's base pressure times the C5b factor and caches it in the shared
''' Results record. Constructing the class does the work: it counts the call against
''' Results.CallTotalLimit, stops if a nonzero Pba is already stored, and otherwise calculates and
''' stores it. The property only reads the stored value back.
''' </summary>
Public Class LE_Calc_Pba
    Private m_Pba

    '**************************
    '***   Main Function    ***
    '**************************
    Public Sub New()

        Results.CallTotal = Results.CallTotal + 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG = True Then Results.DebugAddEqOrder("Pba New")

        ' A stored zero counts as not yet computed, so a zero result is recalculated on each
        ' construction.
        If Results.Pba <> 0 Then Exit Sub

        Call Calculate_Pba()

        Results.Pba = m_Pba  'Record the result into the global record

    End Sub

    Public ReadOnly Property Pba As Single
        Get
            Results.CallTotal = Results.CallTotal + 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG = True Then Results.DebugAddEqOrder("Pba PROPERTY")

            Pba = Results.Pba
        End Get
    End Property

    Private Sub Calculate_Pba()

        Dim Pb As Single = FormVariables.BasePressure
        Dim C5b As Single = mod_C_conversions.C5b()

        m_Pba = Pb * C5b
        If DEBUGFLAG = True Then Results.DebugListAdd("Pba", "2.3.1", Condition.All, "Pba", m_Pba)
        If DEBUGFLAG = True Then Results.DebugListAdd("Pba", "2.3.1", Condition.All, "Pb", Pb)
        If DEBUGFLAG = True Then Results.DebugListAdd("Pba", "2.3.1", Condition.All, "C5b", C5b)
        If DEBUGFLAG = True Then Results.DebugListAddSpace()

    End Sub
End Class
