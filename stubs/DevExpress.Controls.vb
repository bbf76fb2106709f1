' Plain stand-in for the DevExpress WinForms controls (not the real library): editors, tab control and
' PDF viewer, with only the members RenteRen uses. The PDF viewer shows the file name; it renders nothing.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

    Public Enum FormBorderEffect
        [Default]
        None
        Shadow
        Glow
    End Enum

    Public Class XtraForm
        Inherits Form
        Public Property ActiveGlowColor As Color
        Public Property AllowFormGlass As DefaultBoolean
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property FormBorderEffect As FormBorderEffect
    End Class

    Public Class XtraScrollableControl
        Inherits Panel

        Public Sub New()
            AutoScroll = True
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    ''' <summary>A captioned panel; the caption is Text.</summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public ReadOnly Property AppearanceCaption As New AppearanceObject

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SplitContainerControl
        Inherits SplitContainer

        ''' <summary>Width of Panel1, kept inside the control as the real control does.</summary>
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(ByVal value As Integer)
                SplitterDistance = Math.Max(Panel1MinSize, Math.Min(value, Width - Panel2MinSize - SplitterWidth))
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum
End Namespace

Namespace DevExpress.XtraTab

    Public Class XtraTabPage
        Inherits Panel
    End Class

    ''' <summary>Adding a page docks it in the control; only the selected page is visible.</summary>
    Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)

        Private ReadOnly m_Owner As XtraTabControl

        Friend Sub New(ByVal Owner As XtraTabControl)
            m_Owner = Owner
        End Sub

        Public Sub AddRange(ByVal Pages() As XtraTabPage)
            For Each Page As XtraTabPage In Pages
                Add(Page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As XtraTabPage)
            MyBase.InsertItem(index, item)
            item.Dock = DockStyle.Fill
            m_Owner.Controls.Add(item)
            m_Owner.ShowSelected()
        End Sub
    End Class

    ''' <summary>Shows the selected page only; no tab headers are drawn.</summary>
    Public Class XtraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private m_SelectedTabPage As XtraTabPage

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
        End Sub

        Public ReadOnly Property TabPages As XtraTabPageCollection
        ''' <summary>
        ''' This stub stores the value but never reads it, so no headers appear either way.
        ''' DevExpress hides the tab headers when this is False.
        ''' </summary>
        Public Property ShowTabHeader As DefaultBoolean

        Public Property SelectedTabPage As XtraTabPage
            Get
                If m_SelectedTabPage Is Nothing AndAlso TabPages.Count > 0 Then Return TabPages(0)
                Return m_SelectedTabPage
            End Get
            Set(ByVal value As XtraTabPage)
                ' No event is raised here, unlike the DevExpress XtraTabControl, which raises
                ' SelectedPageChanging and SelectedPageChanged when the page changes.
                m_SelectedTabPage = value
                ShowSelected()
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return TabPages.IndexOf(SelectedTabPage)
            End Get
            Set(ByVal value As Integer)
                SelectedTabPage = TabPages(value)
            End Set
        End Property

        Friend Sub ShowSelected()
            For Each Page As XtraTabPage In TabPages
                Page.Visible = (Page Is SelectedTabPage)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Pdf

    Public Enum PdfPrintPageOrientation
        Auto
        Portrait
        Landscape
    End Enum

    Public Enum PdfPrintScaleMode
        Fit
        ActualSize
        CustomScale
    End Enum

    Public Class PdfPrinterSettings
        Public Property Scale As Single = 100
        Public Property PrintingDpi As Integer
        Public Property PageOrientation As PdfPrintPageOrientation
        Public Property ScaleMode As PdfPrintScaleMode
    End Class

End Namespace

Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        Custom
        ActualSize
        PageLevel
        FitToWidth
        FitToVisible
    End Enum

    Public Class PdfScrollPositionChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Holds the loaded document's path (DocumentFilePath) and shows it as text. Print only records
    ''' the settings in LastPrinterSettings. Setting a scroll position raises ScrollPositionChanged.
    ''' </summary>
    Public Class PdfViewer
        Inherits Control

        Private m_DocumentFilePath As String
        Private m_LastPrinterSettings As Pdf.PdfPrinterSettings
        Private m_VerticalScrollPosition As Single
        Private m_HorizontalScrollPosition As Single

        Public Event ScrollPositionChanged(ByVal sender As Object, ByVal e As PdfScrollPositionChangedEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' This stub only stores both values and scales nothing, unlike DevExpress, where they
        ''' change the zoom of the shown pages.
        ''' </summary>
        Public Property ZoomMode As PdfZoomMode
        Public Property ZoomFactor As Single = 100

        ''' <summary>Path of the loaded document; Nothing when none is loaded.</summary>
        Public ReadOnly Property DocumentFilePath As String
            Get
                Return m_DocumentFilePath
            End Get
        End Property

        Public ReadOnly Property LastPrinterSettings As Pdf.PdfPrinterSettings
            Get
                Return m_LastPrinterSettings
            End Get
        End Property

        Public Property VerticalScrollPosition As Single
            Get
                Return m_VerticalScrollPosition
            End Get
            Set(ByVal value As Single)
                If value = m_VerticalScrollPosition Then Return
                m_VerticalScrollPosition = value
                RaiseEvent ScrollPositionChanged(Me, New PdfScrollPositionChangedEventArgs)
            End Set
        End Property

        Public Property HorizontalScrollPosition As Single
            Get
                Return m_HorizontalScrollPosition
            End Get
            Set(ByVal value As Single)
                If value = m_HorizontalScrollPosition Then Return
                m_HorizontalScrollPosition = value
                RaiseEvent ScrollPositionChanged(Me, New PdfScrollPositionChangedEventArgs)
            End Set
        End Property

        ''' <summary>
        ''' This stub neither opens nor checks the file, so a missing or broken path is accepted and
        ''' just shown as text. The DevExpress LoadDocument reads the file and throws when it cannot
        ''' be loaded.
        ''' </summary>
        Public Sub LoadDocument(ByVal Path As String)
            m_DocumentFilePath = Path
            Invalidate()
        End Sub

        Public Sub CloseDocument()
            m_DocumentFilePath = Nothing
            Invalidate()
        End Sub

        Public Sub Print(ByVal Settings As Pdf.PdfPrinterSettings)
            m_LastPrinterSettings = Settings
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, If(m_DocumentFilePath, "(no document)"), Font, ClientRectangle, ForeColor)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPdfViewer.Bars

    ''' <summary>Links the PDF bar items to a viewer; the items do nothing when clicked.</summary>
    Public Class PdfBarController
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property BarItems As New List(Of XtraBars.BarItem)
        Public Property Control As PdfViewer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PdfRibbonPage
        Inherits XtraBars.Ribbon.RibbonPage
        Public Sub New()
            Text = "PDF Viewer"
        End Sub
    End Class

    Public Class PdfFileRibbonPageGroup
        Inherits XtraBars.Ribbon.RibbonPageGroup
        Public Sub New()
            Text = "File"
        End Sub
    End Class

    Public Class PdfNavigationRibbonPageGroup
        Inherits XtraBars.Ribbon.RibbonPageGroup
        Public Sub New()
            Text = "Navigation"
        End Sub
    End Class

    Public Class PdfZoomRibbonPageGroup
        Inherits XtraBars.Ribbon.RibbonPageGroup
        Public Sub New()
            Text = "Zoom"
        End Sub
    End Class

    Public Class PdfBarItem
        Inherits XtraBars.BarButtonItem
        Protected Sub New(ByVal Caption As String)
            Me.Caption = Caption
        End Sub
    End Class

    Public Class PdfFileOpenBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Open")
        End Sub
    End Class
    Public Class PdfFilePrintBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Print")
        End Sub
    End Class
    Public Class PdfPreviousPageBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Previous")
        End Sub
    End Class
    Public Class PdfNextPageBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Next")
        End Sub
    End Class
    Public Class PdfFindTextBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Find")
        End Sub
    End Class
    Public Class PdfZoomOutBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Zoom Out")
        End Sub
    End Class
    Public Class PdfZoomInBarItem
        Inherits PdfBarItem
        Public Sub New()
            MyBase.New("Zoom In")
        End Sub
    End Class

    Public Class PdfExactZoomListBarSubItem
        Inherits XtraBars.BarSubItem
        Public Sub New()
            Caption = "Zoom"
        End Sub
    End Class

    Public Class PdfZoom10CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom25CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom50CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom75CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom100CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom125CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom150CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom200CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom400CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfZoom500CheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfSetActualSizeZoomModeCheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfSetPageLevelZoomModeCheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfSetFitWidthZoomModeCheckItem : Inherits XtraBars.BarCheckItem : End Class
    Public Class PdfSetFitVisibleZoomModeCheckItem : Inherits XtraBars.BarCheckItem : End Class

End Namespace
