' Computes thermal expansion factors for the pipe and the primary element, plus their combined
' average, for one flow condition and caches them in Results. The constructor counts the call
' against the limit and recalculates when either stored factor is still 0. Calculate_Fa takes
' expansion coefficients from LE_Calc_Alpha and gets T from the condition's temperature through
' ConvertToR. It then evaluates 1 + alpha·(T − 529.67) for each part, unless a custom factor is
' entered, in which case the coefficient is back-calculated from that factor. The average factor
' is stored, but only the pipe and primary factors have read properties.
Option Explicit On
Option Infer Off

Imports System.Math
Public Class LE_Calc_Fa
    Dim m_FaD_Pipe As Single
    Dim m_Fad_Primary As Single
    Dim m_Fa_Avg As Single
    Dim m_AlphaAvg As Single

    Dim m_Condition As Condition 'Variable that gets assigned to the flowing condition for this object

    Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then Exit Sub
        'if there is NO results value, then first call the routine & save it to the datastructure
        'additional equation call test
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then
            Results.DebugAddEqOrder("Fa New" & vbTab & CStr(m_Condition))
        End If
        ' Because of the Or, a zero in either slot forces a full recalculation of all three
        ' values. This includes the all-zero result of a zero-flow input.
        If Results.Item(m_Condition).FaD_Pipe = 0 Or Results.Item(m_Condition).Fad_Primary = 0 Then

            Calculate_Fa()
            Results.Item(m_Condition).FaD_Pipe = m_FaD_Pipe 'save the value to the datastructure
            Results.Item(m_Condition).Fad_Primary = m_Fad_Primary
            Results.Item(m_Condition).Fa_Avg = m_Fa_Avg

        End If

    End Sub

    ''' <summary>
    ''' Returns 0 once the call limit is exceeded, otherwise the cached pipe factor for this
    ''' condition.
    ''' </summary>
    ReadOnly Property FaD_Pipe()
        Get
            FaD_Pipe = 0
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then
                Results.DebugAddEqOrder("FaD Pipe PROPERTY")
            End If
            FaD_Pipe = Results.Item(m_Condition).FaD_Pipe
        End Get
    End Property

    ReadOnly Property Fad_Primary()
        Get
            Fad_Primary = 0
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then
                Results.DebugAddEqOrder("Fad Primary PROPERTY")
            End If
            Fad_Primary = Results.Item(m_Condition).Fad_Primary
        End Get
    End Property

    Private Sub Calculate_Fa()
        ' The alpha object is built before the zero-flow check, so it is constructed even when
        ' every factor ends up 0.
        Dim AlphaObj As New LE_Calc_Alpha(m_Condition)
        Dim AlphaPipe As Single = AlphaObj.AlphaPipe
        Dim AlphaPrimary As Single = AlphaObj.AlphaPrimary


        'Tests to see if the flow input is zero 
        If CheckZeroFlowInput(m_Condition) Then
            m_FaD_Pipe = 0
            m_Fad_Primary = 0
            m_Fa_Avg = 0
            Exit Sub
        End If

        Dim T As Single 'R
        ' Conditions other than Min, Norm and Max leave T at 0.
        Select Case m_Condition
            Case Condition.Min
                T = ConvertToR(FormVariables.TemperatureMin)

            Case Condition.Norm
                T = ConvertToR(FormVariables.TemperatureNorm)

            Case Condition.Max
                T = ConvertToR(FormVariables.TemperatureMax)
        End Select

        'FaD : Pipe
        If FormVariables.PipeMaterial = "Other" And FormVariables.CustomPIPE_MaterialThermalExpFactor <> 0 Then
            m_FaD_Pipe = FormVariables.CustomPIPE_MaterialThermalExpFactor
            AlphaPipe = CSng((m_FaD_Pipe - 1) / (T - 529.67))
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "AlphaPipe, Back Calculated", AlphaPipe)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "FaD - Pipe, User Input", m_FaD_Pipe)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "Tf", T)
        Else
            ' The factor is exactly 1 at T = 529.67 and moves linearly with the offset from that
            ' point.
            m_FaD_Pipe = CSng(1 + AlphaPipe * (T - 529.67)) '8.2.1 
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "FaD - Pipe", m_FaD_Pipe)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "AlphaPipe", AlphaPipe)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.1", m_Condition, "Tf", T)
        End If
        If DEBUGFLAG Then Results.DebugListAddSpace()

        'Fad: Primary
        If FormVariables.PrimaryMaterial = "Other" And FormVariables.CustomPRIMARY_MaterialThermalExpFactor <> 0 Then
            m_Fad_Primary = FormVariables.CustomPRIMARY_MaterialThermalExpFactor
            AlphaPrimary = CSng((m_Fad_Primary - 1) / (T - 529.67))
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "AlphaPrimary, Back Calculated", AlphaPrimary)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "Fad - Primary, User Input", m_Fad_Primary)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "Tf", T)
        Else
            m_Fad_Primary = CSng(1 + AlphaPrimary * (T - 529.67)) '8.2.2
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "Fad - Primary", m_Fad_Primary)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "AlphaPrimary", AlphaPrimary)
            If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.2", m_Condition, "Tf", T)
        End If
        If DEBUGFLAG Then Results.DebugListAddSpace()


        'Fa, Average
        '8.1.1 - combined directly into 8.1.2

        '8.1.2
        '8.2.1
        '8.2.2
        m_AlphaAvg = (AlphaPrimary + AlphaPipe) / 2 'page 18, consistent w/ the calculations of spreadsheet
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.1.2", m_Condition, "AlphaAvg", m_AlphaAvg)
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.1.2", m_Condition, "AlphaPrimary", AlphaPrimary)
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.1.2", m_Condition, "AlphaPipe", AlphaPipe)
        If DEBUGFLAG Then Results.DebugListAddSpace()

        '8.1.3
        m_Fa_Avg = CSng(1 + (2 * m_AlphaAvg * (T - 529.67)))
        ' Doubling the average makes Fa equal 1 + (AlphaPrimary + AlphaPipe)(T − 529.67). For
        ' example, AlphaPipe 0.0000064 and AlphaPrimary 0.0000096 average to 0.000008, and at T
        ' 629.67 Fa is 1 + 2·0.000008·100 = 1.0016.
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.1.3", m_Condition, "Fa", m_Fa_Avg)
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.1.3", m_Condition, "AlphaAvg", m_AlphaAvg)
        If DEBUGFLAG Then Results.DebugListAdd("Fa", "8.2.3", m_Condition, "Tf", T)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
