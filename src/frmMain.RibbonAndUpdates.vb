' Wires the main ribbon form's version setup, update notifications, input filtering for numeric
' text boxes, material list refresh, page and button handlers, skin gallery setup, and paired PDF
' viewers for side-by-side reports. Changing the ribbon page drives which report flag is raised
' and which tab page is shown, with tab indexes following ribbon page indexes. The Escape-restore
' text is captured on Enter and read back on KeyPress, so both handler lists must cover the same
' boxes. The two PDF viewers share zoom, print and scroll actions, with scrolling mirrored through
' one reentrancy guard.
Imports System.IO
Imports DevExpress.Pdf
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars.Helpers
Imports System.Threading
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Supplies the updater version numbers and the pipe and primary material lists used below.
    ''' </summary>
    Dim DB As DB = New DB

    ''' <summary>
    ''' Set when the report page is selected, just before TimerRoutine is polled; the compare page
    ''' sets the flag below instead.
    ''' </summary>
    Public ShowReport As Boolean = False
    Private ShowReportCompare As Boolean = False

    Private ReportFilePath As String = "Temp.pdf"

    Public DebugDisplayFlag As Boolean = False

    ''' <summary>
    ''' Two separate instances of the same form, one per material kind; because they are kept as
    ''' fields and opened with ShowDialog, whatever was entered stays with each instance between
    ''' openings.
    ''' </summary>
    Public OtherMaterialPipe As New frmOtherMaterial
    Public OtherMaterialPrimary As New frmOtherMaterial

    Public PDFvalues As New clsFormVariables
    Public PDFvariables As New clsPDFvariables

    ''' <summary>
    ''' Upper bound 2 gives three elements, indexes 0 to 2.
    ''' </summary>
    Public OtherDP_EnteredDP(2) As Single
    Public OtherDP_NewFlow(2) As Single

    ''' <summary>
    ''' Created once and shown modeless, so the Z button re-shows and refocuses this same instance.
    ''' </summary>
    Private frmZCalcMethod As frmZcalculationMethod = New frmZcalculationMethod

#Region " Set Version and Update "

    ''' <summary>
    ''' Points the update controller at its update location right after the designer builds the
    ''' controls, before any version is set or update started.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        UpdateController1.UpdateLocation = "https://www.applifeupdate.com"

    End Sub
    Private Sub SetAutoUpdaterVersionAndCheckForUpdates()
        Dim MainVersionMajor As Integer
        Dim MainVersionMinor As Integer
        Dim AutoUpdaterVersionMajor As Integer
        Dim AutoUpdaterVersionMinor As Integer
        Dim MainVersionNumbers() As String = Application.ProductVersion.Split(".")

        ' With fewer than two dot-separated parts the application numbers stay at 0, so the
        ' version starts 0.0.
        If MainVersionNumbers.GetUpperBound(0) >= 1 Then
            MainVersionMajor = CInt(MainVersionNumbers(0))
            MainVersionMinor = CInt(MainVersionNumbers(1))
        End If

        AutoUpdaterVersionMajor = CInt(DB.VersionMajor)
        AutoUpdaterVersionMinor = CInt(DB.VersionMinor)

        ' set the version for the update controller
        UpdateController1.Version = New Version(MainVersionMajor, MainVersionMinor, AutoUpdaterVersionMajor, AutoUpdaterVersionMinor)
        ' start the update
        StatusStripUpdateDisplay1.AutoStart = True
    End Sub
    ''' <summary>
    ''' The ready notice is not shown directly; the timer defers it until the splash screen is gone.
    ''' </summary>
    Private Sub StatusStripUpdateDisplay1_UpdateReady(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusStripUpdateDisplay1.UpdateReady
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Polls on each tick and stops itself only once the splash is hidden, so the details popup
    ''' opens exactly once and never behind the splash.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If Not frmSplash.Visible Then
            Timer2.Enabled = False
            StatusStripUpdateDisplay1.ShowDetailsPopup()
        End If
    End Sub
    ''' <summary>
    ''' Shows only the icon while the status text reads Error and icon plus text otherwise; each
    ''' property is written only when it differs, and On Error Resume Next lets any failure pass
    ''' without a message.
    ''' </summary>
    Private Sub CheckForUpdateError()
        On Error Resume Next
        If StatusStripUpdateDisplay1.Text = "Error" Then
            If StatusStripUpdateDisplay1.DisplayStyle <> ToolStripItemDisplayStyle.Image Then
                StatusStripUpdateDisplay1.DisplayStyle = ToolStripItemDisplayStyle.Image
            End If
        Else
            If StatusStripUpdateDisplay1.DisplayStyle <> ToolStripItemDisplayStyle.ImageAndText Then
                StatusStripUpdateDisplay1.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
        End If
    End Sub

#End Region

#Region " Update Data Validation "

    ''' <summary>
    ''' Filters typed characters for every listed numeric box by rewriting e.KeyChar and setting
    ''' e.Handled when a key is refused.
    ''' </summary>
    Private Sub ConfigureKeypress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                  Handles txtTemperatureMin.KeyPress, txtFlowMin.KeyPress, _
                                  txtPressureMin.KeyPress, txtTemperatureBase.KeyPress, txtPressureBase.KeyPress, _
                                  txtTemperatureNorm.KeyPress, txtFlowNorm.KeyPress, txtPressureNorm.KeyPress, _
                                  txtFlowMax.KeyPress, txtPressureMax.KeyPress, txtTemperatureMax.KeyPress, txtK.KeyPress, _
                                  txtCustomBeta.KeyPress, txtPipe1.KeyPress, txtPipe2.KeyPress, txtPipe3.KeyPress, _
                                  txtDensityMax.KeyPress, txtDensityMin.KeyPress, txtDensityNorm.KeyPress, txtMW.KeyPress, _
                                  txtSpecificHeatRatio.KeyPress, txtSpgBase.KeyPress, txtSpgMax.KeyPress, txtSpgMin.KeyPress, _
                                  txtSpgNorm.KeyPress, txtViscosityMax.KeyPress, txtViscosityMin.KeyPress, _
                                  txtViscosityNorm.KeyPress, txtZbase.KeyPress, txtZmax.KeyPress, txtZmin.KeyPress, txtZnorm.KeyPress

        ' Working copy of the key code; setting it to 0 marks the key as refused further down.
        Dim KEY_ENTERED As Short = CType(Asc(e.KeyChar), Short)

        Dim KEY_TYPE As Char = "F"
        Dim textbox As TextBox
        textbox = CType(sender, TextBox)

        ' Escape puts back the text saved when the box got focus in txtBox_Enter.
        If KEY_ENTERED = 27 Then
            'Escape key was pressed
            textbox.Text = ESCrecallText
            Return
        End If
        ' Keys pressed with Ctrl held skip all filtering, so shortcut keys such as copy and paste
        ' reach the box unchanged.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
            ' For txtPipe1 with the tube or custom pipe style, the type becomes A, which matches
            ' neither branch below, so every key is accepted.
            If textbox.Name = "txtPipe1" And cboPipeStyle.Text = "Tube/Custom Pipe" Then
                KEY_TYPE = "A"
            End If

            If KEY_TYPE = "I" Then
                'all numbers only
                If KEY_ENTERED < 48 Or KEY_ENTERED > 57 Then
                    If KEY_ENTERED <> 8 Then 'backspace
                        KEY_ENTERED = 0
                    End If
                End If

            ElseIf KEY_TYPE = "F" Then
                'Float - including periods and negative signs; a second period is refused
                If InStr(textbox.Text, ".", CompareMethod.Text) <> 0 And KEY_ENTERED = 46 Then
                    KEY_ENTERED = 0
                End If
                ' Outside the digits 48 to 57, only backspace (8), period (46) and minus (45)
                ' survive; a letter such as a (97) becomes 0.
                If KEY_ENTERED < 48 Or KEY_ENTERED > 57 Then
                    If KEY_ENTERED <> 8 And KEY_ENTERED <> 46 And KEY_ENTERED <> 45 Then
                        KEY_ENTERED = 0
                    End If
                End If
            End If

            e.KeyChar = Chr(KEY_ENTERED)
            ' Handled = True stops the refused character from being inserted.
            If KEY_ENTERED = 0 Then
                e.Handled = True
                Return
            End If

            'Return the key pressed
            e.KeyChar = Chr(KEY_ENTERED)
        End If
    End Sub
    ''' <summary>
    ''' Saves the text as it stood on entry, which the Escape branch of ConfigureKeypress restores.
    ''' </summary>
    Private Sub txtBox_Enter(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles txtFlowMin.Enter, txtTemperatureMin.Enter, _
                             txtPressureMin.Enter, txtTemperatureBase.Enter, txtPressureBase.Enter, _
                             txtTemperatureNorm.Enter, txtFlowNorm.Enter, txtPressureNorm.Enter, _
                             txtFlowMax.Enter, txtPressureMax.Enter, txtTemperatureMax.Enter, txtK.Enter, _
                             txtCustomBeta.Enter, txtPipe1.Enter, txtPipe2.Enter, txtPipe3.Enter, _
                             txtMW.Enter, txtSpgBase.Enter, txtSpgMin.Enter, txtSpgNorm.Enter, txtSpgMax.Enter, _
                             txtDensityMax.Enter, txtDensityMin.Enter, txtDensityNorm.Enter, txtViscosityMax.Enter, _
                             txtViscosityMin.Enter, txtViscosityNorm.Enter, txtSpecificHeatRatio.Enter, _
                             txtZbase.Enter, txtZmax.Enter, txtZmin.Enter, txtZnorm.Enter

        ESCrecallText = CType(sender, TextBox).Text
    End Sub
    ''' <summary>
    ''' Makes the absolute and gauge boxes act as a pair with exactly one checked: checking one
    ''' clears the other, and clicking a checked box to clear it checks it again.
    ''' </summary>
    Private Sub chkAbsolute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAbsolute.Click
        If chkAbsolute.Checked Then
            chkGauge.Checked = False
        Else
            chkAbsolute.Checked = True
        End If
    End Sub

    Private Sub chkGauge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGauge.Click
        If chkGauge.Checked Then
            chkAbsolute.Checked = False
        Else
            chkGauge.Checked = True
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Rebuilds both material lists for the new shape, keeps earlier choices that are still listed,
    ''' and auto-selects a list with only one entry.
    ''' </summary>
    Private Sub cboMeterShape_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMeterShape.SelectedIndexChanged
        ' updates the material lists when the shape changes
        Dim previouspipematerial As String = cboPipeMaterial.Text
        Dim previousprimarymaterial As String = cboPrimaryMaterial.Text
        Dim PipeMats() As String
        Dim PrimaryMats() As String
        ' While no meter type is chosen, the lists are left as they were and only the selection
        ' steps below run.
        If cboMeterType.Text <> "" Then 'make sure the entire dropdown exists before clearing materials list
            cboPipeMaterial.Items.Clear()
            cboPrimaryMaterial.Items.Clear()
            PipeMats = DB.PipeTable(cboMeterShape.Text)
            cboPipeMaterial.Items.AddRange(PipeMats)
            PrimaryMats = DB.PipeTable.GetPrimaryMaterialList(cboMeterShape.Text)
            cboPrimaryMaterial.Items.AddRange(PrimaryMats)
        End If

        If (cboPipeMaterial.Items.Contains(previouspipematerial)) Then cboPipeMaterial.Text = previouspipematerial
        If (cboPrimaryMaterial.Items.Contains(previousprimarymaterial)) Then cboPrimaryMaterial.Text = previousprimarymaterial

        If cboPipeMaterial.Items.Count = 1 Then cboPipeMaterial.SelectedIndex = 0
        If cboPrimaryMaterial.Items.Count = 1 Then cboPrimaryMaterial.SelectedIndex = 0

        ' For this shape both materials are forced from the table by file IDs 1 and 2, overriding
        ' the kept or auto-selected choices above.
        If cboMeterShape.Text = "Gemini" Then
            cboPipeMaterial.Text = DB.PipeTable.GetMaterialFromFileID(1)
            cboPrimaryMaterial.Text = DB.PipeTable.GetMaterialFromFileID(2)
        End If
    End Sub

    ''' <summary>
    ''' Page 1 is the report and page 2 the compare view; after raising the matching flag,
    ''' TimerRoutine is called up to four times 20 ms apart, stopping at the first False result.
    ''' </summary>
    Private Sub RibbonControl1_SelectedPageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonControl1.SelectedPageChanged
        Dim pg As Integer = RibbonControl1.SelectedPage.PageIndex
        Try 'show report
            If pg = 1 Then
                ShowReport = True
                For i As Integer = 0 To 3
                    If TimerRoutine() = False Then Exit For
                    Thread.Sleep(20)
                Next

            ElseIf pg = 2 Then
                ShowReportCompare = True
                For i As Integer = 0 To 3
                    If TimerRoutine() = False Then Exit For
                    Thread.Sleep(20)
                Next
            End If
            ' Tab pages must be in the same order as ribbon pages, because the tab index is taken
            ' straight from the page index. Any exception ends the handler before this line, so
            ' the tab is not switched and the error is shown.
            XtraTabControl1.SelectedTabPageIndex = pg
        Catch ex As Exception
            MsgBox("Error:  " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#Region "Ribbon Buttons"

    Private Sub BarButtonNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonNew.ItemClick
        NewCalc()
        txtQuote.Select()
    End Sub

    ''' <summary>
    ''' On Error Resume Next keeps a failing popup from raising an error.
    ''' </summary>
    Private Sub BarButtonUpdate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonUpdate.ItemClick
        On Error Resume Next
        StatusStripUpdateDisplay1.ShowDetailsPopup()
    End Sub

    Private Sub BarButtonImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonImport.ItemClick
        OpenPDF()
    End Sub


    ''' <summary>
    ''' Selecting page 1 raises SelectedPageChanged, which builds and shows the report.
    ''' </summary>
    Private Sub BarButtonView_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonView.ItemClick
        RibbonControl1.SelectedPage = RibbonControl1.Pages(1)
    End Sub

    Private Sub BarButtonSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonSave.ItemClick
        SavePDF()
    End Sub

    ''' <summary>
    ''' Copies the Temp.pdf in ReportsFilePath to a file the user picks, and remembers the chosen
    ''' folder for next time.
    ''' </summary>
    Private Sub BarButtonSave2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonSave2.ItemClick
        Dim saveFileSource As String 'the temp.pdf file that we're copying from

        Dim newPath As String = "" 'file destination and filename

        Try

            'Set the default path
            If System.IO.Directory.Exists(My.Settings.ReportsPath) Then
                SaveFileDialog1.InitialDirectory = My.Settings.ReportsPath
            ElseIf System.IO.Directory.Exists(ReportsFilePath) Then
                SaveFileDialog1.InitialDirectory = ReportsFilePath
            End If

            SaveFileDialog1.FileName = txtTag.Text
            SaveFileDialog1.Filter = "PDF file (*.pdf)|*.pdf"


            'get the path the user wants to save it as
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                newPath = SaveFileDialog1.FileName

                ' Keeps the trailing backslash: for C:\Reports\tag.pdf the last backslash is at
                ' index 10, so endOfPath is 11 and Mid returns C:\Reports\.
                Dim endOfPath As Integer = newPath.LastIndexOf("\") + 1
                My.Settings.ReportsPath = Mid(newPath, 1, endOfPath)

                ToolStripStatusLabel2.Text = "|  " + System.IO.Path.GetFileName(SaveFileDialog1.FileName)
            Else
                ' Cancel leaves without copying and without touching the saved folder.
                Return
            End If

            ' Plain concatenation, so ReportsFilePath must end in a path separator.
            saveFileSource = ReportsFilePath + "Temp.pdf"

            If System.IO.File.Exists(saveFileSource) Then
                ' True overwrites an existing file at the destination.
                System.IO.File.Copy(saveFileSource, newPath, True)
                MsgBox("Report Saved." + Chr(13) + Chr(10) + saveFileSource)
            Else
                MsgBox("Error Saving " + saveFileSource)
            End If
        Catch ex As Exception
            MsgBox("Error Saving File:  " + ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub BarButtonUser_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonUser.ItemClick
        frmUser.ShowDialog()
    End Sub

    Private Sub BarButtonOtherDP_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonOtherDP.ItemClick
        frmOtherDP.ShowDialog()
    End Sub

    Private Sub BarButtonZ_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonZ.ItemClick
        frmZCalcMethod.Show()
        frmZCalcMethod.Focus()
    End Sub

    ''' <summary>
    ''' The flag is set on the pipe instance before each opening so the dialog knows which material
    ''' it edits.
    ''' </summary>
    Private Sub btnMaterialCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaterialCustom.Click
        OtherMaterialPipe.PipeMaterial = True
        OtherMaterialPipe.ShowDialog()
    End Sub

    Private Sub btnPrimaryMaterialCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrimaryMaterialCustom.Click
        OtherMaterialPrimary.PrimaryMaterial = True
        OtherMaterialPrimary.ShowDialog()
    End Sub

    ''' <summary>
    ''' End stops the application at once instead of closing the form.
    ''' </summary>
    Private Sub BarButtonExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonExit.ItemClick
        End
    End Sub

#End Region

    Private Sub BarButtonReturnToCalculator_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonReturnToCalculator.ItemClick
        RibbonControl1.SelectedPage = RibbonControl1.Pages(0)

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the splitter near the middle, e.g. width 1200 gives 1200 / 2 - 11 = 589.
        SplitContainerControl1.SplitterPosition = Me.Width / 2 - 11
    End Sub

#Region " Sync Scrolling "

    Private Enum PDFviewerSource
        Left
        Right
    End Enum

    ''' <summary>
    ''' Both viewer events route to one method that copies the scrolled viewer's position onto the
    ''' other.
    ''' </summary>
    Private Sub PdfViewerLeft_ScrollPositionChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPdfViewer.PdfScrollPositionChangedEventArgs) Handles PdfViewerLeft.ScrollPositionChanged
        SetPDFscrollPositionsEqual(PDFviewerSource.Left)
    End Sub

    Private Sub PdfViewerRight_ScrollPositionChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPdfViewer.PdfScrollPositionChangedEventArgs) Handles PdfViewerRight.ScrollPositionChanged
        SetPDFscrollPositionsEqual(PDFviewerSource.Right)
    End Sub

    ''' <summary>
    ''' Setting the other viewer's position raises its own ScrollPositionChanged, which calls back
    ''' here; the Static flag makes that nested call do nothing, so the two viewers do not keep
    ''' resetting each other.
    ''' </summary>
    Private Sub SetPDFscrollPositionsEqual(ByVal ViewerSource As PDFviewerSource)
        Static inHere As Boolean = False
        If Not inHere Then
            inHere = True
            Select Case ViewerSource
                Case PDFviewerSource.Left
                    PdfViewerRight.VerticalScrollPosition = PdfViewerLeft.VerticalScrollPosition
                    PdfViewerRight.HorizontalScrollPosition = PdfViewerLeft.HorizontalScrollPosition
                Case PDFviewerSource.Right
                    PdfViewerLeft.VerticalScrollPosition = PdfViewerRight.VerticalScrollPosition
                    PdfViewerLeft.HorizontalScrollPosition = PdfViewerRight.HorizontalScrollPosition
            End Select
            ' Repaints both viewers before the guard is cleared, so they show the shared position
            ' together.
            PdfViewerRight.Update()
            PdfViewerLeft.Update()
            inHere = False
        End If
    End Sub

#End Region


    Private Sub BarButtonReturnToCalculator2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonReturnToCalculator2.ItemClick
        RibbonControl1.SelectedPage = RibbonControl1.Pages(0)
    End Sub

    Private Sub BarButtonCompare_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonCompare.ItemClick
        RibbonControl1.SelectedPage = RibbonControl1.Pages(2)
    End Sub

    ''' <summary>
    ''' Hides the listed skins by caption in every group, then removes every group except the one
    ''' captioned Standard Skins.
    ''' </summary>
    Private Sub HideSkins()
        Dim StandardSkinsFound As Boolean = False
        Dim SkinsToHide() As String = {"DevExpress Style", "DevExpress Dark Style", "Visual Studio 2013 Dark"}

        Try
            ' The upper bound is computed once at loop start, so after groups are removed the
            ' check on the next line ends the loop instead of reading past the end.
            For i As Integer = 0 To GalleryDropDown1.Gallery.Groups.Count - 1
                If i > GalleryDropDown1.Gallery.Groups.Count - 1 Then Exit For

                Dim ItemGroup As DevExpress.XtraBars.Ribbon.GalleryItemGroup
                ItemGroup = GalleryDropDown1.Gallery.Groups(i)
                If ItemGroup Is Nothing Then
                    MsgBox("Group is Nothing")
                Else
                    'Look for skins to hide
                    For ii As Integer = 0 To ItemGroup.Items.Count - 1
                        If ii > ItemGroup.Items.Count - 1 Then Exit For 'This is to correct an issue the print skin items causing an execution error
                        Dim item As DevExpress.XtraBars.Ribbon.GalleryItem
                        item = ItemGroup.Items(ii)
                        If item IsNot Nothing Then
                            'Look for items to hide
                            For Each listItem In SkinsToHide
                                If String.Equals(item.Caption, listItem) Then
                                    item.Visible = False
                                End If
                            Next
                        End If
                    Next

                    If ItemGroup.Caption = "Standard Skins" Then
                        StandardSkinsFound = True
                    Else
                        ' Before the standard group is found it always sits behind the group being
                        ' removed, so index 0 is removed; after it is found it sits at 0 and the
                        ' current group is at 1.
                        If StandardSkinsFound = False Then
                            GalleryDropDown1.Gallery.Groups.RemoveAt(0)
                            ' Steps back so the group that moved into this index is checked next;
                            ' e.g. groups A, Standard Skins, B: A is removed, i goes 0 to -1 to 0,
                            ' Standard Skins is found, then B at 1 is removed and i reaches 1,
                            ' past the last index 0.
                            i = i - 1
                        Else
                            GalleryDropDown1.Gallery.Groups.RemoveAt(1)
                            i = i - 1
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            MsgBox("Error Hiding Skins in HideSkins():  " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The gallery must be filled before HideSkins can hide or remove its entries; the saved skin
    ''' is applied in between.
    ''' </summary>
    Private Sub SetSkinLookAndFeel()
        DevExpress.XtraBars.Helpers.SkinHelper.InitSkinGalleryDropDown(GalleryDropDown1)
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(My.Settings.ActiveSkin)
        HideSkins()
    End Sub

    ''' <summary>
    ''' Saves the skin picked in the gallery so SetSkinLookAndFeel applies it on the next start.
    ''' </summary>
    Private Sub GalleryDropDown1_CloseUp(sender As System.Object, e As System.EventArgs) Handles GalleryDropDown1.CloseUp
        My.Settings.ActiveSkin = DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName
    End Sub

    ''' <summary>
    ''' Both viewers change by the same step so their zoom stays matched.
    ''' </summary>
    Private Sub BarButtonZoomIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonZoomIn.ItemClick
        PdfViewerRight.ZoomFactor += 10
        PdfViewerLeft.ZoomFactor += 10
    End Sub

    Private Sub BarButtonZoomOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonZoomOut.ItemClick
        PdfViewerRight.ZoomFactor -= 10
        PdfViewerLeft.ZoomFactor -= 10
    End Sub

    Private Sub BarButtonZoomPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonZoomPage.ItemClick
        PdfViewerRight.ZoomMode = PdfZoomMode.FitToVisible
        PdfViewerLeft.ZoomMode = PdfZoomMode.FitToVisible
    End Sub

    Private Sub BarButtonZoomWidth_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonZoomWidth.ItemClick
        PdfViewerRight.ZoomMode = PdfZoomMode.FitToWidth
        PdfViewerLeft.ZoomMode = PdfZoomMode.FitToWidth
    End Sub

    ''' <summary>
    ''' Prints each viewer in turn with the same settings: actual size, 600 dpi, orientation chosen
    ''' per page.
    ''' </summary>
    Private Sub BarButtonPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonPrint.ItemClick
        Dim PrintSet As New PdfPrinterSettings()

        PrintSet.Scale = 100
        PrintSet.PrintingDpi = 600
        PrintSet.PageOrientation = PdfPrintPageOrientation.Auto
        PrintSet.ScaleMode = PdfPrintScaleMode.ActualSize

        PdfViewerLeft.Print(PrintSet)
        PdfViewerRight.Print(PrintSet)

    End Sub

    Private Sub txtFlowMin_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFlowMin.TextChanged

    End Sub
End Class
