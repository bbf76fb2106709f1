' Produces the flow rate for one flowing condition and caches it in the shared Results entry for
' that condition. The constructor computes the rate only when the stored value is 0, and the
' FlowRate property only reads the cache. Depending on FormVariables.CalcType, the rate is either
' taken directly from the form or derived from differential pressure through LE_Calc_C and, for
' standard-volume equations, LE_Calc_FS.
Imports RenteRen.modPublic

''' <summary>
'''    Found using equations 1 or 4
''' </summary>
''' <remarks></remarks>
Public Class LE_Calc_FlowRate

    ''' <summary>
    '''    Standard Volume
    ''' </summary>
    ''' <remarks></remarks>
    Private m_FlowRate As Single

    Private m_Condition As modPublic.Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        Me.m_Condition = FlowingCondition

        If Me.m_Condition <> modPublic.Condition.None Then

            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
            If DEBUGFLAG Then Results.DebugAddEqOrder("FlowRate New" & vbTab & Me.m_Condition)
            ' A stored 0, which is the Single value of Nothing, is treated as missing, so a zero
            ' flow is recomputed by each new instance.
            If Results(Me.m_Condition).FlowRate = Nothing Then

                Calculate_FlowRate()

                Results(Me.m_Condition).FlowRate = Me.m_FlowRate

            End If
        End If

    End Sub

    Public ReadOnly Property FlowRate() As Single

        Get
            Results.CallTotal += 1
            ' Past the call limit, the getter returns 0 instead of the cached rate.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("FlowRate PROPERTY")

            FlowRate = Results(Me.m_Condition).FlowRate

        End Get
    End Property

    Private Sub Calculate_FlowRate()

        Dim DeltaP As Single

        Dim CalcType As String = FormVariables.CalcType

        ' Any CalcType other than the three listed leaves the rate at 0.
        Select Case CalcType

            ' In these modes the flow is an input, picked by condition. Any other condition leaves
            ' it at 0.
            Case "Standard", "Venturi Exact Sizing"

                Select Case m_Condition

                    Case Condition.Min
                        m_FlowRate = FormVariables.FlowMin

                    Case Condition.Norm
                        m_FlowRate = FormVariables.FlowNorm

                    Case Condition.Max
                        m_FlowRate = FormVariables.FlowMax

                End Select


            Case "Other DP"

                Select Case m_Condition

                    Case Condition.Min
                        DeltaP = FormVariables.DPmin

                    Case Condition.Norm
                        DeltaP = FormVariables.DPnorm

                    Case Condition.Max
                        DeltaP = FormVariables.DPmax

                End Select


                Dim C As New LE_Calc_C(m_Condition)
                ' C is evaluated at this condition's differential pressure, so it must be read
                ' after DeltaP has been chosen above.
                Dim C_Single As Single = C.C(DeltaP)

                Dim Equation As Integer = FindEquation()

                Select Case Equation

                    ' The mass and plain-volume groups use the same formula, C * sqrt(DP), and
                    ' differ only in their debug labels. Example: C 50 and DP 100 give 500.
                    Case 1, 4, 9, 11, 13


                        m_FlowRate = C_Single * Math.Sqrt(DeltaP)

                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.1", Me.m_Condition, "Flow Rate - Mass", Me.m_FlowRate)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.1", Me.m_Condition, "C", C_Single)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.1", Me.m_Condition, "hw", DeltaP)

                    Case 2, 5, 7, 12, 14
                        m_FlowRate = C_Single * Math.Sqrt(DeltaP)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.2", Me.m_Condition, "Flow Rate - Volume", Me.m_FlowRate)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.2", Me.m_Condition, "C", C_Single)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.2", Me.m_Condition, "hw", DeltaP)

                    Case 3, 6, 8, 10, 15

                        ' FS is always taken at the Norm condition, whatever condition this
                        ' instance holds, and constructing it fills the Norm cache if that entry
                        ' is empty.
                        Dim FS As New LE_Calc_FS(Condition.Norm)
                        Dim FS_Single As Single = FS.FS


                        ' Example: C 50, FS 0.9 and DP 100 give 50 * 0.9 * 10 = 450.
                        m_FlowRate = C_Single * FS_Single * Math.Sqrt(DeltaP)

                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.3", Me.m_Condition, "Flow Rate - Volume Standard", Me.m_FlowRate)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.3", Me.m_Condition, "C", C_Single)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.3", Me.m_Condition, "hw", DeltaP)
                        If DEBUGFLAG Then Results.DebugListAdd("Flow Rate", "1.3.3", Me.m_Condition, "FS", FS_Single)

                End Select


        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
