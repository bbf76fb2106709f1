' Computes a density factor for one flow condition and caches it in the shared Results store. The
' constructor counts the call against Results.CallTotalLimit, then calculates only while the
' stored value for its condition is still 0. Zero therefore marks a value as not yet computed, and
' a genuine zero result is recalculated on every construction. Calculate_DensityFactor gathers
' density, flowing and base specific gravity and molecular weight, either from custom form inputs
' or from other LE_Calc objects. The equation number from FindEquation then picks the formula. The
' DensityFactor property only reads the cache, so the constructor must run first for that
' condition.
Option Explicit On
Option Infer Off

Public Class LE_Calc_DensityFactor
    ''' <summary>
    ''' Holds the result only between Calculate_DensityFactor and the copy into Results; the
    ''' property reads the cache, never this field.
    ''' </summary>
    Dim m_DensityFactor As Single 'float.  returned DensityFactor value
    Dim m_Condition As Condition 'input parameter for flowing condition

    Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        ' Condition.None skips all work, including the call count, so nothing is cached for it.
        If m_Condition = Condition.None Then Exit Sub
        'if there is NO results value, then first call the routine & save it to the datastructure

        'additional equation call test
        Results.CallTotal += 1
        ' Past the limit nothing is cached, and the property also returns 0 because it checks the
        ' same still-rising counter.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub


        If DEBUGFLAG Then
            Results.DebugAddEqOrder("Density Factor New" & vbTab & CStr(m_Condition))
        End If
        ' A cached nonzero value is reused, so repeated construction for the same condition is
        ' cheap.
        If Results.Item(m_Condition).DensityFactor = 0 Then

            Calculate_DensityFactor()
            Results.Item(m_Condition).DensityFactor = m_DensityFactor 'save the value to the datastructure
        End If

    End Sub

    ReadOnly Property DensityFactor() As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then
                DensityFactor = 0
            Else
                If DEBUGFLAG Then
                    Results.DebugAddEqOrder("Density Factor PROPERTY")
                End If
                DensityFactor = Results.Item(m_Condition).DensityFactor
            End If
        End Get
    End Property


    Private Sub Calculate_DensityFactor()
        Dim EqID As Integer = 0
        ' An ID that matches none of the cases below leaves m_DensityFactor at 0. That 0 is stored
        ' and leads to a recalculation the next time an object is built for this condition.
        EqID = modFindEquation.FindEquation()

        Dim Density As Single
        Dim SGg As Single
        Dim SGf As Single
        Dim SGs As Single
        Dim MW As Single


        ' Custom inputs cover only Min, Norm and Max. Any other condition leaves Density and SGf
        ' at 0, so the 1/x formulas give infinity in Single arithmetic rather than raising an
        ' error.
        If FormVariables.CustomFluidProperties Then
            Select Case m_Condition
                Case Condition.Min
                    Density = FormVariables.DensityMin 'NOTE that this is in operating units
                    SGf = FormVariables.SpgMin
                Case Condition.Norm
                    Density = FormVariables.DensityNorm
                    SGf = FormVariables.SpgNorm
                Case Condition.Max
                    Density = FormVariables.DensityMax
                    SGf = FormVariables.SpgMax
            End Select
            SGg = FormVariables.BaseSPG
            ' SGs always equals the base gas SG, so equation 6 works out to sqrt(1/SGb) in both
            ' branches.
            SGs = SGg
            MW = FormVariables.MW
        Else
            ' Each input object is built whether or not the chosen equation uses it, and each runs
            ' its own constructor and caching logic.
            Dim Density_ValObj As New LE_Calc_Density(m_Condition)
            Density = Density_ValObj.Density
            Dim SG_GasOrFlowing As New LE_Calc_SG(m_Condition)
            SGf = SG_GasOrFlowing.SG
            Dim SG_GasBase As New LE_Calc_SG(Condition.Base)
            SGg = SG_GasBase.SG
            SGs = SGg
            Dim Mgas_valobj As New LE_Calc_Mgas
            MW = Mgas_valobj.Mgas

        End If

        ' With density 64, IDs 1, 4, 11 and 13 give 8, while IDs 5, 7, 10, 12 and 14 give 0.125.
        ' With SGf 1.44 and SGg 0.6, ID 3 gives 1.2 / 0.6 = 2.
        Select Case EqID
            Case 1, 4
                m_DensityFactor = CSng(System.Math.Sqrt(Density))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.1", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.1", m_Condition, "Density", Density)
                End If

            Case 5, 7, 10
                m_DensityFactor = CSng(System.Math.Sqrt(1 / Density))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.7", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.7", m_Condition, "Density", Density)
                End If
            Case 2
                m_DensityFactor = CSng(System.Math.Sqrt(1 / SGf))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.2", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.2", m_Condition, "SGf", SGf)
                End If
            Case 3
                m_DensityFactor = CSng(System.Math.Sqrt(SGf) / SGg)
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.3", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.3", m_Condition, "SGf", SGf)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.3", m_Condition, "SGb", SGg)
                End If

            Case 6
                m_DensityFactor = CSng(System.Math.Sqrt(1 / SGs))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.6", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.6", m_Condition, "SGs", SGs)
                End If
            Case 8
                m_DensityFactor = CSng(System.Math.Sqrt(Density) / SGg)
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.8", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.8", m_Condition, "Density", Density)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.8", m_Condition, "SGb", SGg)
                End If

            Case 9
                m_DensityFactor = CSng(System.Math.Sqrt(SGf))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.9", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.9", m_Condition, "SGf", SGf)
                End If
            Case 11, 13
                m_DensityFactor = CSng(System.Math.Sqrt(Density))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.1", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.1", m_Condition, "Density Calculated", Density)
                End If

            Case 12, 14
                m_DensityFactor = CSng(System.Math.Sqrt(1 / Density))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.7", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.7", m_Condition, "Density Calculated", Density)
                End If

            Case 15
                m_DensityFactor = CSng(System.Math.Sqrt(1 / MW))
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.15", m_Condition, "Density Factor", m_DensityFactor)
                End If
                If DEBUGFLAG Then
                    Results.DebugListAdd("Density Factor", "6.1.15", m_Condition, "MW", MW)
                End If

        End Select

        ' Adds a blank entry that separates this calculation from the next one in the debug list.
        If DEBUGFLAG Then
            Results.DebugListAddSpace()
        End If

    End Sub


End Class
