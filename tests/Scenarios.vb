''' <summary>
''' Fills the calculator as a user does for the worked cases of the jobs, starting from New.
''' </summary>
Friend Module Scenarios

    Public Sub NewJob()
        Main().BarButtonNew.PerformClick()
        Tick(1)
    End Sub

    Public Sub Meter(ByVal type As String, ByVal series As String, ByVal betaOrSize As String)
        Dim f = Main()
        Pick(f.cboMeterType, type)
        Pick(f.cboMeterShape, series)
        Tick(1)
        Pick(If(f.cboMeterSize.Visible, f.cboMeterSize, f.cboMeterBeta), betaOrSize)
    End Sub

    Public Sub Pipe(ByVal material As String, ByVal schedule As String, ByVal size As String)
        Dim f = Main()
        Pick(f.cboPipeStyle, "Pipe")
        Pick(f.cboPipeUnits, "in")
        Pick(f.cboPipeMaterial, material)
        Pick(f.cboPrimaryMaterial, material)
        Pick(f.cboPipeSchedule, schedule)
        Pick(f.cboPipeSize, size)
    End Sub

    Public Sub Fluid(ByVal medium As String, ByVal type As String)
        Dim f = Main()
        Pick(f.cboFluidMedium, medium)
        Pick(f.cboFluidType, type)
    End Sub

    ''' <summary>
    ''' Flow, pressure and temperature for Min, Norm and Max; pressure in gauge.
    ''' </summary>
    Public Sub Conditions(ByVal flowUnit As String, ByVal flow() As String, ByVal pressure() As String, ByVal temperature() As String)
        Dim f = Main()
        Pick(f.cboUnitsFlow, flowUnit)
        f.chkGauge.Checked = True
        Invoke(f, "chkGauge_Click", f.chkGauge, EventArgs.Empty)
        f.txtFlowMin.Text = flow(0) : f.txtFlowNorm.Text = flow(1) : f.txtFlowMax.Text = flow(2)
        f.txtPressureMin.Text = pressure(0) : f.txtPressureNorm.Text = pressure(1) : f.txtPressureMax.Text = pressure(2)
        If temperature IsNot Nothing Then
            f.txtTemperatureMin.Text = temperature(0) : f.txtTemperatureNorm.Text = temperature(1) : f.txtTemperatureMax.Text = temperature(2)
        End If
        Tick()
    End Sub

    ''' <summary>
    ''' The water job: water through a classical venturi, 0.49, 4 inch schedule 40 carbon steel, 100 psig,
    ''' 60 °F, 100 / 200 / 300 US gpm.
    ''' </summary>
    Public Sub WaterJob()
        NewJob()
        Fluid("Liquid", "Water")
        Meter("Venturi", "Classical (SSL)", "0.49 (SSL-2)")
        Pipe("Carbon Steel", "40", "4")
        Conditions("gpm", {"100", "200", "300"}, {"100", "100", "100"}, {"60", "60", "60"})
    End Sub

    Public Function Value(ByVal box As TextBox) As Double
        Return CDbl(box.Text)
    End Function

End Module
