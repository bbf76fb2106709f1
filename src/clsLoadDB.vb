Imports System.IO
Imports System.Globalization

''' <summary>
''' Loads RenteRen.db.txt from the program folder into DB. The file holds sections: a line
''' "[Name]", a tab-separated header of field names, then tab-separated rows up to a blank line.
''' Lines outside sections are comments. A missing file, an unknown column or a bad number throws.
''' </summary>
Public Class clsLoadDB

    Private Const FileName As String = "RenteRen.db.txt"

    Public Sub Fill()
        Dim Lines() As String = File.ReadAllLines(Path.Combine(Application.StartupPath, FileName))
        Dim i As Integer = 0

        DB.PipeTable = New clsPipeTable
        Do While i < Lines.Length
            If Lines(i).StartsWith("[") Then
                Dim Section As String = Lines(i).Trim("["c, "]"c)
                Dim Head() As String = Lines(i + 1).Split(ControlChars.Tab)
                Dim Rows As New List(Of String())
                i += 2
                Do While i < Lines.Length AndAlso Lines(i) <> ""
                    Rows.Add(Lines(i).Split(ControlChars.Tab))
                    i += 1
                Loop
                LoadSection(Section, Head, Rows)
            End If
            i += 1
        Loop
    End Sub

#Region "Procedures"

    ''' <summary>
    ''' PipeTable, PipeMaterial and ScheduleList feed DB.PipeTable in that order (the PipeTable
    ''' header is its size-code array); Version sets the DB version; any other section fills the DB
    ''' array of that name.
    ''' </summary>
    Private Sub LoadSection(Section As String, Head() As String, Rows As List(Of String()))
        Select Case Section
            Case "Version"
                SetRow(GetType(DB), Nothing, Head, Rows(0))
            Case "PipeTable"
                DB.PipeTable.SizeCodeArray = Head
                For Each Row In Rows
                    DB.PipeTable.AddTableRow = Array.ConvertAll(Row, Function(s) Single.Parse(s, CultureInfo.InvariantCulture))
                Next
            Case "PipeMaterial"
                For Each Row In Rows
                    DB.PipeTable.AddMaterialProperties = SetRow(GetType(clsPipeMaterial), New clsPipeMaterial, Head, Row)
                Next
            Case "ScheduleList"
                For Each Row In Rows
                    DB.PipeTable.AddScheduleLists = SetRow(GetType(clsScheduleList), New clsScheduleList, Head, Row)
                Next
            Case Else
                Dim Field = GetType(DB).GetField(Section)
                Dim RowType As Type = Field.FieldType.GetElementType
                Dim Table As Array = Array.CreateInstance(RowType, Rows.Count)
                For r = 0 To Rows.Count - 1
                    Table.SetValue(SetRow(RowType, Activator.CreateInstance(RowType), Head, Rows(r)), r)
                Next
                Field.SetValue(Nothing, Table)
        End Select
    End Sub

    ''' <summary>
    ''' Sets each field or property named in the header from its cell and returns the object.
    ''' </summary>
    Private Function SetRow(RowType As Type, Row As Object, Head() As String, Cells() As String) As Object
        For j = 0 To Head.Length - 1
            Dim Field = RowType.GetField(Head(j))
            If Field IsNot Nothing Then
                Field.SetValue(Row, ToValue(Cells(j), Field.FieldType))
            Else
                Dim Prop = RowType.GetProperty(Head(j))
                Prop.SetValue(Row, ToValue(Cells(j), Prop.PropertyType), Nothing)
            End If
        Next
        Return Row
    End Function

    ''' <summary>
    ''' Numbers are read with the invariant culture; booleans are written 1 or 0.
    ''' </summary>
    Private Function ToValue(Cell As String, ValueType As Type) As Object
        If ValueType.IsEnum Then Return [Enum].Parse(ValueType, Cell)
        If ValueType Is GetType(Boolean) Then Return Cell = "1"
        Return Convert.ChangeType(Cell, ValueType, CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
