Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblEquation As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cboBaseUnitSelection As System.Windows.Forms.ComboBox
    Friend WithEvents cboBase As System.Windows.Forms.ComboBox
    Friend WithEvents txtTemperatureMin As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowMin As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureMin As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkGauge As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbsolute As System.Windows.Forms.CheckBox
    Friend WithEvents lblBaseTemp As System.Windows.Forms.Label
    Friend WithEvents lblBasePressure As System.Windows.Forms.Label
    Friend WithEvents txtTemperatureBase As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureBase As System.Windows.Forms.TextBox
    Friend WithEvents cboUnitsTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents cboUnitsPressure As System.Windows.Forms.ComboBox
    Friend WithEvents cboUnitsFlow As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtTemperatureNorm As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFlowNorm As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureNorm As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowMax As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureMax As System.Windows.Forms.TextBox
    Friend WithEvents txtTemperatureMax As System.Windows.Forms.TextBox
    Friend WithEvents lblSGunits As System.Windows.Forms.Label
    Friend WithEvents lblViscosity As System.Windows.Forms.Label
    Friend WithEvents txtZbase As System.Windows.Forms.TextBox
    Friend WithEvents cboUnitsDensity As System.Windows.Forms.ComboBox
    Friend WithEvents txtSpgBase As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtSpecificHeatRatio As System.Windows.Forms.TextBox
    Friend WithEvents cboUnitsViscosity As System.Windows.Forms.ComboBox
    Friend WithEvents txtMW As System.Windows.Forms.TextBox
    Friend WithEvents lblDensity As System.Windows.Forms.Label
    Friend WithEvents txtZnorm As System.Windows.Forms.TextBox
    Friend WithEvents lblSG As System.Windows.Forms.Label
    Friend WithEvents txtZmin As System.Windows.Forms.TextBox
    Friend WithEvents lblZ As System.Windows.Forms.Label

End Class
