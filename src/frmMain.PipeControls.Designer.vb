Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon


Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents txtZmax As TextBox
    Friend WithEvents lblMW As Label
    Friend WithEvents txtSpgNorm As TextBox
    Friend WithEvents lblHeatRatio As Label
    Friend WithEvents txtSpgMin As TextBox
    Friend WithEvents chkCustomFluid As CheckBox
    Friend WithEvents txtSpgMax As TextBox
    Friend WithEvents rdoDensity As RadioButton
    Friend WithEvents txtDensityNorm As TextBox
    Friend WithEvents rdoSG As RadioButton
    Friend WithEvents txtDensityMin As TextBox
    Friend WithEvents btnClear As Button
    Friend WithEvents txtDensityMax As TextBox
    Friend WithEvents rdoMW As RadioButton
    Friend WithEvents txtViscosityNorm As TextBox
    Friend WithEvents txtViscosityMin As TextBox
    Friend WithEvents txtViscosityMax As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label41 As Label
    Friend WithEvents txtQuote As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents txtWork As TextBox
    Friend WithEvents txtTag As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtHoverText3 As TextBox
    Friend WithEvents lblIDunits As Label
    Friend WithEvents txtHoverText2 As TextBox
    Friend WithEvents btnPrimaryMaterialCustom As Button
    Friend WithEvents txtHoverText As TextBox
    Friend WithEvents btnMaterialCustom As Button
    Friend WithEvents lblElementMaterial As Label
    Friend WithEvents txtPipe1 As TextBox
    Friend WithEvents txtPipe2 As TextBox
    Friend WithEvents txtPipe3 As TextBox
    Friend WithEvents lblID As Label
    Friend WithEvents lblPipe3 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents cboPipeSchedule As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents cboPipeSize As ComboBox
    Friend WithEvents lblPipe2 As Label
    Friend WithEvents cboPipeUnits As ComboBox
    Friend WithEvents lblPipe1 As Label
    Friend WithEvents cboPipeStyle As ComboBox
    Friend WithEvents lblPrimaryMaterial As Label
    Friend WithEvents cboPipeMaterial As ComboBox
    Friend WithEvents cboPrimaryMaterial As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtCustomBeta As TextBox
    Friend WithEvents lblMeterSupport As Label
    Friend WithEvents lblMeterBeta As Label
    Friend WithEvents cboMeterSupport As ComboBox
End Class
