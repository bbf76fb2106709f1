''' <summary>
''' Other Known DP: up to three other DPs ("0" = unused) and the condition whose C value they use.
''' While the form is visible Calculate writes the flow at each DP into txtFlow1-3 and shows
''' lblCondition. Only this form sets frmMain's OtherDP_EnteredDP, OtherDP_SelectCondition and
''' OtherDP_ShowInPDF.
''' </summary>
Public Class frmOtherDP

#Region "Write back to frmMain"

    ''' <summary>
    ''' Runs on every change, also those made by code (NewCalc, Check4PDFread) and the defaults set
    ''' in InitializeComponent, so a new default instance after NewCalc's Dispose resets frmMain's
    ''' values to what it shows. The live calculation picks them up on the next tick.
    ''' </summary>
    Private Sub OtherDP_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDP1.TextChanged, txtDP2.TextChanged, txtDP3.TextChanged, rdoMin.CheckedChanged, rdoNorm.CheckedChanged, rdoMax.CheckedChanged, chkDisplayInPDF.CheckedChanged
        frmMain.OtherDP_EnteredDP(0) = ToSingle(txtDP1.Text)
        frmMain.OtherDP_EnteredDP(1) = ToSingle(txtDP2.Text)
        frmMain.OtherDP_EnteredDP(2) = ToSingle(txtDP3.Text)
        frmMain.OtherDP_SelectCondition = SelectedCondition()
        frmMain.OtherDP_ShowInPDF = chkDisplayInPDF.Checked
        ShowCondition()
    End Sub

    ''' <summary>
    ''' Same reading as frmMain.ConvertSingle: text that is not a number counts as 0.
    ''' </summary>
    Private Function ToSingle(ByVal Value As String) As Single
        If IsNumeric(Value) Then Return CSng(Value)
        Return 0
    End Function

    ''' <summary>
    ''' "Min", "Norm" or "Max", as ReadForm and the report store it.
    ''' </summary>
    Private Function SelectedCondition() As String
        If rdoMin.Checked Then Return "Min"
        If rdoNorm.Checked Then Return "Norm"
        If rdoMax.Checked Then Return "Max"
        Return ""
    End Function

#End Region

    ''' <summary>
    ''' The units are read again each time the form opens, because they may have changed since.
    ''' </summary>
    Private Sub ShowCondition()
        lblCondition.Text = "DP in " & FormVariables.UnitsDP & ", flow in " & FormVariables.UnitsFlow & " at " & SelectedCondition() & " conditions"
    End Sub

    Private Sub frmOtherDP_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then ShowCondition()
    End Sub

End Class
