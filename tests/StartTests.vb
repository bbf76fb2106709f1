''' <summary>
''' Checks that a restart loads the data and fills the lists. The flow unit picked before Restart
''' must come back at index 9, the status bar must show the database version, and the meter types
''' must appear in their fixed order.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartLoadsTheDataAndFillsTheLists()
        OnUi(Sub()
                 Main().cboFluidMedium.SelectedIndex = 0
                 Main().cboUnitsFlow.SelectedIndex = 9
                 Dim f = Restart()
                 Assert.Contains("Database Version", f.ToolStripStatusLabel1.Text)
                 Assert.Equal(9, f.cboUnitsFlow.SelectedIndex)
                 Assert.True(f.cboUnitsPressure.Items.Count > 0 AndAlso f.cboUnitsDP.Items.Count > 0)
                 Assert.Equal({"Venturi", "Pitot Tube", "Coin Segmented Wedge", "Gemini"}, f.cboMeterType.Items.Cast(Of String).ToArray())
                 Assert.Contains("Other", f.cboPipeMaterial.Items.Cast(Of String))
             End Sub)
    End Sub

End Class
