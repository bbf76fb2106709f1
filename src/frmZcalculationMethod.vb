''' <summary>
''' Chooses the equation of state for Z (gas). frmMain keeps one instance (frmZCalcMethod), shows
''' it modeless and reads GetZcalcMethod on every tick, so closing only hides it. The saved
''' default (My.Settings.ZcalcType) is set here and restored by NewCalc.
''' </summary>
Public Class frmZcalculationMethod

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' NewCalc does not run at start, so the first calculation starts on the saved default too.
        Dim SavedMethod As Z_CalcMethod = My.Settings.ZcalcType
        lblZdefault.Text = SavedMethod.ToString
        If SavedMethod >= 0 And SavedMethod < Methods.Length Then Methods()(SavedMethod).Checked = True

    End Sub

    ''' <summary>
    ''' The radio buttons in Z_CalcMethod order, so a method's value is its index.
    ''' </summary>
    Private Function Methods() As RadioButton()
        Return {rdoPeng_Robinson, rdoPeng_Robinson_Gassem, rdoRedlich_Kwong, rdoSoave_Redlich_Kwong, rdoAPI_SRK, rdoPatel_Teja, rdoEsmaeilzadeh_Roshanfekr}
    End Function

    ''' <summary>
    ''' The checked method; Peng-Robinson when none is checked.
    ''' </summary>
    Public Function GetZcalcMethod() As Z_CalcMethod
        Return Math.Max(0, Array.FindIndex(Methods(), Function(r) r.Checked))
    End Function

    ''' <summary>
    ''' The checked method becomes the default that NewCalc restores.
    ''' </summary>
    Private Sub btnSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDefault.Click
        My.Settings.ZcalcType = GetZcalcMethod()
        lblZdefault.Text = GetZcalcMethod().ToString
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Hide()
    End Sub

    Private Sub frmZcalculationMethod_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
