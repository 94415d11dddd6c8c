Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors

''' <summary>
''' Base of the book screens: a ribbon on top (the screen's designer adds its pages and items), a client
''' panel for the screen's controls, and a status bar with the form's name, the version, the user and the
''' program's message (SetProgramMessage). bStart is True until the screen's first load; bEnableEvents
''' guards handlers against re-entry.
''' </summary>
Public Class eBookGeneralRibbonForm
    Inherits RibbonForm

    Protected components As System.ComponentModel.IContainer
    Public WithEvents RibbonControl As RibbonControl
    Public ClientPanel As PanelControl
    Public GeneralSmallImageCollection As DevExpress.Utils.ImageCollection
    Public RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Public WithEvents ExitBarButtonItem As BarButtonItem
    Public GeneralRibbonStatusBar As RibbonStatusBar
    Public FormNameBarStaticItem As BarStaticItem
    Public VersionBarStaticItem As BarStaticItem
    Public UserNameBarStaticItem As BarStaticItem
    Public MessageBarStaticItem As BarStaticItem
    Public bStart As Boolean = True
    Public bEnableEvents As Boolean = True

    Public Sub New()
        components = New System.ComponentModel.Container()
        GeneralSmallImageCollection = New DevExpress.Utils.ImageCollection(components)
        RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        ExitBarButtonItem = New BarButtonItem With {.Caption = "Salir", .Name = "ExitBarButtonItem"}
        FormNameBarStaticItem = New BarStaticItem With {.Name = "FormNameBarStaticItem"}
        VersionBarStaticItem = New BarStaticItem With {.Name = "VersionBarStaticItem"}
        UserNameBarStaticItem = New BarStaticItem With {.Name = "UserNameBarStaticItem"}
        MessageBarStaticItem = New BarStaticItem With {.Name = "MessageBarStaticItem", .AutoSize = BarStaticItemSize.Spring}
        RibbonControl = New RibbonControl With {.Name = "RibbonControl"}
        RibbonControl.RepositoryItems.Add(RepositoryItemProgressBar1)
        GeneralRibbonStatusBar = New RibbonStatusBar With {.Name = "GeneralRibbonStatusBar", .Ribbon = RibbonControl}
        GeneralRibbonStatusBar.ItemLinks.Add(FormNameBarStaticItem)
        GeneralRibbonStatusBar.ItemLinks.Add(VersionBarStaticItem)
        GeneralRibbonStatusBar.ItemLinks.Add(UserNameBarStaticItem)
        GeneralRibbonStatusBar.ItemLinks.Add(MessageBarStaticItem)
        ClientPanel = New PanelControl With {.Name = "ClientPanel", .Dock = DockStyle.Fill}
        Ribbon = RibbonControl
        StatusBar = GeneralRibbonStatusBar
        Controls.Add(ClientPanel)
        Controls.Add(RibbonControl)
        Controls.Add(GeneralRibbonStatusBar)
    End Sub

    ''' <summary>
    ''' Shows the message in the status bar at once.
    ''' </summary>
    Public Sub SetProgramMessage(ByVal Message As String)
        MessageBarStaticItem.Caption = Message
        GeneralRibbonStatusBar.Refresh()
    End Sub

    Private Sub ExitBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles ExitBarButtonItem.ItemClick
        Close()
    End Sub

End Class

''' <summary>
''' The status bar of MinetraGeneralXtraForm: the form's name, the version and the program's message.
''' </summary>
Public Class MinetraXtraStatusBar
    Inherits StatusStrip

    Private ReadOnly m_FormName As New ToolStripStatusLabel
    Private ReadOnly m_Version As New ToolStripStatusLabel
    Friend ReadOnly Message As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
        SizingGrip = False
        Items.AddRange({m_FormName, m_Version, Message})
    End Sub

    Public Property FormName As String
        Get
            Return m_FormName.Text
        End Get
        Set(ByVal value As String)
            m_FormName.Text = value
        End Set
    End Property

    Public Property Version As String
        Get
            Return m_Version.Text
        End Get
        Set(ByVal value As String)
            m_Version.Text = value
        End Set
    End Property

End Class

''' <summary>
''' Base of the plain screens: a form with its status bar (StatusMinetraXtraStatusBar) and the same
''' bStart/bEnableEvents/SetProgramMessage as eBookGeneralRibbonForm.
''' </summary>
Public Class MinetraGeneralXtraForm
    Inherits XtraForm

    Public StatusMinetraXtraStatusBar As New MinetraXtraStatusBar With {.Name = "StatusMinetraXtraStatusBar", .Dock = DockStyle.Bottom}
    Public bStart As Boolean = True
    Public bEnableEvents As Boolean = True

    Public Sub New()
        Controls.Add(StatusMinetraXtraStatusBar)
    End Sub

    Public Sub SetProgramMessage(ByVal Message As String)
        StatusMinetraXtraStatusBar.Message.Text = Message
        StatusMinetraXtraStatusBar.Refresh()
    End Sub

End Class

''' <summary>
''' Base of screens that lay out their own status items.
''' </summary>
Public Class MinetraBaseXtraForm1
    Inherits XtraForm
End Class
