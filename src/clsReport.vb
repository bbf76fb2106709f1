' Fills an equation-specific PDF form template with the current sizing inputs and results, then
' saves it to a chosen path or to a temp file that is shown in the main window's viewers. It also
' reads such a report back into the main form's PDFvalues. All field writes go through SetField
' and all field reads through GetField. A field's caption, when present, mostly carries the
' machine form (a drop-down ID, a table file ID or the raw number), while its value carries the
' display text. ReadPDF first snapshots the raw fields into frmMain.PDFvariables, and a later
' PopulatePDF call with Compare set checks each written field against that snapshot through
' CompareField to decide its highlight. GetDropDownID/GetDropDownText and GetFileID/GetFileIDtext
' are paired encoders and decoders, so a code written by one must be readable by the other.
Imports System.IO


''' <summary>
''' Keeps only three fields of its own; everything else it reads or writes is shared program state:
''' FormVariables, Results, PipeTable, the fluid and unit parameter tables, and frmMain with its
''' viewers, PDFvalues and PDFvariables.
''' </summary>
Public Class clsReport

    ''' <summary>
    ''' The single clsPDF instance that both directions work on. SetField, GetField and ReadPDF's
    ''' FieldExists check all act on whichever document it last loaded, so a ReadPDF load replaces
    ''' the template PopulatePDF was filling, and the reverse.
    ''' </summary>
    Dim PDF As New clsPDF
    ''' <summary>
    ''' Set at the start of PopulatePDF to True when ClosePDFs returns anything other than 0.
    ''' </summary>
    Dim AnyPdfClosed As Boolean
    ''' <summary>
    ''' Copied from PopulatePDF's Compare argument before any field is written, and read by SetField
    ''' on every write. It keeps its last value between calls, and ReadPDF does not change it.
    ''' </summary>
    Dim ComparePDFs As Boolean = False

#Region "Generate New PDF Report (Fill Form Fields)"

    ''' <summary>
    ''' FilePath is either the literal "Temp.pdf", meaning a preview rendered into the main window,
    ''' or a full save path. The steps run in a fixed order: close open documents, pick the output
    ''' path, find the equation number, make sure ReportsFilePath exists, load the template, write
    ''' every field, lock the form, save, then show the preview or confirm the save. When Compare is
    ''' True, frmMain.PDFvariables must already hold a ReadPDF snapshot, because SetField compares
    ''' against it.
    ''' </summary>
    Public Sub PopulatePDF(ByVal FilePath As String, Optional ByVal Compare As Boolean = False)
        ' Holds hl over hw times 100. Norm is tried first, then Max and Min when the ratio comes
        ' out NaN.
        Dim PressureLossPercent As Single
        Dim IsPreview As Boolean = False

        ' Two preview targets live in ReportsFilePath. A compare preview is saved as Temp2.pdf and
        ' a normal preview as Temp.pdf, so both files can be on disk at once for the main and
        ' right viewers.
        Dim TempFilePath2 As String = ReportsFilePath & "Temp2.pdf"
        Dim TempFilePath As String = ReportsFilePath & "Temp.pdf"

        'ComparePDFs will allow numbers to be highlighted in a different color if they differ in value from another PDF file.
        ComparePDFs = Compare

        Dim EquationNumber As Integer

        'Close existing PDF's
        AnyPdfClosed = (PDF.ClosePDFs <> 0)

        ' Both viewers release their documents before the temp files are regenerated; a save also
        ' closes the left viewer in the branch below.
        frmMain.PdfViewer1.CloseDocument()
        frmMain.PdfViewerRight.CloseDocument()

        Dim HeaderFileName As String = ""
        Dim iSlash As Integer

        ' The literal "Temp.pdf" is a preview marker, not a real path. Any other text is treated
        ' as a full save path, and its file name goes into the header.
        If FilePath <> "Temp.pdf" Then    'Upon SaveAs - directly open the PDF file using it's own window
            ' Takes the text after the last backslash. For "C:\R\job.pdf", LastIndexOf gives 4 and
            ' iSlash becomes 5, so Mid(path, 6, 12 - 5) returns "job.pdf" and the header part
            ' becomes "job.pdf  -  ". A path with no backslash gives iSlash 0 and keeps the whole
            ' string.
            iSlash = FilePath.LastIndexOf("\") + 1
            HeaderFileName = Mid(FilePath, iSlash + 1, FilePath.Length - iSlash) & "  -  "
            IsPreview = False

            frmMain.PdfViewerLeft.CloseDocument()

        Else                            'Upon Show Report - load report into main window
            ' The marker is replaced with a real path in ReportsFilePath. A compare preview goes
            ' to Temp2.pdf so it does not overwrite the Temp.pdf document that the main viewer
            ' loads.
            If Compare = True Then FilePath = TempFilePath2 Else FilePath = TempFilePath
            IsPreview = True
        End If

        ' The equation number picks the template file Equation<n>.pdf. It also decides below
        ' whether the Y and FS rows are filled.
        EquationNumber = FindEquation()                                                                       'Find which equation #

        ' The reports folder is created on first use. If MkDir fails, the method shows the error
        ' and returns before the Try below, so nothing is loaded or written.
        If Not Directory.Exists(ReportsFilePath) Then
            Try
                MkDir(ReportsFilePath)
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & "Cannot create the following directory:  " & ReportsFilePath & " and therefore, cannot view PDF.", MsgBoxStyle.Critical)
                Exit Sub
            End Try
        End If

        Try
            ' The template path is built from the startup folder; for example, equation 6 gives
            ' ...\Templates\Equation6.pdf. A template file has to exist for each number
            ' FindEquation can return, or the load check below stops the report.
            Dim PDF_templateFilePath As String = Application.StartupPath & "\Templates\Equation" & EquationNumber & ".pdf"

            ' A zero from the clsPDF default property called with the template path counts as a
            ' failed load. Exit Try then skips all field writes and the save but still runs the
            ' Finally.
            If PDF(PDF_templateFilePath) = 0 Then
                MsgBox("Error Loading PDF Template.  Please make sure the Template exists and is not open in this or another application.", MsgBoxStyle.Exclamation) : Exit Try
            End If

            ' Inside this block every unqualified .Member reads FormVariables, while Results,
            ' PipeTable and frmMain are read directly.
            With FormVariables
                Dim MeterNumber As String
                ' MeterNumber is the model code shown in a Model Number slot. For the Venturi
                ' branch a known beta label is cut down to the code in its parentheses: "0.49
                ' (SSL-2)" becomes "SSL-2" and "(V-20)" becomes "V-20". The dash labels pass
                ' through, and any other beta text is used as it stands. The segmented wedge type
                ' uses its beta text, and every other type gets "".
                Select Case .MeterType
                    Case "Venturi", "Gemini"
                        Select Case .MeterBeta
                            Case "(V-10)" : MeterNumber = "V-10"
                            Case "(V-20)" : MeterNumber = "V-20"
                            Case "(V-38)" : MeterNumber = "V-38"
                            Case "(V-65)" : MeterNumber = "V-65"
                            Case "0.35 (SSL-1)" : MeterNumber = "SSL-1"
                            Case "0.49 (SSL-2)" : MeterNumber = "SSL-2"
                            Case "0.63 (SSL-3)" : MeterNumber = "SSL-3"
                            Case "0.75 (SSL-4)" : MeterNumber = "SSL-4"
                            Case "0.35 (SSM-1)" : MeterNumber = "SSM-1"
                            Case "0.49 (SSM-2)" : MeterNumber = "SSM-2"
                            Case "0.63 (SSM-3)" : MeterNumber = "SSM-3"
                            Case "0.75 (SSM-4)" : MeterNumber = "SSM-4"
                            Case "-4" : MeterNumber = "-4"
                            Case "-5" : MeterNumber = "-5"
                            Case "-6" : MeterNumber = "-6"
                            Case "-7" : MeterNumber = "-7"
                            Case "-8" : MeterNumber = "-8"
                            Case Else : MeterNumber = FormVariables.MeterBeta
                        End Select
                    Case "Coin Segmented Wedge"
                        MeterNumber = FormVariables.MeterBeta

                    Case Else
                        MeterNumber = ""

                End Select

                ' The header reads "by <user>  -  ", then the saved file name with its separator
                ' (empty for previews), then today's date with the full month name, the day and
                ' the four-digit year.
                Dim headerCaption As String = "by " & My.Settings.UserName & "  -  "

                ' The version text is "Version " followed by the product version and the two
                ' database numbers, all joined with dots. ReadPDF splits this text on dots to
                ' recover both version pairs, so its layout has to stay as it is.
                SetField("Version", "Version " & Application.ProductVersion & "." & VersionMajor & "." & VersionMinor)
                SetField("Header", headerCaption & HeaderFileName & Format(Now, "MMMM d, yyyy"))
                ' General.0 to General.2 are plain text with no caption, so GetField reads them
                ' back as the value itself.
                SetField("General.0", .QuoteNum)
                SetField("General.1", .WorkNum)
                SetField("General.2", .TagNum)
                ' The caption carries the code and the value the display text. Medium "Gas" is
                ' written as value "Gas" with caption "1"; on import GetField returns "1", which
                ' GetDropDownText turns back into "Gas". The fluid type uses a file ID from the
                ' loaded property tables instead of a drop-down ID.
                SetField("General.3", .FluidMedium, GetDropDownID(.FluidMedium))
                SetField("General.4", .FluidType, GetFileID(.FluidType))
                ' The label text is copied from the main form's label so the report shows the same
                ' wording the user saw; only the text is stored.
                SetField("GeneralLabel.5", frmMain.lblFluidName.Text & ":")
                SetField("General.5", .FluidName)

                ' General.6 is written only for calibrated calculations; in all other cases these
                ' two fields are not written at all.
                If .CalibratedCalc = True Then
                    SetField("GeneralLabel.6", "Calculation Type:")
                    SetField("General.6", "Calibrated")
                End If

                ' Two types get a shorter visible name, but the caption is still the drop-down ID
                ' of the full type name, so ReadPDF restores the full name from the caption. For
                ' example, the exact-sizing type shows "Venturi Exact Size" with caption "4".
                Select Case .MeterType
                    Case "Coin Segmented Wedge" : SetField("Meter.0", "Coin", GetDropDownID(.MeterType))
                    Case "Venturi Exact Sizing" : SetField("Meter.0", "Venturi Exact Size", GetDropDownID(.MeterType))
                    Case Else : SetField("Meter.0", .MeterType, GetDropDownID(.MeterType))
                End Select

                ' The series is written as a drop-down ID for every meter type, before the
                ' type-specific slots.
                SetField("Meter.1", .MeterSeries, GetDropDownID(.MeterSeries))
                ' Slots Meter.2 to Meter.6 mean different things for each meter type, and their
                ' labels are rewritten to match. ReadPDF's Select Case on MeterType reads the same
                ' slot numbers back, so a slot change here has to be matched there. For an "Other"
                ' material the slot gets the custom description with caption "-1", and the
                ' description and expansion factor also go into dedicated fields that ReadPDF
                ' reads separately.
                Select Case .MeterType
                    ' For a pitot tube, Meter.2 and Meter.3 hold sensor size and support as
                    ' drop-down IDs, Meter.4 holds the material and Meter.5 the probe length.
                    ' Unlike the other numeric slots, the length goes in as the raw value with the
                    ' formatted text as caption, so GetField returns the formatted text for this
                    ' slot.
                    Case "Pitot Tube"
                        SetField("MeterLabel.2", "Sensor Size:")
                        SetField("Meter.2", .MeterSensorSize, GetDropDownID(.MeterSensorSize))
                        SetField("MeterLabel.3", "Support:")
                        SetField("Meter.3", .MeterSupport, GetDropDownID(.MeterSupport))
                        SetField("MeterLabel.4", "Material:")
                        ' For a custom material the "Material:" label set just above stays. A
                        ' listed material relabels the slot and stores the short name, with the
                        ' material's file ID as caption.
                        If FormVariables.PrimaryMaterial = "Other" Then
                            SetField("Meter.4", FormVariables.CustomPRIMARY_MaterialDescription, -1)
                            SetField("CustomMtrlPrimaryDescription", FormVariables.CustomPRIMARY_MaterialDescription)
                            SetField("CustomMtrlPrimaryFa", FormVariables.CustomPRIMARY_MaterialThermalExpFactor)
                        Else
                            SetField("MeterLabel.4", "Probe Material:")
                            SetField("Meter.4", PipeTable.GetShortMaterialName(.PrimaryMaterial), GetFileID(.PrimaryMaterial))
                        End If
                        SetField("MeterLabel.5", "Probe Length:")
                        SetField("Meter.5", Results.L, Format(Results.L, "#,###,###,##0.000"))

                    ' For the wedge type, Meter.3 takes the material and Meter.4 the height. The
                    ' beta choice has no visible slot; it goes into Meter.6 as an empty value
                    ' whose caption is its drop-down ID, and ReadPDF decodes the beta from there.
                    Case "Coin Segmented Wedge"
                        SetField("MeterLabel.2", "Model Number:")
                        SetField("Meter.2", MeterNumber)
                        If FormVariables.PrimaryMaterial = "Other" Then
                            SetField("Meter.3", FormVariables.CustomPRIMARY_MaterialDescription, -1)
                            SetField("CustomMtrlPrimaryDescription", FormVariables.CustomPRIMARY_MaterialDescription)
                            SetField("CustomMtrlPrimaryFa", FormVariables.CustomPRIMARY_MaterialThermalExpFactor)
                        Else
                            SetField("Meter.3", PipeTable.GetShortMaterialName(.PrimaryMaterial), GetFileID(.PrimaryMaterial))
                        End If
                        SetField("MeterLabel.3", "Wedge Material:")
                        SetField("MeterLabel.4", "Wedge Height:")
                        SetField("Meter.4", Results.h, Format(Results.h, "#,###,###,##0.000"))
                        SetField("Meter.6", "", GetDropDownID(.MeterBeta))

                    ' Meter.3 shows beta rounded to four decimals, but its caption is the
                    ' drop-down ID of the beta label, so an import restores the label, not the
                    ' number. The Norm throat diameter is written as formatted text with the raw
                    ' number as caption.
                    Case "Venturi"
                        SetField("MeterLabel.2", "Model Number:")
                        SetField("Meter.2", MeterNumber)
                        SetField("MeterLabel.3", "Beta:")
                        SetField("Meter.3", Format(Results.Beta, "#,###,###,##0.0000"), GetDropDownID(.MeterBeta))
                        If FormVariables.PrimaryMaterial = "Other" Then
                            SetField("Meter.4", FormVariables.CustomPRIMARY_MaterialDescription, -1)
                            SetField("CustomMtrlPrimaryDescription", FormVariables.CustomPRIMARY_MaterialDescription)
                            SetField("CustomMtrlPrimaryFa", FormVariables.CustomPRIMARY_MaterialThermalExpFactor)
                        Else
                            SetField("Meter.4", PipeTable.GetShortMaterialName(.PrimaryMaterial), GetFileID(.PrimaryMaterial))
                        End If

                        SetField("MeterLabel.4", "Throat Material:")
                        SetField("MeterLabel.5", "Throat Diameter:")
                        SetField("Meter.5", Format(Results(Condition.Norm).diameter, "#,###,###,##0.000"), Results(Condition.Norm).diameter)


                    ' With no model number, each slot moves up by one compared with the Venturi
                    ' case: beta goes in Meter.2, material in Meter.3 and throat diameter in
                    ' Meter.4.
                    Case "Venturi Exact Sizing"
                        SetField("MeterLabel.2", "Beta:")
                        SetField("Meter.2", Format(Results.Beta, "#,###,###,##0.0000"), GetDropDownID(.MeterBeta))

                        If FormVariables.PrimaryMaterial = "Other" Then
                            SetField("Meter.3", FormVariables.CustomPRIMARY_MaterialDescription, -1)
                            SetField("CustomMtrlPrimaryDescription", FormVariables.CustomPRIMARY_MaterialDescription)
                            SetField("CustomMtrlPrimaryFa", FormVariables.CustomPRIMARY_MaterialThermalExpFactor)
                        Else
                            SetField("Meter.3", PipeTable.GetShortMaterialName(.PrimaryMaterial), GetFileID(.PrimaryMaterial))
                        End If

                        SetField("MeterLabel.3", "Throat Material:")
                        SetField("MeterLabel.4", "Throat Diameter:")
                        SetField("Meter.4", Format(Results(Condition.Norm).diameter, "#,###,###,##0.000"), Results(Condition.Norm).diameter)

                    ' The model code here is written with the caption of the "Custom" drop-down
                    ' entry, 54. ReadPDF reads Meter.2 in this branch as a sensor size, so it gets
                    ' "Custom" rather than the model code. Beta, material and cone diameter follow
                    ' the Venturi slot layout.
                    Case "Gemini"
                        SetField("MeterLabel.2", "Model Number:")
                        SetField("Meter.2", MeterNumber, GetDropDownID("Custom"))
                        SetField("MeterLabel.3", "Beta:")
                        SetField("Meter.3", Format(Results.Beta, "#,###,###,##0.0000"), GetDropDownID(.MeterBeta))


                        If FormVariables.PrimaryMaterial = "Other" Then
                            SetField("Meter.4", FormVariables.CustomPRIMARY_MaterialDescription, -1)
                            SetField("CustomMtrlPrimaryDescription", FormVariables.CustomPRIMARY_MaterialDescription)
                            SetField("CustomMtrlPrimaryFa", FormVariables.CustomPRIMARY_MaterialThermalExpFactor)
                        Else
                            SetField("Meter.4", PipeTable.GetShortMaterialName(.PrimaryMaterial), GetFileID(.PrimaryMaterial))
                        End If

                        SetField("MeterLabel.4", "Cone Material:")
                        SetField("MeterLabel.5", "Cone Diameter:")
                        SetField("Meter.5", Format(Results(Condition.Norm).diameter, "#,###,###,##0.000"), Results(Condition.Norm).diameter)
                End Select

                ' Pipe.0 and Pipe.1 hold style and units as drop-down IDs. Pipe.2 holds the pipe
                ' material, with the same "Other" handling as the primary material but using the
                ' pipe-specific custom fields.
                SetField("Pipe.0", .PipeStyle, GetDropDownID(.PipeStyle))
                SetField("Pipe.1", .PipeUnits, GetDropDownID(.PipeUnits))

                If FormVariables.PipeMaterial = "Other" Then
                    SetField("Pipe.2", FormVariables.CustomPIPE_MaterialDescription, -1)
                    SetField("CustomMtrlPipeDescription", FormVariables.CustomPIPE_MaterialDescription)
                    SetField("CustomMtrlPipeFa", FormVariables.CustomPIPE_MaterialThermalExpFactor)
                Else
                    SetField("Pipe.2", PipeTable.GetShortMaterialName(.PipeMaterial), GetFileID(.PipeMaterial))
                End If

                ' The pipe style decides what Pipe.3 and Pipe.4 hold and how ConstValue.2 is
                ' labelled: a schedule file ID and nominal size for pipe, an optional description
                ' for tube, and height and width for a duct. Units other than "in" or "mm" leave
                ' the label unchanged.
                Select Case .PipeStyle
                    Case "Pipe"
                        SetField("Pipe.3", .PipeSchedule, GetFileID(.PipeSchedule))
                        SetField("Pipe.4", .PipeNominalSize)
                        Select Case .PipeUnits
                            Case "in" : SetField("ConstDescription.2", "Internal Pipe Diameter (in)")
                            Case "mm" : SetField("ConstDescription.2", "Internal Pipe Diameter (mm)")
                        End Select

                    Case "Tube/Custom Pipe"
                        ' In this single-line If, the Else branch runs both statements after it.
                        ' An empty description therefore only clears the label and leaves Pipe.3
                        ' unwritten, while a non-empty one sets both the label and the
                        ' description.
                        If .TubeDescription = "" Then SetField("PipeLabel.3", "") Else SetField("PipeLabel.3", "Description") : SetField("Pipe.3", .TubeDescription)
                        SetField("PipeLabel.4", "")
                        Select Case .PipeUnits
                            Case "in" : SetField("ConstDescription.2", "Inside Diameter (in)")
                            Case "mm" : SetField("ConstDescription.2", "Inside Diameter (mm)")
                        End Select
                    Case "Duct"
                        SetField("PipeLabel.3", "Duct Height")
                        SetField("Pipe.3", .DuctH)
                        SetField("PipeLabel.4", "Duct Width")
                        SetField("Pipe.4", .DuctW)
                        Select Case .PipeUnits
                            Case "in" : SetField("ConstDescription.2", "Equivalent Duct Diameter (in)")
                            Case "mm" : SetField("ConstDescription.2", "Equivalent Duct Diameter (mm)")
                        End Select
                End Select

                ' Constants come from the first condition with a non-zero flow, checked in the
                ' order Norm, Max, Min. With Norm flow 0 and Max flow 500 the Max results are
                ' used; with both at 0, Min is used whatever its flow.
                Dim ConstantsCondition As Condition = Condition.Norm

                If Results(Condition.Norm).FlowRate = 0 Then ConstantsCondition = Condition.Max
                If ConstantsCondition = Condition.Max And Results(Condition.Max).FlowRate = 0 Then ConstantsCondition = Condition.Min

                ' N and Kp are shown to four decimals but stored raw in the caption, so an import
                ' or a comparison sees the full-precision number.
                SetField("ConstValue.0", Format(Results(ConstantsCondition).N, "#,###,###,##0.0000"), Results(ConstantsCondition).N)

                SetField("ConstValue.1", Format(Results(ConstantsCondition).Kp, "#,###,###,##0.0000"), Results(ConstantsCondition).Kp)


                ' D is the diameter described by the pipe-style label set above. For tube style,
                ' ReadPDF reads it back from this field's caption as the tube's inside diameter.
                SetField("ConstValue.2", Format(Results.D, "0.000"), Results.D)


                ' The molecular-weight row is filled only for gas or steam, and only when Mgas is
                ' non-zero. AndAlso skips the Mgas test for liquids.
                If (.FluidMedium = "Gas" Or .FluidMedium = "Steam") AndAlso Results.Mgas <> 0 Then
                    SetField("ConstTerm.3", "MW")
                    SetField("ConstDescription.3", "Molecular Weight")
                    SetField("ConstValue.3", Format(Results.Mgas, "#,###,###,##0.00"), Results.Mgas)

                End If
                ' Flow, pressure and temperature are the user's inputs. They are stored as given
                ' with no caption, so ReadPDF gets the same text back.
                SetField("Min.0", .FlowMin)
                SetField("Min.1", .PressureMin)
                SetField("Min.2", .TemperatureMin)
                ' Viscosity and density show four significant figures through FormatSigFig, and
                ' the raw value is kept in the caption for import and comparison.
                SetField("Min.3", FormatSigFig(Results(Condition.Min).Viscosity.ToString, 4), Results(Condition.Min).Viscosity)
                SetField("Min.4", FormatSigFig(Results(Condition.Min).Density.ToString, 4), Results(Condition.Min).Density)

                ' Specific gravity is written only for liquids; for other media the SG field is
                ' not written at all.
                If .FluidMedium = "Liquid" Then SetField("Min.5", FormatSigFig(Results(Condition.Min).SG, 3), Results(Condition.Min).SG)      'Apply SG to 3 significant figures
                SetField("Min.6", Format(Results(Condition.Min).Z, "#,###,###,##0.0000"), Results(Condition.Min).Z)

                SetField("Min.7", Format(Results(Condition.Min).Fa_Avg, "#,###,###,##0.000"), Results(Condition.Min).Fa_Avg)

                SetField("Min.8", Format(Results(Condition.Min).k, "#,###,###,##0.000"), Results(Condition.Min).k)

                ' The Y row is filled for equations 4 to 6 and for 10 and above, and blanked for
                ' the rest. Equation 5 or 12 shows Y, while equation 7 gets an empty string.
                If (EquationNumber >= 4 And EquationNumber <= 6) Or EquationNumber >= 10 Then
                    SetField("Min.9", FormatSigFig(Results(Condition.Min).Y.ToString, 4), Results(Condition.Min).Y)
                Else
                    SetField("Min.9", "")
                End If

                ' FS is written only for equations 6, 10 and 15. For any other equation the field
                ' is left unwritten rather than blanked.
                If EquationNumber = 6 Or EquationNumber = 10 Or EquationNumber = 15 Then   'Supersonic Venturi, Nozzle and Throttling Flow Pipe 
                    SetField("Min.10", FormatSigFig(Results(Condition.Min).FS.ToString, 4), Results(Condition.Min).FS)
                End If

                ' RD uses one decimal place, and C, hw and hl use four significant figures. The
                ' raw hw caption is what ReadPDF takes as the differential pressure for this
                ' condition.
                SetField("Min.11", Format(Results(Condition.Min).RD, "#,###,###,##0.0"), Results(Condition.Min).RD)
                SetField("Min.12", FormatSigFig(Results(Condition.Min).C.ToString, 4), Results(Condition.Min).C)
                SetField("Min.13", FormatSigFig(Results(Condition.Min).hw.ToString, 4), Results(Condition.Min).hw)
                SetField("Min.14", FormatSigFig(Results(Condition.Min).hl.ToString, 4), Results(Condition.Min).hl)

                ' The Norm and Max blocks repeat the Min block field by field, with the same
                ' equation checks, so index n means the same quantity in all three columns.
                SetField("Norm.0", .FlowNorm)
                SetField("Norm.1", .PressureNorm)
                SetField("Norm.2", .TemperatureNorm)
                SetField("Norm.3", FormatSigFig(Results(Condition.Norm).Viscosity.ToString, 4), Results(Condition.Norm).Viscosity)
                SetField("Norm.4", FormatSigFig(Results(Condition.Norm).Density.ToString, 4), Results(Condition.Norm).Density)
                If .FluidMedium = "Liquid" Then SetField("Norm.5", FormatSigFig(Results(Condition.Norm).SG, 3), Results(Condition.Norm).SG)      'Apply SG to 3 significant figures
                SetField("Norm.6", Format(Results(Condition.Norm).Z, "#,###,###,##0.0000"), Results(Condition.Norm).Z)
                SetField("Norm.7", Format(Results(Condition.Norm).Fa_Avg, "#,###,###,##0.000"), Results(Condition.Norm).Fa_Avg)
                SetField("Norm.8", Format(Results(Condition.Norm).k, "#,###,###,##0.000"), Results(Condition.Norm).k)
                If (EquationNumber >= 4 And EquationNumber <= 6) Or EquationNumber >= 10 Then
                    SetField("Norm.9", FormatSigFig(Results(Condition.Norm).Y.ToString, 4), Results(Condition.Norm).Y)
                Else
                    SetField("Norm.9", "")
                End If

                If EquationNumber = 6 Or EquationNumber = 10 Or EquationNumber = 15 Then    'Supersonic Venturi, Nozzle and Throttling Flow Pipe 
                    SetField("Norm.10", FormatSigFig(Results(Condition.Norm).FS.ToString, 4), Results(Condition.Norm).FS)
                End If

                SetField("Norm.11", Format(Results(Condition.Norm).RD, "#,###,###,##0.0"), Results(Condition.Norm).RD)
                SetField("Norm.12", FormatSigFig(Results(Condition.Norm).C.ToString, 4), Results(Condition.Norm).C)
                SetField("Norm.13", FormatSigFig(Results(Condition.Norm).hw.ToString, 4), Results(Condition.Norm).hw)
                SetField("Norm.14", FormatSigFig(Results(Condition.Norm).hl.ToString, 4), Results(Condition.Norm).hl)

                SetField("Max.0", .FlowMax)
                SetField("Max.1", .PressureMax)
                SetField("Max.2", .TemperatureMax)
                SetField("Max.3", FormatSigFig(Results(Condition.Max).Viscosity.ToString, 4), Results(Condition.Max).Viscosity)
                SetField("Max.4", FormatSigFig(Results(Condition.Max).Density.ToString, 4), Results(Condition.Max).Density)
                If .FluidMedium = "Liquid" Then SetField("Max.5", FormatSigFig(Results(Condition.Max).SG, 3), Results(Condition.Max).SG)      'Apply SG to 3 significant figures
                SetField("Max.6", Format(Results(Condition.Max).Z, "#,###,###,##0.0000"), Results(Condition.Max).Z)
                SetField("Max.7", Format(Results(Condition.Max).Fa_Avg, "#,###,###,##0.000"), Results(Condition.Max).Fa_Avg)
                SetField("Max.8", Format(Results(Condition.Max).k, "#,###,###,##0.000"), Results(Condition.Max).k)
                If (EquationNumber >= 4 And EquationNumber <= 6) Or EquationNumber >= 10 Then
                    SetField("Max.9", FormatSigFig(Results(Condition.Max).Y.ToString, 4), Results(Condition.Max).Y)
                Else
                    SetField("Max.9", "")
                End If

                If EquationNumber = 6 Or EquationNumber = 10 Or EquationNumber = 15 Then     'Supersonic Venturi, Nozzle and Throttling Flow Pipe
                    SetField("Max.10", FormatSigFig(Results(Condition.Max).FS.ToString, 4), Results(Condition.Max).FS)
                End If

                SetField("Max.11", Format(Results(Condition.Max).RD, "#,###,###,##0.0"), Results(Condition.Max).RD)
                SetField("Max.12", FormatSigFig(Results(Condition.Max).C.ToString, 4), Results(Condition.Max).C)
                SetField("Max.13", FormatSigFig(Results(Condition.Max).hw.ToString, 4), Results(Condition.Max).hw)
                SetField("Max.14", FormatSigFig(Results(Condition.Max).hl.ToString, 4), Results(Condition.Max).hl)
                ' The flow unit text gets an "S" or "N" prefix for standard or normal conditions,
                ' so a unit U becomes "SU" or "NU". Standard is checked first. The caption is
                ' still the file ID of the unprefixed unit, and the prefix is restored on import
                ' from the Settings tokens.
                Dim UnitsFlow As String
                If FormVariables.StandardFlowUnits = True Then
                    UnitsFlow = "S" & .UnitsFlow
                ElseIf FormVariables.NormalFlowUnits = True Then
                    UnitsFlow = "N" & .UnitsFlow
                Else
                    UnitsFlow = .UnitsFlow
                End If

                SetField("Units.0", UnitsFlow, GetFileID(.UnitsFlow))
                ' Pressure units get a " g" or " a" suffix for gauge or absolute readings. The
                ' caption keeps the unsuffixed unit's file ID, so the gauge flag is restored from
                ' Settings, not from this text.
                If FormVariables.PressureGauge = True Then
                    SetField("Units.1", .UnitsPressure & " g", GetFileID(.UnitsPressure))
                Else
                    SetField("Units.1", .UnitsPressure & " a", GetFileID(.UnitsPressure))
                End If

                SetField("Units.2", .UnitsTemperature, GetDropDownID(.UnitsTemperature))
                SetField("Units.3", .UnitsViscosity, GetFileID(.UnitsViscosity))
                SetField("Units.4", .UnitsDensity, GetFileID(.UnitsDensity))

                ' The SG reference is "air" for gas, steam or a liquefied-gas fluid type. That
                ' test comes first, so a liquefied gas gets "air" even when its medium is Liquid.
                ' Other liquids get "60F/60F", and any other medium leaves Units.5 unwritten.
                If .FluidMedium = "Gas" Or .FluidMedium = "Steam" Or .FluidType = "Liquefied Gas" Then
                    SetField("Units.5", "air")
                ElseIf .FluidMedium = "Liquid" Then
                    SetField("Units.5", "60F/60F")
                End If

                ' The area-ratio unit follows the pipe units; any value other than "in" counts as
                ' millimetres.
                If .PipeUnits = "in" Then SetField("Units.7", "in²/in²") Else SetField("Units.7", "mm²/mm²")

                ' Units.13 and Units.14 are the hw and hl columns. Both take the
                ' differential-pressure units, so they carry the same text and caption.
                SetField("Units.13", .UnitsDP, GetFileID(.UnitsDP))
                SetField("Units.14", .UnitsDP, GetFileID(.UnitsDP))

                ' The base-unit choice is stored as plain text. ReadPDF reads it back only for
                ' reports from a new enough program version and works it out for older ones.
                SetField("BaseUnitSelection", .BaseUnitSelection)

                ' Base pressure and temperature show a unit suffix chosen by the base-unit
                ' selection, and the raw number goes in the caption. For example, 14.7 in the
                ' non-metric branch shows "14.7 psi". Any selection other than "Metric" takes the
                ' psi/°F branch.
                If FormVariables.BaseUnitSelection = "Metric" Then
                    SetField("Base.1", Format(.BasePressure, "#,###,###,##0.## kPa"), .BasePressure)
                    SetField("Base.2", Format(.BaseTemperature, "#,###,###,##0.0 °C"), .BaseTemperature)
                Else
                    SetField("Base.1", Format(.BasePressure, "#,###,###,##0.## psi"), .BasePressure)
                    SetField("Base.2", Format(.BaseTemperature, "#,###,###,##0.0 °F"), .BaseTemperature)
                End If

                SetField("Base.5", .BaseSPG)
                SetField("Base.6", .CompressibilityBase)  'Compressibility

                ' Percent pressure loss is hl over hw times 100 at Norm, so hl 25 and hw 100 gives
                ' " (25%)". A result above 100 or below 0 prints " (err%)"; this includes an
                ' infinite one from hw 0 with a non-zero hl. A NaN, such as 0/0 at an unused
                ' condition, falls back to Max and then Min, and if Min is NaN as well, PPL is not
                ' written.
                PressureLossPercent = Results(Condition.Norm).hl / Results(Condition.Norm).hw * 100
                If PressureLossPercent > 100 Or PressureLossPercent < 0 Then
                    SetField("PPL", " (err%)")
                ElseIf Not Single.IsNaN(PressureLossPercent) Then
                    SetField("PPL", " (" & PressureLossPercent.ToString("0") & "%)")
                Else
                    PressureLossPercent = Results(Condition.Max).hl / Results(Condition.Max).hw * 100
                    If Not Single.IsNaN(PressureLossPercent) Then
                        SetField("PPL", " (" & PressureLossPercent.ToString("0") & "%)")
                    Else
                        PressureLossPercent = Results(Condition.Min).hl / Results(Condition.Min).hw * 100
                        If Not Single.IsNaN(PressureLossPercent) Then SetField("PPL", " (" & PressureLossPercent.ToString("0") & "%)")
                    End If
                End If

                ' Settings is a space-separated list of tokens that restores flags the visible
                ' fields don't carry. ReadPDF searches it with Contains, so the token names here
                ' and there must match. For example, a run with custom SG, standard flow, gauge
                ' pressure and a calibrated calculation writes "CustomSG Std Gauge Cal ".
                Dim Settings As String = ""
                If .CustomFluidProperties = True Then
                    Select Case .CustomFluidDataInputType
                        Case "DENSITY" : Settings = Settings & "CustomRho "
                        Case "SG" : Settings = Settings & "CustomSG "
                        Case "MW" : Settings = Settings & "CustomMW "
                    End Select
                End If
                ' Standard wins over normal when both flags are set, the same order used for the
                ' flow-unit prefix above.
                If .StandardFlowUnits = True Then
                    Settings = Settings & "Std "                    'Using Standard Conditions:  SCFM, SCMM, SCMH, SCMD
                ElseIf .NormalFlowUnits = True Then
                    Settings = Settings & "Norm "                    'Using Normal Conditions: NSCFM, NSCMM, NSCMH, NSCMD
                End If
                If .PressureGauge = True Then Settings = Settings & "Gauge "     'If pressure reading is gauge pressure, Gauge Pressure:  psig, kpag, barg.  If pressure reading is absolute pressure, Absolute Pressure:  psia, kpaa, bara.
                If .CalibratedCalc = True Then Settings = Settings & "Cal "        'Calibrated Calculation
                If .OtherDpCalc = True Then Settings = Settings & "OtherDP"
                SetField("Settings", Settings)

                ' The custom beta text is stored only when the beta choice is "Custom". The
                ' OtherDP entries and their display flag are copied from the main form as text.
                If .MeterBeta = "Custom" Then SetField("CustomBeta", .MeterBetaCustom)
                SetField("OtherDP1", frmMain.OtherDP_EnteredDP(0))
                SetField("OtherDP2", frmMain.OtherDP_EnteredDP(1))
                SetField("OtherDP3", frmMain.OtherDP_EnteredDP(2))
                SetField("OtherDPCondition", frmMain.OtherDP_SelectCondition)


                SetField("OtherDPdisplayOnReport", frmMain.OtherDP_ShowInPDF)
                ' The Z calculation method is stored as its enumeration value. ReadPDF converts it
                ' back with CInt for reports from program major version 5 or later.
                SetField("ZCalculationType", FormVariables.ZcalcMethod)
                ' Warnings are numbered from 1, one per line: two warnings A and B give "1)  A"
                ' and "2)  B", each followed by a newline. A Nothing list leaves the field empty.
                Dim warnings As String = ""

                If Not Results.WarningList_Short Is Nothing Then
                    For i As Integer = 0 To Results.WarningList_Short.GetUpperBound(0)
                        warnings = warnings & i + 1 & ")  " & Results.WarningList_Short(i) & vbNewLine
                    Next
                End If

                SetField("Warnings", warnings)

                'Change all fields to read-only
                PDF.SetAllFormFieldsToReadOnly()

            End With

            ' A zero from SaveFilePath means the save failed. The two messages differ only in
            ' whether a preview was expected.
            If PDF.SaveFilePath(FilePath) = 0 Then  'Save the PDF file in the temp pdf location
                If IsPreview = True Then
                    MsgBox("Unable to save PDF file and therefore cannot be viewed.", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Unable to save PDF file.", MsgBoxStyle.Exclamation)
                End If
            Else
                ' For a preview, the main viewer loads Temp.pdf at fit-to-width. In compare mode
                ' the right viewer also loads Temp2.pdf and the ribbon switches to page index 2;
                ' otherwise it switches to page index 1.
                If IsPreview = True Then      'If the temp pdf is finished, open the PDF file in the viewer
                    frmMain.PdfViewer1.LoadDocument(TempFilePath)
                    frmMain.PdfViewer1.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
                    If Compare = True Then
                        frmMain.PdfViewerRight.LoadDocument(TempFilePath2)
                        frmMain.PdfViewerRight.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
                        frmMain.RibbonControl1.SelectedPage = frmMain.RibbonControl1.Pages(2)
                    Else
                        frmMain.RibbonControl1.SelectedPage = frmMain.RibbonControl1.Pages(1)
                    End If
                Else
                    MsgBox("Report Saved." & vbNewLine & FilePath)
                End If
            End If

        Catch ex As Exception
            ' Any exception after the directory check ends up here, whether from the template
            ' load, the field writes, the formatting or the save, and the message names the
            ' method.
            MsgBox("Error:  PopulatePDF" & vbNewLine & ex.Message)
        Finally
            ' Runs on every exit from the Try, including Exit Try after a failed template load, so
            ' the main form's ShowReport flag is cleared whether or not a report was produced.
            frmMain.ShowReport = False
        End Try
    End Sub

#End Region

#Region "Read Existing PDF Report (Get Form Field Entries)"

    '---------------------------------------------------------------------------------------------------------------------------------------------
    '                                               Read Existing PDF Report (Get Form Field Entries)
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub ReadPDF(ByVal FileName As String)
        ' PVMajor/PVMinor hold the program version and CVMajor/CVMinor the database version parsed
        ' from the Version field. They stay 0 when that field has fewer than four dot-separated
        ' parts, which sends the version-dependent branches further down to their oldest-report
        ' paths.
        Dim PVMajor, PVMinor, CVMajor, CVMinor As Integer 'Program and database version stored in the PDF

        Dim Settings As String = ""
        ' Limits error boxes to one per import; the handler sets it after the first message.
        Dim errShown As Boolean = False

        ' Until the On Error Resume Next further down, any run-time error jumps to exit_error. An
        ' example is an empty or non-numeric field converted to an Integer parameter. The handler
        ' reports the first error and resumes at the statement after the one that failed.
        On Error GoTo exit_error
        Dim LoadResult As Integer = PDF(FileName)
        ' A file that does not load leaves the previous document in the library, so nothing is read.
        If LoadResult = 0 Then
            If errShown = False Then MsgBox("Error Loading PDF file.  Please check settings.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The raw-field snapshot is taken before any parsing, so it holds exactly what GetField
        ' returns for each field. A later PopulatePDF call with Compare set compares against it.
        ReadPDFvariables()

        With frmMain.PDFvalues
            Dim VersionText As String = GetField("Version")
            .Version = VersionText
            Dim VersionParts() As String = VersionText.Split("."c)

            If VersionParts.GetUpperBound(0) >= 3 Then
                Dim VersionWords() As String = VersionParts(0).Split(" "c)

                ' The program major number is the word after "Version " in the first part. These
                ' String-to-Integer assignments convert implicitly and raise an error on
                ' non-numeric text.
                PVMajor = VersionWords(1) : PVMinor = VersionParts(1)
                If VersionParts.GetUpperBound(0) = 3 Then
                    CVMajor = VersionParts(2) : CVMinor = VersionParts(3)
                ElseIf VersionParts.GetUpperBound(0) = 4 Then
                    CVMajor = VersionParts(3) : CVMinor = VersionParts(4)
                End If
                ' The running program's major and minor come from the first two parts of its own
                ' product version, and its database pair from VersionMajor and VersionMinor.
                VersionText = Application.ProductVersion
                VersionParts = VersionText.Split("."c)
                Dim AppEllenixMajor, AppEllenixMinor, AppCalcMajor, AppCalcMinor As Integer
                AppEllenixMajor = VersionParts(0) : AppEllenixMinor = VersionParts(1)
                AppCalcMajor = VersionMajor : AppCalcMinor = VersionMinor

                ' Only the first mismatch is reported. The program version is checked first, older
                ' and then newer, and the database version only when the program versions are
                ' equal. For example, program 4.8 reading a 4.7 report shows the older-version
                ' message whatever the database versions are.
                If AppEllenixMajor > PVMajor Or (AppEllenixMajor = PVMajor And AppEllenixMinor > PVMinor) Then
                    MsgBox("The PDF file being imported was created with an older version of RenteRen (" & PVMajor & "." & Format(PVMinor, "#00") & ").  Results may vary between PDF and this version of RenteRen.")
                ElseIf AppEllenixMajor < PVMajor Or (AppEllenixMajor = PVMajor And AppEllenixMinor < PVMinor) Then
                    MsgBox("The PDF file being imported was created with a newer version of RenteRen (" & PVMajor & "." & Format(PVMinor, "#00") & ").  Results may vary between PDF and this version of RenteRen." & vbNewLine & "It is recommended that you upgrade RenteRen to the latest version.")
                ElseIf AppCalcMajor > CVMajor Or (AppCalcMajor = CVMajor And AppCalcMinor > CVMinor) Then
                    MsgBox("The PDF file being imported was calculated with an older database version (" & Format(CVMajor, "#00") & "." & Format(CVMinor, "#00") & ").  Results may vary between PDF and this version of RenteRen.")
                ElseIf AppCalcMajor < CVMajor Or (AppCalcMajor = CVMajor And AppCalcMinor < CVMinor) Then
                    MsgBox("The PDF file being imported was calculated with a newer database version (" & Format(CVMajor, "#00") & "." & Format(CVMinor, "#00") & ").  Results may vary between PDF and this version of RenteRen." & vbNewLine & "It is recommended that you upgrade RenteRen's database to the latest version.")
                End If

            End If

            ' A missing General.0 only triggers this warning. Reading continues, and GetField
            ' returns "" for each field that doesn't exist.
            If Not PDF.FieldExists("General.0") Then MsgBox("Invalid PDF file!" & vbNewLine & vbNewLine & "The PDF file you are trying to import does not contain the proper Form Fields to read.  RenteRen can only read PDF files created by RenteRen.", MsgBoxStyle.Exclamation, "Invalid PDF file!")

            .QuoteNum = GetField("General.0")
            .WorkNum = GetField("General.1")
            .TagNum = GetField("General.2")
            ' Drop-down and file-ID fields are decoded from their captions. FluidMedium has to be
            ' set before FluidType, because GetFileIDtext picks its gas, liquid or steam table
            ' from PDFvalues.FluidMedium.
            .FluidMedium = GetDropDownText(GetField("General.3"))
            .FluidType = GetFileIDtext("FluidType", GetField("General.4"))
            .FluidName = GetField("General.5")

            .MeterType = GetDropDownText(GetField("Meter.0"))
            .MeterSeries = GetDropDownText(GetField("Meter.1"))

            'metals                      'If Other_Material PRIMARY selected then read the custom material terms 
            Dim ReadMaterialText As String
            ' The custom primary-material fields are read only when the description is non-empty.
            ' A report with a listed material therefore leaves the existing custom values in
            ' PDFvalues untouched.
            ReadMaterialText = GetField("CustomMtrlPrimaryDescription")
            If ReadMaterialText <> "" Then
                .CustomPRIMARY_MaterialDescription = ReadMaterialText
                .CustomPRIMARY_MaterialThermalExpFactor = GetField("CustomMtrlPrimaryFa")
            End If
            'end of metals 

            Select Case .MeterType
                ' Each branch reads the slot numbers PopulatePDF used for that type, and the
                ' material slot's caption is a file ID that PipeTable turns back into a material.
                ' Types not listed here read no beta, sensor size or primary material.
                Case "Pitot Tube"
                    .MeterSensorSize = GetDropDownText(GetField("Meter.2"))
                    .MeterSupport = GetDropDownText(GetField("Meter.3"))
                    .PrimaryMaterial = PipeTable.GetMaterialFromFileID(GetField("Meter.4"))

                Case "Coin Segmented Wedge"
                    ' The wedge type's beta is decoded from the hidden Meter.6 caption, not from a
                    ' visible slot.
                    .MeterBeta = GetDropDownText(GetField("Meter.6"))
                    .PrimaryMaterial = PipeTable.GetMaterialFromFileID(GetField("Meter.3"))
                Case "Venturi"
                    .MeterBeta = GetDropDownText(GetField("Meter.3"))         'Has PrimaryMaterial shifted one place.  
                    .PrimaryMaterial = PipeTable.GetMaterialFromFileID(GetField("Meter.4"))
                Case "Venturi Exact Sizing"
                    .MeterBeta = GetDropDownText(GetField("Meter.2"))
                    .PrimaryMaterial = PipeTable.GetMaterialFromFileID(GetField("Meter.3"))
                Case "Gemini"
                    ' Meter.2 in this branch carries the caption of the "Custom" drop-down entry,
                    ' so MeterSensorSize becomes "Custom". Beta and material use the Venturi
                    ' slots.
                    .MeterSensorSize = GetDropDownText(GetField("Meter.2"))
                    .MeterBeta = GetDropDownText(GetField("Meter.3"))
                    .PrimaryMaterial = PipeTable.GetMaterialFromFileID(GetField("Meter.4"))
            End Select
            ' Style and units come from drop-down IDs and the pipe material from its file ID. The
            ' custom pipe-material fields are then read under the same non-empty rule as the
            ' primary material.
            .PipeStyle = GetDropDownText(GetField("Pipe.0"))
            .PipeUnits = GetDropDownText(GetField("Pipe.1"))
            .PipeMaterial = PipeTable.GetMaterialFromFileID(GetField("Pipe.2"))

            'metals                        'If Other_Material PIPE selected then read the custom material terms 
            ReadMaterialText = GetField("CustomMtrlPipeDescription")
            If ReadMaterialText <> "" Then
                .CustomPIPE_MaterialDescription = ReadMaterialText
                .CustomPIPE_MaterialThermalExpFactor = GetField("CustomMtrlPipeFa")
            End If
            'end of metals 

            Select Case .PipeStyle
                Case "Pipe"
                    ' GetField returns the schedule's file ID as text, which is converted to
                    ' Integer here for PipeTable.
                    Dim FileID As Integer = GetField("Pipe.3")
                    .PipeSchedule = PipeTable.GetScheduleFromFileID(FileID)
                    .PipeNominalSize = GetField("Pipe.4")

                Case "Tube/Custom Pipe"
                    .TubeDescription = GetField("Pipe.3")
                    ' For tube style the inside diameter comes from the raw D caption of
                    ' ConstValue.2. The duct dimensions come back as the plain text written from
                    ' DuctH and DuctW.
                    .TubeID = GetField("ConstValue.2")

                Case "Duct"
                    .DuctH = GetField("Pipe.3")
                    .DuctW = GetField("Pipe.4")

            End Select
            ' Flow, pressure and temperature inputs come back as the plain text written from
            ' FormVariables; no caption is involved.
            .FlowMin = GetField("Min.0")
            .FlowNorm = GetField("Norm.0")
            .FlowMax = GetField("Max.0")

            .PressureMin = GetField("Min.1")
            .PressureNorm = GetField("Norm.1")
            .PressureMax = GetField("Max.1")

            .TemperatureMin = GetField("Min.2")
            .TemperatureNorm = GetField("Norm.2")
            .TemperatureMax = GetField("Max.2")

            ' Differential pressures come from the hw row. Because hw has a caption, GetField
            ' returns the raw number rather than the four-significant-figure display text.
            .DPmin = GetField("Min.13")

            .DPnorm = GetField("Norm.13")
            .DPmax = GetField("Max.13")


            .UnitsFlow = GetFileIDtext("UnitsFlow", GetField("Units.0"))
            .UnitsPressure = GetFileIDtext("UnitsPressure", GetField("Units.1"))
            .UnitsTemperature = GetDropDownText(GetField("Units.2"))
            .UnitsViscosity = GetFileIDtext("UnitsViscosity", GetField("Units.3"))
            .UnitsDensity = GetFileIDtext("UnitsDensity", GetField("Units.4"))
            .UnitsDP = GetFileIDtext("UnitsDP", GetField("Units.13"))
            ' Base pressure and temperature come from their raw captions, not from the display
            ' text with the unit suffix.
            .BasePressure = GetField("Base.1")
            .BaseTemperature = GetField("Base.2")
            ' Base.4 is read only when non-empty, and BaseSPG is assigned again from Base.5
            ' further down.
            If GetField("Base.4") <> "" Then .BaseSPG = GetField("Base.4")

            ' In VB, comparing a String with Nothing is also True for "". A missing field
            ' therefore gives an empty Settings string, and each flag below falls to its False
            ' branch.
            Settings = GetField("Settings") : If Settings = Nothing Then Settings = ""
            ' The first matching custom-fluid token wins, in the order density, SG, MW, which
            ' mirrors the single token PopulatePDF writes.
            If Settings.Contains("CustomRho") Then
                .CustomFluidProperties = True : .CustomFluidDataInputType = "DENSITY"
            ElseIf Settings.Contains("CustomSG") Then
                .CustomFluidProperties = True : .CustomFluidDataInputType = "SG"
            ElseIf Settings.Contains("CustomMW") Then
                .CustomFluidProperties = True : .CustomFluidDataInputType = "MW"
            Else
                .CustomFluidProperties = False
            End If

            ' Std is tested before Norm, the same order as on write, so the two flags are never
            ' both True after this step.
            If Settings.Contains("Std") Then
                .StandardFlowUnits = True : .NormalFlowUnits = False
            ElseIf Settings.Contains("Norm") Then
                .NormalFlowUnits = True : .StandardFlowUnits = False
            Else
                .StandardFlowUnits = False : .NormalFlowUnits = False
            End If

            ' Reports from program 4.6 or later, or any 5.x or later, carry BaseUnitSelection
            ' directly. For older ones it is "Metric" for gas with normal flow units and "SI"
            ' otherwise; this relies on NormalFlowUnits having just been set from the tokens. For
            ' example, a 4.5 gas report with normal units gets "Metric", while a 4.7 report reads
            ' the field.
            If PVMajor >= 5 Or (PVMajor >= 4 And PVMinor >= 6) Then
                .BaseUnitSelection = GetField("BaseUnitSelection")
            ElseIf .FluidMedium = "Gas" And .NormalFlowUnits = True Then
                .BaseUnitSelection = "Metric"
            Else
                .BaseUnitSelection = "SI"
            End If

            ' Gauge is restored only from the Settings token, because the pressure unit's caption
            ' holds the unit's file ID without the suffix.
            If Settings.Contains("Gauge") Then .PressureGauge = True Else .PressureGauge = False
            ' In a single-line If, both statements after Then belong to the Then branch, so
            ' .EllenixK is read only for calibrated reports. ConstValue.1 returns the unformatted
            ' Kp caption.
            If Settings.Contains("Cal") Then .CalibratedCalc = True : .EllenixK = GetField("ConstValue.1") Else .CalibratedCalc = False
            ' With the OtherDP token the entered DP is the Norm hw, so DPnorm is read from Norm.13
            ' again.
            If Settings.Contains("OtherDP") Then .OtherDpCalc = True : .DPnorm = GetField("Norm.13") Else .OtherDpCalc = False
            ' CustomBeta is read whatever the beta choice is; it comes back as "" when the field
            ' was not written.
            .MeterBetaCustom = GetField("CustomBeta")

            ' From here on, errors are skipped silently: a failing statement is passed over and
            ' its property keeps the value it had before.
            On Error Resume Next
            'General FormVariables
            .MW = GetField("ConstValue.3")
            .ViscosityMin = GetField("Min.3")
            .ViscosityNorm = GetField("Norm.3")
            .ViscosityMax = GetField("Max.3")
            .DensityMin = GetField("Min.4")
            .DensityNorm = GetField("Norm.4")
            .DensityMax = GetField("Max.4")
            .SpgMin = GetField("Min.5")
            .SpgNorm = GetField("Norm.5")
            .SpgMax = GetField("Max.5")
            ' Base.5 replaces any BaseSPG read from Base.4 earlier.
            .BaseSPG = GetField("Base.5")
            .CompressibilityMin = GetField("Min.6")
            .CompressibilityNorm = GetField("Norm.6")
            .CompressibilityMax = GetField("Max.6")
            .CompressibilityBase = GetField("Base.6")
            ' k is taken from the first of Norm, Max and Min whose value is at least 1. With Norm
            ' k 0 and Max k 1.4, 1.4 is used. If all three are below 1, the Min value stays.
            .SpecificHeatRatio = GetField("Norm.8")
            If .SpecificHeatRatio < 1 Then
                .SpecificHeatRatio = GetField("Max.8")
                If .SpecificHeatRatio < 1 Then
                    .SpecificHeatRatio = GetField("Min.8")
                End If
            End If

            .OtherDP1 = GetField("OtherDP1")
            .OtherDP2 = GetField("OtherDP2")
            .OtherDP3 = GetField("OtherDP3")
            .OtherDPCondition = GetField("OtherDPCondition")
            ' CBool converts the stored text, such as "True" or "False". Text it cannot convert
            ' raises an error that Resume Next skips, leaving the previous value in place.
            .OtherDPdisplayOnReport = CBool(GetField("OtherDPdisplayOnReport"))
            ' Reports before program major version 5, including ones whose version could not be
            ' parsed, get a fixed Z method. Later ones store the method as a number that is
            ' converted back with CInt.
            If PVMajor < 5 Then
                .ZcalcMethod = Z_CalcMethod.Esmaeilzadeh_Roshanfekr
            Else
                .ZcalcMethod = CInt(GetField("ZCalculationType"))
            End If
            ' Called only after every value has been placed in PDFvalues.
            frmMain.Check4PDFread()
        End With

        ' Keeps the normal path from falling into the error handler below.
        Exit Sub
exit_error:
        ' Shows the error description only for the first error of this import, then resumes at the
        ' next statement, so one bad field does not stop the remaining reads.
        If errShown = False Then MsgBox(Err.Description & vbNewLine & "Error Loading PDF file.  Please check settings.", MsgBoxStyle.Critical)
        errShown = True
        Resume Next

    End Sub

    ''' <summary>
    ''' Copies the GetField result of each listed field into frmMain.PDFvariables, mostly one
    ''' property per field name with the dot removed, so "Min.3" goes to Min3. CompareField maps the
    ''' same names back to these properties. The stored text is the caption where one exists, which
    ''' is also what SetField compares. Fields the document lacks are stored as "".
    ''' </summary>
    Private Sub ReadPDFvariables()
        With frmMain.PDFvariables
            ' Version and Header are snapshotted as well, so a comparison checks them like any
            ' other listed field.
            .Version = GetField("Version")
            .Header = GetField("Header")

            .General0 = GetField("General.0")
            .General1 = GetField("General.1")
            .General2 = GetField("General.2")
            .General3 = GetField("General.3")
            .General4 = GetField("General.4")
            .General5 = GetField("General.5")
            .General6 = GetField("General.6")

            .Meter0 = GetField("Meter.0")
            .Meter1 = GetField("Meter.1")
            .Meter2 = GetField("Meter.2")
            .Meter3 = GetField("Meter.3")
            .Meter4 = GetField("Meter.4")
            .Meter5 = GetField("Meter.5")
            .Meter6 = GetField("Meter.6")

            .Pipe0 = GetField("Pipe.0")
            .Pipe1 = GetField("Pipe.1")
            .Pipe2 = GetField("Pipe.2")
            .Pipe3 = GetField("Pipe.3")
            .Pipe4 = GetField("Pipe.4")
            .Pipe5 = GetField("Pipe.5")
            .Pipe6 = GetField("Pipe.6")

            .ConstValue0 = GetField("ConstValue.0")
            .ConstValue1 = GetField("ConstValue.1")
            .ConstValue2 = GetField("ConstValue.2")
            .ConstValue3 = GetField("ConstValue.3")
            .ConstValue4 = GetField("ConstValue.4")
            .ConstValue5 = GetField("ConstValue.5")

            .Base0 = GetField("Base.0")
            .Base1 = GetField("Base.1")
            .Base2 = GetField("Base.2")
            .Base3 = GetField("Base.3")
            .Base4 = GetField("Base.4")
            .Base5 = GetField("Base.5")
            .Base6 = GetField("Base.6")
            .Base7 = GetField("Base.7")
            .Base8 = GetField("Base.8")
            .Base9 = GetField("Base.9")
            .Base10 = GetField("Base.10")

            .PPL = GetField("PPL")

            .Min0 = GetField("Min.0")
            .Min1 = GetField("Min.1")
            .Min2 = GetField("Min.2")
            .Min3 = GetField("Min.3")
            .Min4 = GetField("Min.4")
            .Min5 = GetField("Min.5")

            .Min6 = GetField("Min.6")
            .Min7 = GetField("Min.7")
            .Min8 = GetField("Min.8")
            .Min9 = GetField("Min.9")
            .Min10 = GetField("Min.10")

            .Min11 = GetField("Min.11")
            .Min12 = GetField("Min.12")
            .Min13 = GetField("Min.13")
            .Min14 = GetField("Min.14")

            .Norm0 = GetField("Norm.0")
            .Norm1 = GetField("Norm.1")
            .Norm2 = GetField("Norm.2")
            .Norm3 = GetField("Norm.3")
            .Norm4 = GetField("Norm.4")
            .Norm5 = GetField("Norm.5")

            .Norm6 = GetField("Norm.6")
            .Norm7 = GetField("Norm.7")
            .Norm8 = GetField("Norm.8")
            .Norm9 = GetField("Norm.9")
            .Norm10 = GetField("Norm.10")

            .Norm11 = GetField("Norm.11")
            .Norm12 = GetField("Norm.12")
            .Norm13 = GetField("Norm.13")
            .Norm14 = GetField("Norm.14")

            .Max0 = GetField("Max.0")
            .Max1 = GetField("Max.1")
            .Max2 = GetField("Max.2")
            .Max3 = GetField("Max.3")
            .Max4 = GetField("Max.4")
            .Max5 = GetField("Max.5")
            .Max6 = GetField("Max.6")
            .Max7 = GetField("Max.7")
            .Max8 = GetField("Max.8")
            .Max9 = GetField("Max.9")
            .Max10 = GetField("Max.10")

            .Max11 = GetField("Max.11")
            .Max12 = GetField("Max.12")
            .Max13 = GetField("Max.13")
            .Max14 = GetField("Max.14")

            .OtherDP1 = GetField("OtherDP1")
            .OtherDP2 = GetField("OtherDP2")
            .OtherDP3 = GetField("OtherDP3")
            .OtherDPCondition = GetField("OtherDPCondition")
            .OtherDPdisplayOnReport = GetField("OtherDPdisplayOnReport")

            .Units0 = GetField("Units.0")
            .Units1 = GetField("Units.1")
            .Units2 = GetField("Units.2")
            .Units3 = GetField("Units.3")
            .Units4 = GetField("Units.4")
            .Units5 = GetField("Units.5")
            .Units6 = GetField("Units.6")
            .Units7 = GetField("Units.7")
            .Units8 = GetField("Units.8")
            .Units9 = GetField("Units.9")
            .Units10 = GetField("Units.10")

            .Units11 = GetField("Units.11")
            .Units12 = GetField("Units.12")
            .Units13 = GetField("Units.13")
            .Units14 = GetField("Units.14")

            .Warnings = GetField("Warnings")

            .ZCalculationType = GetField("ZCalculationType")
        End With
    End Sub

#End Region

#Region "Highlight Differences (Being used while viewing the the PDF report)"

    ''' <summary>
    ''' Looks the field name up in the PDFvariables snapshot and returns True when the stored text
    ''' differs from the new text. The test is exact string equality, so raw captions "0.99512" and
    ''' "0.99513" are flagged even though both display the same four-significant-figure text. Names
    ''' not listed, such as Settings, the custom material fields, the OtherDP fields and
    ''' ZCalculationType, are never flagged.
    ''' </summary>
    Private Function CompareField(ByVal FieldName As String, ByVal FieldValue As String) As Boolean
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return true if the field from the PDF differs in value.  This allows variances to be highlighted
        'and easily recognized by the user. 
        '-------------------------------------------------------------------------------------------------------------------------
        Dim PdfVariableValue As String

        With frmMain.PDFvariables
            Select Case FieldName
                Case "Version" : PdfVariableValue = .Version
                Case "Header" : PdfVariableValue = .Header
                Case "General.0" : PdfVariableValue = .General0
                Case "General.1" : PdfVariableValue = .General1
                Case "General.2" : PdfVariableValue = .General2
                Case "General.3" : PdfVariableValue = .General3
                Case "General.4" : PdfVariableValue = .General4
                Case "General.5" : PdfVariableValue = .General5
                Case "General.6" : PdfVariableValue = .General6
                Case "Meter.0" : PdfVariableValue = .Meter0
                Case "Meter.1" : PdfVariableValue = .Meter1
                Case "Meter.2" : PdfVariableValue = .Meter2
                Case "Meter.3" : PdfVariableValue = .Meter3
                Case "Meter.4" : PdfVariableValue = .Meter4
                Case "Meter.5" : PdfVariableValue = .Meter5
                Case "Meter.6" : PdfVariableValue = .Meter6
                Case "Pipe.0" : PdfVariableValue = .Pipe0
                Case "Pipe.1" : PdfVariableValue = .Pipe1
                Case "Pipe.2" : PdfVariableValue = .Pipe2
                Case "Pipe.3" : PdfVariableValue = .Pipe3
                Case "Pipe.4" : PdfVariableValue = .Pipe4
                Case "Pipe.5" : PdfVariableValue = .Pipe5
                Case "Pipe.6" : PdfVariableValue = .Pipe6
                Case "ConstValue.0" : PdfVariableValue = .ConstValue0
                Case "ConstValue.1" : PdfVariableValue = .ConstValue1
                Case "ConstValue.2" : PdfVariableValue = .ConstValue2
                Case "ConstValue.3" : PdfVariableValue = .ConstValue3
                Case "ConstValue.4" : PdfVariableValue = .ConstValue4
                Case "ConstValue.5" : PdfVariableValue = .ConstValue5
                Case "Base.0" : PdfVariableValue = .Base0
                Case "Base.1" : PdfVariableValue = .Base1
                Case "Base.2" : PdfVariableValue = .Base2
                Case "Base.3" : PdfVariableValue = .Base3
                Case "Base.4" : PdfVariableValue = .Base4
                Case "Base.5" : PdfVariableValue = .Base5
                Case "Base.6" : PdfVariableValue = .Base6
                Case "Base.7" : PdfVariableValue = .Base7
                Case "Base.8" : PdfVariableValue = .Base8
                Case "Base.9" : PdfVariableValue = .Base9
                Case "Base.10" : PdfVariableValue = .Base10
                Case "PPL" : PdfVariableValue = .PPL
                Case "Min.0" : PdfVariableValue = .Min0
                Case "Min.1" : PdfVariableValue = .Min1
                Case "Min.2" : PdfVariableValue = .Min2
                Case "Min.3" : PdfVariableValue = .Min3
                Case "Min.4" : PdfVariableValue = .Min4
                Case "Min.5" : PdfVariableValue = .Min5
                Case "Min.6" : PdfVariableValue = .Min6
                Case "Min.7" : PdfVariableValue = .Min7
                Case "Min.8" : PdfVariableValue = .Min8
                Case "Min.9" : PdfVariableValue = .Min9
                Case "Min.10" : PdfVariableValue = .Min10
                Case "Min.11" : PdfVariableValue = .Min11
                Case "Min.12" : PdfVariableValue = .Min12
                Case "Min.13" : PdfVariableValue = .Min13
                Case "Min.14" : PdfVariableValue = .Min14
                Case "Norm.0" : PdfVariableValue = .Norm0
                Case "Norm.1" : PdfVariableValue = .Norm1
                Case "Norm.2" : PdfVariableValue = .Norm2
                Case "Norm.3" : PdfVariableValue = .Norm3
                Case "Norm.4" : PdfVariableValue = .Norm4
                Case "Norm.5" : PdfVariableValue = .Norm5
                Case "Norm.6" : PdfVariableValue = .Norm6
                Case "Norm.7" : PdfVariableValue = .Norm7
                Case "Norm.8" : PdfVariableValue = .Norm8
                Case "Norm.9" : PdfVariableValue = .Norm9
                Case "Norm.10" : PdfVariableValue = .Norm10
                Case "Norm.11" : PdfVariableValue = .Norm11
                Case "Norm.12" : PdfVariableValue = .Norm12
                Case "Norm.13" : PdfVariableValue = .Norm13
                Case "Norm.14" : PdfVariableValue = .Norm14
                Case "Max.0" : PdfVariableValue = .Max0
                Case "Max.1" : PdfVariableValue = .Max1
                Case "Max.2" : PdfVariableValue = .Max2
                Case "Max.3" : PdfVariableValue = .Max3
                Case "Max.4" : PdfVariableValue = .Max4
                Case "Max.5" : PdfVariableValue = .Max5
                Case "Max.6" : PdfVariableValue = .Max6
                Case "Max.7" : PdfVariableValue = .Max7
                Case "Max.8" : PdfVariableValue = .Max8
                Case "Max.9" : PdfVariableValue = .Max9
                Case "Max.10" : PdfVariableValue = .Max10
                Case "Max.11" : PdfVariableValue = .Max11
                Case "Max.12" : PdfVariableValue = .Max12
                Case "Max.13" : PdfVariableValue = .Max13
                Case "Max.14" : PdfVariableValue = .Max14
                Case "Units.0" : PdfVariableValue = .Units0
                Case "Units.1" : PdfVariableValue = .Units1
                Case "Units.2" : PdfVariableValue = .Units2
                Case "Units.3" : PdfVariableValue = .Units3
                Case "Units.4" : PdfVariableValue = .Units4
                Case "Units.5" : PdfVariableValue = .Units5
                Case "Units.6" : PdfVariableValue = .Units6
                Case "Units.7" : PdfVariableValue = .Units7
                Case "Units.8" : PdfVariableValue = .Units8
                Case "Units.9" : PdfVariableValue = .Units9
                Case "Units.10" : PdfVariableValue = .Units10
                Case "Units.11" : PdfVariableValue = .Units11
                Case "Units.12" : PdfVariableValue = .Units12
                Case "Units.13" : PdfVariableValue = .Units13
                Case "Units.14" : PdfVariableValue = .Units14
                Case "Warnings" : PdfVariableValue = .Warnings
                ' Clearing FieldValue as well as the snapshot text makes the final test False for
                ' any unlisted name.
                Case Else : PdfVariableValue = "" : FieldValue = ""
            End Select
        End With

        Return PdfVariableValue <> FieldValue
    End Function

    ''' <summary>
    ''' The compare text is the caption when one is given and the value otherwise, matching
    ''' GetField's preference when the snapshot was taken, so an encoded field is compared by its
    ''' code and a plain field by its text. Numeric arguments arrive converted to strings; for
    ''' example, an ID of -1 becomes "-1". Each call assigns all four clsPDF properties before
    ''' calling Fill, so no field picks up a previous call's caption or highlight.
    ''' </summary>
    Private Sub SetField(ByVal FieldName As String, ByVal FieldValue As String, Optional ByVal FieldCaption As String = "")
        '-------------------------------------------------------------------------------------------------------------------------
        'Sets a field's value and caption in the PDF form and, when comparing against another PDF, its highlight.
        'Options include "Read-only", storing the FieldName and storing the FieldValue.
        '-------------------------------------------------------------------------------------------------------------------------
        Dim highlight As Boolean = False

        If ComparePDFs = True Then      'Compare PDFs to see if values differ
            If FieldCaption = "" Then
                highlight = CompareField(FieldName, FieldValue)
            Else
                highlight = CompareField(FieldName, FieldCaption)
            End If
        End If
        PDF.FieldName = FieldName
        PDF.FieldValue = FieldValue
        PDF.FieldCaption = FieldCaption
        PDF.FieldHighlight = highlight
        PDF.Fill()
    End Sub

    ''' <summary>
    ''' Returns "" for a field that doesn't exist, without reading its value or caption. Otherwise a
    ''' non-empty caption wins: a field written with value "Gas" and caption "1" reads back as "1",
    ''' while a caption-less input such as Min.0 reads back as its value.
    ''' </summary>
    Private Function GetField(ByVal FieldName As String) As String
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return the FieldValue or FieldCaption based on whichever exists.  While reading a PDF file, eventhough
        'most fields should contain the FieldValue, some may contain the FieldCaption depending on the situation.  This function
        'will always return what it needs and the calling procedure just needs to use what it needs.
        '-------------------------------------------------------------------------------------------------------------------------
        Dim FieldValue As String = ""
        Dim FieldCaption As String = ""

        If PDF.FieldExists(FieldName) = False Then Return "" Else FieldValue = PDF.GetFieldValue(FieldName) : FieldCaption = PDF.GetFieldCaption(FieldName)

        If FieldCaption = "" Then Return FieldValue Else Return FieldCaption
    End Function

    Private Sub GetFieldValueByFieldName()

    End Sub

    Private Sub GetFieldValueByFieldCaption()

    End Sub

#End Region

#Region "Get Resource File ID Based on Selected Fluid Property, Material, Schedule, and Unit Entry"

    '-------------------------------------------------------------------------------------------------------------------------
    '                 Get Resource File ID Based on Selected Fluid Property, Material, Schedule, and Unit Entry
    '-------------------------------------------------------------------------------------------------------------------------

    Private Function GetFileID(ByVal FormVariable As String) As Integer
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return the resource ID based on Fluid Property, Pipe Material, Primary Material, Schedule, or Unit entry.
        'To utilize this feature, the DB dimensions for FluidFileID, SchaduleFileID, MaterialFileID, Unit FileIDs must be dimensioned.
        'Also, the .FluidType, .FluidName, .PipeMaterial, .PrimaryMaterial, etc... variables must be in the form variables class.
        '-------------------------------------------------------------------------------------------------------------------------

        If FormVariables.PipeUnits = "in" Then
            ' PipeTable's metric flag, material and schedule are set before any lookup, because
            ' the schedule and material ID calls below read them from PipeTable rather than from
            ' arguments. Any PipeUnits value other than "in" counts as metric.
            PipeTable.Metric = False
        Else
            PipeTable.Metric = True
        End If

        ' The argument is matched against the primary material's text. On a match the primary
        ' material is loaded into PipeTable, and otherwise the pipe material is, so the material
        ' branch below returns the ID of whichever one the caller passed.
        If FormVariables.PrimaryMaterial = FormVariable Then
            PipeTable.Material = FormVariables.PrimaryMaterial
        Else
            PipeTable.Material = FormVariables.PipeMaterial
        End If

        PipeTable.Schedule = FormVariables.PipeSchedule

        ' The Select compares the argument's text with the current FormVariables values in order,
        ' so the branch is chosen by which variable holds that text, and the first matching Case
        ' wins. If two variables hold the same text, the earlier branch supplies the ID. Any path
        ' that returns nothing, including an unloaded table or no match, yields the Integer
        ' default 0.
        Select Case FormVariable
            Case FormVariables.FluidType, FormVariables.FluidName

                Select Case FormVariables.FluidMedium
                    Case "Gas"
                        If GasProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To GasProperties.GetUpperBound(0)
                            ' A fluid matches on both type and name, or on type alone when custom
                            ' fluid properties are on. A custom fluid therefore takes the file ID
                            ' of the first table entry with its type.
                            If (FormVariables.FluidType = GasProperties(i).Name1 And FormVariables.FluidName = GasProperties(i).Name2) Or (FormVariables.CustomFluidProperties = True And FormVariables.FluidType = GasProperties(i).Name1) Then
                                Return GasProperties(i).FileID
                            End If
                        Next
                    Case "Liquid"
                        If LiquidProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To LiquidProperties.GetUpperBound(0)
                            If (FormVariables.FluidType = LiquidProperties(i).Name1 And FormVariables.FluidName = LiquidProperties(i).Name2) Or (FormVariables.CustomFluidProperties = True And FormVariables.FluidType = LiquidProperties(i).Name1) Then
                                Return LiquidProperties(i).FileID
                            End If
                        Next
                    ' Steam has no table: the passed text itself gives 0 for saturated and 1 for
                    ' superheated, and GetFileIDtext reverses these.
                    Case "Steam"
                        Select Case FormVariable
                            Case "Saturated Steam" : Return 0
                            Case "Superheated Steam" : Return 1
                        End Select
                End Select

            Case FormVariables.PipeSchedule
                ' Schedules have an ID only for pipe style; for tube or duct the result is the
                ' default 0.
                If FormVariables.PipeStyle = "Pipe" Then Return PipeTable.GetScheduleFileID

            Case FormVariables.PipeMaterial, FormVariables.PrimaryMaterial
                ' Uses the material and metric settings loaded into PipeTable at the top of this
                ' function.
                Return PipeTable.GetMaterialFileID

            ' Each unit branch searches its parameter table in order by unit text and returns the
            ' file ID of the first matching entry.
            Case FormVariables.UnitsFlow
                If FlowParameters Is Nothing Then Exit Function
                For i As Integer = 0 To FlowParameters.GetUpperBound(0)
                    If FormVariables.UnitsFlow = FlowParameters(i).Units Then
                        Return FlowParameters(i).FileID
                    End If
                Next

            Case FormVariables.UnitsPressure
                If PressureParameters Is Nothing Then Exit Function
                For i As Integer = 0 To PressureParameters.GetUpperBound(0)
                    If FormVariables.UnitsPressure = PressureParameters(i).Units Then
                        Return PressureParameters(i).FileID
                    End If
                Next


            Case FormVariables.UnitsDensity                         '..Density Parameters............................
                If DensityParameters Is Nothing Then Exit Function
                For i As Integer = 0 To DensityParameters.GetUpperBound(0)
                    If FormVariables.UnitsDensity = DensityParameters(i).Units Then
                        Return DensityParameters(i).FileID
                    End If
                Next

            Case FormVariables.UnitsViscosity                       '..Viscosity Parameters............................
                If ViscosityParameters Is Nothing Then Exit Function
                For i As Integer = 0 To ViscosityParameters.GetUpperBound(0)
                    If FormVariables.UnitsViscosity = ViscosityParameters(i).Units Then
                        Return ViscosityParameters(i).FileID
                    End If
                Next

            Case FormVariables.UnitsDP
                If DPpressureParameters Is Nothing Then Exit Function
                For i As Integer = 0 To DPpressureParameters.GetUpperBound(0)
                    If FormVariables.UnitsDP = DPpressureParameters(i).Units Then
                        Return DPpressureParameters(i).FileID
                    End If
                Next


        End Select

    End Function

    Private Function GetFileIDtext(ByVal FormVariable As String, ByVal FileID As Integer) As String
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return the proper text of the FluidType, FluidName, PipeMaterial, PrimaryMaterial, UnitsFlow, 
        '            UnitsPressure, etc... based on the FormVariable and FileID.
        'The arguments necessary are FormVariable = "FluidType" and FileID = the GasProperties(i).FileID
        '-------------------------------------------------------------------------------------------------------------------------

        GetFileIDtext = ""

        ' Unlike GetFileID, the first argument here is a category name such as "UnitsFlow", not a
        ' value, and the ID is looked up in that category's table. Every path that finds nothing
        ' returns the "" set on entry.
        Select Case FormVariable
            Case "FluidType"
                ' Fluid types are decoded by the medium already read into PDFvalues, so ReadPDF
                ' has to set FluidMedium first. The result is the type of the first entry carrying
                ' the ID.
                Select Case frmMain.PDFvalues.FluidMedium
                    Case "Gas"
                        If GasProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To GasProperties.GetUpperBound(0)
                            If FileID = GasProperties(i).FileID Then
                                Return GasProperties(i).Name1
                            End If
                        Next
                    Case "Liquid"
                        If LiquidProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To LiquidProperties.GetUpperBound(0)
                            If FileID = LiquidProperties(i).FileID Then
                                Return LiquidProperties(i).Name1
                            End If
                        Next

                    Case "Steam"
                        Select Case FileID
                            Case 0 : Return "Saturated Steam"
                            Case 1 : Return "Superheated Steam"
                        End Select
                End Select

            Case "FluidName"
                ' The fluid-name branch decodes by the medium in FormVariables rather than in
                ' PDFvalues.
                Select Case FormVariables.FluidMedium
                    Case "Gas"
                        If GasProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To GasProperties.GetUpperBound(0)
                            If FileID = GasProperties(i).FileID Then
                                Return GasProperties(i).Name2
                            End If
                        Next
                    Case "Liquid"
                        If LiquidProperties Is Nothing Then Exit Function
                        For i As Integer = 0 To LiquidProperties.GetUpperBound(0)
                            If FileID = LiquidProperties(i).FileID Then
                                Return LiquidProperties(i).Name2
                            End If
                        Next

                    Case "Steam" : Return ""

                End Select

            Case "PipeSchedule"
                If FormVariables.PipeStyle = "Pipe" Then Return PipeTable.GetScheduleFromFileID(FileID)

            Case "PipeMaterial", "PrimaryMaterial"
                ' -1 is the caption SetField writes for a custom "Other" material. Any other
                ' material ID is decoded only when FormVariables.PipeStyle is "Pipe".
                If FileID = -1 Then
                    Return "Other"
                Else
                    If FormVariables.PipeStyle = "Pipe" Then Return PipeTable.GetMaterialFromFileID(FileID)
                End If

            ' Each unit branch is the reverse of GetFileID's matching branch: it returns the unit
            ' text of the first entry with the stored file ID.
            Case "UnitsFlow"
                If FlowParameters Is Nothing Then Exit Function
                For i As Integer = 0 To FlowParameters.GetUpperBound(0)
                    If FileID = FlowParameters(i).FileID Then
                        Return FlowParameters(i).Units
                    End If
                Next
            Case "UnitsPressure"
                If PressureParameters Is Nothing Then Exit Function
                For i As Integer = 0 To PressureParameters.GetUpperBound(0)
                    If FileID = PressureParameters(i).FileID Then
                        Return PressureParameters(i).Units
                    End If
                Next

            Case "UnitsDensity"
                If DensityParameters Is Nothing Then Exit Function
                For i As Integer = 0 To DensityParameters.GetUpperBound(0)
                    If FileID = DensityParameters(i).FileID Then
                        Return DensityParameters(i).Units
                    End If
                Next

            Case "UnitsViscosity"
                If ViscosityParameters Is Nothing Then Exit Function
                For i As Integer = 0 To ViscosityParameters.GetUpperBound(0)
                    If FileID = ViscosityParameters(i).FileID Then
                        Return ViscosityParameters(i).Units
                    End If
                Next

            Case "UnitsDP"
                If DPpressureParameters Is Nothing Then Exit Function
                For i As Integer = 0 To DPpressureParameters.GetUpperBound(0)
                    If FileID = DPpressureParameters(i).FileID Then
                        Return DPpressureParameters(i).Units
                    End If
                Next

        End Select
    End Function

    ''' <summary>
    ''' A fixed text-to-code table shared by every drop-down field. Its codes are stored in report
    ''' captions and decoded by GetDropDownText, so an existing code cannot be renumbered or reused
    ''' without misreading saved reports. Unknown text returns -1, which GetDropDownText turns into
    ''' "".
    ''' </summary>
    Private Function GetDropDownID(ByVal DropDownText As String) As Integer
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return the ID of the selected entry based on the drop down text provided (ie: "Gas", "°F", ...).
        '-------------------------------------------------------------------------------------------------------------------------

        Select Case DropDownText
            Case "Liquid" : Return 0
            Case "Gas" : Return 1
            Case "Steam" : Return 2
            Case "Venturi" : Return 3
            Case "Venturi Exact Sizing" : Return 4
            Case "Pitot Tube" : Return 5
            Case "Coin Segmented Wedge" : Return 6
            ' ID 60 is listed among the meter types but lies outside their 3 to 6 run, and it
            ' decodes back to the same text.
            Case "Gemini" : Return 60
            Case "Low Loss (V/LPL)" : Return 7
            Case "Classical (SSL)" : Return 8
            Case "Nozzle (SSM)" : Return 9
            Case "Ellipse" : Return 10
            Case "Round" : Return 11
            Case "AYR / ARYSS" : Return 12
            Case "Standard" : Return 13
            Case "Remote Seals" : Return 14
            Case "(V-10)" : Return 15
            Case "(V-20)" : Return 16
            Case "(V-38)" : Return 17
            Case "(V-65)" : Return 18

            Case "0.35 (SSL-1)" : Return 19
            Case "0.49 (SSL-2)" : Return 20
            Case "0.63 (SSL-3)" : Return 21
            Case "0.75 (SSL-4)" : Return 22

            Case "0.35 (SSM-1)" : Return 23
            Case "0.49 (SSM-2)" : Return 24
            Case "0.63 (SSM-3)" : Return 25
            Case "0.75 (SSM-4)" : Return 26

            Case "Coin-1 (R=0.2)" : Return 27
            Case "Coin-2 (R=0.3)" : Return 28
            Case "Coin-3 (R=0.4)" : Return 29
            Case "Coin-4 (R=0.5)" : Return 30
            ' The last wedge codes jump from 30 to 50 and 51, with 52 to 59 used for the remaining
            ' beta labels, because 31 to 49 are already taken by sensor sizes, temperature units,
            ' pipe styles, pipe units and the final two entries.
            Case "Coin-5 (R=0.6)" : Return 50
            Case "Coin-6 (R=0.7)" : Return 51
            Case "CV" : Return 52
            Case "V-Brass" : Return 53
            Case "Custom" : Return 54
            Case "-4" : Return 55
            Case "-5" : Return 56
            Case "-6" : Return 57
            Case "-7" : Return 58
            Case "-8" : Return 59

            ' Sensor sizes use 31 to 38, with 37 never written by this side.
            Case "1/2"" (12mm)" : Return 31
            Case "7/8"" (22mm)" : Return 32
            Case "1 1/4"" (32mm)" : Return 33
            Case "2 1/4"" (57mm)" : Return 34
            Case "5/16"" (8mm)" : Return 35
            Case "3/8"" (9mm)" : Return 36
            Case "1"" (25mm)" : Return 38

            Case "°F" : Return 39
            Case "°C" : Return 40
            Case "K" : Return 41
            Case "R" : Return 42

            Case "Pipe" : Return 43
            Case "Tube/Custom Pipe" : Return 44
            Case "Duct" : Return 45

            Case "in" : Return 46
            Case "mm" : Return 47

            Case "Single" : Return 48
            Case "Double" : Return 49
            Case Else : Return -1
        End Select

    End Function

    ''' <summary>
    ''' The reverse of GetDropDownID: each code it writes maps back to exactly the same text, so
    ''' text to code to text round-trips. Unknown codes, including -1, give "".
    ''' </summary>
    Private Function GetDropDownText(ByVal DropDownID As Integer) As String
        '-------------------------------------------------------------------------------------------------------------------------
        'This function will return the drop down text of the entry based on the ID stored in the PDF.
        '-------------------------------------------------------------------------------------------------------------------------

        Select Case DropDownID
            Case 0 : Return "Liquid"
            Case 1 : Return "Gas"
            Case 2 : Return "Steam"
            Case 3 : Return "Venturi"
            Case 4 : Return "Venturi Exact Sizing"
            Case 5 : Return "Pitot Tube"
            Case 6 : Return "Coin Segmented Wedge"
            Case 60 : Return "Gemini"
            Case 7 : Return "Low Loss (V/LPL)"
            Case 8 : Return "Classical (SSL)"
            Case 9 : Return "Nozzle (SSM)"
            Case 10 : Return "Ellipse"
            Case 11 : Return "Round"
            Case 12 : Return "AYR / ARYSS"
            Case 13 : Return "Standard"
            Case 14 : Return "Remote Seals"
            Case 15 : Return "(V-10)"
            Case 16 : Return "(V-20)"
            Case 17 : Return "(V-38)"
            Case 18 : Return "(V-65)"

            Case 19 : Return "0.35 (SSL-1)"
            Case 20 : Return "0.49 (SSL-2)"
            Case 21 : Return "0.63 (SSL-3)"
            Case 22 : Return "0.75 (SSL-4)"

            Case 23 : Return "0.35 (SSM-1)"
            Case 24 : Return "0.49 (SSM-2)"
            Case 25 : Return "0.63 (SSM-3)"
            Case 26 : Return "0.75 (SSM-4)"

            Case 27 : Return "Coin-1 (R=0.2)"
            Case 28 : Return "Coin-2 (R=0.3)"
            Case 29 : Return "Coin-3 (R=0.4)"
            Case 30 : Return "Coin-4 (R=0.5)"
            Case 50 : Return "Coin-5 (R=0.6)"
            Case 51 : Return "Coin-6 (R=0.7)"
            Case 52 : Return "CV"
            Case 53 : Return "V-Brass"
            Case 54 : Return "Custom"
            Case 55 : Return "-4"
            Case 56 : Return "-5"
            Case 57 : Return "-6"
            Case 58 : Return "-7"
            Case 59 : Return "-8"
            ' 61 also decodes to "Custom", although GetDropDownID writes 54 for that text, so
            ' either code reads back the same.
            Case 61 : Return "Custom"

            Case 31 : Return "1/2"" (12mm)"
            Case 32 : Return "7/8"" (22mm)"
            Case 33 : Return "1 1/4"" (32mm)"
            Case 34 : Return "2 1/4"" (57mm)"
            Case 35 : Return "5/16"" (8mm)"
            Case 36 : Return "3/8"" (9mm)"
            ' 37 decodes to the same sensor size as 31; GetDropDownID writes only 31 for that
            ' text.
            Case 37 : Return "1/2"" (12mm)"
            Case 38 : Return "1"" (25mm)"

            Case 39 : Return "°F"
            Case 40 : Return "°C"
            Case 41 : Return "K"
            Case 42 : Return "R"

            Case 43 : Return "Pipe"
            Case 44 : Return "Tube/Custom Pipe"
            Case 45 : Return "Duct"

            Case 46 : Return "in"
            Case 47 : Return "mm"

            Case 48 : Return "Single"
            Case 49 : Return "Double"
            Case Else : Return ""
        End Select

    End Function

#End Region

End Class
