<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOtherDP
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
        Me.lblDP = New System.Windows.Forms.Label()
        Me.lblFlow = New System.Windows.Forms.Label()
        Me.txtDP1 = New System.Windows.Forms.TextBox()
        Me.txtFlow1 = New System.Windows.Forms.TextBox()
        Me.txtDP2 = New System.Windows.Forms.TextBox()
        Me.txtFlow2 = New System.Windows.Forms.TextBox()
        Me.txtDP3 = New System.Windows.Forms.TextBox()
        Me.txtFlow3 = New System.Windows.Forms.TextBox()
        Me.lblCondition = New System.Windows.Forms.Label()
        Me.rdoMin = New System.Windows.Forms.RadioButton()
        Me.rdoNorm = New System.Windows.Forms.RadioButton()
        Me.rdoMax = New System.Windows.Forms.RadioButton()
        Me.chkDisplayInPDF = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDP
        '
        Me.lblDP.AutoSize = True
        Me.lblDP.Location = New System.Drawing.Point(12, 10)
        Me.lblDP.Name = "lblDP"
        Me.lblDP.Text = "Other DP"
        '
        'lblFlow
        '
        Me.lblFlow.AutoSize = True
        Me.lblFlow.Location = New System.Drawing.Point(140, 10)
        Me.lblFlow.Name = "lblFlow"
        Me.lblFlow.Text = "Flow"
        '
        'txtDP1
        '
        Me.txtDP1.Location = New System.Drawing.Point(12, 32)
        Me.txtDP1.Name = "txtDP1"
        Me.txtDP1.Size = New System.Drawing.Size(120, 23)
        Me.txtDP1.Text = "0"
        '
        'txtFlow1
        '
        Me.txtFlow1.Location = New System.Drawing.Point(140, 32)
        Me.txtFlow1.Name = "txtFlow1"
        Me.txtFlow1.ReadOnly = True
        Me.txtFlow1.Size = New System.Drawing.Size(120, 23)
        Me.txtFlow1.TabStop = False
        '
        'txtDP2
        '
        Me.txtDP2.Location = New System.Drawing.Point(12, 61)
        Me.txtDP2.Name = "txtDP2"
        Me.txtDP2.Size = New System.Drawing.Size(120, 23)
        Me.txtDP2.Text = "0"
        '
        'txtFlow2
        '
        Me.txtFlow2.Location = New System.Drawing.Point(140, 61)
        Me.txtFlow2.Name = "txtFlow2"
        Me.txtFlow2.ReadOnly = True
        Me.txtFlow2.Size = New System.Drawing.Size(120, 23)
        Me.txtFlow2.TabStop = False
        '
        'txtDP3
        '
        Me.txtDP3.Location = New System.Drawing.Point(12, 90)
        Me.txtDP3.Name = "txtDP3"
        Me.txtDP3.Size = New System.Drawing.Size(120, 23)
        Me.txtDP3.Text = "0"
        '
        'txtFlow3
        '
        Me.txtFlow3.Location = New System.Drawing.Point(140, 90)
        Me.txtFlow3.Name = "txtFlow3"
        Me.txtFlow3.ReadOnly = True
        Me.txtFlow3.Size = New System.Drawing.Size(120, 23)
        Me.txtFlow3.TabStop = False
        '
        'lblCondition
        '
        Me.lblCondition.Location = New System.Drawing.Point(12, 120)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(248, 36)
        Me.lblCondition.Visible = False
        '
        'rdoMin
        '
        Me.rdoMin.Location = New System.Drawing.Point(12, 160)
        Me.rdoMin.Name = "rdoMin"
        Me.rdoMin.Size = New System.Drawing.Size(72, 24)
        Me.rdoMin.Text = "Min"
        '
        'rdoNorm
        '
        Me.rdoNorm.Checked = True
        Me.rdoNorm.Location = New System.Drawing.Point(90, 160)
        Me.rdoNorm.Name = "rdoNorm"
        Me.rdoNorm.Size = New System.Drawing.Size(72, 24)
        Me.rdoNorm.Text = "Norm"
        '
        'rdoMax
        '
        Me.rdoMax.Location = New System.Drawing.Point(180, 160)
        Me.rdoMax.Name = "rdoMax"
        Me.rdoMax.Size = New System.Drawing.Size(72, 24)
        Me.rdoMax.Text = "Max"
        '
        'chkDisplayInPDF
        '
        Me.chkDisplayInPDF.AutoSize = True
        Me.chkDisplayInPDF.Location = New System.Drawing.Point(12, 190)
        Me.chkDisplayInPDF.Name = "chkDisplayInPDF"
        Me.chkDisplayInPDF.Text = "Display in report"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(185, 218)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.Text = "Close"
        '
        'frmOtherDP
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(272, 257)
        Me.Controls.Add(Me.lblDP)
        Me.Controls.Add(Me.lblFlow)
        Me.Controls.Add(Me.txtDP1)
        Me.Controls.Add(Me.txtFlow1)
        Me.Controls.Add(Me.txtDP2)
        Me.Controls.Add(Me.txtFlow2)
        Me.Controls.Add(Me.txtDP3)
        Me.Controls.Add(Me.txtFlow3)
        Me.Controls.Add(Me.lblCondition)
        Me.Controls.Add(Me.rdoMin)
        Me.Controls.Add(Me.rdoNorm)
        Me.Controls.Add(Me.rdoMax)
        Me.Controls.Add(Me.chkDisplayInPDF)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOtherDP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Other Known DP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDP As System.Windows.Forms.Label
    Friend WithEvents lblFlow As System.Windows.Forms.Label
    Friend WithEvents txtDP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFlow1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFlow2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFlow3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCondition As System.Windows.Forms.Label
    Friend WithEvents rdoMin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNorm As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMax As System.Windows.Forms.RadioButton
    Friend WithEvents chkDisplayInPDF As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
