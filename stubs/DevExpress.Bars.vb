' Plain stand-in for the DevExpress WinForms controls (not the real library): ribbon, bar items, skins and
' look-and-feel, with only the members RenteRen uses. Designer-only settings are just stored.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Ribbon

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Class AppearanceObject
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
    End Class

    ''' <summary>Page transitions are not animated here.</summary>
    Public Class WorkspaceManager
        Inherits Component
        Public Property TargetControl As Control
        Public Property TransitionType As Animation.PushTransition
    End Class

End Namespace

Namespace DevExpress.Utils.Animation
    Public Class PushTransition
    End Class
End Namespace

Namespace DevExpress.Utils.Menu
    Public Class OptionsMultiColumn
        Public Property ColumnCount As Integer
        Public Property MaxItemWidth As Integer
        Public Property UseMaxItemWidth As DefaultBoolean
    End Class
End Namespace

Namespace DevExpress.Skins
    Public Class SkinContainerCollection
    End Class
End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>
    ''' Stores the skin name only; nothing is repainted.
    ''' </summary>
    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        Public Property SkinName As String = "DevExpress Style"

        Public ReadOnly Property ActiveSkinName As String
            Get
                Return SkinName
            End Get
        End Property

        Public Sub SetSkinStyle(ByVal SkinName As String)
            Me.SkinName = SkinName
        End Sub
    End Class

    Public Class DefaultLookAndFeel
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return UserLookAndFeel.Default
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraBars

#Region "Bar items"

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Enum BarButtonStyle
        [Default]
        Check
        DropDown
        CheckDropDown
    End Enum

    Public Class BarShortcut
        Public Sub New(ByVal Key As Keys)
            Me.Key = Key
        End Sub
        Public ReadOnly Property Key As Keys
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal Item As BarItem)
            Me.Item = Item
        End Sub
        Public ReadOnly Property Item As BarItem
    End Class

    ''' <summary>
    ''' A command shown as a button on the ribbon. PerformClick raises ItemClick as a user click does.
    ''' </summary>
    Public Class BarItem
        Inherits Component

        Private m_Enabled As Boolean = True
        ''' <summary>The ribbon button now showing this item, if any.</summary>
        Friend Link As ToolStripItem

        Public Event ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)

        Public Property Caption As String = ""
        Public Property Hint As String
        Public Property Id As Integer
        Public Property Name As String
        Public Property Glyph As Image
        Public Property LargeGlyph As Image
        Public Property ItemShortcut As BarShortcut
        Public Property RibbonStyle As RibbonItemStyles
        Public Property PaintStyle As BarItemPaintStyle

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
                If Link IsNot Nothing Then Link.Enabled = value
            End Set
        End Property

        Public Overridable Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    ''' <summary>
    ''' A button that acts as the drop-down of a gallery shows the gallery under itself when clicked;
    ''' any other click raises ItemClick.
    ''' </summary>
    Public Class BarButtonItem
        Inherits BarItem
        Public Property ActAsDropDown As Boolean
        Public Property ButtonStyle As BarButtonStyle
        Public Property DropDownControl As Object

        Public Overrides Sub PerformClick()
            Dim Gallery As GalleryDropDown = TryCast(DropDownControl, GalleryDropDown)
            If Not ActAsDropDown OrElse Gallery Is Nothing Then
                MyBase.PerformClick()
            ElseIf Link Is Nothing OrElse Link.Owner Is Nothing Then
                Gallery.ShowPopup(Cursor.Position)
            Else
                Gallery.ShowPopup(Link.Owner.PointToScreen(New Point(Link.Bounds.Left, Link.Bounds.Bottom)))
            End If
        End Sub
    End Class

    Public Class BarCheckItem
        Inherits BarItem
    End Class

    Public Class LinkPersistInfo
        Public Sub New(ByVal Item As BarItem, Optional ByVal BeginGroup As Boolean = False)
            Me.Item = Item
            Me.BeginGroup = BeginGroup
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
    End Class

    Public Class BarListItem
        Inherits BarItem
    End Class

    Public Class BarDockingMenuItem
        Inherits BarItem
    End Class

    Public Class RibbonGalleryBarItem
        Inherits BarItem
    End Class

#End Region

#Region "Bar manager and popups (inert)"

    Public Class BarDockControl
        Inherits Control
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property Form As Control
        Public Property MaxItemId As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PopupControlContainer
        Inherits Control
        Implements ISupportInitialize

        Public Sub New(ByVal container As IContainer)
        End Sub

        Public Property BorderStyle As XtraEditors.Controls.BorderStyles
        Public Property Ribbon As RibbonControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

#End Region

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Enum RibbonPageCategoryAlignment
        [Default]
        Left
        Right
    End Enum

    Public Enum RibbonControlStyle
        [Default]
        Office2007
        Office2010
        Office2013
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Public Enum RibbonVisibility
        Auto
        Visible
        Hidden
    End Enum

    ''' <summary>
    ''' A Form that runs a ribbon item's ItemClick when its ItemShortcut key is pressed.
    ''' </summary>
    Public Class RibbonForm
        Inherits XtraEditors.XtraForm

        Public Property Ribbon As RibbonControl
        Public Property RibbonVisibility As RibbonVisibility

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If Ribbon IsNot Nothing Then
                For Each Item As XtraBars.BarItem In Ribbon.Items
                    If Item.Enabled AndAlso Item.ItemShortcut IsNot Nothing AndAlso Item.ItemShortcut.Key = keyData Then
                        Item.PerformClick()
                        Return True
                    End If
                Next
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ''' <summary>
    ''' Docked at the top: a row of page headers, and below it a button per item link of the selected
    ''' page's groups. Buttons act after their own click ends, since acting may rebuild the buttons.
    ''' </summary>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private m_SelectedPage As RibbonPage
        Private ReadOnly m_Header As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top}
        Private ReadOnly m_Bar As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Fill, .AutoSize = False, .ImageScalingSize = New Size(32, 32)}

        Public Event SelectedPageChanged As EventHandler

        Public Sub New()
            Dock = DockStyle.Top
            Controls.Add(m_Bar)
            Controls.Add(m_Header)
        End Sub

        Public ReadOnly Property Items As New List(Of XtraBars.BarItem)
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public ReadOnly Property ExpandCollapseItem As New XtraBars.BarButtonItem
        Public Property MaxItemId As Integer
        Public Property PageCategoryAlignment As RibbonPageCategoryAlignment
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowApplicationButton As DefaultBoolean
        Public Property ShowDisplayOptionsMenuButton As DefaultBoolean
        Public Property ShowExpandCollapseButton As DefaultBoolean
        Public Property ShowItemCaptionsInPageHeader As Boolean
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation

        ''' <summary>The first page until another is chosen. Setting a different page raises SelectedPageChanged.</summary>
        Public Property SelectedPage As RibbonPage
            Get
                If m_SelectedPage Is Nothing AndAlso Pages.Count > 0 Then Return Pages(0)
                Return m_SelectedPage
            End Get
            Set(ByVal value As RibbonPage)
                If value Is SelectedPage Then Return
                m_SelectedPage = value
                ShowPages()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ' Buttons are built only here and when another page is selected. Pages, links or
            ' captions changed after EndInit show only after the next page change, while
            ' DevExpress ribbons show them as soon as they change.
            ShowPages()
        End Sub

        Private Sub ShowPages()
            m_Header.Items.Clear()
            For Each Page As RibbonPage In Pages
                Page.Ribbon = Me
                Dim Header As New ToolStripButton(Page.Text) With {.Checked = (Page Is SelectedPage)}
                AddHandler Header.Click, Sub() BeginInvoke(New MethodInvoker(Sub() SelectedPage = Page))
                m_Header.Items.Add(Header)
            Next

            m_Bar.Items.Clear()
            If SelectedPage Is Nothing Then Return
            For Each Group As RibbonPageGroup In SelectedPage.Groups
                If m_Bar.Items.Count > 0 Then m_Bar.Items.Add(New ToolStripSeparator)
                For Each Item As XtraBars.BarItem In Group.ItemLinks
                    Dim Button As New ToolStripButton(Item.Caption, If(Item.LargeGlyph, Item.Glyph)) With {
                        .Enabled = Item.Enabled, .ToolTipText = Item.Hint, .TextImageRelation = TextImageRelation.ImageAboveText}
                    AddHandler Button.Click, Sub() BeginInvoke(New MethodInvoker(AddressOf Item.PerformClick))
                    Item.Link = Button
                    m_Bar.Items.Add(Button)
                Next
            Next
        End Sub
    End Class

    Public Class RibbonPage
        Inherits Component

        Friend Ribbon As RibbonControl

        Public Property Text As String = ""
        Public Property Name As String
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)

        ''' <summary>
        ''' Ribbon is set only when the owning RibbonControl runs ShowPages, so a page reads -1 here
        ''' until then, even if it is already in Pages. In DevExpress the index is known as soon as
        ''' the page is added to a ribbon.
        ''' </summary>
        Public ReadOnly Property PageIndex As Integer
            Get
                Return If(Ribbon Is Nothing, -1, Ribbon.Pages.IndexOf(Me))
            End Get
        End Property
    End Class

    Public Class RibbonPageGroup
        Inherits Component
        Public Property Text As String = ""
        Public Property Name As String
        Public Property ShowCaptionButton As Boolean
        Public ReadOnly Property ItemLinks As New List(Of XtraBars.BarItem)
    End Class

#Region "Skin gallery"

    Public Class GalleryItem
        Public Property Caption As String
        Public Property Visible As Boolean = True
    End Class

    Public Class GalleryItemGroup
        Public Property Caption As String
        Public ReadOnly Property Items As New List(Of GalleryItem)
    End Class

    Public Class InDropDownGallery
        Public Property ItemAutoSizeMode As Gallery.GalleryItemAutoSizeMode
        Public ReadOnly Property Groups As New List(Of GalleryItemGroup)
    End Class

    ''' <summary>
    ''' Holds the skin groups and shows their visible items as a plain list. Picking one sets the
    ''' skin name; the list then closes and CloseUp is raised. Nothing is repainted.
    ''' </summary>
    Public Class GalleryDropDown
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>The list now shown, or last shown.</summary>
        Friend ReadOnly Menu As New ContextMenuStrip

        Public Event CloseUp As EventHandler

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
            ' A pick closes the list before its Click runs, so the pick raises CloseUp itself.
            AddHandler Menu.Closed, Sub(s, e) If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then RaiseEvent CloseUp(Me, EventArgs.Empty)
        End Sub

        Public Sub ShowPopup(ByVal Point As Point)
            Menu.Items.Clear()
            For Each Group As GalleryItemGroup In Gallery.Groups
                For Each Item As GalleryItem In Group.Items
                    Dim Skin As String = Item.Caption
                    If Item.Visible Then Menu.Items.Add(Skin, Nothing, Sub() Pick(Skin))
                Next
            Next
            Menu.Show(Point)
        End Sub

        Private Sub Pick(ByVal Skin As String)
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(Skin)
            RaiseEvent CloseUp(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Gallery As New InDropDownGallery
        Public ReadOnly Property OptionsMultiColumn As New DevExpress.Utils.Menu.OptionsMultiColumn
        Public Property Name As String
        Public Property Ribbon As RibbonControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

#End Region

End Namespace

Namespace DevExpress.XtraBars.Ribbon.Gallery
    Public Enum GalleryItemAutoSizeMode
        [Default]
        None
        Vertical
    End Enum
End Namespace

Namespace DevExpress.XtraBars.Helpers

    Public Class SkinHelper
        ''' <summary>
        ''' Fills the gallery with a "Standard Skins" group and a "Bonus Skins" group of skin names.
        ''' </summary>
        Public Shared Sub InitSkinGalleryDropDown(ByVal DropDown As GalleryDropDown)
            DropDown.Gallery.Groups.Clear()
            ' This stub uses a fixed list of names, unlike DevExpress, which builds the groups
            ' from the skins registered in the application.
            AddGroup(DropDown, "Standard Skins", "DevExpress Style", "DevExpress Dark Style", "Office 2016 Colorful", "Office 2016 Dark", "Office 2013", "Visual Studio 2013 Dark")
            AddGroup(DropDown, "Bonus Skins", "Caramel", "Coffee", "Lilian", "Money Twins")
        End Sub

        Private Shared Sub AddGroup(ByVal DropDown As GalleryDropDown, ByVal Caption As String, ByVal ParamArray Skins() As String)
            Dim Group As New GalleryItemGroup With {.Caption = Caption}
            For Each Skin As String In Skins
                Group.Items.Add(New GalleryItem With {.Caption = Skin})
            Next
            DropDown.Gallery.Groups.Add(Group)
        End Sub
    End Class

End Namespace
