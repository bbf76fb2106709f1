' Computes the maximum inlet flow for one flowing condition and stores it in the shared Results
' table, so each condition is normally calculated once. The constructor counts itself against
' Results.CallTotal and runs Calculate_MaxFlowInlet only while that condition's entry is still
' empty. It then writes the result back, and the MaxFlowInlet property reads it from Results
' rather than from the instance field. Calculate_MaxFlowInlet gets its inputs by constructing
' other calculator classes for the same condition, then picks one of three formulas from the code
' FindEquation returns. When DEBUGFLAG is set, every input and the output are appended to Results'
' debug lists.
#Region "Imports"
Imports RenteRen.modPublic
Imports RenteRen.modFindEquation
#End Region

Public Class LE_Calc_MaxFlowInlet

#Region "Property Variables"

    ''' <summary>
    ''' Holds the value from Calculate_MaxFlowInlet until it is copied into Results. Because it is
    ''' typed Object, it stays Nothing if FindEquation returns a code outside all three Case lists,
    ''' and that Nothing is then what gets stored.
    ''' </summary>
    Private m_MaxFlowInlet As Object
    ''' <summary>
    ''' The flowing condition (Min, Norm or Max) selects both the Results entry and the form inputs
    ''' that P and T read.
    ''' </summary>
    Private m_Condition As Condition

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The Condition.None check comes before the counter, so a None instance neither counts toward
    ''' CallTotal nor calculates anything.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition

        'Check if flowing condition is a real condition
        If m_Condition = Condition.None Then Exit Sub

        'Calls: Check call total limit
        Results.CallTotal += 1
        ' Once the shared counter passes CallTotalLimit, construction stops here without
        ' calculating or caching, so no further dependent calculators are started from this path.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        ' The condition is appended to the log line, so the recorded order distinguishes Min, Norm
        ' and Max runs.
        If DEBUGFLAG Then Results.DebugAddEqOrder("MaxFlowInlet New" & vbTab & m_Condition)

        'Find and run calculation
        If Results(m_Condition).MaxFlowInlet = Nothing Then
            ' This runs only while the cached entry for this condition compares equal to Nothing;
            ' otherwise an earlier result is reused and no inputs are fetched.
            Calculate_MaxFlowInlet()
            Results(m_Condition).MaxFlowInlet = m_MaxFlowInlet
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Reads the shared cache, so the value may come from any earlier instance built for the same
    ''' condition. Each read also counts toward CallTotal.
    ''' </summary>
    Public ReadOnly Property MaxFlowInlet As Single
        Get
            'Calls: Check call total limit
            Results.CallTotal += 1
            ' Past the limit, Exit Property returns the Single default, so the caller gets 0
            ' instead of the cached value.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("MaxFlowInlet PROPERTY")

            Return Results(m_Condition).MaxFlowInlet
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Finds the equation to be used and executes the calculation
    ''' </summary>
    ''' <remarks>Uses FindEquation</remarks>
    Private Sub Calculate_MaxFlowInlet()
        'Get required inputs
        Dim tempAin As Single = (New LE_Calc_Ain(m_Condition)).Ain
        ' All three formulas need Ain and Vsonic, so both are fetched once, before the formula is
        ' chosen.
        Dim tempVsonic As Single = (New LE_Calc_Vsonic(m_Condition)).Vsonic

        'Determine equation based on Condition
        Select Case FindEquation()
            ' FindEquation's code selects the formula. Codes in this list include density and C4.
            Case 1, 4, 9, 11, 13
                'MaxFlowInlet = Vsonic * Ain * Density * C1 * C2 * C4
                Dim tempDensity As Single = (New LE_Calc_Density(m_Condition)).Density
                ' The factor 60 appears in all three formulas. C1, C2 and C4 are called again by
                ' the debug lines below rather than reused.
                m_MaxFlowInlet = tempVsonic * tempAin * tempDensity * 60 * C1() * C2() * C4()
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "MaxFlowInlet", m_MaxFlowInlet)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "Density", tempDensity)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "Ain", tempAin)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "C1", C1())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "C2", C2())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.1", m_Condition, "C4", C4())

            ' This group drops density and C4: only Vsonic, Ain, 60, C1 and C2 are multiplied.
            Case 2, 5, 7, 12, 14
                'MaxFlowInlet = Vsonic * Ain * C1 * C2
                m_MaxFlowInlet = tempVsonic * tempAin * 60 * C1() * C2()
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.2", m_Condition, "MaxFlowInlet", m_MaxFlowInlet)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.2", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.2", m_Condition, "Ain", tempAin)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.2", m_Condition, "C1", C1())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.2", m_Condition, "C2", C2())

            ' Scales Vsonic times Ain by pressure, temperature and compressibility ratios.
            ' Example: Pfa 29.4 over Pba 14.7 gives 2, and equal TbR and Tf give 1. Equal Zb and
            ' Zf also give 1, so the result is twice Vsonic × Ain × 60 × C1 × C2.
            Case 3, 6, 8, 10, 15
                'MaxFlowInlet = Vsonic*Ain*(Pfa/Pba)*(Tb/Tf)*(Zb/Zf)*C1*C2
                Dim tempTbR As Single = FormVariables.BaseTemperature
                ' T() converts the condition's form temperature with ConvertToR, so the later
                ' division compares two Rankine values.
                Dim tempTf As Single = T()
                Dim tempZf As Single = (New LE_Calc_Z(m_Condition)).Z
                Dim tempZb As Single = FormVariables.CompressibilityBase
                Dim tempC1 As Single = C1()
                Dim tempC2 As Single = C2()

                'Convert Temperature Base to R
                If FormVariables.BaseUnitSelection = "Metric" Then
                    ' A metric base temperature is treated as Celsius: 15 gives 1.8 × 15 + 491.67
                    ' = 518.67 R.
                    tempTbR = 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    ' Otherwise the base temperature is treated as Fahrenheit: 60 gives 519.67 R.
                    ' Both branches overwrite the initial value of tempTbR.
                    tempTbR = FormVariables.BaseTemperature + 459.67
                End If

                'Calculate rest of equation
                Dim tempPfa As Single = (New LE_Calc_Pfa(m_Condition)).Pfa
                Dim tempPba As Single = (New LE_Calc_Pba).Pba
                ' Single division does not throw, so a zero Pba, Tf or Zf yields infinity or NaN,
                ' which is then cached like any other result.
                m_MaxFlowInlet = tempVsonic * tempAin * (tempPfa / tempPba) * (tempTbR / tempTf) * (tempZb / tempZf) * 60 * tempC1 * tempC2
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "MaxFlowInlet", m_MaxFlowInlet)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Ain", tempAin)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Pba", tempPba)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Pfa", tempPfa)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Tf", tempTf)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "TbR", tempTbR)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Zf", tempZf)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "Zb", tempZb)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "C1", tempC1)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowInlet", "10.2.3.3", m_Condition, "C2", tempC2)

        End Select

        ' Adds one separator after whichever formula's entries were written, even when no case
        ' matched.
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub
    ''' <summary>
    ''' Finds absolute flowing pressure based on Condition (min/norm/max)
    ''' </summary>
    ''' <returns>Pressure (PSIA)</returns>
    Private Function P() As Single
        ' A condition other than Min, Norm or Max falls through End Select, and the function
        ' returns the Single default 0.
        Select Case m_Condition
            Case Condition.Min
                Return ConvertToPSIA(FormVariables.PressureMin)
            Case Condition.Norm
                Return ConvertToPSIA(FormVariables.PressureNorm)
            Case Condition.Max
                Return ConvertToPSIA(FormVariables.PressureMax)
        End Select
    End Function
    ''' <summary>
    ''' Finds absolute flowing temperature based on Condition (min/norm/max)
    ''' </summary>
    ''' <returns>Temperature (R)</returns>
    Private Function T() As Single
        ' Supplies Tf for the ratio formula. As in P, a condition outside Min, Norm and Max
        ' returns 0.
        Select Case m_Condition
            Case Condition.Min
                Return ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm
                Return ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max
                Return ConvertToR(FormVariables.TemperatureMax)
        End Select
    End Function

#End Region

End Class
