''' <summary>
''' One pipe schedule of clsPipeTable: Name is the list text, ListCode the material IDcode it
''' belongs to, and SizeCode the size code of its inside-diameter column.
''' </summary>
Public Class clsScheduleList
    Public Name, ListCode As String, SizeCode, FileID As Integer
End Class
