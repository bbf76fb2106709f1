' A partial main window built on a DevExpress ribbon form that declares its designer-managed
' controls: zoom, compare, print and save ribbon buttons, two PDF viewers inside group controls,
' and a few WinForms controls. It also declares plain fields that hold form-wide values between
' calls to the class's members. None of them is set here, so each starts at its type's default.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents BarButtonZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonZoomIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PdfViewerLeft As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PdfViewerRight As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents BarButtonCompare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonZoomWidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonZoomPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonSave2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PopupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents rdoSGb As System.Windows.Forms.RadioButton
    Friend WithEvents btnDebug As System.Windows.Forms.Button

#Region "global variables"

    Dim IOrowIndex As Integer

#Region "Other Known DP"

    ''' <summary>
    ''' These are public, so code outside the form can read and set them; the string starts as
    ''' Nothing.
    ''' </summary>
    Public ESCrecallText As String
    Public OtherDP_ShowInPDF As Boolean
    Public OtherDP_SelectCondition As String

#End Region

#End Region

    Private skins As DevExpress.Skins.SkinContainerCollection

#Region "more global variables"

    ''' <summary>
    ''' Until assigned, these start at DateTime.MinValue and a zero TimeSpan.
    ''' </summary>
    Dim TimerStart As DateTime
    Dim TimeSpent As TimeSpan
    Dim AutoFillPressure As Boolean
    Dim AutoFillTemperature As Boolean
    Dim AutoFillDP As Boolean

#End Region

End Class
