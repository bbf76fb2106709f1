''' <summary>
''' Description and thermal expansion factor of an "Other" material. frmMain keeps one instance for
''' the pipe and one for the primary; ReadForm reads both text boxes on every tick and
''' Check4PDFread fills them from a report. Closing a dialog only hides it, so the entries stay.
''' A factor of 0 (or no entry) means the default material is used.
''' </summary>
Public Class frmOtherMaterial

#Region "Properties"

    ''' <summary>
    ''' Set True by the caller before ShowDialog; chooses the caption.
    ''' </summary>
    Public Property PipeMaterial As Boolean
    Public Property PrimaryMaterial As Boolean

#End Region

    Private Sub frmOtherMaterial_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If PipeMaterial Then
            Text = "Pipe Material - Other"
        ElseIf PrimaryMaterial Then
            Text = "Primary Material - Other"
        End If
    End Sub

End Class
