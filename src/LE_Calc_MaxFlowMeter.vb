' Computes the maximum meter flow for one flowing condition and caches it in the shared Results
' table under that condition. It follows the same pattern as the inlet calculation, but uses the
' meter area Am instead of Ain. The constructor checks the shared call counter, calculates only
' when the cached entry is empty, and stores the result; the MaxFlowMeter property only reads back
' that cache. Calculate_MaxFlowMeter builds its inputs from other calculator classes and chooses
' among three formulas by FindEquation's code. Debug output is written only when DEBUGFLAG is set.
#Region "Imports"
Imports RenteRen.modPublic
Imports RenteRen.modFindEquation
#End Region

Public Class LE_Calc_MaxFlowMeter

#Region "Property Variables"

    ''' <summary>
    ''' The intermediate result is Object-typed; if FindEquation's code matches no Case list, it
    ''' stays Nothing and that is cached.
    ''' </summary>
    Private m_MaxFlowMeter As Object
    ''' <summary>
    ''' This condition indexes Results and picks which Min, Norm or Max form values P and T use.
    ''' </summary>
    Private m_Condition As Condition

#End Region

#Region "Constructor"

    ''' <summary>
    ''' A None condition returns before the counter is touched, leaving nothing calculated or
    ''' cached.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition

        'Check if flowing condition is a real condition
        If m_Condition = Condition.None Then Exit Sub

        'Calls: Check call total limit
        Results.CallTotal += 1
        ' Exceeding CallTotalLimit ends construction here, so no calculation runs and the Results
        ' entry keeps its previous content.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        ' The log entry includes the condition, so each condition's construction order can be
        ' traced separately.
        If DEBUGFLAG Then Results.DebugAddEqOrder("MaxFlowMeter New" & vbTab & m_Condition)

        'Find and run calculation
        If Results(m_Condition).MaxFlowMeter = Nothing Then
            ' Skipped when the condition already holds a result, which makes later instances for
            ' the same condition cheap.
            Calculate_MaxFlowMeter()
            Results(m_Condition).MaxFlowMeter = m_MaxFlowMeter
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the cached Results value rather than the instance field, and counts toward CallTotal
    ''' on every read.
    ''' </summary>
    Public ReadOnly Property MaxFlowMeter As Single
        Get
            'Calls: Check call total limit
            Results.CallTotal += 1
            ' Past the limit, the getter ends with the Single default, so the caller sees 0.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("MaxFlowMeter PROPERTY")

            ' If the constructor stopped early, this is whatever the cache held for the condition
            ' before.
            Return Results(m_Condition).MaxFlowMeter
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Finds the equation to be used and executes the calculation
    ''' </summary>
    ''' <remarks>Uses FindEquation</remarks>
    Private Sub Calculate_MaxFlowMeter()
        'Get required inputs
        Dim tempAm As Single = (New LE_Calc_Am(m_Condition)).Am
        ' Am and Vsonic are used by all three formulas, so both are obtained from their
        ' calculators for this condition first.
        Dim tempVsonic As Single = (New LE_Calc_Vsonic(m_Condition)).Vsonic

        'Determine equation based on Condition
        Select Case FindEquation()
            ' Codes in this group use density and C4 in addition to Vsonic, Am and C1, C2.
            Case 1, 4, 9, 11, 13
                'MaxFlowMeter = Vsonic * Am * Density * C1 * C2 * C4
                Dim tempDensity As Single = (New LE_Calc_Density(m_Condition)).Density
                ' Multiplies in the same factor 60 as the other branches. The debug lines below
                ' call C1, C2 and C4 again.
                m_MaxFlowMeter = tempVsonic * tempAm * tempDensity * 60 * C1() * C2() * C4()
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "MaxFlowMeter", m_MaxFlowMeter)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "Density", tempDensity)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "Am", tempAm)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "C1", C1())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "C2", C2())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.1", m_Condition, "C4", C4())

            ' This group uses no density or C4 factor.
            Case 2, 5, 7, 12, 14
                'MaxFlowMeter = Vsonic * Am * C1 * C2
                m_MaxFlowMeter = tempVsonic * tempAm * 60 * C1() * C2()
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.2", m_Condition, "MaxFlowMeter", m_MaxFlowMeter)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.2", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.2", m_Condition, "Am", tempAm)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.2", m_Condition, "C1", C1())
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.2", m_Condition, "C2", C2())

            ' Multiplies Vsonic × Am by Pfa/Pba, TbR/Tf and Zb/Zf. Example: ratios of 2, 1 and 1
            ' double the product Vsonic × Am × 60 × C1 × C2.
            Case 3, 6, 8, 10, 15
                'MaxFlowMeter = Vsonic*Am*(Pfa/Pba)*(Tb/Tf)*(Zb/Zf)*C1*C2
                Dim tempTbR As Single = FormVariables.BaseTemperature
                ' Tf comes from ConvertToR on the condition's form temperature, matching the
                ' Rankine base computed below.
                Dim tempTf As Single = T()
                Dim tempZf As Single = (New LE_Calc_Z(m_Condition)).Z
                Dim tempZb As Single = FormVariables.CompressibilityBase
                Dim tempC1 As Single = C1()
                Dim tempC2 As Single = C2()

                'Convert Temperature Base to R
                If FormVariables.BaseUnitSelection = "Metric" Then
                    ' Metric means Celsius here: a base of 0 gives 491.67 R.
                    tempTbR = 1.8 * FormVariables.BaseTemperature + 491.67
                Else
                    ' Non-metric means Fahrenheit: a base of 0 gives 459.67 R.
                    tempTbR = FormVariables.BaseTemperature + 459.67
                End If

                'Calculate rest of equation
                Dim tempPfa As Single = (New LE_Calc_Pfa(m_Condition)).Pfa
                Dim tempPba As Single = (New LE_Calc_Pba).Pba
                ' The formula calls C1() and C2() again instead of using tempC1 and tempC2, which
                ' are what the debug lines record. A zero Pba, Tf or Zf gives infinity or NaN
                ' instead of an exception.
                m_MaxFlowMeter = tempVsonic * tempAm * (tempPfa / tempPba) * (tempTbR / tempTf) * (tempZb / tempZf) * 60 * C1() * C2()
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "MaxFlowMeter", m_MaxFlowMeter)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Vsonic", tempVsonic)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Am", tempAm)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Pba", tempPba)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Pfa", tempPfa)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Tf", tempTf)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "TbR", tempTbR)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Zf", tempZf)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "Zb", tempZb)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "C1", tempC1)
                If DEBUGFLAG Then Results.DebugListAdd("MaxFlowMeter", "10.2.5.3", m_Condition, "C2", tempC2)

        End Select

        ' The separator is written after the Select Case, so it appears even when no formula ran.
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub
    ''' <summary>
    ''' Finds absolute flowing pressure based on Condition (min/norm/max)
    ''' </summary>
    ''' <returns>Pressure (PSIA)</returns>
    Private Function P() As Single
        ' Min, Norm and Max map to their form pressures through ConvertToPSIA; any other condition
        ' returns 0.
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
        ' Provides Tf for the ratio formula; conditions outside Min, Norm and Max fall through and
        ' return 0.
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
