' Computes the FS factor for one flowing condition and caches it in the shared Results entry for
' that condition, so later instances with the same condition reuse the stored value instead of
' recomputing it. The constructor drives the calculation, and the FS property only reads back the
' cached value. Calculate_FS picks a formula by the equation number from FindEquation, pulling
' compressibility, pressure and temperature values from other LE_Calc classes and from
' FormVariables. FTf and Fz also write their intermediate results into Results as a side effect.
' Every constructor and property read counts against the shared Results.CallTotal limit.
Imports RenteRen.modPublic

''' <summary>
'''    Found on page 23 of A.G.A. Gas Measurement’s manual
'''    [Equation 3] [Sec 12 of A.G.A. Rep. No. 3]
''' </summary>
''' <remarks></remarks>
Public Class LE_Calc_FS

    ''' <summary>
    '''    Standard-Volume output for Liquid and Steam
    ''' </summary>
    ''' <remarks></remarks>
    Private m_FS As Single

    Private m_Condition As modPublic.Condition

    Private m_Pb_PSIA As Single
    Private m_Tb_R As Single

    Public Sub New(ByVal FlowingCondition As Condition)

        Me.m_Condition = FlowingCondition

        If Me.m_Condition <> modPublic.Condition.None Then

            Results.CallTotal += 1
            ' Once the shared call counter passes its limit, construction stops before computing,
            ' so the cached value for this condition stays as it was.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
            If DEBUGFLAG Then Results.DebugAddEqOrder("Fs New" & vbTab & Me.m_Condition)
            ' Nothing for a Single is 0, so a stored FS of 0 counts as not yet computed and is
            ' recalculated by the next instance for this condition.
            If Results(Me.m_Condition).FS = Nothing Then


                Calculate_FS()

                Results(Me.m_Condition).FS = Me.m_FS

            End If
        End If

    End Sub

    Public ReadOnly Property FS() As Single

        Get
            Results.CallTotal += 1
            ' Leaving here returns the Single default 0 rather than the cached value.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("FS PROPERTY")

            FS = Results(Me.m_Condition).FS

        End Get
    End Property

    Private Sub Calculate_FS()

        ' Cases 7 and 9, and any equation number not listed, leave m_FS at its default 0, which is
        ' then stored as the result.
        Dim Equation As Integer = FindEquation()

        Select Case Equation

            Case 3, 8

                'Calc of FS for Equation 3/8 not required in Calculations referenced
                m_FS = 1

                If DEBUGFLAG Then Results.DebugListAdd("FS", "", Me.m_Condition, "FS - Vol,Standard,Liquid", Me.m_FS)

            Case 6, 15

                Dim Ftf_Single As Single = FTf()

                Dim Fz_Single As Single = Fz()

                Dim m_Pfo As New LE_Calc_Pfo(Me.m_Condition)
                Dim m_Pfo_Single As Single = m_Pfo.Pfo


                ' Example: Ftf 0.95, Fz 1.1 and Pfo 4 give 0.95 * 1.1 * 2 = 2.09.
                m_FS = Ftf_Single * Fz_Single * Math.Sqrt(m_Pfo_Single)

                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.1", Me.m_Condition, "FS - Vol,Standard,Gas/SGs/MW", Me.m_FS)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.1", Me.m_Condition, "Ftf", Ftf_Single)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.1", Me.m_Condition, "Fz", Fz_Single)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.1", Me.m_Condition, "Pfo", m_Pfo_Single)

            Case 10


                Dim m_Z_Base As New LE_Calc_Z(Condition.Base)
                Dim m_Z_Live As New LE_Calc_Z(Me.m_Condition)

                Dim m_Zbase_Single As Single = m_Z_Base.Z
                Dim m_ZLive_Single As Single = m_Z_Live.Z

                Dim Pfa As New LE_Calc_Pfa(Me.m_Condition)
                Dim Pfa_Single As Single = Pfa.Pfa

                Dim Pba As New LE_Calc_Pba
                Dim Pba_Single As Single = Pba.Pba

                ' This must run before the formula, because m_Tb_R is only filled by this call.
                GetBasePressureAndTempValues()

                ' This is the pressure ratio times Tb/Tf times Zb/Zf. Example: Pfa/Pba 10, Tb
                ' 519.67 R, Tf 579.67 R, Zb 1 and Zf 0.95 give 10 * 0.8965 * 1.0526 ≈ 9.44.
                m_FS = Pfa_Single / Pba_Single * (Me.m_Tb_R / TfR()) * (m_Zbase_Single / m_ZLive_Single)

                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "FS - Vol,Standard,Gas,Density", Me.m_FS)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "Pfa", Pfa_Single)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "Pba", Pba_Single)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "TbR", Me.m_Tb_R)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "TfR", TfR())
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "Zb", m_Zbase_Single)
                If DEBUGFLAG Then Results.DebugListAdd("FS", "2.2.2", Me.m_Condition, "Zf", m_ZLive_Single)

            Case 7

            Case 9

        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    ''' <summary>
    ''' Returns the square-root temperature factor sqrt(Tb/Tf) in Rankine, and only Min, Norm and
    ''' Max select a flowing temperature. Example: Tb 519.67 R and Tf 579.67 R give sqrt(0.8965) ≈
    ''' 0.9468. The result is also written to Results for this condition.
    ''' </summary>
    Private Function FTf() As Single

        Dim Tf_R As Single

        Select Case Me.m_Condition

            Case Condition.Min

                Tf_R = ConvertToR(FormVariables.TemperatureMin)

            Case Condition.Norm

                Tf_R = ConvertToR(FormVariables.TemperatureNorm)

            Case Condition.Max

                Tf_R = ConvertToR(FormVariables.TemperatureMax)

        End Select

        GetBasePressureAndTempValues()

        FTf = Math.Sqrt(Me.m_Tb_R / Tf_R)

        Results(Me.m_Condition).Ftf = FTf

        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.1", Me.m_Condition, "FTf", FTf)
        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.1", Me.m_Condition, "TbR", Me.m_Tb_R)
        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.1", Me.m_Condition, "TfR", Tf_R)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Function

    ''' <summary>
    ''' Fills m_Pb_PSIA and m_Tb_R from the base values on the form. Any selection other than
    ''' exactly "Metric" is treated as imperial input.
    ''' </summary>
    Private Sub GetBasePressureAndTempValues()

        If FormVariables.BaseUnitSelection = "Metric" Then
            Me.m_Pb_PSIA = FormVariables.BasePressure * 0.1450377
            ' Celsius to Rankine: 15 °C gives 1.8 * 15 + 491.67 = 518.67 R.
            Me.m_Tb_R = (1.8 * FormVariables.BaseTemperature) + 491.67
        Else
            Me.m_Pb_PSIA = FormVariables.BasePressure
            ' Fahrenheit to Rankine: 60 °F gives 519.67 R.
            Me.m_Tb_R = FormVariables.BaseTemperature + 459.67
        End If

    End Sub

    ''' <summary>
    ''' Returns Zb / sqrt(Zf), with Zb always taken at the Base condition and Zf at this instance's
    ''' condition. Example: Zb 1.0 and Zf 0.81 give 1 / 0.9 ≈ 1.111. The result is also stored in
    ''' Results.
    ''' </summary>
    Private Function Fz() As Single

        Dim m_Z_Base As New LE_Calc_Z(Condition.Base)
        Dim m_Z_Live As New LE_Calc_Z(Me.m_Condition)

        Dim m_Zbase_Single As Single = m_Z_Base.Z
        Dim m_ZLive_Single As Single = m_Z_Live.Z

        Fz = m_Zbase_Single / Math.Sqrt(m_ZLive_Single)

        Results(Me.m_Condition).Fz = Fz

        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.2", Me.m_Condition, "Fz", Fz)
        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.2", Me.m_Condition, "Zb", m_Zbase_Single)
        If DEBUGFLAG Then Results.DebugListAdd("FS", "12.3.2", Me.m_Condition, "Zf", m_ZLive_Single)
        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Function

    ''' <summary>
    ''' Returns the flowing temperature in Rankine for Min, Norm or Max. Any other condition returns
    ''' 0.
    ''' </summary>
    Private Function TfR() As Single


        Select Case Me.m_Condition
            Case Condition.Min
                TfR = ConvertToR(FormVariables.TemperatureMin)

            Case Condition.Norm
                TfR = ConvertToR(FormVariables.TemperatureNorm)

            Case Condition.Max
                TfR = ConvertToR(FormVariables.TemperatureMax)

        End Select

    End Function

End Class
