<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZcalculationMethod
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rdoPeng_Robinson = New System.Windows.Forms.RadioButton()
        Me.rdoPeng_Robinson_Gassem = New System.Windows.Forms.RadioButton()
        Me.rdoRedlich_Kwong = New System.Windows.Forms.RadioButton()
        Me.rdoSoave_Redlich_Kwong = New System.Windows.Forms.RadioButton()
        Me.rdoAPI_SRK = New System.Windows.Forms.RadioButton()
        Me.rdoPatel_Teja = New System.Windows.Forms.RadioButton()
        Me.rdoEsmaeilzadeh_Roshanfekr = New System.Windows.Forms.RadioButton()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.lblZdefault = New System.Windows.Forms.Label()
        Me.btnSetDefault = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rdoPeng_Robinson
        '
        Me.rdoPeng_Robinson.AutoSize = True
        Me.rdoPeng_Robinson.Checked = True
        Me.rdoPeng_Robinson.Location = New System.Drawing.Point(12, 12)
        Me.rdoPeng_Robinson.Name = "rdoPeng_Robinson"
        Me.rdoPeng_Robinson.Text = "Peng-Robinson"
        '
        'rdoPeng_Robinson_Gassem
        '
        Me.rdoPeng_Robinson_Gassem.AutoSize = True
        Me.rdoPeng_Robinson_Gassem.Location = New System.Drawing.Point(12, 38)
        Me.rdoPeng_Robinson_Gassem.Name = "rdoPeng_Robinson_Gassem"
        Me.rdoPeng_Robinson_Gassem.Text = "Peng-Robinson-Gasem"
        '
        'rdoRedlich_Kwong
        '
        Me.rdoRedlich_Kwong.AutoSize = True
        Me.rdoRedlich_Kwong.Location = New System.Drawing.Point(12, 64)
        Me.rdoRedlich_Kwong.Name = "rdoRedlich_Kwong"
        Me.rdoRedlich_Kwong.Text = "Redlich-Kwong"
        '
        'rdoSoave_Redlich_Kwong
        '
        Me.rdoSoave_Redlich_Kwong.AutoSize = True
        Me.rdoSoave_Redlich_Kwong.Location = New System.Drawing.Point(12, 90)
        Me.rdoSoave_Redlich_Kwong.Name = "rdoSoave_Redlich_Kwong"
        Me.rdoSoave_Redlich_Kwong.Text = "Soave-Redlich-Kwong"
        '
        'rdoAPI_SRK
        '
        Me.rdoAPI_SRK.AutoSize = True
        Me.rdoAPI_SRK.Location = New System.Drawing.Point(12, 116)
        Me.rdoAPI_SRK.Name = "rdoAPI_SRK"
        Me.rdoAPI_SRK.Text = "API SRK"
        '
        'rdoPatel_Teja
        '
        Me.rdoPatel_Teja.AutoSize = True
        Me.rdoPatel_Teja.Location = New System.Drawing.Point(12, 142)
        Me.rdoPatel_Teja.Name = "rdoPatel_Teja"
        Me.rdoPatel_Teja.Text = "Patel-Teja"
        '
        'rdoEsmaeilzadeh_Roshanfekr
        '
        Me.rdoEsmaeilzadeh_Roshanfekr.AutoSize = True
        Me.rdoEsmaeilzadeh_Roshanfekr.Location = New System.Drawing.Point(12, 168)
        Me.rdoEsmaeilzadeh_Roshanfekr.Name = "rdoEsmaeilzadeh_Roshanfekr"
        Me.rdoEsmaeilzadeh_Roshanfekr.Text = "Esmaeilzadeh-Roshanfekr"
        '
        'lblDefault
        '
        Me.lblDefault.AutoSize = True
        Me.lblDefault.Location = New System.Drawing.Point(12, 200)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Text = "Default:"
        '
        'lblZdefault
        '
        Me.lblZdefault.AutoSize = True
        Me.lblZdefault.Location = New System.Drawing.Point(72, 200)
        Me.lblZdefault.Name = "lblZdefault"
        '
        'btnSetDefault
        '
        Me.btnSetDefault.Location = New System.Drawing.Point(12, 228)
        Me.btnSetDefault.Name = "btnSetDefault"
        Me.btnSetDefault.Size = New System.Drawing.Size(120, 27)
        Me.btnSetDefault.Text = "Set as Default"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(163, 228)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.Text = "Close"
        '
        'frmZcalculationMethod
        '
        Me.ClientSize = New System.Drawing.Size(250, 267)
        Me.Controls.Add(Me.rdoPeng_Robinson)
        Me.Controls.Add(Me.rdoPeng_Robinson_Gassem)
        Me.Controls.Add(Me.rdoRedlich_Kwong)
        Me.Controls.Add(Me.rdoSoave_Redlich_Kwong)
        Me.Controls.Add(Me.rdoAPI_SRK)
        Me.Controls.Add(Me.rdoPatel_Teja)
        Me.Controls.Add(Me.rdoEsmaeilzadeh_Roshanfekr)
        Me.Controls.Add(Me.lblDefault)
        Me.Controls.Add(Me.lblZdefault)
        Me.Controls.Add(Me.btnSetDefault)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZcalculationMethod"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compressibility (Z) Method"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rdoPeng_Robinson As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPeng_Robinson_Gassem As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRedlich_Kwong As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSoave_Redlich_Kwong As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAPI_SRK As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPatel_Teja As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEsmaeilzadeh_Roshanfekr As System.Windows.Forms.RadioButton
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents lblZdefault As System.Windows.Forms.Label
    Friend WithEvents btnSetDefault As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
