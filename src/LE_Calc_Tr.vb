''' <summary>
''' Computes the reduced temperature for one condition: the absolute temperature in Rankine divided
''' by the fluid's critical temperature. The result is cached in Results(condition).Tr with the same
''' call-limit and nonzero-cache checks as the other calculators. Calculate_Tr converts the
''' condition's temperature to Rankine, looks up Tc in GasProperties or LiquidProperties according
''' to FluidMedium, and divides.
''' </summary>
Public Class LE_Calc_Tr

    Private m_Tr As Single
    Private m_Condition As Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition

        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("Tr New" & vbTab & m_Condition)

        If Results(m_Condition).Tr <> 0 Then Exit Sub

        Call Calculate_Tr()
        ' The result is stored without a validity check. A Tc of 0, from a medium other than Gas
        ' or Liquid or from no list match, makes the Single division return infinity instead of
        ' raising an error.
        Results(m_Condition).Tr = m_Tr

    End Sub

    Public ReadOnly Property Tr As Single
        Get
            Results.CallTotal += 1
            ' Past the call limit, the property returns the Single default of 0.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("Tr PROPERTY")

            Return Results(m_Condition).Tr
        End Get
    End Property

    Private Sub Calculate_Tr()

        Dim TxR As Single
        Dim Tc As Single

        Select Case m_Condition
            Case Condition.Min : TxR = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm : TxR = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max : TxR = ConvertToR(FormVariables.TemperatureMax)
            Case Condition.Base
                ' The base temperature is converted here rather than through ConvertToR. Metric
                ' applies the Celsius formula (1.8·T + 491.67), and anything else adds 459.67 to
                ' Fahrenheit. For example, 15 gives 518.67 R and 60 gives 519.67 R.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    TxR = (1.8 * FormVariables.BaseTemperature) + 491.67
                Else
                    TxR = FormVariables.BaseTemperature + 459.67
                End If
        End Select

        Select Case FormVariables.FluidMedium
            Case "Gas" : Tc = GasTc()
            Case "Liquid" : Tc = LiquidTc()
        End Select

        m_Tr = TxR / Tc
        If DEBUGFLAG Then Results.DebugListAdd("Tr", "14.1.1", m_Condition, "Tr", m_Tr)
        If DEBUGFLAG Then Results.DebugListAdd("Tr", "14.1.1", m_Condition, "TxR", TxR)
        If DEBUGFLAG Then Results.DebugListAdd("Tr", "14.1.1", m_Condition, "Tc", Tc)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

    Private Function GasTc() As Single

        If Not (GasProperties Is Nothing) Then

            ' Gases List
            For i = 0 To GasProperties.GetUpperBound(0)
                ' For custom fluids, the first entry whose Name1 equals FluidType supplies Tc
                ' whatever FluidName is. Otherwise Name2 must also match. With no list or no
                ' match, the function returns 0.
                If (FormVariables.FluidType = GasProperties(i).Name1) AndAlso (FormVariables.FluidType = GasProperties(i).Name1) Then
                    If FormVariables.CustomFluidProperties Then
                        Return GasProperties(i).Tc
                    ElseIf (FormVariables.FluidName = GasProperties(i).Name2) Then
                        Return GasProperties(i).Tc
                    End If
                End If
            Next
        End If

    End Function

    Private Function LiquidTc() As Single

        If Not (LiquidProperties Is Nothing) Then

            ' Liquids List
            For i = 0 To LiquidProperties.GetUpperBound(0)
                ' This uses the same matching rule as GasTc, applied to the liquids list, and also
                ' returns 0 when nothing matches.
                If (FormVariables.FluidType = LiquidProperties(i).Name1) AndAlso (FormVariables.FluidType = LiquidProperties(i).Name1) Then
                    If FormVariables.CustomFluidProperties Then
                        Return LiquidProperties(i).Tc
                    ElseIf (FormVariables.FluidName = LiquidProperties(i).Name2) Then
                        Return LiquidProperties(i).Tc
                    End If
                End If
            Next
        End If

    End Function

End Class
