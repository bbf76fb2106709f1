Imports System.Reflection

''' <summary>
''' The PDF report: View, Save, Import and Compare. Each job runs with the licence
''' accepted, a fresh reports folder and a timer that closes every message box and keeps its text.
''' The file dialogs are skipped: the tests start with what their OK sets.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Flags for reading private instance members by reflection: the message box's msgbox_text
    ''' field, and frmMain's ReportFilePath and frmZCalcMethod fields.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs the job from the Calculator page and returns the texts of the message boxes it showed.
    ''' </summary>
    Private Shared Function Run(ByVal job As Action) As List(Of String)
        ' said gathers the message-box texts in the order the boxes were caught. old keeps the
        ' reports path so the Finally block can put it back for the tests that follow.
        Dim said As New List(Of String), old = ReportsFilePath
        ' Each run gets its own folder name under the temp path: 32 hex digits with no dashes. The
        ' trailing backslash matters because callers append file names directly, as in
        ' ReportsFilePath & "Temp.pdf". The folder itself is not made here, which is why the
        ' cleanup checks Directory.Exists first.
        ReportsFilePath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & "\"
        ' The unlock flag is set before the job starts. It is cleared in Finally, so a failed
        ' assertion cannot leave it on for later tests.
        DebenuPDFLibraryAX1212.PDFLibrary.AcceptUnlockForTests = True
        ' This WinForms timer ticks on the UI thread only while messages are pumped. A modal
        ' message box runs its own message loop, so a tick can close the box and let the job go
        ' on. Polling every 50 ms keeps that wait short.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' Boxes are found by the name of their type. ToList copies the
                                   ' matches first, because Close changes Application.OpenForms
                                   ' while it is being enumerated.
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       ' The text is read from the box's private field before
                                       ' Close, so it is kept even after the box is gone.
                                       said.Add(box.GetType().GetField("msgbox_text", Hidden).GetValue(box))
                                       box.Close()
                                   Next
                               End Sub
            ' The timer starts before the job, so a box raised by the job's very first step is
            ' still caught.
            t.Start()
            Try
                ' Every job begins on the Calculator tab (index 0), so the tab-index assertions in
                ' the jobs start from a known page.
                Main().BarButtonReturnToCalculator.PerformClick()
                job()
            Finally
                ' Cleanup runs whether or not the job threw. It clears the flag, deletes the
                ' folder recursively with every report written in it, and only then restores the
                ' old path. The delete has to come first because it uses the run's own path.
                DebenuPDFLibraryAX1212.PDFLibrary.AcceptUnlockForTests = False
                If Directory.Exists(ReportsFilePath) Then Directory.Delete(ReportsFilePath, True)
                ReportsFilePath = old
            End Try
        End Using
        ' The list comes back after the timer is disposed. An empty list means no box appeared,
        ' which the View and ReadPdf tests check with Assert.Empty.
        Return said
    End Function

    ''' <summary>
    ''' What SavePDF does when its dialog returns a path; the next tick writes the report there.
    ''' </summary>
    Private Shared Function Save(ByVal name As String) As String
        ' The target lies inside the run's folder, so Run's cleanup deletes it along with
        ' everything else.
        Dim target = ReportsFilePath & name
        ' This sets the private path that the dialog's OK would have set, then raises ShowReport.
        ' The form writes the report on its next timer tick, and Tick(1) supplies that tick. The
        ' "Report Saved." box that follows is caught by Run's timer.
        GetType(frmMain).GetField("ReportFilePath", Hidden).SetValue(Main(), target)
        Main().ShowReport = True
        Tick(1)
        ' Callers pass the returned path to Field, Import or Highlighted.
        Return target
    End Function

    ''' <summary>
    ''' What OpenPDF does when its dialog returns a file, then the ticks that recalculate.
    ''' </summary>
    Private Shared Sub Import(ByVal report As String)
        ' The form is cleared first and DoEvents lets the events from clearing run. Without that
        ' order, those events could overwrite the values ReadPDF puts in.
        Invoke(Main(), "NewCalc")
        Application.DoEvents()
        ' A statement cannot begin with New in VB, so Call is needed to run ReadPDF on a fresh
        ' clsReport.
        Call New clsReport().ReadPDF(report)
        Tick()
    End Sub

    ''' <summary>
    ''' A field's value (or caption) read back through clsPDF, as ReadPDF reads it.
    ''' </summary>
    Private Shared Function Field(ByVal report As String, ByVal name As String, Optional ByVal caption As Boolean = False) As String
        Dim pdf As New clsPDF
        Dim loaded = pdf(report)
        ' With caption set, the caption is returned instead of the value. The View test uses this
        ' to read the DP of Norm.13 as a number.
        Return If(caption, pdf.GetFieldCaption(name), pdf.GetFieldValue(name))
    End Function

    ''' <summary>
    ''' The fields with a background colour (/MK /BG) and that colour, read through iTextSharp.
    ''' </summary>
    Private Shared Function Highlighted(ByVal report As String) As Dictionary(Of String, String)
        ' iTextSharp is loaded by name, and its objects are used late-bound. AcroFields,
        ' GetWidget, GetAsDict, Get and ArrayList are therefore all resolved at run time.
        Dim itext = Assembly.Load("iTextSharp.LGPLv2.Core"), found As New Dictionary(Of String, String)
        ' This builds a PdfName from a string, used as the dictionary keys /MK and /BG.
        Dim Name = Function(n As String) Activator.CreateInstance(itext.GetType("iTextSharp.text.pdf.PdfName"), n)
        ' The reader is built from the file's bytes. Fields is keyed by the full field name, for
        ' example "Norm.13".
        Dim fields = Activator.CreateInstance(itext.GetType("iTextSharp.text.pdf.PdfReader"), File.ReadAllBytes(report)).AcroFields.Fields
        For Each k As String In fields.Keys
            ' Only each field's first widget is looked at.
            Dim mk = fields(k).GetWidget(0).GetAsDict(Name("MK"))
            ' A field is listed only if it has both /MK and /BG. The colour components are joined
            ' with spaces, so an RGB array [1 1 0] becomes "1 1 0", the form the Compare test
            ' expects.
            If mk IsNot Nothing AndAlso mk.Get(Name("BG")) IsNot Nothing Then found(k) = String.Join(" ", CType(mk.Get(Name("BG")).ArrayList, IEnumerable).Cast(Of Object))
        Next
        Return found
    End Function

    ''' <summary>
    ''' A job of each kind, with Quote, Work and Tag filled; "gas" also has an Other pipe material,
    ''' other DPs and a Z method (Redlich-Kwong) that differs from the default.
    ''' </summary>
    Private Shared Sub Setup(ByVal kind As String)
        Dim f = Main()
        ' Only the gas kind fills the Other-material description and expansion. Clearing them
        ' first stops a previous gas run from leaking into the other kinds' snapshots.
        f.OtherMaterialPipe.txtDescription.Text = "" : f.OtherMaterialPipe.txtThermalExpansion.Text = ""
        Select Case kind
            Case "water" : WaterJob()
            Case "gas"
                NewJob()
                Fluid("Gas", "Air")
                Meter("Venturi", "Classical (SSL)", "0.63 (SSL-3)")
                Pipe("Carbon Steel", "40", "6")
                ' After Pipe has filled the carbon-steel lists and picked size 6, the material
                ' changes to Other and the schedule to 40S. The Other material then needs its
                ' description and expansion factor, which are typed just below.
                Pick(f.cboPipeMaterial, "Other")
                Pick(f.cboPipeSchedule, "40S")
                f.OtherMaterialPipe.txtDescription.Text = "Monel 400" : f.OtherMaterialPipe.txtThermalExpansion.Text = "7.7"
                Conditions("CFM", {"3000", "6000", "9000"}, {"100", "100", "100"}, {"70", "70", "70"})
                Pick(f.cboBase, "Standard")
                ' The Z method lives in frmMain's private frmZCalcMethod form. Its Redlich-Kwong
                ' button is checked directly, so no dialog is shown.
                CType(GetType(frmMain).GetField("frmZCalcMethod", Hidden).GetValue(f), frmZcalculationMethod).rdoRedlich_Kwong.Checked = True
                ' Other DPs are set on the default instance of frmOtherDP: 10, 20 and 40, using
                ' the Max condition, and shown in the PDF.
                Dim o = Global.RenteRen.My.MyProject.Forms.frmOtherDP
                o.txtDP1.Text = "10" : o.txtDP2.Text = "20" : o.txtDP3.Text = "40" : o.rdoMax.Checked = True : o.chkDisplayInPDF.Checked = True
            Case "customSG"
                WaterJob()
                f.chkCustomFluid.Checked = True : f.rdoSG.Checked = True
                ' One tick lets the form react to the custom-fluid and SG choices before SG 1.05
                ' is typed into Min, Norm and Max.
                Tick(1)
                f.txtSpgMin.Text = "1.05" : f.txtSpgNorm.Text = "1.05" : f.txtSpgMax.Text = "1.05"
            Case "cal"
                WaterJob()
                f.chkCalibratedCalc.Checked = True
                ' As with custom SG, one tick comes between ticking the calibrated box and typing
                ' K 0.7.
                Tick(1)
                f.txtK.Text = "0.7"
            Case "otherDP"
                WaterJob()
                ' Only the box is ticked here; no other DP is typed for this kind.
                f.chkOtherDPcalc.Checked = True
            Case "pitot"
                NewJob()
                Fluid("Liquid", "Water")
                ' The doubled quote is VB's escape for a literal quote, so the picked size reads
                ' 1" (25mm). Meter picks it in cboMeterSize when that list is visible.
                Meter("Pitot Tube", "Round", "1"" (25mm)")
                Pick(f.cboMeterSupport, "Double")
                ' A duct measured 24 by 36 inches. The ReadPdf test checks this through its DuctH
                ' and DuctW extras.
                Pick(f.cboPipeStyle, "Duct")
                Pick(f.cboPipeUnits, "in")
                Pick(f.cboPipeMaterial, "Carbon Steel")
                Pick(f.cboPrimaryMaterial, "316 Stainless Steel")
                f.txtPipe1.Text = "24" : f.txtPipe2.Text = "36"
                Conditions("gpm", {"1000", "2000", "3000"}, {"45", "45", "45"}, {"70", "70", "70"})
                f.chkAbsolute.Checked = True
                ' Setting Checked does not raise Click, so the click handler is run by reflection
                ' to switch from gauge to absolute as a user's click would.
                Invoke(f, "chkAbsolute_Click", f.chkAbsolute, EventArgs.Empty)
            Case "coin"
                NewJob()
                Fluid("Liquid", "Water")
                Meter("Coin Segmented Wedge", "Standard", "Coin-3 (R=0.4)")
                ' A tube or custom pipe takes free text ("Spool 7") and 150 mm. The ReadPdf test
                ' reads these back as TubeDescription and TubeID.
                Pick(f.cboPipeStyle, "Tube/Custom Pipe")
                Pick(f.cboPipeUnits, "mm")
                Pick(f.cboPipeMaterial, "Carbon Steel")
                f.txtPipe1.Text = "Spool 7" : f.txtPipe2.Text = "150"
                Conditions("gpm", {"100", "200", "300"}, {"100", "100", "100"}, {"60", "60", "60"})
            Case "steam"
                NewJob()
                Fluid("Steam", "Superheated Steam")
                Meter("Venturi", "Classical (SSL)", "0.63 (SSL-3)")
                Pipe("Carbon Steel", "40", "6")
                Conditions("lb/hr", {"5000", "10000", "12000"}, {"150", "150", "150"}, {"450", "450", "450"})
        End Select
        ' These are common to every kind. The tag ends with the kind, so the View test can expect
        ' "FT-water" in General.2.
        f.txtQuote.Text = "Q-1" : f.txtWork.Text = "W-2" : f.txtTag.Text = "FT-" & kind
        Tick()
    End Sub

    ''' <summary>
    ''' These are the property names of clsFormVariables that Differ reads through CallByName. A
    ''' name that is not a property fails at run time, and a doubled space would produce an empty
    ''' name.
    ''' </summary>
    Private Shared ReadOnly Inputs() As String = ("FluidMedium FluidType FluidName MeterType MeterSeries MeterBeta MeterSensorSize MeterSupport " &
        "PipeStyle PipeUnits PipeNominalSize PipeSchedule PipeMaterial PrimaryMaterial UnitsFlow UnitsPressure UnitsTemperature UnitsDensity " &
        "UnitsViscosity UnitsDP BaseUnitSelection BasePressure BaseTemperature StandardFlowUnits NormalFlowUnits PressureGauge CustomFluidProperties " &
        "CustomFluidDataInputType CalibratedCalc OtherDpCalc FlowMin FlowNorm FlowMax PressureMin PressureNorm PressureMax TemperatureMin " &
        "TemperatureNorm TemperatureMax QuoteNum WorkNum TagNum OtherDP1 OtherDP2 OtherDP3 OtherDPCondition OtherDPdisplayOnReport " &
        "CustomPIPE_MaterialDescription CustomPIPE_MaterialThermalExpFactor").Split(" "c)

    ''' <summary>
    ''' The inputs (and the extra ones named) in which two snapshots differ, as "name was/is".
    ''' </summary>
    Private Shared Function Differ(ByVal was As clsFormVariables, ByVal [is] As clsFormVariables, Optional ByVal extra As String = "") As String
        ' For each name, both snapshots are read late-bound and converted with CStr, and equal
        ' pairs are dropped. A flow change from 200 to 150 would give "FlowNorm 200/150", and ""
        ' means every input matches. The extras are split with RemoveEmptyEntries, so "" adds none
        ' and "DuctH DuctW" adds two.
        Return String.Join(", ", From n In Inputs.Concat(extra.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
                                 Let a = CStr(CallByName(was, n, CallType.Get)), b = CStr(CallByName([is], n, CallType.Get)) Where a <> b Select n & " " & a & "/" & b)
    End Function

    <Fact>
    Public Sub ViewMakesTheReportOfTheCalculationAndShowsIt()
        OnUi(Sub()
                 Dim f = Main()
                 Assert.Empty(Run(Sub()
                                      Setup("water")
                                      f.BarButtonView.PerformClick()
                                      ' View writes Temp.pdf in the run's folder, loads it into
                                      ' PdfViewer1 and moves to tab 1.
                                      Dim temp = ReportsFilePath & "Temp.pdf"
                                      Assert.Equal(temp, f.PdfViewer1.DocumentFilePath)
                                      Assert.Equal(1, f.XtraTabControl1.SelectedTabPageIndex)
                                      ' The View header carries the tester and the date as month
                                      ' name, day and four-digit year. It has no file name, unlike
                                      ' the Save header.
                                      Assert.Equal("by Tester  -  " & Format(Now, "MMMM d, yyyy"), Field(temp, "Header"))
                                      Assert.Equal("FT-water", Field(temp, "General.2"))
                                      Assert.Equal(f.txtDPnorm.Text, Field(temp, "Norm.13"))
                                      ' ρ/2·(Q/(C·E·At))² for 200 US gpm, throat 1.973 in, C 0.984 to 0.995: 78 to 80 inH2O.
                                      Assert.InRange(CDbl(Field(temp, "Norm.13", True)), 76, 82)
                                      ' The Warnings field begins with "1)  " followed by the
                                      ' first short warning.
                                      Assert.StartsWith("1)  " & Results.WarningList_Short(0), Field(temp, "Warnings"))
                                      f.BarButtonReturnToCalculator.PerformClick()
                                      Assert.Equal(0, f.XtraTabControl1.SelectedTabPageIndex)
                                  End Sub))
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheReportStraightToTheChosenFile()
        OnUi(Sub()
                 Dim f = Main(), target = ""
                 Dim said = Run(Sub()
                                    Setup("water")
                                    ' target is captured by the lambda and read again after Run
                                    ' returns, for the message assertion.
                                    target = Save("FT-water.pdf")
                                    Assert.Equal("by Tester  -  FT-water.pdf  -  " & Format(Now, "MMMM d, yyyy"), Field(target, "Header"))
                                    Assert.Equal(f.txtDPnorm.Text, Field(target, "Norm.13"))
                                End Sub)
                 ' Exactly one box appears: "Report Saved.", then a new line and the path written.
                 Assert.Equal({"Report Saved." & vbNewLine & target}, said)
             End Sub)
    End Sub

    <Theory, InlineData("water"), InlineData("gas")>
    Public Sub ImportRefillsTheFormWithTheSavedInputs(ByVal kind As String)
        OnUi(Sub()
                 Dim f = Main()
                 Dim said = Run(Sub()
                                    Setup(kind)
                                    ' The input snapshot and the DP are taken before saving, so
                                    ' the import is later compared with what went into the report.
                                    Dim saved = FormVariables, dp = f.txtDPnorm.Text, report = Save("a.pdf")
                                    ' The normal flow goes from 200 to 150 and the Other material
                                    ' is emptied, so the import has something of its own to
                                    ' restore.
                                    f.txtFlowNorm.Text = "150" : f.OtherMaterialPipe.txtDescription.Text = "" : f.OtherMaterialPipe.txtThermalExpansion.Text = ""
                                    Tick()
                                    ' This proves the change moved the DP. That way the later
                                    ' equality can only come from the import.
                                    Assert.NotEqual(dp, f.txtDPnorm.Text)
                                    Import(report)
                                    Assert.Equal("", Differ(saved, FormVariables))
                                    Assert.Equal(dp, f.txtDPnorm.Text)
                                    ' The gas kind also carries the Redlich-Kwong Z method through
                                    ' the report.
                                    If kind = "gas" Then Assert.Equal(Z_CalcMethod.Redlich_Kwong, FormVariables.ZcalcMethod)
                                End Sub)
                 ' The one box is Save's message; the import itself shows none.
                 Assert.Equal(1, said.Count)
             End Sub)
    End Sub

    <Theory, InlineData("water"), InlineData("gas")>
    Public Sub CompareHighlightsWhatDiffersFromTheImportedReportAndDrivesBothViewers(ByVal kind As String)
        OnUi(Sub()
                 Dim f = Main(), L = f.PdfViewerLeft, R = f.PdfViewerRight
                 Run(Sub()
                         Setup(kind)
                         ' The saved report is imported as the baseline, and then only the normal
                         ' pressure changes, from 100 to 150.
                         Import(Save("a.pdf"))
                         f.txtPressureNorm.Text = "150"
                         Tick()
                         f.BarButtonCompare.PerformClick()
                         ' Compare writes Temp2.pdf into the right viewer and moves to tab 2.
                         Assert.Equal(ReportsFilePath & "Temp2.pdf", R.DocumentFilePath)
                         Assert.Equal(2, f.XtraTabControl1.SelectedTabPageIndex)
                         Dim marked = Highlighted(R.DocumentFilePath)
                         ' Norm.1 carries the background colour "1 1 0", and Norm.13, the normal
                         ' DP, is marked too.
                         Assert.Equal("1 1 0", marked("Norm.1"))
                         Assert.Contains("Norm.13", marked.Keys)
                         ' Only the Norm results follow the pressure; the header differs by the saved file's name.
                         Assert.Empty(marked.Keys.Where(Function(k) k <> "Header" And Not k Like "Norm.*" Or k = "Norm.0" Or k = "Norm.2"))
                         ' The left report, Temp.pdf, has no field with a background colour.
                         Assert.Empty(Highlighted(ReportsFilePath & "Temp.pdf"))

                         ' Print must give both viewers the same new settings object, set to 600
                         ' dpi.
                         Dim printed = R.LastPrinterSettings
                         f.BarButtonPrint.PerformClick()
                         Assert.NotSame(printed, R.LastPrinterSettings)
                         Assert.Same(L.LastPrinterSettings, R.LastPrinterSettings)
                         Assert.Equal(600, R.LastPrinterSettings.PrintingDpi)
                         Dim zoom = {L.ZoomFactor, R.ZoomFactor}
                         f.BarButtonZoomIn.PerformClick()
                         ' Zoom In adds 10 to both viewers, and Zoom Out brings both back to the
                         ' starting values.
                         Assert.Equal({zoom(0) + 10, zoom(1) + 10}, {L.ZoomFactor, R.ZoomFactor})
                         f.BarButtonZoomOut.PerformClick()
                         Assert.Equal(zoom, {L.ZoomFactor, R.ZoomFactor})
                         f.BarButtonZoomPage.PerformClick()
                         Assert.True(L.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToVisible And R.ZoomMode = L.ZoomMode)
                         f.BarButtonZoomWidth.PerformClick()
                         Assert.True(L.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth And R.ZoomMode = L.ZoomMode)
                         ' Scrolling either viewer moves the other: the left is moved vertically,
                         ' the right horizontally, and both positions must then agree.
                         L.VerticalScrollPosition += 40
                         R.HorizontalScrollPosition += 7
                         Assert.Equal({L.VerticalScrollPosition, L.HorizontalScrollPosition}, {R.VerticalScrollPosition, R.HorizontalScrollPosition})
                         ' The Compare tab has its own return button, which leads back to tab 0.
                         f.BarButtonReturnToCalculator2.PerformClick()
                         Assert.Equal(0, f.XtraTabControl1.SelectedTabPageIndex)
                     End Sub)
             End Sub)
    End Sub

    ''' <summary>
    ''' Drop-down IDs, FileIDs through the data, and the Settings tokens, on the viewed report of
    ''' each kind; then the form as Check4PDFread refills it.
    ''' </summary>
    <Theory>
    <InlineData("customSG", "SpgNorm")>
    <InlineData("cal", "EllenixK")>
    <InlineData("otherDP", "DPnorm")>
    <InlineData("pitot", "DuctH DuctW")>
    <InlineData("coin", "TubeDescription TubeID")>
    <InlineData("steam", "")>
    Public Sub ReadPdfDecodesEachKindOfReport(ByVal kind As String, ByVal extra As String)
        OnUi(Sub()
                 Dim f = Main()
                 Assert.Empty(Run(Sub()
                                      Setup(kind)
                                      ' Each kind is snapshotted, viewed (which writes Temp.pdf),
                                      ' and then that file is imported.
                                      Dim saved = FormVariables
                                      f.BarButtonView.PerformClick()
                                      f.BarButtonReturnToCalculator.PerformClick()
                                      Import(ReportsFilePath & "Temp.pdf")
                                      ' PDFvalues holds what ReadPDF decoded. The kind's extra
                                      ' names are compared along with the common inputs.
                                      Assert.Equal("", Differ(saved, f.PDFvalues, extra))
                                      Assert.Equal(saved.ZcalcMethod, f.PDFvalues.ZcalcMethod)
                                      ' Check4PDFread has no step for chkOtherDPcalc.
                                      If kind <> "otherDP" Then Assert.Equal("", Differ(saved, FormVariables, extra))
                                  End Sub))
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportingAPdfThatIsNoReportSaysSo()
        OnUi(Sub()
                 ' GetTempFileName creates an empty file. It is filled with a one-page PDF that
                 ' has no form fields.
                 Dim other = Path.GetTempFileName()
                 File.WriteAllLines(other, {"%PDF-1.4", "1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj", "2 0 obj<</Type/Pages/Kids[3 0 R]/Count 1>>endobj",
                                            "3 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 99 99]>>endobj", "trailer<</Root 1 0 R>>", "%%EOF"})
                 ' These lists and boxes are restored after the import, in the same order as the
                 ' snapshot taken from them.
                 Dim f = Main(), combos = {f.cboFluidMedium, f.cboMeterType, f.cboUnitsFlow, f.cboUnitsPressure, f.cboUnitsTemperature, f.cboUnitsDensity, f.cboUnitsViscosity, f.cboUnitsDP}
                 Dim boxes = {f.txtPressureBase, f.txtTemperatureBase, f.txtSpgBase}
                 Dim said = Run(Sub()
                                    Setup("water")
                                    ' The indices and texts are taken before the import that
                                    ' empties the form.
                                    Dim picked = combos.Select(Function(c) c.SelectedIndex).ToArray(), typed = boxes.Select(Function(b) b.Text).ToArray()
                                    Import(other)
                                    ' The import has emptied the form; New keeps units and base conditions, so they are put back.
                                    For i = 0 To combos.Length - 1 : combos(i).SelectedIndex = picked(i) : Next
                                    For i = 0 To boxes.Length - 1 : boxes(i).Text = typed(i) : Next
                                    Tick()
                                End Sub)
                 File.Delete(other)
                 ' The first box rejects the file, and the last one reports the load error.
                 Assert.StartsWith("Invalid PDF file!", said(0))
                 Assert.EndsWith("Error Loading PDF file.  Please check settings.", said.Last)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportingAFileThatDoesNotLoadReadsNothingFromTheReportBefore()
        OnUi(Sub()
                 Dim f = Main()
                 Dim said = Run(Sub()
                                    Setup("water")
                                    ' One clsReport reads both files. Whatever it kept from the
                                    ' good report must not show up after the missing one fails.
                                    Dim report = Save("a.pdf"), objReport As New clsReport
                                    objReport.ReadPDF(report)
                                    ' The form is emptied between the two reads, so any value that
                                    ' comes back must come from the second read.
                                    Invoke(f, "NewCalc")
                                    objReport.ReadPDF(ReportsFilePath & "missing.pdf")
                                    Tick()
                                    ' The concatenation is "" only when both the normal flow and
                                    ' the normal pressure are empty.
                                    Assert.Equal("", f.txtFlowNorm.Text & f.txtPressureNorm.Text)
                                End Sub)
                 Assert.Equal("Error Loading PDF file.  Please check settings.", said.Last)
             End Sub)
    End Sub

End Class
