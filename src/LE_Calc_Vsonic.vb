''' <summary>
''' Computes Vsonic for one flowing condition from k, Mgas and the flowing temperature, and caches
''' it in the per-condition Results entry. It uses the same guarded construction as the other
''' calculators: count the call, skip Condition.None or a nonzero cached value, compute, then store.
''' The property reads the cached entry back.
''' </summary>
Public Class LE_Calc_Vsonic
    Private m_Vsonic
    Private m_Condition As Condition

    '**************************
    '***   Main Function    ***
    '**************************
    Public Sub New(ByVal FlowingCondition As RenteRen.Condition)

        m_Condition = FlowingCondition
        If m_Condition = RenteRen.Condition.None Then Exit Sub

        Results.CallTotal = Results.CallTotal + 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vsonic New" & vbTab & m_Condition)

        ' Zero in the cache means not yet computed, so only a nonzero Vsonic short-circuits the
        ' calculation.
        If Results(m_Condition).Vsonic <> 0 Then Exit Sub

        Call Calculate_Vsonic()

        Results(FlowingCondition).Vsonic = m_Vsonic  'Record the result into the global record

    End Sub

    Public ReadOnly Property Vsonic As Single
        Get
            Results.CallTotal = Results.CallTotal + 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG = True Then Results.DebugAddEqOrder("Vsonic PROPERTY")

            Vsonic = Results(m_Condition).Vsonic
        End Get
    End Property

    Private Sub Calculate_Vsonic()
        Dim LE_Calc_k_obj As New LE_Calc_k_IsentropicExp(m_Condition)
        Dim k As Single = LE_Calc_k_obj.k
        Dim LE_Calc_Mgas_obj As New LE_Calc_Mgas
        Dim Mgas As Single = LE_Calc_Mgas_obj.Mgas
        Dim TfR As Single

        ' Unlike the T() helpers in the velocity calculators, any condition other than Min or Max
        ' falls through to the Norm temperature here.
        Select Case m_Condition
            Case RenteRen.Condition.Min
                TfR = ConvertToR(FormVariables.TemperatureMin)
            Case RenteRen.Condition.Max
                TfR = ConvertToR(FormVariables.TemperatureMax)
            Case Else
                TfR = ConvertToR(FormVariables.TemperatureNorm)
        End Select

        ' Takes the square root of k times gc (logged as 32.17405) times R0 times TfR times 144,
        ' divided by Mgas. Doubling TfR raises the result by about 1.414, and doubling Mgas lowers
        ' it by the same factor.
        m_Vsonic = Math.Sqrt(k * 32.17405F * StringConst.constR0 * TfR * 144 / Mgas)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "Vsonic", m_Vsonic)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "k", k)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "gc", 32.17405F)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "R0", StringConst.constR0)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "TfR", TfR)
        If DEBUGFLAG = True Then Results.DebugListAdd("Vsonic", "10.2.1", m_Condition, "Mgas", Mgas)
        If DEBUGFLAG = True Then Results.DebugListAddSpace()

    End Sub

End Class
