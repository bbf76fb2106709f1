Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Called by TimerRoutine before Calculate, so it shows the debug list of the previous
    ''' calculation: one tab-separated row per entry (routine, equation, condition, description,
    ''' result). Blank rows from DebugListAddSpace stay blank.
    ''' </summary>
    Private Sub ShowDebug()
        Dim DebugText As New System.Text.StringBuilder
        If Results.DebugList IsNot Nothing Then
            For Each Row As clsResults.DebugEntry In Results.DebugList
                DebugText.AppendLine(Row.Routine & vbTab & Row.EQnumber & vbTab & If(Row.FlowCondition = Condition.None, "", Row.FlowCondition.ToString) & vbTab & Row.Description & vbTab & Row.Result)
            Next
        End If
        LoadDebugForm(DebugText.ToString)
    End Sub

End Class
