''' <summary>
''' The dialogs that feed the live calculation: Other DP and the custom material.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' The water job's Norm flow is taken as 200, so each typed DP should give C·√DP. The dialog is
    ''' opened as a default instance on the forms' thread and closed at the end, so later tests
    ''' start without it.
    ''' </summary>
    <Fact>
    Public Sub OtherDPsGiveTheirFlowsAndAWarningLine()
        OnUi(Sub()
                 WaterJob()
                 Dim f = Main()
                 Dim d = Global.RenteRen.My.MyProject.Forms.frmOtherDP
                 d.Show()
                 d.txtDP1.Text = "50"
                 d.txtDP2.Text = "100"
                 d.rdoNorm.Checked = True
                 ' With Norm chosen and the PDF box checked, the test expects the warnings box to
                 ' carry a line naming the first DP.
                 d.chkDisplayInPDF.Checked = True
                 Tick()
                 ' Flow = C·√DP with C = Qnorm / √DPnorm.
                 Dim c = 200 / Math.Sqrt(Value(f.txtDPnorm))
                 Assert.InRange(CDbl(d.txtFlow1.Text), c * Math.Sqrt(50) * 0.99, c * Math.Sqrt(50) * 1.01)
                 ' DP2 is 100, so its flow is C·√100 = 10·C.
                 Assert.InRange(CDbl(d.txtFlow2.Text), c * 10 * 0.99, c * 10 * 1.01)
                 Assert.Contains("Other DP at 50", f.txtWarnings.Text)
                 d.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub CustomMaterialThermalExpansionReachesTheCalculation()
        OnUi(Sub()
                 WaterJob()
                 Dim f = Main()
                 ' Material is picked first because the schedule and size lists hang on it.
                 ' "Other" shows the custom material button.
                 Pick(f.cboPipeMaterial, "Other")
                 Pick(f.cboPipeSchedule, "40S")
                 Pick(f.cboPipeSize, "4")
                 Assert.True(f.btnMaterialCustom.Visible)
                 f.OtherMaterialPipe.txtDescription.Text = "Duplex 2205"
                 f.OtherMaterialPipe.txtThermalExpansion.Text = "7.2"
                 Tick()
                 Assert.Equal("Duplex 2205", FormVariables.CustomPIPE_MaterialDescription)
                 Assert.Equal(7.2F, FormVariables.CustomPIPE_MaterialThermalExpFactor)
                 ' Tab 1's title counts the messages. Zero means a typed factor raises none.
                 Assert.Equal("Messages (0)", f.TabControl1.TabPages(1).Text)
                 f.OtherMaterialPipe.txtThermalExpansion.Text = ""
                 Tick()
                 ' An empty factor must raise a message on the next tick.
                 Assert.Contains("No thermal expansion factor has been entered", f.txtMessages.Text)
             End Sub)
    End Sub

End Class
