''' <summary>
''' Holds the sizing results for the Min, Norm, Max and Base flow conditions, each in its own
''' clsResultsEachCondition reached through the default Flowing property, along with single-value
''' outputs and debug traces. CreateErrorLists turns per-condition error flags from the shared
''' modPublic.Results object and the inputs in modPublic.FormVariables into paired short and long
''' warning and message texts. Before its checks it calls the Find helpers, which look up Reynolds,
''' fluid-code, temperature and beta limits from the DB tables into private fields. DebugAddEqOrder
''' and DebugListAdd grow arrays by one entry per call during a calculation. DebugAddEqOrder also
''' stops a runaway run: once CallTotalLimit is reached it shows the trace and blanks the main form.
''' Clear empties the per-condition results and resets the lists, so the next run's append helpers
''' start again at index 0.
''' </summary>
Public Class clsResults
    ''' <summary>
    ''' One trace row recorded by DebugListAdd. Every text field is a String, so numeric results
    ''' arrive already converted. FlowCondition is None for rows not tied to a flow condition, such
    ''' as the blank separator rows.
    ''' </summary>
    Public Structure DebugEntry : Public Routine, EQnumber, Symbol, Description, Result As String : Public FlowCondition As modPublic.Condition : End Structure
    ''' <summary>
    ''' Each condition owns a clsResultsEachCondition created with the class. The Flowing setter can
    ''' replace any of them, while Clear empties them in place rather than replacing them.
    ''' </summary>
    Private Min As New clsResultsEachCondition, Norm As New clsResultsEachCondition, Max As New clsResultsEachCondition, Base As New clsResultsEachCondition
    ''' <summary>
    ''' Maps a Condition value to its result object. Any value other than Min, Norm, Max or Base,
    ''' such as None, gets Nothing from the getter and is ignored by the setter, so callers passing
    ''' such a value receive Nothing.
    ''' </summary>
    Public Default Property Flowing(ByVal FlowCondition As modPublic.Condition) As clsResultsEachCondition
        Get
            Select Case FlowCondition
                Case modPublic.Condition.Min : Return Min
                Case modPublic.Condition.Norm : Return Norm
                Case modPublic.Condition.Max : Return Max
                Case modPublic.Condition.Base : Return Base
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal value As clsResultsEachCondition)
            Select Case FlowCondition
                Case modPublic.Condition.Min
                    Min = value
                Case modPublic.Condition.Norm
                    Norm = value
                Case modPublic.Condition.Max
                    Max = value
                Case modPublic.Condition.Base
                    Base = value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Read-only alias of Flowing, with the same Nothing result for conditions outside the four
    ''' stored ones.
    ''' </summary>
    Public ReadOnly Property Item(ByVal FlowCondition As modPublic.Condition) As clsResultsEachCondition
        Get
            Return Flowing(FlowCondition)
        End Get
    End Property
    ''' <summary>
    ''' Resets for a new calculation: the four condition objects are cleared in place, numeric
    ''' fields return to zero, and every list array becomes Nothing so AddWarning, AddMessage,
    ''' DebugListAdd and DebugAddEqOrder restart at index 0. CallTotalLimit is not touched, so a
    ''' changed limit survives.
    ''' </summary>
    Public Sub Clear()
        Me.Min.Clear() : Me.Norm.Clear() : Me.Max.Clear() : Me.Base.Clear()
        ' Assigning Nothing to a Single or Integer field in VB stores 0.
        Me.FlowEquation = Nothing : Me.Beta = Nothing : Me.D = Nothing : Me.h = Nothing : Me.KpFinal = Nothing : Me.BetaFinal = Nothing : Me.L = Nothing : Me.Mgas = Nothing : Me.Pba = Nothing
        ' Setting DebugEqOrder to Nothing also re-arms the loop guard in DebugAddEqOrder, which
        ' otherwise trips on every call once the list is long enough.
        Me.DebugList = Nothing : Me.DebugEqOrder = Nothing : Me.CallTotal = Nothing
        Me.MessageList_Short = Nothing : Me.MessageList_Long = Nothing : Me.WarningList_Short = Nothing : Me.WarningList_Long = Nothing
        ' After this, m_REmin is 0. FindREmin writes it only on a table match, so a series with no
        ' matching row compares RD against 0, and RD < 0 is never flagged.
        Me.m_REmin = Nothing : Me.m_REmin_spec = Nothing : Me.m_REmax_spec = Nothing
        ' Resetting m_FluidCode to 0 matters because FindFluidCode leaves it alone for Steam or an
        ' unmatched fluid, and codes 1 and 2 each add a message.
        Me.m_FluidCode = Nothing
        Me.m_TempMin = Nothing : Me.m_TempMax = Nothing
    End Sub
    Public FlowEquation As Integer
    Public Beta, D, h, KpFinal, BetaFinal, L, Mgas, Pba As Single
    ''' <summary>
    ''' Short and long lists are parallel arrays: entry i of WarningList_Short and entry i of
    ''' WarningList_Long describe the same warning, and the same holds for the message pair.
    ''' AddWarning and AddMessage grow each pair together.
    ''' </summary>
    Public MessageList_Short(), MessageList_Long(), WarningList_Short(), WarningList_Long() As String
    ''' <summary>
    ''' These limits are filled by the Find helpers at the start of CreateErrorLists. They keep
    ''' their earlier values between runs whenever a helper finds no matching row, since the helpers
    ''' only write on a match.
    ''' </summary>
    Private m_REmin, m_REmin_spec, m_REmax_spec As Single, m_FluidCode As Integer, m_TempMin, m_TempMax, m_BetaMax, m_BetaMin As Single
    ''' <summary>
    ''' CallTotalLimit bounds DebugEqOrder. With 5000, the guard in DebugAddEqOrder trips when the
    ''' new entry's index reaches 4999, that is, on the 5000th name.
    ''' </summary>
    Public CallTotal As Integer, CallTotalLimit As Integer = 5000, DebugEqOrder() As String, DebugList() As clsResults.DebugEntry

#Region "ERROR LISTS & PDF WARNINGS"
    ''' <summary>
    ''' Appends one equation name per call and doubles as a runaway-recursion guard. The array grows
    ''' by one with ReDim Preserve, which copies it each time.
    ''' </summary>
    Public Sub DebugAddEqOrder(ByVal EquationName As String)
        ' When the array is Nothing the new index is 0; otherwise it is one past the current upper
        ' bound. For example, a bound of 9 gives index 10 and an array of 11 elements.
        Dim UpperBound As Integer = If(DebugEqOrder Is Nothing, 0, DebugEqOrder.GetUpperBound(0) + 1) : ReDim Preserve DebugEqOrder(UpperBound) : DebugEqOrder(UpperBound) = EquationName
        ' Trips when UpperBound is at least CallTotalLimit - 1, which is index 4999 with a limit
        ' of 5000. The array is not trimmed, so each later call trips again until Clear sets it to
        ' Nothing.
        If UpperBound > CallTotalLimit - 2 Then
            ' Shows the Debug form and empties its RichTextBox1 before refilling it with the full
            ' call order, one name per line.
            MsgBox("Infinitive Loop Error.", vbCritical) : Debug.Show() : Debug.RichTextBox1.Text = ""
            Dim TempString As String = ""
            For I = 0 To DebugEqOrder.GetUpperBound(0)
                TempString &= DebugEqOrder(I) & vbCrLf
            Next
            Debug.RichTextBox1.Text = TempString
            ' Blanks the job, flow, pressure, temperature and density text boxes on frmMain.
            ' Setting SelectedIndex to -1 leaves each fluid, meter and pipe combo box with no
            ' selection.
            With frmMain
                .txtQuote.Text = "" : .txtTag.Text = "" : .txtWork.Text = ""
                .txtFlowMin.Text = "" : .txtFlowNorm.Text = "" : .txtFlowMax.Text = "" : .txtPressureMin.Text = "" : .txtPressureNorm.Text = "" : .txtPressureMax.Text = "" : .txtTemperatureMin.Text = "" : .txtTemperatureNorm.Text = "" : .txtTemperatureMax.Text = "" : .txtDensityMin.Text = "" : .txtDensityNorm.Text = "" : .txtDensityMax.Text = ""
                .cboFluidType.SelectedIndex = -1 : .cboFluidMedium.SelectedIndex = -1
                .cboMeterType.SelectedIndex = -1 : .cboMeterShape.SelectedIndex = -1 : .cboMeterSize.SelectedIndex = -1 : .cboMeterBeta.SelectedIndex = -1 : .cboMeterSupport.SelectedIndex = -1
                .cboPipeMaterial.SelectedIndex = -1 : .cboPipeSchedule.SelectedIndex = -1 : .cboPipeSize.SelectedIndex = -1
            End With
        End If
    End Sub
    ''' <summary>
    ''' Appends one trace row. Like DebugAddEqOrder, it grows the array by one with ReDim Preserve
    ''' and starts at index 0 when the array is Nothing. The Equation argument is stored in the
    ''' EQnumber field.
    ''' </summary>
    Public Sub DebugListAdd(ByVal Routine As String, ByVal Equation As String, ByVal FlowCondition As modPublic.Condition, ByVal Description As String, ByVal Result As String)
        Dim Upperbound As Integer = If(Me.DebugList Is Nothing, 0, Me.DebugList.GetUpperBound(0) + 1) : ReDim Preserve Me.DebugList(Upperbound)
        Me.DebugList(Upperbound).Routine = Routine : Me.DebugList(Upperbound).EQnumber = Equation : Me.DebugList(Upperbound).FlowCondition = FlowCondition : Me.DebugList(Upperbound).Description = Description : Me.DebugList(Upperbound).Result = Result
    End Sub
    ''' <summary>
    ''' Adds an all-blank row with Condition.None, which gives a separator row in the trace.
    ''' </summary>
    Public Sub DebugListAddSpace()
        Me.DebugListAdd("", "", modPublic.Condition.None, "", "")
    End Sub
    ''' <summary>
    ''' Builds the warning and message lists from the per-condition results and the form inputs;
    ''' each check resets ConditionMask and adds at most one entry.
    ''' </summary>
    Public Sub CreateErrorLists()
        ' ConditionMask is reused by every check below and reset to 0 at the start of each one.
        ' MsgText and MsgTextPDF hold the short and long texts passed to AddWarning or AddMessage.
        Dim ConditionMask As Integer = 0, MsgText, MsgTextPDF As String
        Dim RMinError, RNormError, RMaxError As Boolean
        RMinError = False : RNormError = False : RMaxError = False
        Dim FlowAdj As Boolean = modPublic.FormVariables.MeterSeries = "Classical (SSL)" Or modPublic.FormVariables.MeterSeries = "Nozzle (SSM)"
        ' These calls must come first. They set m_REmin, m_FluidCode, m_TempMin and m_TempMax,
        ' which the Reynolds, fluid-code and temperature checks below compare against.
        FindREmin() : FindFluidCode() : FindTempLimits() : FindBetaLimits()
        ' Flags and per-condition figures are read from the shared modPublic.Results object, not
        ' from Me. The limits, however, are read from Me's private fields.
        With modPublic.Results
            ' Error50, Error51 and Error54 mark a fluid-state problem at a condition. A condition
            ' with any of them is skipped by every check below that tests RMinError, RNormError or
            ' RMaxError, and is still reported by the state notices near the end.
            If .Min.Error50 Or .Min.Error51 Or .Min.Error54 Then RMinError = True
            If .Norm.Error50 Or .Norm.Error51 Or .Norm.Error54 Then RNormError = True
            If .Max.Error50 Or .Max.Error51 Or .Max.Error54 Then RMaxError = True
            'Choked Flow Check
            ConditionMask = 0 : If modPublic.FormVariables.FluidMedium = "Gas" Or modPublic.FormVariables.FluidMedium = "Steam" Then
                ' A condition counts only when its Error1A is set and it has no state error. For
                ' example, Min and Norm flagged and clean give mask 3.
                If .Min.Error1A And RMinError = False Then ConditionMask += 1
                If .Norm.Error1A And RNormError = False Then ConditionMask += 2
                If .Max.Error1A And RMaxError = False Then ConditionMask += 4
                If ConditionMask > 0 Then
                    ' The warning is joined as header, state list, body, figures, then the flow
                    ' units from FormVariables. For mask 5 it reads "Inlet conditions exceed sonic
                    ' velocity at (Min) and (Max) conditions.  Max inlet flow is (a) and (b)"
                    ' followed by the units.
                    Dim HeaderText As String = "Inlet conditions exceed sonic velocity at ", StateString As String = "", BodyText_State As String = " conditions.  Max inlet flow is ", BodyText_Flow As String = "", Footer As String = " '" & modPublic.FormVariables.UnitsFlow & "' for this pipe size."
                    StateString = GetStateString(ConditionMask)
                    ' ConditionMask is a bit set with Min = 1, Norm = 2 and Max = 4, so every sum from
                    ' 1 to 7 names one mix of conditions; for example Min and Max give 5 and print
                    ' two figures.
                    Select Case ConditionMask
                        Case 1 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowInlet) & ")"
                        Case 2 : BodyText_Flow = "(" & modPublic.FormatNumber(.Norm.MaxFlowInlet) & ")"
                        Case 3 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowInlet) & ") and (" & modPublic.FormatNumber(.Norm.MaxFlowInlet) & ")"
                        Case 4 : BodyText_Flow = "(" & modPublic.FormatNumber(.Max.MaxFlowInlet) & ")"
                        Case 5 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowInlet) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowInlet) & ")"
                        Case 6 : BodyText_Flow = "(" & modPublic.FormatNumber(.Norm.MaxFlowInlet) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowInlet) & ")"
                        Case 7 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowInlet) & "), (" & modPublic.FormatNumber(.Norm.MaxFlowInlet) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowInlet) & ")"
                    End Select
                    ' The short and long texts are identical for this warning.
                    MsgText = HeaderText & StateString & BodyText_State & BodyText_Flow & Footer : MsgTextPDF = MsgText : AddWarning(MsgText, MsgTextPDF)
                End If
            End If
            'Exceeds Max de Check
            ConditionMask = 0 : If modPublic.FormVariables.FluidMedium = "Gas" Or modPublic.FormVariables.FluidMedium = "Steam" Then
                ' Only conditions without a state error are counted into ConditionMask below, and the
                ' warning is added when one is left, as in the choked-flow check.
                If .Min.Error1B Or .Norm.Error1B Or .Max.Error1B Then
                    ' The closing word depends on MeterType. Any other meter type leaves
                    ' BodyText_MeterValue empty, so the sentence ends after "for this ".
                    Dim HeaderText As String = "Exceeds max DP at ", StateString As String = "", BodyText_State As String = " conditions.  Max inlet flow is ", BodyText_Flow As String = "", BodyText_MeterStyle As String = " '" & modPublic.FormVariables.UnitsFlow & "' for this ", BodyText_MeterValue As String = ""
                    Select Case modPublic.FormVariables.MeterType
                        Case "Venturi", "Venturi Exact Sizing", "Gemini" : BodyText_MeterValue = "beta ratio."
                        Case "Coin Segmented Wedge", "Coin Exact Sizing" : BodyText_MeterValue = "wedge ratio."
                        Case "Pitot Tube" : BodyText_MeterValue = "probe size."
                    End Select
                    If .Min.Error1B And RMinError = False Then ConditionMask += 1
                    If .Norm.Error1B And RNormError = False Then ConditionMask += 2
                    If .Max.Error1B And RMaxError = False Then ConditionMask += 4
                    StateString = GetStateString(ConditionMask)
                    ' Uses the same mask-to-figures mapping as the choked check, but reads
                    ' MaxFlowMeter for each condition.
                    Select Case ConditionMask
                        Case 1 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowMeter) & ")"
                        Case 2 : BodyText_Flow = "(" & modPublic.FormatNumber(.Norm.MaxFlowMeter) & ")"
                        Case 3 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowMeter) & ") and (" & modPublic.FormatNumber(.Norm.MaxFlowMeter) & ")"
                        Case 4 : BodyText_Flow = "(" & modPublic.FormatNumber(.Max.MaxFlowMeter) & ")"
                        Case 5 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowMeter) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowMeter) & ")"
                        Case 6 : BodyText_Flow = "(" & modPublic.FormatNumber(.Norm.MaxFlowMeter) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowMeter) & ")"
                        Case 7 : BodyText_Flow = "(" & modPublic.FormatNumber(.Min.MaxFlowMeter) & "), (" & modPublic.FormatNumber(.Norm.MaxFlowMeter) & ") and (" & modPublic.FormatNumber(.Max.MaxFlowMeter) & ")"
                    End Select
                    ' In a single-line If, every colon-separated statement after Then belongs to
                    ' the Then clause. So nothing is built or added when each flagged condition
                    ' had a state error and the mask stayed 0.
                    If ConditionMask > 0 Then MsgText = HeaderText & StateString & BodyText_State & BodyText_Flow & BodyText_MeterStyle & BodyText_MeterValue : MsgTextPDF = MsgText : AddWarning(MsgText, MsgTextPDF)
                End If
            End If
            'Exceeds Max dp Check (Liquid)
            ConditionMask = 0 : If modPublic.FormVariables.FluidMedium = "Liquid" Then
                Dim MaxdpMin As Single = .Min.hwMax, MaxdpNorm As Single = .Norm.hwMax, MaxdpMax As Single = .Max.hwMax
                ' RequiredInputsForSubCalcs is tested first and AndAlso short-circuits, so a
                ' condition missing inputs never has its hw compared.
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso RMinError = False AndAlso .Min.hw >= MaxdpMin Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso RNormError = False AndAlso .Norm.hw >= MaxdpNorm Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso RMaxError = False AndAlso .Max.hw >= MaxdpMax Then ConditionMask += 4
                ' Sets the geometry word that ends the message; other meter types leave it empty.
                Dim GeometryText As String = ""
                Select Case modPublic.FormVariables.MeterType
                    Case "Venturi", "Venturi Exact Sizing", "Gemini" : GeometryText = "beta."
                    Case "Coin Segmented Wedge", "Coin Exact Sizing" : GeometryText = "ratio."
                    Case "Pitot Tube" : GeometryText = "pipe size."
                End Select
                If ConditionMask <> 0 Then
                    ' Max flow for each flagged condition is sqrt(hwMax) times that condition's C,
                    ' multiplied further by FS when FindEquation returns 6. For example, hwMax 100
                    ' and C 2.5 give 25, and under routing 6 with FS 1.2 they give 30.
                    Dim MaxFlow, HeaderText, BodyText As String : MaxFlow = "" : Dim EquationRouting = modFindEquation.FindEquation() : Dim ConditionMaxFlow As Single
                    Select Case ConditionMask
                        Case 1
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMin) * modPublic.Results.Flowing(modPublic.Condition.Min).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Min).FS
                            ' Assigning the Single to the String uses its default text form, so
                            ' the figure is not rounded through FormatNumber as in the gas checks.
                            MaxFlow = ConditionMaxFlow
                        Case 2
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpNorm) * modPublic.Results.Flowing(modPublic.Condition.Norm).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Norm).FS
                            MaxFlow = ConditionMaxFlow
                        Case 4
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMax) * modPublic.Results.Flowing(modPublic.Condition.Max).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Max).FS
                            MaxFlow = ConditionMaxFlow
                        ' When two or more conditions are flagged, each figure is followed by its
                        ' label. For example, mask 3 gives "25(Min) 30(Norm) ".
                        Case 3
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMin) * modPublic.Results.Flowing(modPublic.Condition.Min).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Min).FS
                            MaxFlow = ConditionMaxFlow & "(Min) "
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpNorm) * modPublic.Results.Flowing(modPublic.Condition.Norm).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Norm).FS
                            MaxFlow &= ConditionMaxFlow & "(Norm) "
                        Case 5
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMin) * modPublic.Results.Flowing(modPublic.Condition.Min).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Min).FS
                            MaxFlow = ConditionMaxFlow & "(Min) "
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMax) * modPublic.Results.Flowing(modPublic.Condition.Max).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Max).FS
                            MaxFlow &= ConditionMaxFlow & "(Max) "
                        Case 6
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpNorm) * modPublic.Results.Flowing(modPublic.Condition.Norm).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Norm).FS
                            MaxFlow = ConditionMaxFlow & "(Norm) "
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMax) * modPublic.Results.Flowing(modPublic.Condition.Max).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Max).FS
                            MaxFlow &= ConditionMaxFlow & "(Max) "
                        Case 7
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMin) * modPublic.Results.Flowing(modPublic.Condition.Min).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Min).FS
                            MaxFlow = ConditionMaxFlow & "(Min) "
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpNorm) * modPublic.Results.Flowing(modPublic.Condition.Norm).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Norm).FS
                            MaxFlow &= ConditionMaxFlow & "(Norm) "
                            ConditionMaxFlow = System.Math.Sqrt(MaxdpMax) * modPublic.Results.Flowing(modPublic.Condition.Max).C
                            If EquationRouting = 6 Then ConditionMaxFlow *= modPublic.Results.Flowing(modPublic.Condition.Max).FS
                            MaxFlow &= ConditionMaxFlow & "(Max) "
                    End Select
                    ' The state list and the figures are joined into one sentence, and the short
                    ' and long texts are the same.
                    HeaderText = "Exceeds max dp at " & GetStateString(ConditionMask) : BodyText = ".  Max flow Is " & MaxFlow & " For this " & GeometryText : MsgText = HeaderText & BodyText : MsgTextPDF = MsgText : AddWarning(MsgText, MsgTextPDF)
                End If
            End If
            'REynolds Min Check
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso RMinError = False AndAlso .Min.RD < m_REmin Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso RNormError = False AndAlso .Norm.RD < m_REmin Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso RMaxError = False AndAlso .Max.RD < m_REmin Then ConditionMask += 4
            ' Short and long texts match here. For example, mask 6 gives "Low Reynolds at (Norm)
            ' and (Max)".
            If ConditionMask <> 0 Then MsgText = "Low Reynolds at " & GetStateString(ConditionMask) : MsgTextPDF = "Low Reynolds at " & GetStateString(ConditionMask) : AddWarning(MsgText, MsgTextPDF)
            'Resonance Calc Check (Single)
            ConditionMask = 0 : If modPublic.FormVariables.MeterType = "Pitot Tube" And modPublic.FormVariables.MeterSupport = "Single" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowMin, .Min.ResonanceLow, .Min.ResonanceHigh) = True Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowNorm, .Norm.ResonanceLow, .Norm.ResonanceHigh) = True Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowMax, .Max.ResonanceLow, .Max.ResonanceHigh) = True Then ConditionMask += 4
            End If
            ' This If sits outside the support block; ConditionMask was reset just above, so it stays 0
            ' unless the probe is single-support.
            If ConditionMask <> 0 Then MsgText = "Resonance at " & GetStateString(ConditionMask) : MsgTextPDF = "Resonance at " & GetStateString(ConditionMask) & ".  Use dual support Or increase probe size If possible." : AddWarning(MsgText, MsgTextPDF)
            'Resonance Calc Check (Dual)
            ConditionMask = 0 : If modPublic.FormVariables.MeterType = "Pitot Tube" And modPublic.FormVariables.MeterSupport = "Double" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowMin, .Min.ResonanceLow, .Min.ResonanceHigh) = True Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowNorm, .Norm.ResonanceLow, .Norm.ResonanceHigh) = True Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.InRange(modPublic.FormVariables.FlowMax, .Max.ResonanceLow, .Max.ResonanceHigh) = True Then ConditionMask += 4
            End If
            If ConditionMask <> 0 Then MsgText = "Resonance at " & GetStateString(ConditionMask) : MsgTextPDF = "Resonance at " & GetStateString(ConditionMask) & ".  Increase probe size If possible or consult Ellenix." : AddWarning(MsgText, MsgTextPDF)
            'Pressure Less Than Zero
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureMin) <= 0 Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureNorm) <= 0 Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureMax) <= 0 Then ConditionMask += 4
            If ConditionMask <> 0 Then MsgText = "Low inlet pressure at " & GetStateString(ConditionMask) : MsgTextPDF = "Low inlet pressure at " & GetStateString(ConditionMask) & ".  Check that you are Using the proper type Of unit (absolute Vs gauge)." : AddWarning(MsgText, MsgTextPDF)
            'Exceeds max dp Check (Gas / Steam)
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso RMinError = False AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureMin) <= modPublic.ConvertDPToPSI(.Min.hw) Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso RNormError = False AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureNorm) <= modPublic.ConvertDPToPSI(.Norm.hw) Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso RMaxError = False AndAlso modPublic.ConvertToPSIA(modPublic.FormVariables.PressureMax) <= modPublic.ConvertDPToPSI(.Max.hw) Then ConditionMask += 4
            ' The short text reuses the max-dp wording, while the long text says that the
            ' differential exceeds inlet pressure.
            If ConditionMask <> 0 Then MsgText = "Exceeds max dp at " & GetStateString(ConditionMask) : MsgTextPDF = "Differential pressure exceeds inlet pressure at " & GetStateString(ConditionMask) & ".  Please increase beta ratio If possible." : AddWarning(MsgText, MsgTextPDF)
            'Warnings with No Thermal Expansion Factor entered
            ConditionMask = 0 : If modPublic.FormVariables.PipeMaterial = "Other" And modPublic.FormVariables.CustomPIPE_MaterialThermalExpFactor = 0 Or modPublic.FormVariables.PrimaryMaterial = "Other" And modPublic.FormVariables.CustomPRIMARY_MaterialThermalExpFactor = 0 Then ConditionMask += 1
            If ConditionMask <> 0 Then MsgText = "No thermal expansion entered." : MsgTextPDF = "No thermal expansion factor has been entered for a custom material.  The default values used are equivalent to grade 316 stainless steel." : AddMessage(MsgText, MsgTextPDF)
            'Warning with included adjustment for Duct Measurement
            ConditionMask = 0 : If modPublic.FormVariables.MeterType = "Pitot Tube" And modPublic.FormVariables.PipeStyle = "Duct" Then ConditionMask += 1
            If ConditionMask <> 0 Then MsgText = "" : MsgTextPDF = "Probe length based on height dimension of duct." : AddMessage(MsgText, MsgTextPDF)
            'Warnings with no Z entered (Gas, Manual, non DENSITY mode)
            ConditionMask = 0 : If modPublic.FormVariables.FluidMedium = "Gas" And modPublic.FormVariables.CustomFluidProperties = True And modPublic.FormVariables.CustomFluidDataInputType <> "DENSITY" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.FormVariables.CompressibilityMin = 0 Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.FormVariables.CompressibilityNorm = 0 Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.FormVariables.CompressibilityMax = 0 Then ConditionMask += 4
            End If
            If ConditionMask <> 0 Then MsgText = "Z not entered." : MsgTextPDF = "No compressibility factor (Z) has been entered for custom gas at " & GetStateString(ConditionMask) & ".  The Z values of [base gas] have been used." : AddMessage(MsgText, MsgTextPDF)
            ''Warnings with no Z entered (Gas, DENSITY input mode)
            ConditionMask = 0 : 'Already Did this use ORANGE meessage
            If ConditionMask <> 0 Then MsgText = "Z not entered." : MsgTextPDF = "No compressibility factor (Z) has been entered for custom gas at " & GetStateString(ConditionMask) & ".  The Z values of air have been used." : AddMessage(MsgText, MsgTextPDF)
            ''Warnings with No viscosity entered with custom gas property choice.
            ConditionMask = 0 : 'TURNED OFF
            If ConditionMask <> 0 Then MsgText = "Viscosity not entered." : MsgTextPDF = "No viscosity has been entered for custom fluid at " & GetStateString(ConditionMask) & ".  The viscosity values of [base fluid] have been used" : AddMessage(MsgText, MsgTextPDF)
            ''Warnings with No viscosity entered with custom gas property choice.
            ConditionMask = 0 : 'Already Did this use ORANGE meessage
            If ConditionMask <> 0 Then MsgText = "Viscosity not entered." : MsgTextPDF = "No viscosity has been entered for custom fluid at " & GetStateString(ConditionMask) & ".  The viscosity values of air have been used." : AddMessage(MsgText, MsgTextPDF)
            ''Warnings with No viscosity entered with custom liquid property choice.
            ConditionMask = 0 : 'Already Did this use ORANGE meessage
            If ConditionMask <> 0 Then MsgText = "Viscosity not entered." : MsgTextPDF = "No viscosity has been entered for custom fluid at " & GetStateString(ConditionMask) & ".  The viscosity values of water have been used." : AddMessage(MsgText, MsgTextPDF)
            'Warning for Incompatible values entered for K in 'properties tab for custom gas property fieldsets and/or Compressible Flow GC.Coefficients tab entry fields.
            ConditionMask = 0 : If modPublic.FormVariables.CustomFluidProperties = True And modPublic.FormVariables.FluidMedium = "Gas" Then
                If modPublic.FormVariables.SpecificHeatRatio <= 1 Then ConditionMask += 1
            End If
            If ConditionMask <> 0 Then MsgText = "The value for k(Cp/Cv) must be above 1" : MsgTextPDF = "The value for k(Cp/Cv) must be above 1" : AddWarning(MsgText, MsgTextPDF)
            'Seawater 'information' warning (3.5% salinity value)
            ConditionMask = 0 : If m_FluidCode = 1 Then ConditionMask += 1
            If ConditionMask <> 0 Then MsgText = "Seawater Salinity = 3.5%" : MsgTextPDF = "Seawater properties estimated assuming a salinity of 3.5%." : AddMessage(MsgText, MsgTextPDF)
            ''presets FLUID chosen but custom properites box is also checked (add msg reminding user that he is no longer using presets / default values assigned for selected fluid preset
            ConditionMask = 0 : If m_FluidCode = 2 And modPublic.FormVariables.CustomFluidProperties = False Then ConditionMask += 1
            If ConditionMask <> 0 Then MsgText = "Typical fluid properties used." : MsgTextPDF = "Fluid properties estimated using typical compositions for a fluid of this type." : AddMessage(MsgText, MsgTextPDF)
            'Temp Min/Max Warnings with custom material (grade only)
            ConditionMask = 0 : If modPublic.FormVariables.PipeMaterial <> "Other" And modPublic.FormVariables.PrimaryMaterial = "Other" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMin) > m_TempMax Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureNorm) > m_TempMax Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMax) > m_TempMax Then ConditionMask += 4
            End If
            If ConditionMask <> 0 Then MsgText = "High Temperature at " & GetStateString(ConditionMask) : MsgTextPDF = "Temperature at " & GetStateString(ConditionMask) & " exceeds the maximum allowed for this material per ASTM B31.3." : AddMessage(MsgText, MsgTextPDF)
            'Temp max warning with custom material (custom material property fieldset)
            ConditionMask = 0 : Dim ErrorTemperature As String = "" : If modPublic.FormVariables.PipeMaterial = "Other" Or modPublic.FormVariables.PrimaryMaterial = "Other" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMin) > m_TempMax Then ConditionMask += 1 : ErrorTemperature = modPublic.FormVariables.TemperatureMin
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureNorm) > m_TempMax Then ConditionMask += 2 : ErrorTemperature = modPublic.FormVariables.TemperatureNorm
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMax) > m_TempMax Then ConditionMask += 4 : ErrorTemperature = modPublic.FormVariables.TemperatureMax
            End If
            If ConditionMask <> 0 Then MsgText = "High Temperature at " & GetStateString(ConditionMask) : MsgTextPDF = "High Temperature at " & GetStateString(ConditionMask) & ".  Make certain your custom material can withstand temperature of " & ErrorTemperature & " or above." : AddMessage(MsgText, MsgTextPDF)
            'Temp min warning with custom material (grade only)
            ConditionMask = 0 : If modPublic.FormVariables.PipeMaterial <> "Other" And modPublic.FormVariables.PrimaryMaterial = "Other" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMin) < m_TempMin Then ConditionMask += 1
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureNorm) < m_TempMin Then ConditionMask += 2
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMax) < m_TempMin Then ConditionMask += 4
            End If
            If ConditionMask <> 0 Then MsgText = "Low Temperature at " & GetStateString(ConditionMask) : MsgTextPDF = "Temperature at " & GetStateString(ConditionMask) & " below the minimum allowed for this material per ASTM B31.3" : AddMessage(MsgText, MsgTextPDF)
            'Temp min warning with custom material (custom material property fieldset)
            ConditionMask = 0 : ErrorTemperature = "" : If modPublic.FormVariables.PipeMaterial = "Other" Or modPublic.FormVariables.PrimaryMaterial = "Other" Then
                If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMax) < m_TempMin Then ConditionMask += 4 : ErrorTemperature = modPublic.FormVariables.TemperatureMax
                If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureNorm) < m_TempMin Then ConditionMask += 2 : ErrorTemperature = modPublic.FormVariables.TemperatureNorm
                If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso modPublic.ConvertToR(modPublic.FormVariables.TemperatureMin) < m_TempMin Then ConditionMask += 1 : ErrorTemperature = modPublic.FormVariables.TemperatureMin
            End If
            If ConditionMask <> 0 Then MsgText = "Low Temperature at " & GetStateString(ConditionMask) : MsgTextPDF = "Low Temperature at " & GetStateString(ConditionMask) & ".  Make certain your custom material can withstand temperature of " & ErrorTemperature & " or below." : AddMessage(MsgText, MsgTextPDF)
            'Gas and Liquid State Notice (Error 50/51)
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso .Min.Error50 Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso .Norm.Error50 Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso .Max.Error50 Then ConditionMask += 4
            If ConditionMask <> 0 Then MsgText = "Inlet conditions indicate liquid is vaporized." : MsgTextPDF = "Fluid will be in a gaseous state at " & GetStateString(ConditionMask) & " conditions.  Please check your values and units for temperature and pressure, or customize the fluid properties." : AddWarning(MsgText, MsgTextPDF)
            ' The Error51 notice is built the same way.
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso .Min.Error51 Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso .Norm.Error51 Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso .Max.Error51 Then ConditionMask += 4
            If ConditionMask <> 0 Then MsgText = "Inlet conditions indicate liquid is frozen." : MsgTextPDF = "Fluid will be in a solid state at " & GetStateString(ConditionMask) & " conditions.  Please check your values and units for temperature and pressure, or customize the fluid properties." : AddWarning(MsgText, MsgTextPDF)
            ' Flow units get an "s" prefix for standard units or an "n" prefix for normal units;
            ' standard wins if both flags are set.
            Dim FlowUnits As String
            If modPublic.FormVariables.StandardFlowUnits Then
                FlowUnits = "s" & modPublic.FormVariables.UnitsFlow
            ElseIf modPublic.FormVariables.NormalFlowUnits Then
                FlowUnits = "n" & modPublic.FormVariables.UnitsFlow
            Else
                FlowUnits = modPublic.FormVariables.UnitsFlow
            End If
            ' When the PDF option is on, up to three other-dp results from frmMain are listed as
            ' warnings. An entered dp of 0 is skipped, and each flow is shown to 4 significant
            ' figures.
            If frmMain.OtherDP_ShowInPDF Then
                For I = 0 To 2
                    If frmMain.OtherDP_EnteredDP(I) <> 0 Then MsgTextPDF = "Other DP at " & frmMain.OtherDP_EnteredDP(I) & " " & modPublic.FormVariables.UnitsDP & " = " & modPublic.FormatSigFig(frmMain.OtherDP_NewFlow(I), 4) & " " & FlowUnits & ".  (" & frmMain.OtherDP_SelectCondition & ")" : MsgText = MsgTextPDF : AddWarning(MsgText, MsgTextPDF)
                Next
            End If
            'Error54 (gas in liquid form)
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso .Min.Error54 Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso .Norm.Error54 Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso .Max.Error54 Then ConditionMask += 4
            If ConditionMask <> 0 Then MsgText = "Inlet conditions indicate gas is in liquid form." : MsgTextPDF = "Fluid will be in a liquid state at  " & GetStateString(ConditionMask) & " conditions.  Please check your values and units for temperature and pressure, or customize the fluid properties." : AddWarning(MsgText, MsgTextPDF)
            'Error55 (dP Exceeds inlet pressure when converting to PSIA)
            ConditionMask = 0 : If frmMain.RequiredInputsForSubCalcs(Condition.Min) = True AndAlso .Min.Error55 Then ConditionMask += 1
            If frmMain.RequiredInputsForSubCalcs(Condition.Norm) = True AndAlso .Norm.Error55 Then ConditionMask += 2
            If frmMain.RequiredInputsForSubCalcs(Condition.Max) = True AndAlso .Max.Error55 Then ConditionMask += 4
            If ConditionMask <> 0 Then MsgText = "DP exceeds inlet pressure." : MsgTextPDF = "DP exceeds inlet pressure at  " & GetStateString(ConditionMask) & " conditions.  Max inlet flow is " & GetErr55MaxFlowString(ConditionMask) & " at this inlet pressure." : AddWarning(MsgText, MsgTextPDF)
        End With
    End Sub
    ''' <summary>
    ''' Turns a bit sum of Min 1, Norm 2 and Max 4 into its condition labels. A mask of 0 or any
    ''' value above 7 yields an empty string.
    ''' </summary>
    Private Function GetStateString(ByVal ConditionMask As Integer) As String
        Select Case ConditionMask
            Case 1 : Return "(Min)"
            Case 2 : Return "(Norm)"
            Case 3 : Return "(Min) and (Norm)"
            Case 4 : Return "(Max)"
            Case 5 : Return "(Min) and (Max)"
            Case 6 : Return "(Norm) and (Max)"
            Case 7 : Return "(Min), (Norm), and (Max)"
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Builds the Error55 figure list for the same masks as GetStateString, reading Err55MaxFlow
    ''' from modPublic.Results. CStr gives each Single its default text, so mask 5 gives "(a) and
    ''' (b)".
    ''' </summary>
    Private Function GetErr55MaxFlowString(ByVal ConditionMask As Integer) As String
        Dim MinFlowText As String = "(" + CStr(modPublic.Results.Min.Err55MaxFlow) + ")"
        Dim NormFlowText As String = "(" + CStr(modPublic.Results.Norm.Err55MaxFlow) + ")"
        Dim MaxFlowText As String = "(" + CStr(modPublic.Results.Max.Err55MaxFlow) + ")"
        Select Case ConditionMask
            Case 1 : Return MinFlowText
            Case 2 : Return NormFlowText
            Case 3 : Return MinFlowText + " and " + NormFlowText
            Case 4 : Return MaxFlowText
            Case 5 : Return MinFlowText + " and " + MaxFlowText
            Case 6 : Return NormFlowText + " and " + MaxFlowText
            Case 7 : Return MinFlowText + ", " + NormFlowText + ", and " + MaxFlowText
            Case Else : Return ""
        End Select
    End Function
    ''' <summary>
    ''' Appends one warning to both parallel arrays. The new index is taken from the short list
    ''' only, so the pair stays aligned only while both arrays are grown here and reset together by
    ''' Clear.
    ''' </summary>
    Private Sub AddWarning(ByVal ShortMsg As String, ByVal LongMsg As String)
        Dim UpperBound As Integer = If(Me.WarningList_Short Is Nothing, 0, Me.WarningList_Short.GetUpperBound(0) + 1)
        ReDim Preserve Me.WarningList_Short(UpperBound)
        ReDim Preserve Me.WarningList_Long(UpperBound)
        Me.WarningList_Short(UpperBound) = ShortMsg
        Me.WarningList_Long(UpperBound) = LongMsg
    End Sub
    ''' <summary>
    ''' Performs the same append for the message pair, with the new index taken from
    ''' MessageList_Short.
    ''' </summary>
    Private Sub AddMessage(ByVal ShortMsg As String, ByVal LongMsg As String)
        Dim UpperBound As Integer = If(Me.MessageList_Short Is Nothing, 0, Me.MessageList_Short.GetUpperBound(0) + 1)
        ReDim Preserve Me.MessageList_Short(UpperBound)
        ReDim Preserve Me.MessageList_Long(UpperBound)
        Me.MessageList_Short(UpperBound) = ShortMsg
        Me.MessageList_Long(UpperBound) = LongMsg
    End Sub
#End Region
#Region "ERROR LISTS (SUB CALCS)"
    ''' <summary>
    ''' Sets the Reynolds limits for the selected meter series. Pitot series map to a geometry key
    ''' plus a sensor-size key looked up in DB.PitotProperties, which sets only m_REmin. Other
    ''' series map to a name in DB.NonPitotProperties, which also sets the spec limits. Each series
    ''' sets only one of the two keys, so at most one lookup runs per call; an unlisted series runs
    ''' neither and leaves the limits as they were.
    ''' </summary>
    Private Sub FindREmin()
        Dim TempGeom As String = "", TempSize As String = "", TempNonPitotKey As String = ""
        Select Case modPublic.FormVariables.MeterSeries
            Case "Ellipse" : TempGeom = "ELLIPSE"
            Case "Round" : TempGeom = "ANNULAR"
            Case "AYR / ARYSS" : TempGeom = "ELLIPSE"
            Case "Low Loss (V/LPL)" : TempNonPitotKey = "LPL"
            Case "Classical (SSL)" : TempNonPitotKey = "SSL"
            Case "Nozzle (SSM)" : TempNonPitotKey = "SSM"
            Case "CV" : TempNonPitotKey = "CV"
            Case "Standard" : TempNonPitotKey = "COIN"
            Case "Remote Seals" : TempNonPitotKey = "Coin Flanged/NPT"
            Case "V-Brass" : TempNonPitotKey = "V Brass"
            Case "Gemini" : TempNonPitotKey = "Gemini"
        End Select
        If TempGeom <> "" Then
            Select Case modPublic.FormVariables.MeterSensorSize
                Case "1/2"" (12mm)" : TempSize = "s1/2"
                Case "7/8"" (22mm)" : TempSize = "s7/8"
                Case "1 1/4"" (32mm)"
                    If modPublic.FormVariables.MeterSeries <> "AYR / ARYSS" Then
                        TempSize = "s1 1/4"
                    Else
                        Dim PipeCutOff As Single
                        ' For AYR / ARYSS with the 1 1/4 sensor, the cutoff is 10 for inches or
                        ' 250 for mm, so a 6 in pipe gives AYR1 and a 300 mm tube gives AYR2. Any
                        ' other PipeUnits value leaves the cutoff at 0.
                        Select Case modPublic.FormVariables.PipeUnits : Case "in" : PipeCutOff = 10 : Case "mm" : PipeCutOff = 250 : End Select
                        ' The size compared depends on PipeStyle: duct height for a duct, TubeID
                        ' for a custom tube, and otherwise the nominal pipe size converted with
                        ' CDbl.
                        If modPublic.FormVariables.PipeStyle = "Duct" Then
                            If modPublic.FormVariables.DuctH < PipeCutOff Then TempSize = "AYR1" Else TempSize = "AYR2"
                        ElseIf modPublic.FormVariables.PipeStyle = "Tube/Custom Pipe" Then
                            If modPublic.FormVariables.TubeID < PipeCutOff Then TempSize = "AYR1" Else TempSize = "AYR2"
                        Else
                            If CDbl(modPublic.FormVariables.PipeNominalSize) < PipeCutOff Then TempSize = "AYR1" Else TempSize = "AYR2"
                        End If
                    End If
                Case "2 1/4"" (57mm)" : TempSize = "s2 1/4"
                Case "5/16"" (8mm)" : TempSize = "s5/16"
                Case "3/8"" (9mm)" : TempSize = "s3/8"
                Case "1"" (25mm)" : TempSize = "s1"
            End Select
            ' The first row whose Type and Size both match wins. With no match, m_REmin keeps its
            ' prior value.
            If DB.PitotProperties Is Nothing = False Then
                For I = 0 To DB.PitotProperties.GetUpperBound(0)
                    If TempGeom = DB.PitotProperties(I).Type And TempSize = DB.PitotProperties(I).Size Then m_REmin = DB.PitotProperties(I).Re_Min : Exit For
                Next
            End If
            ' Debug rows go to the shared modPublic.Results list, and only when DEBUGFLAG is set.
            If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants ReMin", modPublic.Condition.None, TempNonPitotKey, CStr(m_REmin))
        End If
        If TempNonPitotKey <> "" Then
            If DB.NonPitotProperties IsNot Nothing Then
                For I = 0 To DB.NonPitotProperties.GetUpperBound(0)
                    ' The first row with a matching Name sets all three limits together.
                    If DB.NonPitotProperties(I).Name = TempNonPitotKey Then
                        m_REmin = DB.NonPitotProperties(I).Limit_ReMin : m_REmin_spec = DB.NonPitotProperties(I).Limit_ReMin_Spec : m_REmax_spec = DB.NonPitotProperties(I).Limit_ReMax_Spec : Exit For
                    End If
                Next
            End If
            If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants ReMin", modPublic.Condition.None, TempNonPitotKey, CStr(m_REmin))
            If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants ReMin_Spec", modPublic.Condition.None, TempNonPitotKey, CStr(m_REmin_spec))
            If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants ReMax_Spec", modPublic.Condition.None, TempNonPitotKey, CStr(m_REmax_spec))
        End If
    End Sub
    ''' <summary>
    ''' Sets m_FluidCode from the first gas or liquid table row whose Name1 and Name2 match the
    ''' selected fluid type and name. Steam, other media, a missing table or no match leave
    ''' m_FluidCode unchanged.
    ''' </summary>
    Private Sub FindFluidCode()
        With modPublic.FormVariables
            Select Case .FluidMedium
                Case "Gas"
                    If DB.GasProperties Is Nothing Then Exit Sub
                    For I = 0 To DB.GasProperties.GetUpperBound(0)
                        If modPublic.FormVariables.FluidType = DB.GasProperties(I).Name1 And modPublic.FormVariables.FluidName = DB.GasProperties(I).Name2 Then m_FluidCode = DB.GasProperties(I).FluidCode : Exit For
                    Next
                Case "Liquid"
                    If DB.LiquidProperties Is Nothing Then Exit Sub
                    For I = 0 To DB.LiquidProperties.GetUpperBound(0)
                        If modPublic.FormVariables.FluidType = DB.LiquidProperties(I).Name1 And modPublic.FormVariables.FluidName = DB.LiquidProperties(I).Name2 Then m_FluidCode = DB.LiquidProperties(I).FluidCode : Exit For
                    Next
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Copies the material temperature limits from DB.PipeTable. CreateErrorLists compares them
    ''' with temperatures passed through ConvertToR.
    ''' </summary>
    Private Sub FindTempLimits()
        m_TempMin = modPublic.DB.PipeTable.GetMaterialMinTemp : m_TempMax = modPublic.DB.PipeTable.GetMaterialMaxTemp
    End Sub
    ''' <summary>
    ''' Looks up beta limits by series name in DB.NonPitotProperties for the SSL, SSM and Gemini
    ''' series, where the first matching row wins. Any other series exits before the lookup, leaving
    ''' m_BetaMin and m_BetaMax unchanged.
    ''' </summary>
    Private Sub FindBetaLimits()
        Dim SeriesKey As String = "" : Dim D As Single = New LE_Calc_D().D : Dim D_In As Single
        If modPublic.FormVariables.PipeUnits = "mm" Then D_In = D / 25.4 Else D_In = D
        Select Case modPublic.FormVariables.MeterSeries
            Case "Classical (SSL)" : SeriesKey = "SSL"
            Case "Nozzle (SSM)" : SeriesKey = "SSM"
            Case "Gemini" : SeriesKey = "Gemini"
            Case Else : Exit Sub
        End Select
        If DB.NonPitotProperties IsNot Nothing Then
            For I = 0 To DB.NonPitotProperties.GetUpperBound(0)
                If DB.NonPitotProperties(I).Name = SeriesKey Then
                    m_BetaMax = DB.NonPitotProperties(I).Limit_BetaMax
                    m_BetaMin = DB.NonPitotProperties(I).Limit_BetaMin
                    Exit For
                End If
            Next
        End If
        ' When DEBUGFLAG is set, logs both limits to the shared debug list, including earlier
        ' values that were kept because no row matched.
        If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants Beta Min", modPublic.Condition.None, SeriesKey, CStr(m_BetaMin))
        If modPublic.DEBUGFLAG Then modPublic.Results.DebugListAdd("Results", "Constants Beta Max", modPublic.Condition.None, SeriesKey, CStr(m_BetaMax))
    End Sub
#End Region
End Class
