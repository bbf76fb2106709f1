' Reads the main form on a timer, recalculates and refreshes the results, and keeps dependent
' fluid lists in step with the user's choices. Each tick refreshes dependent controls, copies
' every input into a new clsFormVariables through ReadForm, and publishes it as FormVariables. It
' then runs Calculate, shows results and error lists, and builds any PDF report that was
' requested. A static busy flag stops a tick from starting while the previous one is still
' running. Event handlers on the minimum boxes copy a first entry into the norm and max boxes, and
' the fluid medium and fluid type handlers rebuild the fluid, name and flow-unit lists.
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraEditors
Imports RenteRen.modPublic
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.LookAndFeel


Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


#Region "Routines"

#Region "Timer Control"

    ''' <summary>
    ''' Every tick goes through TimerRoutine, which ignores the tick when the previous one has not
    ''' finished.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        TimerRoutine()

    End Sub

    ''' <summary>
    ''' Returns True when a tick is skipped because the previous one is still busy, and False after
    ''' a full pass; an exception from any step is rethrown after the report flags are cleared.
    ''' </summary>
    Private Function TimerRoutine() As Boolean

        'prevent overruns since some functions may be slower than the given timer interval
        Static TimerBusy As Boolean = False
        ' TimerBusy is Static, so it keeps its value between calls; the tick body runs only when
        ' no earlier tick still holds it.
        If TimerBusy = False Then
            TimerBusy = True
            ' The Finally frees the flag when a tick fails, so the next tick calculates again.
            Try

            ' TimerStart is taken before any UI update, so the time shown below includes
            ' dependent-control updates, calculation, display and report writing.
            TimerStart = Now

            ' Static, so one object lives across all ticks and ReadForm overwrites it in place
            ' near the end of each tick, after any report has been written.
            Static FormVariablesOnTimer As New clsFormVariables


            Dim NewFormVariables As New clsFormVariables
            ' These updates run before ReadForm so that the snapshot sees the lists and visibility
            ' that the latest selections produce.
            UpdatePipeSelection()        'this allows the UI update to reflect valid material, thickness choices
            cboMeterShape_CheckIfUpdated()
            UpdateUI()                      'this allows the UI update to reflect the current choices

            ' A fresh object is filled each tick, so a property that ReadForm skips (for example
            ' Beta while chkOtherDPcalc is checked) keeps its default value rather than last
            ' tick's value.
            ReadForm(NewFormVariables)

            ' The new snapshot replaces FormVariables before Calculate is called in this tick.
            FormVariables = NewFormVariables

            ' One-shot request: the flag is cleared before ShowDebug, so the debug display opens
            ' once per request and not on every tick.
            If DebugDisplayFlag Then
                DebugDisplayFlag = False
                ShowDebug()
            End If

            ' The label, results and error lists are refreshed after Calculate in the same tick,
            ' so they reflect this tick's inputs.
            Calculate()
            lblEquation.Text = "Equation " & Results.FlowEquation
            DisplayResults()
            DisplayErrorLists()

            If ShowReport = True Or ShowReportCompare = True Then
                Dim Report As New clsReport

                'default if no compare is not to use compare
                'but weird if compare is true, then pass comparison flag
                'to display second test, if false, then only one test displayed

                If ShowReportCompare Then
                    ' With a compare request, PopulatePDF is called twice with the same path,
                    ' first with False and then with True; without one, it is called once with
                    ' False.
                    Report.PopulatePDF(ReportFilePath, False)
                    Report.PopulatePDF(ReportFilePath, True)
                Else
                    Report.PopulatePDF(ReportFilePath, False)
                End If

                'clear
                ShowReport = False
                ShowReportCompare = False
                ' Both flags and the path are reset after the report is written, so the next tick
                ' writes no report until a new request is made.
                ReportFilePath = "Temp.pdf"

            End If

            'make copy
            ReadForm(FormVariablesOnTimer)

            CheckForUpdateError()


            ''enable disable ribbon buttons

            If cboFluidMedium.Text = "Gas" Then
                ' The Z ribbon button is enabled only while the medium text is exactly "Gas".
                Me.BarButtonZ.Enabled = True
            Else
                Me.BarButtonZ.Enabled = False
            End If

            TimerBusy = False
            TimeSpent = Now.Subtract(TimerStart)
            ' The label shows the tick's whole time in seconds, e.g. 1.25 s shows "1.250".
            Label1.Text = Format(TimeSpent.TotalMilliseconds / 1000, "#,###,##0.000")

            ' The flag is cleared here and again in Finally, so every exit path leaves the next
            ' tick free to run.
            Return False
            Catch
                ' A failed report request is not repeated on every later tick.
                ShowReport = False
                ShowReportCompare = False
                Throw
            Finally
                TimerBusy = False
            End Try
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Returns an Object: a Single when the text passes IsNumeric, otherwise Nothing. For example
    ''' "12.5" gives 12.5, while "" or "abc" give Nothing, which the receiving property takes as its
    ''' type's default.
    ''' </summary>
    Private Function ConvertSingle(ByVal ValueTextBox As TextBox)
        If IsNumeric(ValueTextBox.Text) Then
            Return CSng(ValueTextBox.Text)
        Else
            Return Nothing
        End If
    End Function

    ''+++++++++++++++++++++++'
    'auto fill blank high and norm of blank with min

    Private Sub txtPressureMin_GotFocus(sender As Object, e As EventArgs) Handles txtPressureMin.GotFocus
        ' Auto-fill starts only when both norm and max are empty on entry, so values already typed
        ' there are never overwritten.
        If txtPressureNorm.Text = "" And txtPressureMax.Text = "" Then
            AutoFillPressure = True
        End If
    End Sub
    ''' <summary>
    ''' Leaving the box ends auto-fill, so later edits to the minimum no longer change norm or max.
    ''' </summary>
    Private Sub txtPressureMin_LostFocus(sender As Object, e As EventArgs) Handles txtPressureMin.LostFocus
        AutoFillPressure = False
    End Sub
    ''' <summary>
    ''' While the flag is set, every keystroke is mirrored; typing "5" then "50" leaves both norm
    ''' and max at "50".
    ''' </summary>
    Private Sub txtPressureMin_TextChanged(sender As Object, e As EventArgs) Handles txtPressureMin.TextChanged
        If AutoFillPressure Then
            txtPressureNorm.Text = txtPressureMin.Text
            txtPressureMax.Text = txtPressureMin.Text
        End If
    End Sub

    Private Sub txtTemperatureMin_GotFocus(sender As Object, e As EventArgs) Handles txtTemperatureMin.GotFocus
        If txtTemperatureNorm.Text = "" And txtTemperatureMax.Text = "" Then
            AutoFillTemperature = True
        End If
    End Sub
    Private Sub txtTemperatureMin_LostFocus(sender As Object, e As EventArgs) Handles txtTemperatureMin.LostFocus
        AutoFillTemperature = False
    End Sub
    Private Sub txtTemperatureMin_TextChanged(sender As Object, e As EventArgs) Handles txtTemperatureMin.TextChanged
        If AutoFillTemperature Then
            txtTemperatureNorm.Text = txtTemperatureMin.Text
            txtTemperatureMax.Text = txtTemperatureMin.Text
        End If
    End Sub

    Private Sub txtDPMin_GotFocus(sender As Object, e As EventArgs) Handles txtDPmin.GotFocus
        ' The differential-pressure trio applies the same auto-fill rule, but only while txtDPmin
        ' can be edited.
        If Not txtDPmin.ReadOnly Then
            If txtDPnorm.Text = "" And txtDPmax.Text = "" Then
                AutoFillDP = True
            End If
        End If
    End Sub
    Private Sub txtDPMin_LostFocus(sender As Object, e As EventArgs) Handles txtDPmin.LostFocus
        If Not txtDPmin.ReadOnly Then
            AutoFillDP = False
        End If
    End Sub
    Private Sub txtDPMin_TextChanged(sender As Object, e As EventArgs) Handles txtDPmin.TextChanged
        If Not txtDPmin.ReadOnly Then
            If AutoFillDP Then
                txtDPnorm.Text = txtDPmin.Text
                txtDPmax.Text = txtDPmin.Text
            End If
        End If
    End Sub

#End Region '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''timer

#Region "Flip the Form control values to the Variable software record"

    ''' <summary>
    ''' Copies every input control, including those on OtherMaterialPipe, OtherMaterialPrimary and
    ''' frmOtherDP, into the given object. Each property is written straight onto the object, so a
    ''' static target is simply overwritten.
    ''' </summary>
    Private Sub ReadForm(ByRef NewFormVariables As clsFormVariables)

        'This sub inputs data from the form into the variable


        With NewFormVariables

            'punch through check boxes
            .CustomFluidProperties = chkCustomFluid.Checked
            ' When no radio button is checked, CustomFluidDataInputType is left as it was on the
            ' object.
            If rdoDensity.Checked Then
                .CustomFluidDataInputType = "DENSITY"
            ElseIf rdoSG.Checked Then
                .CustomFluidDataInputType = "SG"
            ElseIf rdoMW.Checked Then
                .CustomFluidDataInputType = "MW"
            End If

            'pickup flow base

            If cboBase.Visible Then

                ' Any other text leaves both flags unchanged; when cboBase is hidden, the flow is
                ' always treated as actual, with both flags False.
                Select Case cboBase.Text
                    Case "Actual"
                        .StandardFlowUnits = False
                        .NormalFlowUnits = False
                    Case "Standard"
                        .StandardFlowUnits = True
                        .NormalFlowUnits = False
                    Case "Normal"
                        .StandardFlowUnits = False
                        .NormalFlowUnits = True
                End Select
            Else
                .StandardFlowUnits = False
                .NormalFlowUnits = False
            End If

            ' Only indexes 0 and 1 set BaseUnitSelection; with no selection (-1) the property
            ' keeps its previous value.
            Select Case cboBaseUnitSelection.SelectedIndex
                Case 0
                    .BaseUnitSelection = "SI"
                Case 1
                    .BaseUnitSelection = "Metric"
            End Select

            .CalibratedCalc = chkCalibratedCalc.Checked
            .OtherDpCalc = chkOtherDPcalc.Checked


            .FluidMedium = cboFluidMedium.Text
            .FluidType = cboFluidType.Text

            ' A visible text box takes precedence over the combo box; when neither is visible, the
            ' fluid name is empty.
            If txtFluidName.Visible Then
                .FluidName = txtFluidName.Text
            ElseIf cboFluidName.Visible Then
                .FluidName = cboFluidName.Text
            Else
                .FluidName = ""
            End If

            .MeterType = cboMeterType.Text
            .MeterSeries = cboMeterShape.Text
            .MeterBeta = cboMeterBeta.Text
            .MeterSensorSize = cboMeterSize.Text

            .MeterSupport = cboMeterSupport.Text
            .MeterBetaCustom = txtCustomBeta.Text

            .PipeStyle = cboPipeStyle.Text
            .PipeUnits = cboPipeUnits.Text
            .PipeNominalSize = cboPipeSize.Text
            .PipeSchedule = cboPipeSchedule.Text
            .PipeMaterial = cboPipeMaterial.Text
            .PrimaryMaterial = cboPrimaryMaterial.Text

            .UnitsFlow = cboUnitsFlow.Text
            .UnitsPressure = cboUnitsPressure.Text
            .UnitsTemperature = cboUnitsTemperature.Text
            .UnitsDensity = cboUnitsDensity.Text
            .UnitsViscosity = cboUnitsViscosity.Text
            .UnitsDP = cboUnitsDP.Text

            .BaseTemperature = ConvertSingle(txtTemperatureBase)
            .BasePressure = ConvertSingle(txtPressureBase)
            .BaseSPG = ConvertSingle(txtSpgBase)

            .FlowMin = ConvertSingle(txtFlowMin)
            .FlowMax = ConvertSingle(txtFlowMax)
            .FlowNorm = ConvertSingle(txtFlowNorm)

            .PressureMin = ConvertSingle(txtPressureMin)
            .PressureMax = ConvertSingle(txtPressureMax)
            .PressureNorm = ConvertSingle(txtPressureNorm)

            .TemperatureMin = ConvertSingle(txtTemperatureMin)
            .TemperatureMax = ConvertSingle(txtTemperatureMax)
            .TemperatureNorm = ConvertSingle(txtTemperatureNorm)

            .DensityMin = ConvertSingle(txtDensityMin)
            .DensityMax = ConvertSingle(txtDensityMax)
            .DensityNorm = ConvertSingle(txtDensityNorm)

            .SpgMin = ConvertSingle(txtSpgMin)
            .SpgMax = ConvertSingle(txtSpgMax)
            .SpgNorm = ConvertSingle(txtSpgNorm)

            .ViscosityMin = ConvertSingle(txtViscosityMin)
            .ViscosityNorm = ConvertSingle(txtViscosityNorm)
            .ViscosityMax = ConvertSingle(txtViscosityMax)

            .CompressibilityMin = ConvertSingle(txtZmin)
            .CompressibilityNorm = ConvertSingle(txtZnorm)
            .CompressibilityMax = ConvertSingle(txtZmax)
            .CompressibilityBase = ConvertSingle(txtZbase)

            If chkGauge.Checked Then
                .PressureGauge = True
            Else
                .PressureGauge = False

            End If

            .TubeDescription = txtPipe1.Text

            ' The same two boxes serve both layouts: txtPipe1 feeds both TubeDescription and
            ' DuctH, and txtPipe2 feeds both TubeID and DuctW.
            .TubeID = ConvertSingle(txtPipe2)

            .DuctH = ConvertSingle(txtPipe1)
            .DuctW = ConvertSingle(txtPipe2)

            .SpecificHeatRatio = ConvertSingle(txtSpecificHeatRatio)
            .EllenixK = ConvertSingle(txtK)
            ' MaxDP and DPmax below are both read from txtDPmax.
            .MaxDP = ConvertSingle(txtDPmax)
            .QuoteNum = txtQuote.Text
            .WorkNum = txtWork.Text
            .TagNum = txtTag.Text

            .DPmin = ConvertSingle(txtDPmin)
            .DPnorm = ConvertSingle(txtDPnorm)
            .DPmax = ConvertSingle(txtDPmax)

            .MW = ConvertSingle(txtMW)

            .CustomPIPE_MaterialDescription = OtherMaterialPipe.txtDescription.Text
            .CustomPIPE_MaterialThermalExpFactor = ConvertSingle(OtherMaterialPipe.txtThermalExpansion)

            .CustomPRIMARY_MaterialDescription = OtherMaterialPrimary.txtDescription.Text
            .CustomPRIMARY_MaterialThermalExpFactor = ConvertSingle(OtherMaterialPrimary.txtThermalExpansion)

            ' While chkOtherDPcalc is checked, Beta is not read from the form.
            If chkOtherDPcalc.Checked = False Then .Beta = ConvertSingle(txtBeta)

            .OtherDP1 = ConvertSingle(frmOtherDP.txtDP1)
            .OtherDP2 = ConvertSingle(frmOtherDP.txtDP2)
            .OtherDP3 = ConvertSingle(frmOtherDP.txtDP3)

            ' The first checked radio button wins, and an empty string means that no condition is
            ' chosen.
            If frmOtherDP.rdoMin.Checked Then
                .OtherDPCondition = "Min"
            ElseIf frmOtherDP.rdoNorm.Checked Then
                .OtherDPCondition = "Norm"
            ElseIf frmOtherDP.rdoMax.Checked Then
                .OtherDPCondition = "Max"
            Else
                .OtherDPCondition = ""
            End If

            .OtherDPdisplayOnReport = frmOtherDP.chkDisplayInPDF.Checked

        End With

    End Sub

#End Region

#End Region

#Region "Controls that change based on other selections "


    Private Sub cboFluidMedium_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFluidMedium.SelectedIndexChanged

        ' Static, so it remembers the medium across calls; the lists are rebuilt only when the
        ' medium text differs from it. Before the first change it is Nothing, which VB compares as
        ' an empty string.
        Static strCurrentMedium As String
        Dim index As Int32
        Dim strFluidType As String
        Dim strCurrentFlowUnit As String

        If cboFluidMedium.Text <> strCurrentMedium Then

            cboFluidType.Items.Clear()

            strCurrentFlowUnit = cboUnitsFlow.Text

            lblFluidName.Visible = False
            cboFluidName.Items.Clear()
            cboFluidName.Visible = False



            Select Case cboFluidMedium.Text

                Case "Liquid"

                    'refine options in span based
                    For Index = 0 To DB.LiquidProperties.GetUpperBound(0)


                        ' Only active rows contribute, and names are trimmed and added once each,
                        ' so several rows sharing Name1 give one fluid type entry.
                        If DB.LiquidProperties(Index).Active = True Then
                            strFluidType = DB.LiquidProperties(Index).Name1.Trim
                            If cboFluidType.Items.Contains(strFluidType) = False Then
                                cboFluidType.Items.Add(strFluidType)
                            End If
                        End If
                    Next

                    chkCustomFluid.Visible = True

                    '  set flowrate to proper units

                    cboUnitsFlow.Items.Clear()

                    ' The flow-unit list is rebuilt from every FlowParameters row, and Index here
                    ' is the local index declared above, since VB names ignore case.
                    For Index = 0 To DB.FlowParameters.GetUpperBound(0)
                        cboUnitsFlow.Items.Add(DB.FlowParameters(Index).Units)
                    Next

                    ' The unit chosen before the rebuild is selected again when it still exists;
                    ' otherwise the combo box is left with the rebuilt list.
                    If cboUnitsFlow.Items.Contains(strCurrentFlowUnit) Then
                        cboUnitsFlow.SelectedItem = strCurrentFlowUnit
                    End If


                Case "Gas"

                    'refine options in span based


                    For Index = 0 To DB.GasProperties.GetUpperBound(0)

                        If DB.GasProperties(Index).Active = True Then
                            strFluidType = DB.GasProperties(Index).Name1.Trim
                            If cboFluidType.Items.Contains(strFluidType) = False Then
                                cboFluidType.Items.Add(strFluidType)
                            End If
                        End If

                    Next

                    chkCustomFluid.Visible = True

                    '  set flowrate to proper units
                    cboUnitsFlow.Items.Clear()

                    For Index = 0 To DB.FlowParameters.GetUpperBound(0)
                        cboUnitsFlow.Items.Add(DB.FlowParameters(Index).Units)
                    Next


                    If cboUnitsFlow.Items.Contains(strCurrentFlowUnit) Then
                        cboUnitsFlow.SelectedItem = strCurrentFlowUnit
                    End If


                Case "Steam"


                    cboFluidType.Items.Add("Saturated Steam")
                    cboFluidType.Items.Add("Superheated Steam")

                    '  set flowrate to proper units

                    cboUnitsFlow.Items.Clear()

                    Dim BaseFlowIndex As Int32

                    For Index = 0 To DB.FlowParameters.GetUpperBound(0)
                        ' Steam lists only the rows whose Volume flag is False.
                        If Not DB.FlowParameters(Index).Volume Then
                            cboUnitsFlow.Items.Add(DB.FlowParameters(Index).Units)

                            ' BaseFlowIndex records the combo position of the row whose FileID is
                            ' 2. If no listed row has that FileID, it stays 0 and the first unit
                            ' is selected.
                            If DB.FlowParameters(Index).FileID = 2 Then
                                BaseFlowIndex = cboUnitsFlow.Items.Count - 1
                            End If
                        End If
                    Next

                    cboUnitsFlow.SelectedIndex = BaseFlowIndex


                Case Else
            End Select

        End If
        ' Runs on every call, so choosing the same medium again does not rebuild the lists.
        strCurrentMedium = cboFluidMedium.Text
    End Sub

    ''' <summary>
    ''' Fills the fluid-name list for the chosen type, then tries to select its second entry.
    ''' </summary>
    Private Sub cboFluidType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFluidType.SelectedIndexChanged


        ''switch to custom when "other is chosen" in the list

        If cboFluidType.Text = "Other" Then
            ' Choosing "Other" checks chkCustomFluid and returns before any name list is rebuilt.
            chkCustomFluid.Checked = True
            Exit Sub
        End If

        Select Case cboFluidMedium.Text
            Case "Liquid"
                cboFluidName.Items.Clear()

                ' Without loaded liquid data the handler returns after clearing the names, and the
                ' label and combo box keep their previous visibility.
                If DB.LiquidProperties Is Nothing Then
                    Exit Sub
                Else
                    lblFluidName.Visible = False
                    cboFluidName.Visible = False

                    For Index = 0 To DB.LiquidProperties.GetUpperBound(0)

                        ' Name1 is compared with the type text as stored, untrimmed; each active
                        ' matching row with a nonempty Name2 adds that name.
                        If cboFluidType.Text = DB.LiquidProperties(Index).Name1 Then
                            If Not DB.LiquidProperties(Index).Name2 = "" And DB.LiquidProperties(Index).Active Then

                                ' Each matching row overwrites the label text, so the Title of the
                                ' last matching row is the one shown.
                                lblFluidName.Text = DB.LiquidProperties(Index).Title
                                lblFluidName.Visible = True
                                cboFluidName.Visible = True

                                cboFluidName.Items.Add(DB.LiquidProperties(Index).Name2)

                            End If


                        End If

                    Next
                End If

            Case "Gas"
                cboFluidName.Items.Clear()
                If DB.GasProperties Is Nothing Then
                    Exit Sub
                Else
                    lblFluidName.Visible = False
                    cboFluidName.Visible = False

                    For Index = 0 To DB.GasProperties.GetUpperBound(0)

                        If cboFluidType.Text = DB.GasProperties(Index).Name1 Then
                            If Not DB.GasProperties(Index).Name2 = "" And DB.GasProperties(Index).Active Then
                                lblFluidName.Text = DB.GasProperties(Index).Title
                                lblFluidName.Visible = True
                                cboFluidName.Visible = True

                                cboFluidName.Items.Add(DB.GasProperties(Index).Name2)

                            End If


                        End If

                    Next
                End If

            Case "Steam"

                ' Saturated steam offers the two input types; for superheated steam the name
                ' controls are only hidden.
                If cboFluidType.Text = "Saturated Steam" Then
                    lblFluidName.Text = "Input Type"
                    lblFluidName.Visible = True
                    cboFluidName.Visible = True

                    cboFluidName.Items.Clear()
                    cboFluidName.Items.Add("Temperature")
                    cboFluidName.Items.Add("Pressure")

                Else

                    lblFluidName.Visible = False
                    cboFluidName.Visible = False

                End If


            Case Else
        End Select

        If cboFluidName.Visible Then
            Try
                ' Index 1 is the second entry; for saturated steam this selects "Pressure", and a
                ' list with a single name leaves the selection unchanged.
                cboFluidName.SelectedIndex = 1
            Catch ex As Exception
                'do nothing if error
                'sometimes selection index = 1 is not valid
            End Try
        End If

    End Sub

#End Region


End Class
