' Keeps the main form's controls consistent with the current meter, fluid and unit selections.
' cboMeterShape_CheckIfUpdated refills the beta and sensor-size lists when the shape changes. The
' radio and checkbox handlers recolour the fluid property labels and switch between database-fluid
' and custom-fluid modes. UpdateUI calls GetIOindex to pick a row of DB.IO and passes each field's
' IO mode to UpdateUIobject, which turns that mode into colour, ReadOnly and Visible settings for
' each control type. UpdateUI turns the blue labels set by the radio handlers back to black when
' custom fluid is off, so the blue highlighting only lasts in custom mode.
Option Explicit On
Imports Kjs.AppLife.Update.Controller

Imports DevExpress.Pdf

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Refills the lists only when the shape text differs from the one seen on the previous call,
    ''' so repeated calls with the same shape leave the current list contents alone. While the meter
    ''' type is "Coin Segmented Wedge" the lists are never touched.
    ''' </summary>
    Public Sub cboMeterShape_CheckIfUpdated()
        ' Static local, so its value is kept between calls. It starts empty, so the first call
        ' with any non-empty shape triggers a refill.
        Static LastShape As String = ""

        If cboMeterShape.Text <> LastShape And cboMeterType.Text <> "Coin Segmented Wedge" Then
            ' Both lists are cleared before the Select, so each shape fills at most one of them
            ' and the other stays empty. An unlisted shape leaves both empty. For example,
            ' changing from "Round" to "Ellipse" fills only the size list and leaves the beta list
            ' empty.
            cboMeterBeta.Items.Clear()
            cboMeterSize.Items.Clear()

            Select Case cboMeterShape.Text
                Case "Low Loss (V/LPL)"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_LowLoss)
                Case "Classical (SSL)"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Classical)
                Case "Nozzle (SSM)"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Nozzle)
                Case "Ellipse"
                    cboMeterSize.Items.AddRange(StringConst.constSensor_Ellipse)
                Case "Round"
                    cboMeterSize.Items.AddRange(StringConst.constSensor_Round)
                Case "AYR / ARYSS"
                    cboMeterSize.Items.AddRange(StringConst.constSensor_AYR)
                Case "Standard", "Remote Seals"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Coin)
                Case "CV"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_CV)
                Case "V-Brass"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_VBrass)
                Case "Gemini"
                    cboMeterBeta.Items.AddRange(StringConst.constBetaList_Gemini)
            End Select
        End If

        ' Recorded even when the wedge test skipped the refill. A later call with the same shape
        ' therefore does not refill, even after the meter type has moved away from the wedge.
        LastShape = cboMeterShape.Text
    End Sub

    ''' <summary>
    ''' Viscosity, Z and heat ratio are always blue. Of density, SG and MW, only the one this button
    ''' selects is blue. CheckedChanged also fires when a button becomes unchecked, so these
    ''' handlers run on deselection too.
    ''' </summary>
    Private Sub rdoDensity_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDensity.CheckedChanged
        lblViscosity.ForeColor = Color.Blue
        lblDensity.ForeColor = Color.Blue
        lblSG.ForeColor = Color.Black
        lblZ.ForeColor = Color.Blue
        lblMW.ForeColor = Color.Black
        lblHeatRatio.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Same scheme as the density handler, with SG as the highlighted choice.
    ''' </summary>
    Private Sub rdoSG_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSG.CheckedChanged
        lblViscosity.ForeColor = Color.Blue
        lblDensity.ForeColor = Color.Black
        lblSG.ForeColor = Color.Blue
        lblZ.ForeColor = Color.Blue
        lblMW.ForeColor = Color.Black
        lblHeatRatio.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Same scheme as the density handler, with MW as the highlighted choice.
    ''' </summary>
    Private Sub rdoMW_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMW.CheckedChanged
        lblViscosity.ForeColor = Color.Blue
        lblDensity.ForeColor = Color.Black
        lblSG.ForeColor = Color.Black
        lblZ.ForeColor = Color.Blue
        lblMW.ForeColor = Color.Blue
        lblHeatRatio.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Checked enters custom-fluid mode: it shows a free-text name, locks the type and medium
    ''' combos, greys the panel, and shows the Clear button and tooltips. Unchecked restores
    ''' database-fluid mode and decides whether the fluid-name combo is needed.
    ''' </summary>
    Private Sub chkCustomFluid_CheckedChanged(sender As Object, e As EventArgs) Handles chkCustomFluid.CheckedChanged
        If chkCustomFluid.Checked Then
            chkCustomFluid.ForeColor = Color.Yellow
            ' Only a fluid of type "Other" has its property boxes wiped. Any other type keeps its
            ' database values as the starting point for the modified fluid.
            If cboFluidType.Text = "Other" Then
                cboFluidType.SelectedIndex = -1
                txtViscosityMin.Text = ""
                txtViscosityNorm.Text = ""
                txtViscosityMax.Text = ""
                txtDensityMin.Text = ""
                txtDensityNorm.Text = ""
                txtDensityMax.Text = ""
                txtSpgMin.Text = ""
                txtSpgNorm.Text = ""
                txtSpgMax.Text = ""
                txtSpgBase.Text = ""
                txtZmin.Text = ""
                txtZnorm.Text = ""
                txtZmax.Text = ""
                txtZbase.Text = ""
                txtSpecificHeatRatio.Text = ""
                txtMW.Text = ""
                txtFluidName.Text = ""
            End If

            txtFluidName.Visible = True
            lblFluidName.Visible = True

            ' After the "Other" case the name always ends up blank. For type "Water" it becomes
            ' "Water - Modified". An empty type leaves the name as it was.
            If cboFluidType.Text = "Other" Then
                txtFluidName.Text = ""
            ElseIf cboFluidType.Text <> "" Then
                txtFluidName.Text = cboFluidType.Text & " - Modified"
            End If

            cboFluidName.Visible = False
            cboFluidType.Enabled = False
            cboFluidMedium.Enabled = False
            SplitContainer1.Panel2.BackColor = Color.DarkGray
            chkCustomFluid.BackColor = Color.DarkGray
            lblViscosity.BackColor = Color.DarkGray
            lblDensity.BackColor = Color.DarkGray
            lblSG.BackColor = Color.DarkGray
            lblZ.BackColor = Color.DarkGray
            lblMW.BackColor = Color.DarkGray
            lblHeatRatio.BackColor = Color.DarkGray
            PictureBox1.BackColor = Color.DarkGray
            rdoDensity.BackColor = Color.DarkGray
            rdoSG.BackColor = Color.DarkGray
            rdoMW.BackColor = Color.DarkGray
            lblSGunits.BackColor = Color.DarkGray
            btnClear.BackColor = Color.DarkGray
            btnClear.Visible = True
            ToolTip1.Active = True
            ' Z base defaults to 1 every time custom mode is entered, after any clearing above.
            txtZbase.Text = "1"
        Else
            chkCustomFluid.ForeColor = Color.Black
            cboFluidType.Enabled = True
            cboFluidMedium.Enabled = True
            txtFluidName.Visible = False
            lblFluidName.Visible = False
            ' The custom name is discarded when leaving custom mode.
            txtFluidName.Text = ""

            ' Finds the first active entry whose Name1 matches the fluid type and whose Name2 is
            ' non-empty. Only then are the fluid-name combo and its label shown, with that entry's
            ' Title as the caption. With no match, the label stays hidden and cboFluidName keeps
            ' its previous visibility.
            For i As Integer = 0 To DB.LiquidProperties.GetUpperBound(0)
                If cboFluidType.Text = DB.LiquidProperties(i).Name1 AndAlso (DB.LiquidProperties(i).Name2 <> "" And DB.LiquidProperties(i).Active()) Then
                    lblFluidName.Text = DB.LiquidProperties(i).Title()
                    lblFluidName.Visible = True
                    cboFluidName.Visible = True
                    Exit For
                End If
            Next

            SplitContainer1.Panel2.BackColor = Color.Transparent
            chkCustomFluid.BackColor = Color.Transparent
            lblViscosity.BackColor = Color.Transparent
            lblDensity.BackColor = Color.Transparent
            lblSG.BackColor = Color.Transparent
            lblZ.BackColor = Color.Transparent
            lblMW.BackColor = Color.Transparent
            lblHeatRatio.BackColor = Color.Transparent
            PictureBox1.BackColor = Color.Transparent
            rdoDensity.BackColor = Color.Transparent
            rdoSG.BackColor = Color.Transparent
            rdoMW.BackColor = Color.Transparent
            lblSGunits.BackColor = Color.Transparent
            btnClear.BackColor = Color.Transparent
            btnClear.Visible = False
            ToolTip1.Active = False
        End If
    End Sub

    ''' <summary>
    ''' Clears every property box and the custom name. Unlike entering custom mode, it leaves Z base
    ''' empty rather than setting it to 1.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        txtViscosityMin.Text = ""
        txtViscosityNorm.Text = ""
        txtViscosityMax.Text = ""
        txtDensityMin.Text = ""
        txtDensityNorm.Text = ""
        txtDensityMax.Text = ""
        txtSpgMin.Text = ""
        txtSpgNorm.Text = ""
        txtSpgMax.Text = ""
        txtSpgBase.Text = ""
        txtZmin.Text = ""
        txtZnorm.Text = ""
        txtZmax.Text = ""
        txtZbase.Text = ""
        txtSpecificHeatRatio.Text = ""
        txtMW.Text = ""
        txtFluidName.Text = ""

    End Sub

    ''' <summary>
    ''' Shows the Debug form and replaces the whole text of its rich text box, so earlier debug
    ''' output is not kept.
    ''' </summary>
    Public Sub LoadDebugForm(DebugText As String)
        ' Loads text into the form, more set up then a simple text based debug routine.
        Debug.Show()
        Debug.RichTextBox1.Text = DebugText
    End Sub

    ''' <summary>
    ''' Sets label captions from the medium, meter type and pipe style. It then applies the IO modes
    ''' of the current DB.IO row to every input box, radio button and label. Parts that need
    ''' GetIOindex come after the caption logic.
    ''' </summary>
    Private Sub UpdateUI()
        ' The purpose of this routine is to manage all user interface
        ' elements.  All other routines like Form sizing, borders..etc also come
        ' under this heading.  This routine and any other routines dealing with UI
        ' are to be called LAST.

        Dim i As Integer

        ' Derivations of changes found after the new DB was created. 
        ' -------------------------------------------------------------------------------------------

        If cboFluidMedium.Text = "Gas" And Not chkCustomFluid.Checked Then
            ' A Z method not listed here leaves the label showing its previous text.
            Select Case FormVariables.ZcalcMethod
                Case Z_CalcMethod.Peng_Robinson
                    lblZtype.Text = "Peng Robinson"
                Case Z_CalcMethod.Peng_Robinson_Gassem
                    lblZtype.Text = "Peng Robinson Gassem"
                Case Z_CalcMethod.API_SRK
                    lblZtype.Text = "API SRK"
                Case Z_CalcMethod.Esmaeilzadeh_Roshanfekr
                    lblZtype.Text = "Esmaeilzadeh Roshanfekr"
                Case Z_CalcMethod.Patel_Teja
                    lblZtype.Text = "Patel Teja"
                Case Z_CalcMethod.Redlich_Kwong
                    lblZtype.Text = "Redlich Kwong"
                Case Z_CalcMethod.Soave_Redlich_Kwong
                    lblZtype.Text = "Soave Redlich Kwong"
            End Select
        Else
            lblZtype.Text = ""
        End If

        'Configure Beta section
        If cboMeterBeta.Visible = True And cboMeterBeta.Text = "Custom" Then
            txtCustomBeta.Visible = True
            lblMeterSupport.Text = "Custom Beta"
            lblMeterSupport.Visible = True
        ElseIf FormVariables.MeterType = "Pitot Tube" Then
            txtCustomBeta.Visible = False
            lblMeterSupport.Text = "Support"
            lblMeterSupport.Visible = True
        Else
            txtCustomBeta.Visible = False
            lblMeterSupport.Visible = False
        End If

        ' Because the Or is tested first, "Liquefied Gas" is referenced to air even when the
        ' medium is "Liquid".
        If cboFluidMedium.Text = "Gas" Or cboFluidType.Text = "Liquefied Gas" Then
            lblSGunits.Text = "(Based on Air)"
        ElseIf cboFluidMedium.Text = "Liquid" Then
            lblSGunits.Text = "(Based on Water)"
        Else
            lblSGunits.Text = ""
        End If


        'Make Steam type changes
        If cboFluidMedium.Text = "Steam" Then
            ' Steam cannot be a custom fluid. If the box was checked, clearing it here raises
            ' chkCustomFluid_CheckedChanged and runs its restore branch.
            chkCustomFluid.Checked = False
            chkCustomFluid.Visible = False

            If cboFluidType.Text = "Saturated Steam" Then
                ' For saturated steam only one of temperature or pressure is typed in and the
                ' other is greyed out as calculated. A fluid name other than these two leaves both
                ' sets of boxes in their previous state.
                Select Case cboFluidName.Text
                    Case "Temperature"
                        ' User inputs Temperature
                        txtTemperatureMin.ReadOnly = False
                        txtTemperatureMin.BackColor = Color.White
                        txtTemperatureNorm.ReadOnly = False
                        txtTemperatureNorm.BackColor = Color.White
                        txtTemperatureMax.ReadOnly = False
                        txtTemperatureMax.BackColor = Color.White

                        ' Pressure is calculated
                        txtPressureMin.ReadOnly = True
                        txtPressureMin.BackColor = Color.Gainsboro
                        txtPressureNorm.ReadOnly = True
                        txtPressureNorm.BackColor = Color.Gainsboro
                        txtPressureMax.ReadOnly = True
                        txtPressureMax.BackColor = Color.Gainsboro

                    Case "Pressure"
                        ' User inputs Pressure
                        txtTemperatureMin.ReadOnly = True
                        txtTemperatureMin.BackColor = Color.Gainsboro
                        txtTemperatureNorm.ReadOnly = True
                        txtTemperatureNorm.BackColor = Color.Gainsboro
                        txtTemperatureMax.ReadOnly = True
                        txtTemperatureMax.BackColor = Color.Gainsboro


                        txtPressureMin.ReadOnly = False
                        txtPressureMin.BackColor = Color.White
                        txtPressureNorm.ReadOnly = False
                        txtPressureNorm.BackColor = Color.White
                        txtPressureMax.ReadOnly = False
                        txtPressureMax.BackColor = Color.White
                End Select

            Else ' The user selected superheated steam

                txtTemperatureMin.ReadOnly = False
                txtTemperatureMin.BackColor = Color.White
                txtTemperatureNorm.ReadOnly = False
                txtTemperatureNorm.BackColor = Color.White
                txtTemperatureMax.ReadOnly = False
                txtTemperatureMax.BackColor = Color.White

                txtPressureMin.ReadOnly = False
                txtPressureMin.BackColor = Color.White
                txtPressureNorm.ReadOnly = False
                txtPressureNorm.BackColor = Color.White
                txtPressureMax.ReadOnly = False
                txtPressureMax.BackColor = Color.White
            End If

        Else ' This applies to Gas and Liquid types.
            ' Gas and liquid allow custom fluids, and both temperature and pressure are always
            ' editable.
            chkCustomFluid.Visible = True
            txtTemperatureMin.ReadOnly = False
            txtTemperatureMin.BackColor = Color.White
            txtTemperatureNorm.ReadOnly = False
            txtTemperatureNorm.BackColor = Color.White
            txtTemperatureMax.ReadOnly = False
            txtTemperatureMax.BackColor = Color.White
            txtPressureMin.ReadOnly = False
            txtPressureMin.BackColor = Color.White
            txtPressureNorm.ReadOnly = False
            txtPressureNorm.BackColor = Color.White
            txtPressureMax.ReadOnly = False
            txtPressureMax.BackColor = Color.White
        End If


        ' Enable base combobox for liquid flow units that are volume based.
        If IsNothing(DB.FlowParameters) = False Then
            For i = 0 To DB.FlowParameters.GetUpperBound(0)
                If DB.FlowParameters(i).Units = FormVariables.UnitsFlow Then
                    If DB.FlowParameters(i).Volume Then
                        cboBase.Visible = True
                        txtTemperatureBase.Visible = True
                        lblBaseTemp.Visible = True
                    Else
                        cboBase.Visible = False
                    End If
                    Exit For
                End If
            Next
        End If

        ' Update Element Labels based on technology
        Select Case (FormVariables.MeterType)
            ' Meter types not listed keep whatever caption the label already had. The same holds
            ' for pipe styles below.
            Case ("Venturi"), ("Venturi Exact Sizing")
                lblElementMaterial.Text = "Throat Mat'l"
            Case ("Pitot Tube")
                lblElementMaterial.Text = "Probe Mat'l"
            Case ("Coin Segmented Wedge"), ("Coin Exact Sizing")
                lblElementMaterial.Text = "Wedge Mat'l"
            Case ("Gemini")
                lblElementMaterial.Text = "Cone Mat'l"
        End Select

        Select Case (FormVariables.PipeStyle)
            Case "Pipe"
                lblPrimaryMaterial.Text = "Pipe Mat'l"
            Case "Tube/Custom Pipe"
                lblPrimaryMaterial.Text = "Tube Mat'l"
            Case "Duct"
                lblPrimaryMaterial.Text = "Duct Mat'l"
        End Select


        ' -------------------------------------------------------------------------------------------------

        GetIOindex()
        UpdateUIobject(txtFlowMin, DB.IO(IOrowIndex).FlowRate)
        UpdateUIobject(txtFlowNorm, DB.IO(IOrowIndex).FlowRate)
        UpdateUIobject(txtFlowMax, DB.IO(IOrowIndex).FlowRate)

        UpdateUIobject(txtViscosityMin, DB.IO(IOrowIndex).Viscosity)
        UpdateUIobject(txtViscosityNorm, DB.IO(IOrowIndex).Viscosity)
        UpdateUIobject(txtViscosityMax, DB.IO(IOrowIndex).Viscosity)

        UpdateUIobject(txtDensityMin, DB.IO(IOrowIndex).Density)
        UpdateUIobject(txtDensityNorm, DB.IO(IOrowIndex).Density)
        UpdateUIobject(txtDensityMax, DB.IO(IOrowIndex).Density)

        UpdateUIobject(txtSpgMin, DB.IO(IOrowIndex).SGf)
        UpdateUIobject(txtSpgNorm, DB.IO(IOrowIndex).SGf)
        UpdateUIobject(txtSpgMax, DB.IO(IOrowIndex).SGf)


        ' Gas uses the row's SGs mode. Liquid with the base combo visible ignores the row:
        ' "Actual" makes the base SG calculated and greyed, and anything else makes it editable.
        ' Every other case uses SGb. For example, a liquid with volume flow units and base
        ' "Actual" gets a read-only Gainsboro box.
        If cboFluidMedium.Text = "Gas" Then
            UpdateUIobject(txtSpgBase, DB.IO(IOrowIndex).SGs)
        ElseIf cboFluidMedium.Text = "Liquid" And cboBase.Visible Then
            If cboBase.Text = "Actual" Then
                'If liquid and cbobase visible and Actual is selected force base to be mapped to actual
                UpdateUIobject(txtSpgBase, IO.Calculated)

            Else
                UpdateUIobject(txtSpgBase, IO.Input)
            End If
        Else
            UpdateUIobject(txtSpgBase, DB.IO(IOrowIndex).SGb)
        End If

        UpdateUIobject(txtZmin, DB.IO(IOrowIndex).Z)
        UpdateUIobject(txtZnorm, DB.IO(IOrowIndex).Z)
        UpdateUIobject(txtZmax, DB.IO(IOrowIndex).Z)

        ' Steam hides Z base outright. Otherwise Z base takes the same mode as Z min, norm and
        ' max.
        If cboFluidMedium.Text = "Steam" Then
            txtZbase.Visible = False
        Else
            UpdateUIobject(txtZbase, DB.IO(IOrowIndex).Z)
        End If

        UpdateUIobject(txtMW, DB.IO(IOrowIndex).MW)

        UpdateUIobject(txtSpecificHeatRatio, DB.IO(IOrowIndex).k)

        UpdateUIobject(txtDPmin, DB.IO(IOrowIndex).DPmin)
        UpdateUIobject(txtDPnorm, DB.IO(IOrowIndex).DPnorm)
        UpdateUIobject(txtDPmax, DB.IO(IOrowIndex).DPmax)

        UpdateUIobject(txtK, DB.IO(IOrowIndex).Kp)

        ' Radio buttons only use the mode to decide visibility.
        UpdateUIobject(rdoDensity, DB.IO(IOrowIndex).DensityInput)
        UpdateUIobject(rdoMW, DB.IO(IOrowIndex).MWInput)
        UpdateUIobject(rdoSG, DB.IO(IOrowIndex).SGInput)


        ' Labels follow the same modes as their fields, so a hidden Z also hides its caption.
        UpdateUIobject(lblZ, DB.IO(IOrowIndex).Z)
        UpdateUIobject(lblMW, DB.IO(IOrowIndex).MW)
        UpdateUIobject(lblHeatRatio, DB.IO(IOrowIndex).k)

        ' Wedge Meters use special annotations.
        If FormVariables.MeterType = "Coin Segmented Wedge" Then
            lblBeta.Text = "Beta (Equiv)"
        Else
            lblBeta.Text = "Beta"
        End If

        ' A Pitot tube has no beta, so its box and caption are hidden.
        If FormVariables.MeterType <> "Pitot Tube" Then
            txtBeta.Visible = True
            lblBeta.Visible = True
        Else
            txtBeta.Visible = False
            lblBeta.Visible = False
        End If

        ' Reset UI Fluid Class specific elements
        If chkCustomFluid.Checked = False And lblViscosity.ForeColor = Color.Blue Then
            lblViscosity.ForeColor = Color.Black
            lblDensity.ForeColor = Color.Black
            lblSG.ForeColor = Color.Black
            lblZ.ForeColor = Color.Black
            lblMW.ForeColor = Color.Black
            lblHeatRatio.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Each type test is a separate If, and any object that is not a TextBox, RadioButton, CheckBox
    ''' or Label is ignored. Only text boxes have more than two visual states. Other controls only
    ''' switch between hidden and visible.
    ''' </summary>
    Private Sub UpdateUIobject(obj As Object, IOtype As IO)
        Dim t As TextBox
        Dim r As RadioButton
        Dim c As CheckBox
        Dim l As Label

        ' Textboxes have three modes
        If TypeOf obj Is TextBox Then
            t = CType(obj, TextBox)
            Select Case IOtype

                Case IO.Input
                    t.BackColor = Color.White
                    t.ReadOnly = False
                    t.Visible = True

                ' Locked and Calculated look identical on screen: greyed and read-only.
                Case IO.Locked, IO.Calculated
                    t.BackColor = Color.Gainsboro
                    t.ReadOnly = True
                    t.Visible = True

                ' BackColor and Text are left unchanged, so the box returns with its old look and
                ' value when it is shown again.
                Case IO.Hidden
                    ' Hidden is used to approximate the overlay of two
                    ' or more objects.  For example two textboxes with only
                    ' one visible. Nothing less should be used because it
                    ' makes it easier to "switch" roles.
                    t.ReadOnly = True
                    t.Visible = False

                ' Blank erases the text each time UpdateUI runs, so a value kept in a blanked box
                ' does not survive a refresh.
                Case IO.Blank
                    t.BackColor = Color.Gainsboro
                    t.ReadOnly = True
                    t.Visible = True
                    t.Text = ""
            End Select

        End If

        ' RadioButtons have two modes
        If TypeOf obj Is RadioButton Then
            r = CType(obj, RadioButton)
            Select Case IOtype

                ' Every mode except Hidden shows the control, including Blank and Locked.
                Case IO.Hidden
                    r.Visible = False

                Case Else
                    r.Visible = True
            End Select

        End If

        ' CheckBoxes have two modes
        If TypeOf obj Is CheckBox Then
            c = CType(obj, CheckBox)
            Select Case IOtype

                Case IO.Hidden
                    c.Visible = False

                Case Else
                    c.Visible = True
            End Select

        End If

        ' Labels have two modes
        If TypeOf obj Is Label Then
            l = CType(obj, Label)
            Select Case IOtype

                Case IO.Hidden
                    l.Visible = False
                Case Else
                    l.Visible = True
            End Select

        End If

    End Sub

End Class
