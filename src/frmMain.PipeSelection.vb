' Keeps the pipe and meter selection combo boxes on the main form consistent with each other and
' with DB.PipeTable. UpdatePipeSelection reads every combo text and compares it with the selection
' it remembered in Static locals. It returns early when nothing changed and no list is open.
' Otherwise it shows hover hints, rebuilds the schedule and nominal-size lists, switches the input
' fields between pipe, tube and duct, and shows the inside diameter it looked up. The size lists
' are filtered by a diameter range that GetLimitsD_Dropdown derives from the meter chosen in
' FormVariables and from the DB property tables.
Option Explicit On
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.Pdf

Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Data"

#End Region
#Region "Pipe/Primary Material/Meter Size List Boxes"
    ''' <summary>
    ''' Much of this routine branches on DroppedDown. While a list is open, hover hints are shown,
    ''' the list items are kept, and the Static snapshot is left alone, so browsing a list commits
    ''' nothing.
    ''' </summary>
    Public Sub UpdatePipeSelection()
#Region "Comparison Variables"
        'These variables will be used later in determining if what needs to be updated. THis helps to ensure that all the information updating
        'does not happen with every single RBtnChanged output. This will increase efficiency.
        Static PipeStyle As String = "" 'Pipe, tube, or duct
        Static PipeUnits As String = "" 'Inches or mm
        Static PipeMaterial As String = "" 'Pipe material (e.g., Steel, PVC, FRP, etc)
        Static PrimaryMaterial As String = "" 'Meter base material
        Static PipeSchedule As String = "" 'Pipe Schedule (e.g., 40S, XS, 10, etc)
        Static PipeNominalSize As String = "" 'Pipe Nominal Size (e.g., 1, 1 1/2, 1 1/4, etc)
        Static MeterBoreSize As String = "" 'Meter Bore Dimension (e.g., 1", 3', etc)
        Static MeterBeta As String = "" 'Beta ratio (e.g., 0.50, 0.822, etc)
        Static MeterShape As String = "" 'Meter bore shape (e.g., Round, Ellipse, whatever else)
        ' Both start at 0 on each call and are filled ByRef by GetLimitsD_Dropdown.
        Dim Dmin As Single
        Dim Dmax As Single
#End Region
        Dim KeepListItems As Boolean = False
        ' PipeID stays "Invalid" unless a nominal size from the current list equals
        ' cboPipeSize.Text and GetPipeID is read for it.
        Dim PipeID As String = "Invalid"
        If cboPipeMaterial.DroppedDown = True Then
            txtHoverText.Visible = True
            txtHoverText.Text = DB.PipeTable.GetHoverText(cboPipeMaterial.Text)
        Else
            txtHoverText.Visible = False
        End If
        If cboPrimaryMaterial.DroppedDown = True Then
            txtHoverText2.Visible = True
            txtHoverText2.Text = DB.PipeTable.GetHoverText(cboPrimaryMaterial.Text)
        Else
            txtHoverText2.Visible = False
        End If
        Dim arrNominalIn() As String = Nothing
        Dim arrNominalmm() As String = Nothing
        Dim EquivalentSizeCaption As String = ""
        If cboPipeSize.DroppedDown = True Then
            ' The inch and mm nominal arrays are read as parallel lists, so the conversion depends
            ' on the two arrays lining up position by position.
            arrNominalIn = DB.PipeTable.GetValidNominalArray("in")
            arrNominalmm = DB.PipeTable.GetValidNominalArray("mm")
            Dim idx As Integer
            Select Case cboPipeUnits.Text
                Case "in"
                    EquivalentSizeCaption = "Equivalent Pipe Size in Millimeters = "
                    If cboPipeSize.Text <> "" Then
                        ' For example, if the typed size sits at index 5 of the inch array, the
                        ' caption shows entry 5 of the mm array. If the text is not found, the
                        ' hover text keeps its previous value.
                        idx = Array.IndexOf(arrNominalIn, cboPipeSize.Text)
                        If idx >= 0 Then txtHoverText3.Text = EquivalentSizeCaption & arrNominalmm(idx)
                    End If
                Case "mm"
                    EquivalentSizeCaption = "Equivalent Pipe Size in Inches = "
                    If cboPipeSize.Text <> "" Then
                        idx = Array.IndexOf(arrNominalmm, cboPipeSize.Text)
                        If idx >= 0 Then txtHoverText3.Text = EquivalentSizeCaption & arrNominalIn(idx)
                    End If
            End Select
            txtHoverText3.Visible = True
            On Error Resume Next
        Else
            txtHoverText3.Visible = False
        End If
        ' While one of these lists is open, KeepListItems stays True so the lists below are not cleared
        ' and rebuilt under the user's cursor.
        If cboPipeMaterial.DroppedDown = True Or cboPipeSchedule.DroppedDown = True Or cboPipeSize.DroppedDown = True Then
            KeepListItems = True
        End If
#Region "Set Values to Be Checked"
        Dim PipeStyleValue As String = cboPipeStyle.Text
        Dim PipeUnitsValue As String = cboPipeUnits.Text
        Dim PipeMaterialValue As String = cboPipeMaterial.Text
        Dim PrimaryMaterialValue As String = cboPrimaryMaterial.Text
        Dim PipeScheduleValue As String = cboPipeSchedule.Text
        Dim MeterSizeValue As String = cboMeterSize.Text
        Dim PipeSizeValue As String = cboPipeSize.Text
        Dim MeterBetaValue As String = cboMeterBeta.Text

        Dim MeterShapeValue As String = cboMeterShape.Text
#End Region
        ' This runs before the change check. An empty size list with a schedule chosen is
        ' therefore refilled even when this call later returns early.
        If cboPipeSize.Items.Count = 0 And cboPipeSchedule.Text <> "" Then
            DB.PipeTable.Schedule = PipeScheduleValue
            Dim arrNominal() As String = DB.PipeTable.GetValidNominalArray
            'Populate pipe sizes from the pipe in the list
            If arrNominal(0) <> Nothing Then
                cboPipeSize.Items.Clear()
                GetLimitsD_Dropdown(Dmin, Dmax)
                For i = 0 To arrNominal.GetUpperBound(0)
                    ' The Dmin..Dmax filter only controls which sizes are listed. The match
                    ' against the current text checks every entry, so a size outside the range
                    ' still sets the ID.
                    If CDbl(arrNominal(i)) >= Dmin And CDbl(arrNominal(i)) <= Dmax Then cboPipeSize.Items.Add(arrNominal(i))
                    If PipeSizeValue = arrNominal(i) Then
                        cboPipeSize.Text = PipeSizeValue
                        DB.PipeTable.Nominal = PipeSizeValue
                        PipeID = CStr(DB.PipeTable.GetPipeID)
                    End If
                Next
            End If
        End If

#Region "Check if Items Have Changed from Previous"
        'If items have not changed from previous OR the user didn't change it back, then do nothing. One entire time loop happens every time an item in the
        'list is selected and then is selected again to be kept the same. The following code speeds up processing time while also reducing the # of savehistory lines
        If PipeStyleValue = PipeStyle And PipeUnitsValue = PipeUnits And PipeMaterialValue = PipeMaterial And PrimaryMaterialValue = PrimaryMaterial And PipeScheduleValue = PipeSchedule And PipeSizeValue = PipeNominalSize And MeterSizeValue = MeterBoreSize And MeterBetaValue = MeterBeta And MeterShapeValue = MeterShape Then
            ' The routine exits only when all nine values equal the snapshot and all nine lists
            ' are closed. While any list is open, it always runs on.
            If cboPipeMaterial.DroppedDown = False And cboPrimaryMaterial.DroppedDown = False And cboPipeSchedule.DroppedDown = False And cboPipeSize.DroppedDown = False And cboPipeStyle.DroppedDown = False And cboPipeUnits.DroppedDown = False And cboMeterSize.DroppedDown = False And cboMeterBeta.DroppedDown = False And cboMeterShape.DroppedDown = False Then Exit Sub
        End If
#End Region
#Region "Update Buttons"
        'Pipe Material
        If cboPipeMaterial.Text = "Other" And cboPipeMaterial.DroppedDown = False Then
            btnMaterialCustom.Visible = True
            ' This narrows the combo so that it ends 5 pixels before the custom-material button it
            ' reveals.
            cboPipeMaterial.Width = (btnMaterialCustom.Left - cboPipeMaterial.Left) - 5
        ElseIf cboPipeMaterial.DroppedDown = False Then
            btnMaterialCustom.Visible = False
            cboPipeMaterial.Width = cboPipeUnits.Width
        End If
        'Primary/mater Material
        If cboPrimaryMaterial.Text = "Other" And cboPrimaryMaterial.DroppedDown = False Then
            btnPrimaryMaterialCustom.Visible = True
            cboPrimaryMaterial.Width = (btnPrimaryMaterialCustom.Left - cboPrimaryMaterial.Left) - 5
        ElseIf cboPrimaryMaterial.DroppedDown = False Then
            btnPrimaryMaterialCustom.Visible = False
            cboPrimaryMaterial.Width = cboPipeUnits.Width
        End If
#End Region

        Select Case PipeStyleValue
            Case "Pipe"
                cboPipeSchedule.Visible = True
                cboPipeSize.Visible = True
                lblID.Visible = True
                lblIDunits.Visible = True
                txtPipe1.Text = ""
                txtPipe2.Text = ""
                txtPipe3.Text = ""
                txtPipe1.Visible = False
                txtPipe2.Visible = False
                txtPipe3.Visible = False
                lblPipe1.Text = "Schedule"
                lblPipe2.Text = "Nominal Size"
                lblPipe3.Text = "ID:"

                ' Material and the Metric flag are set on DB.PipeTable before the schedule query,
                ' just as Schedule and Nominal are set below before the size and ID queries.
                DB.PipeTable.Material = PipeMaterialValue
                'Set units to metric or imperial
                If PipeUnitsValue = "in" Then
                    DB.PipeTable.Metric = False
                Else
                    DB.PipeTable.Metric = True
                End If
                Dim arrSchedule() As String = DB.PipeTable.GetAllPipeSchedules
                ' With KeepListItems set, the schedule and size lists keep their current items and only
                ' the matching entry is acted on.
                If KeepListItems = False Then cboPipeSchedule.Items.Clear()
                For j = 0 To arrSchedule.GetUpperBound(0)
                    If KeepListItems = False Then cboPipeSchedule.Items.Add(arrSchedule(j))
                    ' Only the schedule equal to the current text rebuilds the size list. If no
                    ' schedule matches, cboPipeSize keeps its old items.
                    If PipeScheduleValue = arrSchedule(j) Then
                        DB.PipeTable.Schedule = PipeScheduleValue
                        Dim arrNominal() As String = DB.PipeTable.GetValidNominalArray
                        If KeepListItems = False Then cboPipeSize.Items.Clear()
                        'Populate pipe sizes from the pipe in the list
                        GetLimitsD_Dropdown(Dmin, Dmax)
                        For k = 0 To arrNominal.GetUpperBound(0)
                            If KeepListItems = False And CDbl(arrNominal(k)) >= Dmin And CDbl(arrNominal(k)) <= Dmax Then cboPipeSize.Items.Add(arrNominal(k))
                            If PipeSizeValue = arrNominal(k) Then
                                cboPipeSize.Text = PipeSizeValue
                                DB.PipeTable.Nominal = PipeSizeValue
                                PipeID = CStr(DB.PipeTable.GetPipeID)
                            End If
                        Next
                        ' The schedule text is written back after the lists have been rebuilt.
                        cboPipeSchedule.Text = PipeScheduleValue
                    End If
                Next
            ' No table lookup is done for tube or duct, so PipeID stays "Invalid". The ID label
            ' and its units are hidden in both cases.
            Case "Tube/Custom Pipe"
                cboPipeSchedule.Visible = False
                cboPipeSize.Visible = False
                lblID.Visible = False
                lblIDunits.Visible = False
                txtPipe3.Text = ""
                txtPipe1.Visible = True
                txtPipe2.Visible = True
                txtPipe3.Visible = False
                lblPipe1.Text = "Description"
                lblPipe2.Text = "ID"
                lblPipe3.Text = ""
            Case "Duct"
                cboPipeSchedule.Visible = False
                cboPipeSize.Visible = False
                lblID.Visible = False
                lblIDunits.Visible = False
                ' Height and Width are the entries here, and the third box, labelled Equivalent
                ' ID, is made read-only.
                txtPipe3.ReadOnly = True
                txtPipe1.Visible = True
                txtPipe2.Visible = True
                txtPipe3.Visible = True
                lblPipe1.Text = "Height"
                lblPipe2.Text = "Width"
                lblPipe3.Text = "Equivalent ID"
        End Select

        'Save History
        'If retrieving from savehistory within the update routine, then don't save history, this allows population of the update routine without interference from 
        'the save history
        If cboPipeMaterial.DroppedDown = False And cboPrimaryMaterial.DroppedDown = False And cboPipeSchedule.DroppedDown = False And cboPipeSize.DroppedDown = False Then
            ' The snapshot moves forward only while these four lists are closed. The first call
            ' after a list closes therefore sees a difference and runs the full update.
            PipeStyle = PipeStyleValue
            PipeUnits = PipeUnitsValue
            PipeMaterial = PipeMaterialValue
            PrimaryMaterial = PrimaryMaterialValue
            PipeSchedule = PipeScheduleValue
            PipeNominalSize = PipeSizeValue
            MeterBoreSize = MeterSizeValue
            MeterBeta = MeterBetaValue
            MeterShape = MeterShapeValue
        End If

        If PipeID = "Invalid" Then
            ' An unresolved ID turns red only when material, schedule and size are all filled in.
            ' A partial selection shows a blank label instead.
            If cboPipeMaterial.Text <> "" And cboPipeSchedule.Text <> "" And cboPipeSize.Text <> "" Then
                lblID.ForeColor = Color.Red
            Else
                PipeID = ""
            End If
        Else
            lblID.ForeColor = Color.Black
        End If
        lblID.Text = PipeID
        'Also update the labels next to the ID
        If cboPipeUnits.Text = "in" Then
            lblIDunits.Text = "in"
        ElseIf cboPipeUnits.Text = "mm" Then
            lblIDunits.Text = "mm"
        End If
    End Sub
    ''' <summary>
    ''' Returns through ByRef the nominal diameter range used to filter the size list. For pitot
    ''' tubes it looks this up in DB.PitotProperties by probe type and sensor-size code, and for
    ''' other meters in DB.NonPitotProperties by series name, then scales the range to mm when
    ''' needed.
    ''' </summary>
    Private Sub GetLimitsD_Dropdown(ByRef Dmin As Single, ByRef Dmax As Single)
        Dim AyrSizeLimit As Single
        ' VB treats a Nothing String and "" as equal here, so an empty series also gets the
        ' default 0 to 1000 range.
        If FormVariables.MeterSeries = Nothing Then
            Dmin = 0.00
            Dmax = 1000.00
        Else
            Select Case FormVariables.MeterType
                Case "Pitot Tube"
                    Dim Type As String = ""
                    Dim Size As String = ""
                    Select Case FormVariables.MeterSeries
                        ' The "AYR / ARYSS" series shares the ELLIPSE rows with the Ellipse series
                        ' and is told apart only by its "AYR1" or "AYR2" size code.
                        Case "Ellipse"
                            Type = "ELLIPSE"
                        Case "Round"
                            Type = "ANNULAR"
                        Case "AYR / ARYSS"
                            Type = "ELLIPSE"
                    End Select

                    ' A sensor size not listed here leaves Size empty.
                    Select Case FormVariables.MeterSensorSize
                        Case "1/2"" (12mm)"
                            Size = "s1/2"
                        Case "7/8"" (22mm)"
                            Size = "s7/8"
                        Case "1 1/4"" (32mm)"
                            If FormVariables.MeterSeries <> "AYR / ARYSS" Then
                                Size = "s1 1/4"
                            Else
                                'Deal with the AYR sensor sizes. 250mm nominal size approximated as 10 since >
                                'all the data for the bore DIA is set up on an imperial basis.
                                Select Case FormVariables.PipeUnits
                                    Case "in"
                                        AyrSizeLimit = 10.00
                                    Case "mm"
                                        AyrSizeLimit = 250.00
                                End Select
                                Size = "AYR1"
                                If FormVariables.PipeNominalSize <> "" Then
                                    If CSng(FormVariables.PipeNominalSize) > AyrSizeLimit Then Size = "AYR2"
                                End If
                            End If
                        Case "2 1/4"" (57mm)"
                            Size = "s2 1/4"
                        Case "5/16"" (8mm)"
                            Size = "s5/16"
                        Case "3/8"" (9mm)"
                            Size = "s3/8"
                        Case "1"" (25mm)"
                            Size = "s1"
                    End Select

                    ' The first row whose Type and Size both match wins. If no row matches, or the
                    ' table is Nothing, Dmin and Dmax keep the values the caller passed in.
                    If DB.PitotProperties Is Nothing = False Then
                        For i = 0 To DB.PitotProperties.GetUpperBound(0)
                            If Type = DB.PitotProperties(i).Type And Size = DB.PitotProperties(i).Size Then
                                Dmin = DB.PitotProperties(i).Dmin_Dropdown
                                Dmax = DB.PitotProperties(i).Dmax_Dropdown
                                Exit For
                            End If
                        Next
                    End If
                Case Else
                    Dim Name As String = ""
                    Select Case FormVariables.MeterSeries
                        Case "Low Loss (V/LPL)"
                            Name = "LPL"
                        Case "Classical (SSL)"
                            Name = "SSL"
                        Case "Nozzle (SSM)"
                            Name = "SSM"
                        ' "Standard" and "Remote Seals" both map to the COIN row.
                        Case "Standard"
                            Name = "COIN"
                        Case "Remote Seals"
                            Name = "COIN"
                        Case "CV"
                            Name = "CV"
                        Case "V-Brass"
                            Name = "V Brass"
                        Case "Gemini"
                            Name = "Gemini"
                    End Select
                    ' Series names not listed above leave Name empty, and the lookup then uses the
                    ' first row whose Name equals that value.
                    If DB.NonPitotProperties Is Nothing = False Then
                        For i = 0 To DB.NonPitotProperties.GetUpperBound(0)
                            If DB.NonPitotProperties(i).Name = Name Then
                                Dmin = DB.NonPitotProperties(i).Limit_Dmin_Dropdown
                                Dmax = DB.NonPitotProperties(i).Limit_Dmax_Dropdown
                                Exit For
                            End If
                        Next
                    End If
            End Select
        End If
        ' The table limits are treated as inches. For example, 2 and 24 become 50.8 and 609.6 mm,
        ' and the 1000 default becomes 25400. This step reads cboPipeUnits.Text, while the AYR
        ' branch reads FormVariables.PipeUnits.
        If cboPipeUnits.Text = "mm" Then
            Dmin = Dmin * 25.4
            Dmax = Dmax * 25.4
        End If
    End Sub
#Region "Meter Control Selection Changes"
    ''' <summary>
    ''' Only a Yes answer calls NewCalc. Answering No leaves every input as it was.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iResponse As Integer
        iResponse = MsgBox("Do you wish to clear all input values?", MsgBoxStyle.YesNo, "Please Confirm")
        If iResponse = vbYes Then
            NewCalc()
        End If
    End Sub
#End Region
#End Region
End Class
