' Computes the expansion factor Y for the flow condition passed to the constructor and stores Y
' and r in that condition's Results entry. The constructor seeds Y with 1.0 only when no value is
' stored yet, and callers then refine it through the Y property by passing a differential value.
' That property picks a formula by fluid medium and meter type: the Table 9.3 form with looked-up
' A and B constants for pitot-style meters, or the 9.2.1 form built on the r value from Calc_r for
' venturis. Every entry point counts against Results.CallTotal and does nothing once
' CallTotalLimit is passed.
Imports RenteRen.modPublic

Public Class LE_Calc_Y

    Dim m_Y As Single
    Dim m_Condition As modPublic.Condition
    ''' <summary>
    ''' Holds the value passed to the Y property; it is used as hw in the 9.3.1 and r formulas and
    ''' as beta in the exact-sizing branch.
    ''' </summary>
    Dim m_NewVal As Single ' If passed by the Y iteration property, it will be set here
    ''' <summary>
    ''' Computed as 1 minus the scaled differential over Pfa; 9.2.1 takes roots of it, so values at
    ''' or below zero stop that calculation.
    ''' </summary>
    Dim m_r As Single
    ''' <summary>
    ''' Filled by the table lookups and reused by 9.3.1; if no table row matches, the value from an
    ''' earlier lookup (0 on a new instance) stays.
    ''' </summary>
    Dim m_A As Single 'Table with given values 'A1:A11 
    Dim m_B As Single 'Table with given Values 'B1:B11
    Dim m_C As Single 'Table with given values 'C1:C11
    Dim m_Zc_water As Single 'New calcultions   'A34 From WATER sheet
    Dim m_MW_water As Single 'New calculations  'A35
    Dim m_Tc_water As Single 'New calculations  'A36
    Dim m_Pc_water As Single 'New calculations  'A37
    Dim m_Acentric_water As Single 'New calculations 'A38

    Sub New(ByVal FlowingCondition As modPublic.Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then
            ' No quantity specified
        Else
            ' The shared call counter guards against runaway mutual construction among the
            ' calculation classes; once over the limit the constructor leaves Results untouched.
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then
                ' Recursese error - do nothing
            Else
                If DEBUGFLAG Then Results.DebugAddEqOrder("Y New" & vbTab & CInt(m_Condition))
                ' Y and r are written only while Y is 0 (not yet computed), so results already
                ' present for this condition are kept.
                If Results(m_Condition).Y = 0 Then
                    Calculate_Y()
                    Results(m_Condition).Y = m_Y
                    Results(m_Condition).r = m_r
                Else
                    ' Already defined
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the call limit is exceeded, Get reaches End Get without Return, so the property yields
    ''' 0.
    ''' </summary>
    Public ReadOnly Property Y(Optional ByVal NewVal As Single = Nothing) As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then
                ' Recursese error - do nothing
            Else
                If DEBUGFLAG Then Results.DebugAddEqOrder("Y PROPERTY")
                ' A Single in a Boolean test is true when nonzero, so the default (Nothing, which
                ' is 0) or an explicit 0 returns the current m_Y without recalculating.
                If NewVal Then
                    m_NewVal = NewVal
                    Calculate_Y_Iteration()
                    ' Written even when the calculation exits early, so Results then receives
                    ' whatever m_Y held before the call.
                    Results(m_Condition).Y = m_Y
                End If
                Return m_Y
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives every medium the same starting value of 1.0, which the iteration later replaces for
    ''' gas and steam.
    ''' </summary>
    Private Sub Calculate_Y()
        ' Gas 
        ' -> see code below
        ' Steam 
        ' 1.0
        m_Y = 1.0
    End Sub

    Private Sub Calculate_Y_Iteration()
        '9.2
        '9.3
        '9.2 if Flow Cond = Standard Flow Condition (Norm)
        '9.3.4 if Flow cond=Liquid
        '9.3 ELSE
        If CheckZeroFlowInput(m_Condition) Then
            m_Y = 0
        ElseIf FormVariables.FluidMedium = "Gas" OrElse FormVariables.FluidMedium = "Steam" Then
            Dim DebugStr As String = ""
            Select Case FormVariables.MeterType()
                Case "Pitot Tube", "Coin Segmented Wedge", "Gemini"  'Table 9.3
                    ' Betaf, k and Pfa are gathered before the constant lookup, and each one
                    ' constructs its own calculation object for this condition.
                    Dim betaf As Single = (New LE_Calc_Betaf(m_Condition)).Betaf
                    Dim k As Single = (New LE_Calc_k_IsentropicExp(m_Condition)).k
                    Dim hw As Single = m_NewVal
                    Dim Pfa As Single = (New LE_Calc_Pfa(m_Condition)).Pfa
                    Select Case FormVariables.MeterType()
                        Case "Pitot Tube"
                            FindAB_PitotTable()  ' Uses Pitot Constants Table
                            DebugStr = "Y Iteration - Pitot Tube"
                        Case "Coin Segmented Wedge"
                            FindABC_NonPitotTable() ' Uses Non Pitot Constants Table
                            DebugStr = "Y Iteration - Coin"
                        Case "Gemini"
                            FindABC_NonPitotTable() ' Uses Non Pitot Constants Table
                            DebugStr = "Y Iteration - Gemini"
                    End Select
                    'EQ 9.3.1
                    m_Y = (1 - (m_A + m_B * (betaf ^ 4)) * ''''' 9.3.1
                          (g_pwb() * hw * C3() / (1728 * Pfa * k)))
                    If DEBUGFLAG Then Results.DebugListAdd("Y", "9.3.1", m_Condition, DebugStr, m_Y)
                Case "Venturi", "Venturi Exact Sizing"
                    'Eq 9.2.1
                    '9.2
                    If FormVariables.CalcType() = "Venturi Exact Sizing" And m_Condition = Condition.Norm Then
                        'Go to exact sizing equation
                        Dim beta As Single
                        If FormVariables.CalcType() = "Other DP" Then
                            beta = FormVariables.Beta
                        Else
                            beta = m_NewVal
                        End If
                        Dim k As Single = (New LE_Calc_k_IsentropicExp(m_Condition)).k
                        Calc_r() 'r is calculated the same way 9.2.1, but beta is found with hw or dp input in exact sizing, the rest is the same as standard
                        ' Returning here leaves m_Y at its previous value instead of taking a root
                        ' of a non-positive r.
                        If m_r <= 0 Then Exit Sub 'cannot evaluate sqrt of negative number 
                        ' 9.2.1 is built in steps: Y^2 = (1-b^4)*k*r^(2/k)*(1-r^((k-1)/k)) /
                        ' ((1-b^4*r^(2/k))*(1-r)*(k-1)). For example, b=0.5, k=1.4 and r=0.9 give
                        ' about 0.0335/0.0378 = 0.885, so Y is about 0.94.
                        m_Y = (1 - beta ^ 4) '''9.2.1
                        m_Y *= k * m_r ^ (2 / k)
                        m_Y *= 1 - m_r ^ ((k - 1) / k)
                        m_Y /= (1 - beta ^ 4 * m_r ^ (2 / k)) * (1 - m_r) * (k - 1)
                        m_Y ^= 0.5
                        If DEBUGFLAG Then Results.DebugListAdd("Y", "9.2.1", m_Condition, "Y Iteration - Venturi Exact Sizing", m_Y)
                    Else
                        ' Standard venturi path: the same 9.2.1 steps, with betaf from its
                        ' calculation class in place of the passed beta.
                        Dim betaf As Single = (New LE_Calc_Betaf(m_Condition)).Betaf
                        Dim k As Single = (New LE_Calc_k_IsentropicExp(m_Condition)).k
                        Calc_r()
                        If m_r <= 0 Then Exit Sub 'cannot evaluate sqrt of negative number 
                        m_Y = (1 - betaf ^ 4) '''9.2.1
                        m_Y *= k * m_r ^ (2 / k)
                        m_Y *= 1 - m_r ^ ((k - 1) / k)
                        m_Y /= (1 - betaf ^ 4 * m_r ^ (2 / k)) * (1 - m_r) * (k - 1)
                        m_Y ^= 0.5
                        If DEBUGFLAG Then Results.DebugListAdd("Y", "9.2.1", m_Condition, "Y Iteration - Venturi", m_Y)
                    End If
            End Select
        ElseIf FormVariables.FluidMedium = "Liquid" Then
            ' Liquids are incompressible here, so Y is 1; any other medium leaves m_Y unchanged.
            m_Y = 1.0
        End If
    End Sub

    Private Sub Calc_r()
        Dim DPmeasured As Single
        ' For an exact-sizing venturi at the Norm condition, r uses the form's DPnorm; otherwise
        ' it uses the value passed to the Y property.
        If FormVariables.MeterType() = "Venturi Exact Sizing" And m_Condition = Condition.Norm Then
            DPmeasured = FormVariables.DPnorm
        Else
            DPmeasured = m_NewVal
        End If
        Dim Pfa As Single = (New LE_Calc_Pfa(m_Condition)).Pfa

        m_r = (1 - g_pwb() * DPmeasured * C3() / (1728 * Pfa))
        ' Written to Results right away, so r is stored even when the caller then stops because r
        ' is not positive.
        Results(m_Condition).r = m_r

        If DEBUGFLAG Then Results.DebugListAdd("Y", "", m_Condition, "hw Passed into r", DPmeasured)
        If DEBUGFLAG Then Results.DebugListAdd("Y", "", m_Condition, "Pfa Passed into r", Pfa)

        If DEBUGFLAG Then Results.DebugListAdd("Y", "9.2.1.1", m_Condition, "r", m_r)
    End Sub

    Private Sub FindABC_NonPitotTable()
        Dim Y_Meter As String = ""
        Dim D As Single = (New LE_Calc_D).D
        ' Maps the form's series label to the Name key of the non-pitot table; an unlisted series
        ' leaves the key empty and matches no row.
        Select Case FormVariables.MeterSeries()
            Case "Low Loss (V/LPL)"
                Y_Meter = "LPL"
            Case "Classical (SSL)"
                Y_Meter = "SSL"
            Case "Nozzle (SSM)"
                Y_Meter = "SSM"
            Case "Standard"
                Y_Meter = "COIN"
            Case "Remote Seals"
                Y_Meter = "COIN"
            Case "CV"
                Y_Meter = "CV"
            Case "V-Brass"
                Y_Meter = "V Brass"
            Case "Gemini"
                Y_Meter = "Gemini"
        End Select
        If Not DB.NonPitotProperties Is Nothing Then
            ' Only the first row whose Name matches is used.
            For i As Integer = 0 To DB.NonPitotProperties.GetUpperBound(0)
                If DB.NonPitotProperties(i).Name = Y_Meter Then
                    m_A = DB.NonPitotProperties(i).Y_A
                    m_B = DB.NonPitotProperties(i).Y_B
                    Exit For
                End If
            Next
        End If
        If DEBUGFLAG Then Results.DebugListAdd("Y", "Constants Y_A", m_Condition, Y_Meter, m_A)
        If DEBUGFLAG Then Results.DebugListAdd("Y", "Constants Y_B", m_Condition, Y_Meter, m_B)
    End Sub

    Private Sub FindAB_PitotTable()
        Dim Y_Type As String = ""
        Dim Y_Size As String = ""
        Dim D As Single = (New LE_Calc_D).D
        Select Case FormVariables.MeterSeries()
            Case "Ellipse"
                Y_Type = "ELLIPSE"
            Case "Round"
                Y_Type = "ANNULAR"
            Case "AYR / ARYSS"
                Y_Type = "ELLIPSE"
        End Select
        ' The sensor-size label selects the Size key; the 1 1/4 inch AYR / ARYSS case also depends
        ' on pipe size.
        Select Case FormVariables.MeterSensorSize()
            Case "1/2"" (12mm)"
                Y_Size = "s1/2"
            Case "7/8"" (22mm)"
                Y_Size = "s7/8"
            Case "1 1/4"" (32mm)"
                If FormVariables.MeterSeries <> "AYR / ARYSS" Then
                    Y_Size = "s1 1/4"
                Else
                    Dim limit As Single
                    ' The cutoff is 10 for inches and 250 for mm; any other unit leaves it at 0,
                    ' so every non-negative numeric size maps to AYR2.
                    Select Case FormVariables.PipeUnits
                        Case "in"
                            limit = 10
                        Case "mm"
                            limit = 250
                    End Select
                    Y_Size = "AYR1" 'Default to round if we can't evaluate
                    ' For example, a nominal size of "8" in inches gives AYR1 and "12" gives AYR2,
                    ' while a non-numeric size keeps the AYR1 default.
                    If IsNumeric(FormVariables.PipeNominalSize) Then
                        If CDbl(FormVariables.PipeNominalSize) < limit Then
                            Y_Size = "AYR1"
                        Else
                            Y_Size = "AYR2"
                        End If
                    End If
                End If
            Case "2 1/4"" (57mm)"
                Y_Size = "s2 1/4"
            Case "5/16"" (8mm)"
                Y_Size = "s5/16"
            Case "3/8"" (9mm)"
                Y_Size = "s3/8"
            Case "1"" (25mm)"
                Y_Size = "s1"
        End Select
        If Not DB.PitotProperties Is Nothing Then
            For i As Integer = 0 To DB.PitotProperties.GetUpperBound(0)
                ' A row must match both Type and Size; the first such row supplies A and B.
                If (Y_Type = DB.PitotProperties(i).Type) And (Y_Size = DB.PitotProperties(i).Size) Then
                    m_A = DB.PitotProperties(i).Y_A
                    m_B = DB.PitotProperties(i).Y_B
                    Exit For
                End If
            Next
        End If
        If DEBUGFLAG Then Results.DebugListAdd("Y", "Constants Y_A", m_Condition, Y_Type, m_A)
        If DEBUGFLAG Then Results.DebugListAdd("Y", "Constants Y_B", m_Condition, Y_Type, m_B)
    End Sub

End Class
