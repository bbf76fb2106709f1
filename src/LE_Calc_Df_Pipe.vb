Imports RenteRen.modPublic

''' <summary>
'''    The Actual Pipe Independent of Temperature for Correction
'''    Corrected to operating Temperature
'''    Root Temperature * Expansion Coefficient of pipe material
'''    [All Calcs]
''' </summary>
''' <remarks></remarks>
Public Class LE_Calc_Df_Pipe

    ''' <summary>
    '''    Actual Pipe Diameter for Deltah
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Df As Single

    Private m_Condition As modPublic.Condition

    ''' <summary>
    ''' Follows the same caching and call-limit rules as df. A zero Df is recalculated, and past
    ''' CallTotalLimit nothing is stored and the getter returns 0.
    ''' </summary>
    Public Sub New(ByVal FlowingCondition As Condition)

        Me.m_Condition = FlowingCondition

        If Me.m_Condition <> modPublic.Condition.None Then

            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
            If DEBUGFLAG Then Results.DebugAddEqOrder("Df New" & vbTab & Me.m_Condition)
            If Results(Me.m_Condition).Df_Pipe = Nothing Then
                Calculate_Df()

                Results(Me.m_Condition).Df_Pipe = Me.m_Df

            End If
        End If

    End Sub

    Public ReadOnly Property Df() As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("Df PROPERTY")

            Df = Results(Me.m_Condition).Df_Pipe

        End Get
    End Property

    ''' <summary>
    '''    Calculate Actual Pipe Diameter for Deltah
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Calculate_Df()

        ' Df is pipe diameter D corrected by FaD_Pipe and stays in pipe units, e.g. 4.026 × 1.0005
        ' = 4.028.
        Dim Fa As New LE_Calc_Fa(Me.m_Condition)
        Dim Fa_Single As Single = Fa.FaD_Pipe

        Dim Actual As New LE_Calc_D() 'Result In = PipeUnits
        Dim D_Single As Single = Actual.D

        Me.m_Df = D_Single * Fa_Single 'Result In = PipeUnits

        If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.3.2", Me.m_Condition, "Df - Pipe ID Adjusted", Me.m_Df)
        If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.3.2", Me.m_Condition, "D", D_Single)
        If DEBUGFLAG Then Results.DebugListAdd("Diameter", "3.3.2", Me.m_Condition, "FaD", Fa_Single)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
