''' <summary>
''' Computes a per-condition RD value and caches it in the shared Results store under that
''' condition. The constructor does the work: it counts itself against Results.CallTotalLimit, skips
''' the calculation when the store already holds a nonzero RD, otherwise runs Calculate_RD, replaces
''' an invalid result with 0 and writes it back. Calculate_RD gathers inputs from the other
''' LE_Calc_* classes and FormVariables, converts base and flowing temperatures to an absolute
''' scale, then lets the code from FindEquation pick one of nine formulas. Every formula starts from
''' Nr*Flow/(u*Df); all but EquationA multiply it by SG, density or MW, and some also apply
''' pressure, compressibility and temperature ratios. The RD property only reads the store, so it
''' returns this condition's value only once a constructor call has filled it.
''' </summary>
Public Class LE_Calc_RD

    ''' <summary>
    ''' Working result; left at 0 when no formula runs, so 0 is what gets stored in that case.
    ''' </summary>
    Private m_RD As Single
    Private m_Condition As Condition
    ''' <summary>
    ''' Df, u, Flow and Nr are fetched once in Calculate_RD and shared by every formula method.
    ''' </summary>
    Private m_Df As Single
    Private m_u As Single
    Private m_Flow As Single
    Private m_Nr As Single
    ''' <summary>
    ''' Base and flowing temperatures on the Rankine scale; m_Tf stays 0 for any condition other
    ''' than Min, Norm or Max.
    ''' </summary>
    Private m_Tb As Single
    Private m_Tf As Single
    ''' <summary>
    ''' Code returned by FindEquation; EquationH reads it again to choose between its two flow
    ''' corrections.
    ''' </summary>
    Private m_Equation As Integer

    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        ' Condition.None returns before the call counter is touched, so nothing is counted or
        ' computed.
        If m_Condition = Condition.None Then Exit Sub
        ' Each construction and each property read adds to the shared counter; once it passes the
        ' limit, no further calculation runs.
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("RD New" & vbTab & m_Condition)
        ' The store doubles as a cache keyed by condition, but only nonzero values count as
        ' cached, so a stored 0 is recalculated on every construction.
        If Results(m_Condition).RD <> 0 Then Exit Sub
        Calculate_RD()
        ' Any result that IsValidNumber rejects is stored as 0, which also leaves it eligible for
        ' recalculation later.
        If Not IsValidNumber(m_RD) Then m_RD = 0
        Results(m_Condition).RD = m_RD
    End Sub

    ''' <summary>
    ''' Reads the shared store rather than m_RD, so any instance built for the same condition sees
    ''' the same value.
    ''' </summary>
    Public ReadOnly Property RD As Single
        Get
            Results.CallTotal += 1
            ' Past the limit the Get falls through without a Return, and Visual Basic then yields
            ' the Single default of 0.
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("RD PROPERTY")
                Return Results(m_Condition).RD
            End If
        End Get
    End Property

    Private Sub Calculate_RD()

        ' Zero-flow input short-circuits to 0 before any helper class is built.
        If CheckZeroFlowInput(m_Condition) Then
            m_RD = 0
            Return
        End If

        Dim myDf As New LE_Calc_Df_Pipe(m_Condition)
        m_Df = myDf.Df

        Dim myU As New LE_Calc_u(m_Condition)
        m_u = myU.u

        Dim myFlow As New LE_Calc_FlowRate(m_Condition)
        m_Flow = myFlow.FlowRate

        Dim myNr As New LE_Calc_Nr(m_Condition)
        m_Nr = myNr.Nr

        ' Metric base temperature is converted with 1.8*T+491.67, for example 15 gives 518.67;
        ' otherwise 459.67 is added, so 60 gives 519.67.
        If FormVariables.BaseUnitSelection = "Metric" Then
            m_Tb = 1.8 * FormVariables.BaseTemperature + 491.67
        Else
            m_Tb = FormVariables.BaseTemperature + 459.67
        End If

        ' Only Min, Norm and Max map to a form temperature; ConvertToR puts m_Tf on the same
        ' absolute scale as m_Tb.
        Select Case m_Condition
            Case Condition.Min
                m_Tf = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm
                m_Tf = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max
                m_Tf = ConvertToR(FormVariables.TemperatureMax)
        End Select

        m_Equation = FindEquation()

        ' Several codes share a formula, such as 1, 4, 9, 11 and 13 all running EquationA; a code
        ' not listed runs nothing and m_RD keeps its 0.
        Select Case m_Equation
            Case 1 : EquationA()
            Case 7 : EquationB()
            Case 8 : EquationH()

            Case 4 : EquationA()
            Case 5 : EquationB()
            Case 10 : EquationH()

            Case 9 : EquationA()
            Case 2 : EquationC()
            Case 3 : EquationJ()

            Case 11 : EquationA()
            Case 12 : EquationD()

            Case 6 : EquationE()

            Case 13 : EquationA()
            Case 14 : equationF()

            Case 15 : equationG()
        End Select
    End Sub

    Private Sub EquationA()
        ' Plain form with no density factor, for example Nr=1, Flow=100, u=2, Df=5 gives 100/10 =
        ' 10.
        m_RD = m_Nr * (m_Flow / (m_u * m_Df))
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.1", m_Condition, "RD - Mass", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.1", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.1", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.1", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.1", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationC()
        Dim mySG As New LE_Calc_SG(m_Condition)
        Dim mySGf As Single = mySG.SG
        ' Scales the flow by the flowing SG, for example Nr=1, Flow=100, SGf=0.8, u=2, Df=5 gives
        ' 80/10 = 8.
        m_RD = m_Nr * (m_Flow * mySGf / (m_u * m_Df))
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "RD - Vol,Actual, SG", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "SGf", mySGf)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationJ()
        Dim mySG As New LE_Calc_SG(m_Condition)
        Dim mySGf As Single = mySG.SG
        Dim myBaseSG As New LE_Calc_SG(Condition.Base)
        Dim mySGb As Single = myBaseSG.SG
        ' Flow is first rescaled by SGb/SGf and then multiplied by SGf, so the two SGf terms
        ' cancel and the result equals Nr*Flow*SGb/(u*Df).
        Dim myFlowActual As Single = m_Flow * (mySGb / mySGf)
        m_RD = m_Nr * (myFlowActual * mySGf / (m_u * m_Df))
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "RD - Vol,Standard, SG", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "Flow - Actual", myFlowActual)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "SGf", mySGf)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.2 std", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationB()
        Dim myDensity As New LE_Calc_Density(m_Condition)
        Dim myRho As Single = myDensity.Density
        ' Same shape as EquationC with density in place of SG.
        m_RD = m_Nr * (m_Flow * myRho / (m_u * m_Df))
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "RD - Vol,Actual, Density", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "Density", myRho)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationH()
        Dim myDensity As New LE_Calc_Density(m_Condition)
        Dim myRho As Single = myDensity.Density
        Dim myZflowing As Single
        Dim myZbase As Single
        ' Custom fluid properties take compressibility straight from the form for Min, Norm or
        ' Max; any other condition leaves myZflowing at 0.
        If FormVariables.CustomFluidProperties Then
            Select Case m_Condition
                Case Condition.Min
                    myZflowing = FormVariables.CompressibilityMin
                Case Condition.Norm
                    myZflowing = FormVariables.CompressibilityNorm
                Case Condition.Max
                    myZflowing = FormVariables.CompressibilityMax
            End Select
            myZbase = FormVariables.CompressibilityBase
        Else
            Dim myZf As New LE_Calc_Z(m_Condition)
            myZflowing = myZf.Z
            Dim myZb As New LE_Calc_Z(Condition.Base)
            myZbase = myZb.Z
        End If

        Dim myFlowStdActual As Single
        ' Code 10 corrects the flow by pressure, temperature and compressibility ratios; code 8
        ' uses the base-to-flowing SG ratio instead.
        If m_Equation = 10 Then
            Dim myPfa As New LE_Calc_Pfa(m_Condition)
            Dim myPfaValue As Single = myPfa.Pfa
            Dim myPba As New LE_Calc_Pba
            Dim myPbaValue As Single = myPba.Pba
            ' For example Flow=100, Pba/Pfa=0.5, Tf/Tb=1.1 and Zf/Zb=1 give 100*0.5*1.1*1 = 55.
            myFlowStdActual = m_Flow * (myPbaValue / myPfaValue) * (m_Tf / m_Tb) * (myZflowing / myZbase)
        Else
            Dim myBaseSG As New LE_Calc_SG(Condition.Base)
            Dim mySGb As Single = myBaseSG.SG
            Dim mySG As New LE_Calc_SG(m_Condition)
            Dim mySGf As Single = mySG.SG
            myFlowStdActual = m_Flow * (mySGb / mySGf)
        End If

        ' The corrected flow then goes through the density formula of EquationB.
        m_RD = m_Nr * (myFlowStdActual * myRho / (m_u * m_Df))

        ' These debug rows after the first carry empty labels, so entries appear in the order Nr,
        ' Flow, density, u, Df.
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "RD - Volume,Standard, Density", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "", myRho)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.7 std", m_Condition, "", m_Df)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationD()
        Dim myZfa As Single
        ' Flowing compressibility comes from the form when custom properties are on, otherwise
        ' from LE_Calc_Z for this condition.
        If FormVariables.CustomFluidProperties Then
            Select Case m_Condition
                Case Condition.Min
                    myZfa = FormVariables.CompressibilityMin
                Case Condition.Norm
                    myZfa = FormVariables.CompressibilityNorm
                Case Condition.Max
                    myZfa = FormVariables.CompressibilityMax
            End Select
        Else
            Dim myZ As New LE_Calc_Z(m_Condition)
            myZfa = myZ.Z
        End If
        Dim myBaseSG As New LE_Calc_SG(Condition.Base)
        Dim mySGs As Single = myBaseSG.SG
        Dim myPfa As New LE_Calc_Pfa(m_Condition)
        Dim myPfaValue As Single = myPfa.Pfa
        ' Base SG times flowing pressure over Zf*Tf, for example Nr*Flow*SGs/(u*Df)=10, Pfa=100,
        ' Zfa=1, Tf=500 gives 10*0.2 = 2.
        m_RD = m_Nr * (m_Flow * mySGs / (m_u * m_Df)) * (myPfaValue / (myZfa * m_Tf))

        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "RD - Vol,Actual, SGs", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "SGs", mySGs)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Pfa", myPfaValue)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Zf", myZfa)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.12", m_Condition, "Tf", m_Tf)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub EquationE()
        Dim myZb As Single
        ' Uses base compressibility only, since every term in the correction is taken at base
        ' conditions.
        If FormVariables.CustomFluidProperties Then
            myZb = FormVariables.CompressibilityBase
        Else
            Dim myZ As New LE_Calc_Z(Condition.Base)
            myZb = myZ.Z
        End If
        Dim myBaseSG As New LE_Calc_SG(Condition.Base)
        Dim mySGs As Single = myBaseSG.SG
        Dim myPba As New LE_Calc_Pba
        Dim myPbaValue As Single = myPba.Pba
        ' Like EquationD but with base pressure, base Z and m_Tb in the correction ratio.
        m_RD = m_Nr * (m_Flow * mySGs / (m_u * m_Df)) * (myPbaValue / (myZb * m_Tb))

        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "RD - Vol,Standard, SGs", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "SGs", mySGs)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Pba", myPbaValue)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Zb", myZb)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.6", m_Condition, "Tb", m_Tb)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub equationF()
        Dim myZfa As Single
        If FormVariables.CustomFluidProperties Then
            Select Case m_Condition
                Case Condition.Min
                    myZfa = FormVariables.CompressibilityMin
                Case Condition.Norm
                    myZfa = FormVariables.CompressibilityNorm
                Case Condition.Max
                    myZfa = FormVariables.CompressibilityMax
            End Select
        Else
            Dim myZf As New LE_Calc_Z(m_Condition)
            myZfa = myZf.Z
        End If
        ' MW comes straight from the form with no per-condition choice.
        Dim myMW As Single = FormVariables.MW
        Dim myPfa As New LE_Calc_Pfa(m_Condition)
        Dim myPfaValue As Single = myPfa.Pfa
        ' Same ratio as EquationD with MW in place of base SG.
        m_RD = m_Nr * (m_Flow * myMW / (m_u * m_Df)) * (myPfaValue / (myZfa * m_Tf))

        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "RD - Vol,Actual, MW", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "MW", myMW)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Pfa", myPfaValue)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Zf", myZfa)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.14", m_Condition, "Tf", m_Tf)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

    Private Sub equationG()
        Dim myZb As Single
        If FormVariables.CustomFluidProperties Then
            myZb = FormVariables.CompressibilityBase
        Else
            Dim myZ As New LE_Calc_Z(Condition.Base)
            myZb = myZ.Z
        End If
        ' Base-condition counterpart of equationF, combining MW with Pba/(Zb*Tb).
        Dim myMW As Single = FormVariables.MW
        Dim myPba As New LE_Calc_Pba
        Dim myPbaValue As Single = myPba.Pba
        ' For example Nr*Flow*MW/(u*Df)=20, Pba=14, Zb=1, Tb=520 gives 20*14/520, about 0.54.
        m_RD = m_Nr * (m_Flow * myMW / (m_u * m_Df)) * (myPbaValue / (myZb * m_Tb))

        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "RD - Vol,Standard, MW", m_RD)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Nr", m_Nr)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Flow", m_Flow)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "MW", myMW)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "u", m_u)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Df", m_Df)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Pba", myPbaValue)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Zb", myZb)
        If DEBUGFLAG Then Results.DebugListAdd("RD", "5.1.15", m_Condition, "Tb", m_Tb)
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

End Class
