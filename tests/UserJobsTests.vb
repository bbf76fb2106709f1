''' <summary>
''' New, the settings kept between runs, the skin, and the key filter of the numeric boxes.
''' </summary>
Public Class UserJobsTests

    <Fact>
    Public Sub NewClearsTheJobAndKeepsMeterMediumAndUnits()
        OnUi(Sub()
                 WaterJob()
                 Dim f = Main()
                 f.txtTag.Text = "FT-101"
                 Pick(f.cboUnitsDP, "kPa")
                 ' An Other DP is typed on the default frmOtherDP, so New has to reset
                 ' OtherDP_EnteredDP to three zeros.
                 Global.RenteRen.My.MyProject.Forms.frmOtherDP.txtDP1.Text = "25"
                 ' A document is loaded so that New can be seen clearing DocumentFilePath to
                 ' Nothing.
                 f.PdfViewer1.LoadDocument("any.pdf")
                 ' The stored Z method is set to Patel-Teja, and New must load it into the Z form.
                 ' At the end the setting is set to Peng-Robinson, whatever it held before the
                 ' test.
                 Global.RenteRen.My.MySettings.Default.ZcalcType = Z_CalcMethod.Patel_Teja
                 f.BarButtonNew.PerformClick()
                 Tick(1)
                 Assert.Equal("", f.txtTag.Text)
                 Assert.Equal("", f.txtFlowNorm.Text & f.txtPressureNorm.Text & f.txtTemperatureNorm.Text)
                 Assert.Equal(-1, f.cboFluidType.SelectedIndex)
                 Assert.Equal(-1, f.cboMeterBeta.SelectedIndex)
                 Assert.Equal("", f.txtDPnorm.Text)
                 ' The F suffix makes the literals Single, so the expected array matches
                 ' OtherDP_EnteredDP element by element.
                 Assert.Equal({0.0F, 0.0F, 0.0F}, f.OtherDP_EnteredDP)
                 Assert.Null(f.PdfViewer1.DocumentFilePath)
                 Assert.Equal(Z_CalcMethod.Patel_Teja, CType(Field(f, "frmZCalcMethod"), frmZcalculationMethod).GetZcalcMethod())
                 Assert.True(f.chkGauge.Checked And Not f.chkAbsolute.Checked)
                 ' New keeps the meter type and series, the medium, the kPa chosen above and gpm.
                 Assert.Equal("Venturi|Classical (SSL)|Liquid|kPa|gpm", String.Join("|", f.cboMeterType.Text, f.cboMeterShape.Text, f.cboFluidMedium.Text, f.cboUnitsDP.Text, f.cboUnitsFlow.Text))
                 Global.RenteRen.My.MySettings.Default.ZcalcType = Z_CalcMethod.Peng_Robinson
             End Sub)
    End Sub

    <Fact>
    Public Sub ClosingStoresTheUnitChoicesAndTheNextStartRestoresThem()
        OnUi(Sub()
                 NewJob()
                 Dim f = Main()
                 Pick(f.cboFluidMedium, "Gas")
                 Pick(f.cboUnitsPressure, "kPa")
                 Pick(f.cboUnitsTemperature, "°C")
                 Pick(f.cboUnitsDP, "mbar")
                 Pick(f.cboUnitsDensity, "kg/m3")
                 Pick(f.cboUnitsViscosity, "Pa-s")
                 f.Timer1.Enabled = False
                 f.Close()
                 ' The application framework saves the settings on shutdown.
                 Global.RenteRen.My.MySettings.Default.Save()
                 Global.RenteRen.My.MySettings.Default.Reload()
                 ' With f closed, Main() returns a new form, which NotSame confirms.
                 Dim g = Main()
                 Assert.NotSame(f, g)
                 Assert.Equal("Gas|kPa|°C|mbar|kg/m3|Pa-s", String.Join("|", g.cboFluidMedium.Text, g.cboUnitsPressure.Text, g.cboUnitsTemperature.Text, g.cboUnitsDP.Text, g.cboUnitsDensity.Text, g.cboUnitsViscosity.Text))
                 ' Every list goes back to index 0, so later tests do not inherit Gas or the
                 ' metric units.
                 For Each c In {g.cboFluidMedium, g.cboUnitsPressure, g.cboUnitsTemperature, g.cboUnitsDP, g.cboUnitsDensity, g.cboUnitsViscosity}
                     c.SelectedIndex = 0
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub SkinListsTheStandardSkinsAndStoresThePick()
        OnUi(Sub()
                 Dim f = Main(), list = f.GalleryDropDown1.Menu
                 f.BarButtonItem1.PerformClick()
                 Assert.True(list.Visible)
                 Assert.Equal({"Office 2016 Colorful", "Office 2016 Dark", "Office 2013"}, list.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                 ' Picking the second item closes the list and stores "Office 2016 Dark" as
                 ' ActiveSkin.
                 list.Items(1).PerformClick()
                 Assert.False(list.Visible)
                 Assert.Equal("Office 2016 Dark", Global.RenteRen.My.MySettings.Default.ActiveSkin)
             End Sub)
    End Sub

    ''' <summary>
    ''' Types a key into a box through the key filter; returns whether the key got through.
    ''' </summary>
    Private Function Typed(ByVal box As TextBox, ByVal key As Char) As Boolean
        ' The key goes straight into ConfigureKeypress. Handled set to True means the filter
        ' blocked it.
        Dim e As New KeyPressEventArgs(key)
        Invoke(Main(), "ConfigureKeypress", box, e)
        Return Not e.Handled
    End Function

    <Fact>
    Public Sub KeyFilterAutoFillAndGaugeSwitch()
        OnUi(Sub()
                 NewJob()
                 Dim f = Main()
                 Dim box = f.txtFlowMin
                 ' On an empty box, a digit, the point, the minus sign and backspace (character 8)
                 ' all get through.
                 Assert.True(Typed(box, "7"c) And Typed(box, "."c) And Typed(box, "-"c) And Typed(box, ChrW(8)))
                 Assert.False(Typed(box, "a"c))
                 box.Text = "1.5"
                 ' Once the text is "1.5", letters and a second point are blocked, but digits
                 ' still pass.
                 Assert.False(Typed(box, "a"c) Or Typed(box, "."c))
                 Assert.True(Typed(box, "2"c))
                 ' Entering the box stores "1.5", and Escape (character 27) puts it back after it
                 ' was changed to "99".
                 Invoke(f, "txtBox_Enter", box, EventArgs.Empty)
                 box.Text = "99"
                 Typed(box, ChrW(27))
                 Assert.Equal("1.5", box.Text)
                 ' Pipe style 1, after one tick, lets letters into txtPipe1.
                 f.cboPipeStyle.SelectedIndex = 1
                 Tick(1)
                 Assert.True(Typed(f.txtPipe1, "a"c))
                 ' When Min loses focus, 45 is copied into Norm and Max. Setting Min to 50
                 ' afterwards, with no focus event, changes only Min.
                 Invoke(f, "txtPressureMin_GotFocus", f.txtPressureMin, EventArgs.Empty)
                 f.txtPressureMin.Text = "45"
                 Invoke(f, "txtPressureMin_LostFocus", f.txtPressureMin, EventArgs.Empty)
                 f.txtPressureMin.Text = "50"
                 Assert.Equal("50|45|45", f.txtPressureMin.Text & "|" & f.txtPressureNorm.Text & "|" & f.txtPressureMax.Text)
                 ' Clicking Absolute clears Gauge. Clicking Absolute again while it is unchecked
                 ' leaves it checked.
                 f.chkAbsolute.Checked = True
                 Invoke(f, "chkAbsolute_Click", f.chkAbsolute, EventArgs.Empty)
                 Assert.False(f.chkGauge.Checked)
                 f.chkAbsolute.Checked = False
                 Invoke(f, "chkAbsolute_Click", f.chkAbsolute, EventArgs.Empty)
                 Assert.True(f.chkAbsolute.Checked)
             End Sub)
    End Sub

End Class
