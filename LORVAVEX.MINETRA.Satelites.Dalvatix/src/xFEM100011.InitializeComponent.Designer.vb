Partial Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEM100011))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip47 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip48 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip49 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip53 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip54 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim SuperToolTip55 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem46 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem50 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem51 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem52 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem53 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem54 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipItem55 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem15 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem16 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem17 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem18 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem19 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem20 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem21 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem22 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem23 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem24 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem25 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem26 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem27 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem28 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem29 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem30 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem31 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem32 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem33 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem34 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem35 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem36 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem37 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem38 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem39 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem40 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem41 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem42 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem43 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem44 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem45 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem46 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem47 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem48 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem49 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem50 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem51 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem52 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem53 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem54 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipSeparatorItem55 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem60 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem61 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem64 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem65 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem68 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem69 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem72 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem73 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem74 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem75 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem76 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem77 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem78 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem79 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem80 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem81 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem82 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem83 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem84 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem85 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem86 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem87 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem88 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem89 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem90 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem91 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem92 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem93 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem94 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem95 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem96 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem97 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem98 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem99 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem100 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem101 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem102 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem103 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem104 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem105 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem106 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem107 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem108 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem109 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipTitleItem110 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.rbbtnEmpresa = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnOperaciones = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSucursales = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnCertificados = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnFolios = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSeries = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnPlantillaCorreo = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnFormatoImpresion = New DevExpress.XtraBars.BarButtonItem()
        Me.AddendasBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.InterfaseConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintRulesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.GeneralConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.InterfaseBetaConfigBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistenteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RulersSendMailBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnbtnConfigAlmacen = New DevExpress.XtraBars.BarButtonItem()
        Me.RestriccionesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReglasImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigReciboNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistConfigInicialRecibonetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigReglasImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FormatosImpresionBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.MonitorInterfaseBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.rbbtnClientes = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnProductos = New DevExpress.XtraBars.BarButtonItem()
        Me.DeliveryBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SuppliersBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem()
        Me.rbbtnNueva = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnPendienteEmitir = New DevExpress.XtraBars.BarButtonItem()
        Me.PendienteEnvioBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ManagerBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PrefacturasFijasBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RetencionesFormButton = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalidaInventarios = New DevExpress.XtraBars.BarButtonItem()
        Me.NuevaPrefacturaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AnticiposPendientesEmitirBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem()
        Me.rbbtnEmitidas = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnCanceladas = New DevExpress.XtraBars.BarButtonItem()
        Me.RetencionesEmitidasFormButton = New DevExpress.XtraBars.BarButtonItem()
        Me.PagosEmitidasFormButton = New DevExpress.XtraBars.BarButtonItem()
        Me.PagosRecibidosFormButton = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasCanceladasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas2BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas3BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasRecibidas4BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.FacturasCreditosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem()
        Me.ImportCFDBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReceivedInvoicesBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SelectEsquemaImportDocumentBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConfigGralValidaNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AsistConfigInicialValidanetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSatFile = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.SendCFD2CustomerBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ChkVerificationBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.eFacturasWatcherBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReiniciarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ConcentradorBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EnvioConcentradorBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CleanQRcodeBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CierreDiarioBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.IVADetBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.AddendaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ListadoCertificadoBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ListaSellosFoliosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ListaFoliosSATBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionExcelPrefacturasBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionPrefacturasExcelBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfaseBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ImportacionFacturasExcelInterfase2018BButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.AcualizacionSellosFoliosSATBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.DescargaCertificadosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.CHKValidaNetBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.InterfaseAlphamicrosBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem11 = New DevExpress.XtraBars.BarSubItem()
        Me.CFDIDalvatixBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ReselloBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.ReconstruirPrefacturaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ParametrosUsoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem23 = New DevExpress.XtraBars.BarSubItem()
        Me.ImportArchivoExcelMiveViaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem24 = New DevExpress.XtraBars.BarSubItem()
        Me.ImportArchivosExcelBellaLiaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem25 = New DevExpress.XtraBars.BarSubItem()
        Me.FacturasEmitidasSelneliaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem26 = New DevExpress.XtraBars.BarSubItem()
        Me.PendientesEmitirBelsarelBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem27 = New DevExpress.XtraBars.BarSubItem()
        Me.PendientesEmitirGalbedexBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem28 = New DevExpress.XtraBars.BarSubItem()
        Me.EstacionamientoGarberexBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem29 = New DevExpress.XtraBars.BarSubItem()
        Me.BrisavanRegencyMeridaBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem30 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetSAPEvnerenBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem31 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConectorDalvatixAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.ConectorReciboNetAlbedorBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem32 = New DevExpress.XtraBars.BarSubItem()
        Me.ConectorValidaNetDorvovikBButtonItm = New DevExpress.XtraBars.BarButtonItem()
        Me.SmallImageStatus = New DevExpress.Utils.ImageCollection(Me.components)
        Me.rbbtnPendienteEnvio = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir1 = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir2 = New DevExpress.XtraBars.BarButtonItem()
        Me.rbbtnSalir = New DevExpress.XtraBars.BarButtonItem()
        Me.blblForma = New DevExpress.XtraBars.BarStaticItem()
        Me.blblVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.blblUsuario = New DevExpress.XtraBars.BarStaticItem()
        Me.blblProyecto = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItemAddenda = New DevExpress.XtraBars.BarButtonItem()
        Me.AntPendXEmitBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.ClientesMenuBSubItm = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem12 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem13 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem14 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem15 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem16 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem17 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem18 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem19 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem20 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem21 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem22 = New DevExpress.XtraBars.BarSubItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SuppliersRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ImportCFDRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ReceivedInvoicesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ProcessesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ProcessesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ConfigurationProcessRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.UtilitiesRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.GeneralRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage4 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.DescargarCatalogosCfdi33BarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.PopupMenu1
        Me.RibbonControl.ApplicationIcon = CType(resources.GetObject("RibbonControl.ApplicationIcon"), System.Drawing.Bitmap)
        Me.RibbonControl.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Configuracion", New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")), New DevExpress.XtraBars.BarManagerCategory("Operacion", New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")), New DevExpress.XtraBars.BarManagerCategory("SatatusBar", New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e"))})
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Images = Me.SmallImageStatus
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.rbbtnNueva, Me.rbbtnPendienteEmitir, Me.rbbtnPendienteEnvio, Me.rbbtnEmitidas, Me.rbbtnCanceladas, Me.rbbtnSatFile, Me.rbbtnClientes, Me.rbbtnProductos, Me.rbbtnEmpresa, Me.rbbtnOperaciones, Me.rbbtnSucursales, Me.rbbtnCertificados, Me.rbbtnFolios, Me.rbbtnPlantillaCorreo, Me.rbbtnFormatoImpresion, Me.rbbtnSalir1, Me.rbbtnSalir2, Me.rbbtnSalir, Me.blblForma, Me.blblVersion, Me.blblUsuario, Me.blblProyecto, Me.SendCFD2CustomerBarButtonItem, Me.DeliveryBarButtonItem, Me.BarSubItem1, Me.AddendasBarButtonItem, Me.IVADetBarButtonItem, Me.ChkVerificationBarButtonItem, Me.ImportCFDBarButtonItem, Me.AddendaBarButtonItem, Me.InterfaseConfigBarButtonItem, Me.eFacturasWatcherBarButtonItem, Me.PrintRulesBarButtonItem, Me.GeneralConfigBarButtonItem, Me.ReceivedInvoicesBarButtonItem, Me.SuppliersBarButtonItem, Me.ReiniciarBarButtonItem, Me.InterfaseBetaConfigBarButtonItem, Me.ConcentradorBarButtonItem, Me.EnvioConcentradorBarButtonItem, Me.BarButtonItemAddenda, Me.PendienteEnvioBarButtonItem, Me.CFDIDalvatixBarButtonItem, Me.AsistenteBarButtonItem, Me.ManagerBarButtonItem, Me.PrefacturasFijasBarButtonItem, Me.ImportBarButtonItem, Me.ReselloBarButtonItem, Me.CleanQRcodeBarButtonItem, Me.RulersSendMailBarButtonItem, Me.BarButtonItem1, Me.RetencionesFormButton, Me.RetencionesEmitidasFormButton, Me.rbnbtnConfigAlmacen, Me.rbbtnSalidaInventarios, Me.CierreDiarioBarButtonItem, Me.RestriccionesBarButtonItem, Me.rbbtnSeries, Me.PagosEmitidasFormButton, Me.PagosRecibidosFormButton, Me.ReconstruirPrefacturaBarButtonItem, Me.AntPendXEmitBarButtonItem, Me.BarSubItem2, Me.BarSubItem3, Me.BarSubItem4, Me.BarSubItem5, Me.BarButtonItem2, Me.BarSubItem6, Me.BarSubItem7, Me.BarSubItem8, Me.BarSubItem9, Me.BarSubItem10, Me.BarButtonItem3, Me.BarSubItem11, Me.ListadoCertificadoBButtonItm, Me.ListaSellosFoliosBButtonItm, Me.ListaFoliosSATBButtonItm, Me.ReglasImpresionBButtonItm, Me.ConfigGralValidaNetBButtonItm, Me.ConfigReciboNetBButtonItm, Me.AsistConfigInicialValidanetBButtonItm, Me.AsistConfigInicialRecibonetBButtonItm, Me.ImportacionExcelPrefacturasBButtonItm, Me.FacturasCanceladasBButtonItm, Me.FacturasRecibidasBButtonItm, Me.FacturasRecibidas2BButtonItm, Me.InterfaseAlphamicrosBButtonItm, Me.NuevaPrefacturaBButtonItm, Me.SelectEsquemaImportDocumentBButtonItm, Me.ConfigReglasImpresionBButtonItm, Me.FormatosImpresionBButtonItm, Me.FacturasRecibidas3BButtonItm, Me.FacturasRecibidas4BButtonItm, Me.ImportacionPrefacturasExcelBButtonItm, Me.ImportArchivoExcelMiveViaBButtonItm, Me.ImportArchivosExcelBellaLiaBButtonItm, Me.ImportacionFacturasExcelInterfaseBButtonItm, Me.ImportacionFacturasExcelInterfaseTMPBButtonItm, Me.ImportacionFacturasExcelInterfase2018BButtonItm, Me.FacturasEmitidasSelneliaBButtonItm, Me.PendientesEmitirBelsarelBButtonItm, Me.PendientesEmitirGalbedexBButtonItm, Me.EstacionamientoGarberexBButtonItm, Me.BrisavanRegencyMeridaBButtonItm, Me.MonitorInterfaseBButtonItm, Me.ConectorValidaNetSAPEvnerenBButtonItm, Me.ConectorValidaNetAlbedorBButtonItm, Me.ConectorDalvatixAlbedorBButtonItm, Me.ConectorReciboNetAlbedorBButtonItm, Me.ConectorValidaNetDorvovikBButtonItm, Me.AcualizacionSellosFoliosSATBButtonItm, Me.DescargaCertificadosBButtonItm, Me.FacturasCreditosBButtonItm, Me.CHKValidaNetBButtonItm, Me.AnticiposPendientesEmitirBButtonItm, Me.ClientesMenuBSubItm, Me.BarSubItem12, Me.BarSubItem13, Me.BarSubItem14, Me.BarSubItem15, Me.BarSubItem16, Me.BarSubItem17, Me.BarSubItem18, Me.BarSubItem19, Me.BarSubItem20, Me.BarSubItem21, Me.BarSubItem22, Me.BarSubItem23, Me.BarSubItem24, Me.BarSubItem25, Me.BarSubItem26, Me.BarSubItem27, Me.BarSubItem28, Me.BarSubItem29, Me.BarSubItem30, Me.BarSubItem31, Me.BarSubItem32, Me.ParametrosUsoBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 214
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage3, Me.RibbonPage2, Me.ProcessesRibbonPage, Me.UtilitiesRibbonPage, Me.RibbonPage4})
        Me.RibbonControl.Size = New System.Drawing.Size(1516, 144)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem2)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem3)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem4)
        Me.PopupMenu1.ItemLinks.Add(Me.BarSubItem5)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Configuración"
        Me.BarSubItem2.Id = 131
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnEmpresa, "A. Empresa [AA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnOperaciones, "B. Tipo Operacion [AB]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnSucursales, "C. Sucursales [AC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnCertificados, "D. Certificados [AD]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnFolios, "E. Folios [AE3]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnSeries, "F. Series [AE]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnPlantillaCorreo, "G. Plantillas Correo [AF]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnFormatoImpresion, "H. Formato Impresion [AG]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AddendasBarButtonItem, "&I.   Book de Addendas [AH]"), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.InterfaseConfigBarButtonItem, "&K. Configuracion Interfase [AI]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PrintRulesBarButtonItem, "L. Reglas de impresion [AAJ]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.GeneralConfigBarButtonItem, "M. Configuracion General [AAK]"), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.Caption Or DevExpress.XtraBars.BarLinkUserDefines.PaintStyle), DevExpress.XtraBars.BarLinkUserDefines), Me.InterfaseBetaConfigBarButtonItem, "N. Configuracion Interfase Recepcion", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Caption), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AsistenteBarButtonItem, "O. Asistente Configuracion General [AAL]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RulersSendMailBarButtonItem, "P. Reglas de plantilla de correo [DIJ]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbnbtnConfigAlmacen, "Q.Configuración Almacen [ACC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RestriccionesBarButtonItem, "R. Restricciones de Usuarios [XFER130010]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ReglasImpresionBButtonItm, "S. Reglas de Impresión [AAJ2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConfigReciboNetBButtonItm, "T. Configuración ReciboNet [AAK2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AsistConfigInicialRecibonetBButtonItm, "U. Asistente Config Inicial ReciboNet [AALA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConfigReglasImpresionBButtonItm, "V. Config Reglas de Impresión [RI, 70]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FormatosImpresionBButtonItm, "W. Formatos Impresión [FI, 71]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.MonitorInterfaseBButtonItm, "X. Monitor Interfase [76]")})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'rbbtnEmpresa
        '
        Me.rbbtnEmpresa.Caption = "Empresa"
        Me.rbbtnEmpresa.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnEmpresa.Id = 16
        Me.rbbtnEmpresa.LargeImageIndex = 13
        Me.rbbtnEmpresa.Name = "rbbtnEmpresa"
        ToolTipTitleItem1.Text = "Empresa"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Permite la captura de los datos necesarios para el registro de la compañia."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.rbbtnEmpresa.SuperTip = SuperToolTip1
        '
        'rbbtnOperaciones
        '
        Me.rbbtnOperaciones.Caption = "Tipo Operacion"
        Me.rbbtnOperaciones.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnOperaciones.Id = 17
        Me.rbbtnOperaciones.LargeImageIndex = 14
        Me.rbbtnOperaciones.Name = "rbbtnOperaciones"
        ToolTipTitleItem3.Text = "Tipo Operación"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Esta opción permite la captura de los Tipos de Operación."
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = "RalleNia"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.rbbtnOperaciones.SuperTip = SuperToolTip2
        '
        'rbbtnSucursales
        '
        Me.rbbtnSucursales.Caption = "Sucursales"
        Me.rbbtnSucursales.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnSucursales.Id = 18
        Me.rbbtnSucursales.LargeImageIndex = 9
        Me.rbbtnSucursales.Name = "rbbtnSucursales"
        ToolTipTitleItem5.Text = "Sucursales"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Permite la captura de los datos necesarios para el registro de las sucursales."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.rbbtnSucursales.SuperTip = SuperToolTip3
        '
        'rbbtnCertificados
        '
        Me.rbbtnCertificados.Caption = "Certificados"
        Me.rbbtnCertificados.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnCertificados.Id = 19
        Me.rbbtnCertificados.LargeImageIndex = 16
        Me.rbbtnCertificados.Name = "rbbtnCertificados"
        ToolTipTitleItem7.Text = "Certificados"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Configuración de certificados de sellos digitales."
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "RalleNia"
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.rbbtnCertificados.SuperTip = SuperToolTip4
        '
        'rbbtnFolios
        '
        Me.rbbtnFolios.Caption = "Folios"
        Me.rbbtnFolios.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnFolios.Id = 20
        Me.rbbtnFolios.LargeImageIndex = 15
        Me.rbbtnFolios.Name = "rbbtnFolios"
        ToolTipTitleItem9.Text = "Folios"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Permite administrar los folios usados por el sistema."
        ToolTipTitleItem10.LeftIndent = 6
        ToolTipTitleItem10.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem10)
        Me.rbbtnFolios.SuperTip = SuperToolTip5
        '
        'rbbtnSeries
        '
        Me.rbbtnSeries.Caption = "Series"
        Me.rbbtnSeries.Id = 120
        Me.rbbtnSeries.LargeImageIndex = 30
        Me.rbbtnSeries.Name = "rbbtnSeries"
        ToolTipTitleItem11.Text = "Series"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Configuración de series de sellos digitales."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem12)
        Me.rbbtnSeries.SuperTip = SuperToolTip6
        '
        'rbbtnPlantillaCorreo
        '
        Me.rbbtnPlantillaCorreo.Caption = "Plantillas Correo"
        Me.rbbtnPlantillaCorreo.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnPlantillaCorreo.Id = 21
        Me.rbbtnPlantillaCorreo.LargeImageIndex = 17
        Me.rbbtnPlantillaCorreo.Name = "rbbtnPlantillaCorreo"
        ToolTipTitleItem13.Text = "Plantillas Correo"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Permite la configuración de Plantillas de Crreo."
        ToolTipTitleItem14.LeftIndent = 6
        ToolTipTitleItem14.Text = "RalleNia"
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem14)
        Me.rbbtnPlantillaCorreo.SuperTip = SuperToolTip7
        '
        'rbbtnFormatoImpresion
        '
        Me.rbbtnFormatoImpresion.Caption = "Formato Impresion"
        Me.rbbtnFormatoImpresion.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnFormatoImpresion.Id = 22
        Me.rbbtnFormatoImpresion.LargeImageIndex = 11
        Me.rbbtnFormatoImpresion.Name = "rbbtnFormatoImpresion"
        ToolTipTitleItem15.Text = "Formato Impresión"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Permite la configuración de Formatos de Impresión."
        ToolTipTitleItem16.LeftIndent = 6
        ToolTipTitleItem16.Text = "RalleNia"
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem16)
        Me.rbbtnFormatoImpresion.SuperTip = SuperToolTip8
        '
        'AddendasBarButtonItem
        '
        Me.AddendasBarButtonItem.Caption = "&H. Book de Addendas"
        Me.AddendasBarButtonItem.Id = 38
        Me.AddendasBarButtonItem.LargeImageIndex = 20
        Me.AddendasBarButtonItem.Name = "AddendasBarButtonItem"
        ToolTipTitleItem17.Text = "Book de Addendas"
        ToolTipItem9.LeftIndent = 6
        ToolTipTitleItem18.LeftIndent = 6
        ToolTipTitleItem18.Text = "RalleNia"
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem18)
        Me.AddendasBarButtonItem.SuperTip = SuperToolTip9
        Me.AddendasBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "J.  Configuración Addenda"
        Me.BarButtonItem2.Id = 135
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'InterfaseConfigBarButtonItem
        '
        Me.InterfaseConfigBarButtonItem.Caption = "&I. Configuracion Interfase"
        Me.InterfaseConfigBarButtonItem.Id = 43
        Me.InterfaseConfigBarButtonItem.LargeImageIndex = 22
        Me.InterfaseConfigBarButtonItem.Name = "InterfaseConfigBarButtonItem"
        ToolTipTitleItem19.Text = "Configuracion general"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Mediante esta pantalla realice la configuración general del modulo."
        ToolTipTitleItem20.LeftIndent = 6
        ToolTipTitleItem20.Text = "RalleNia"
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem20)
        Me.InterfaseConfigBarButtonItem.SuperTip = SuperToolTip10
        '
        'PrintRulesBarButtonItem
        '
        Me.PrintRulesBarButtonItem.Caption = "AAJ. Reglas de impresion"
        Me.PrintRulesBarButtonItem.Id = 45
        Me.PrintRulesBarButtonItem.LargeImageIndex = 11
        Me.PrintRulesBarButtonItem.Name = "PrintRulesBarButtonItem"
        ToolTipTitleItem21.Text = "Reglas de Impresión"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Configuración de las Reglas de Impresión."
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "RalleNia"
        SuperToolTip11.Items.Add(ToolTipTitleItem21)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem22)
        Me.PrintRulesBarButtonItem.SuperTip = SuperToolTip11
        '
        'GeneralConfigBarButtonItem
        '
        Me.GeneralConfigBarButtonItem.Caption = "&AAK Configuracion General"
        Me.GeneralConfigBarButtonItem.Id = 46
        Me.GeneralConfigBarButtonItem.LargeImageIndex = 22
        Me.GeneralConfigBarButtonItem.Name = "GeneralConfigBarButtonItem"
        ToolTipTitleItem23.Text = "Configuración General"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Despliega la configuración general de Dalvatix."
        ToolTipTitleItem24.LeftIndent = 6
        ToolTipTitleItem24.Text = "RalleNia"
        SuperToolTip12.Items.Add(ToolTipTitleItem23)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem24)
        Me.GeneralConfigBarButtonItem.SuperTip = SuperToolTip12
        '
        'InterfaseBetaConfigBarButtonItem
        '
        Me.InterfaseBetaConfigBarButtonItem.Caption = "AAL. Configuracion Interfase Recepcion"
        Me.InterfaseBetaConfigBarButtonItem.Description = "Configuracion de la interfase para recepcion de facturas."
        Me.InterfaseBetaConfigBarButtonItem.Id = 52
        Me.InterfaseBetaConfigBarButtonItem.ImageIndex = 2
        Me.InterfaseBetaConfigBarButtonItem.LargeImageIndex = 25
        Me.InterfaseBetaConfigBarButtonItem.Name = "InterfaseBetaConfigBarButtonItem"
        ToolTipTitleItem25.Text = "Configuracion Interfase Recepción"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Configuración de la interfase para recepción de facturas."
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "RalleNia"
        SuperToolTip13.Items.Add(ToolTipTitleItem25)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem26)
        Me.InterfaseBetaConfigBarButtonItem.SuperTip = SuperToolTip13
        '
        'AsistenteBarButtonItem
        '
        Me.AsistenteBarButtonItem.Caption = "AAL. Asistente Configuracion General"
        Me.AsistenteBarButtonItem.Id = 62
        Me.AsistenteBarButtonItem.LargeImageIndex = 27
        Me.AsistenteBarButtonItem.Name = "AsistenteBarButtonItem"
        ToolTipTitleItem27.Text = "Asistente de Configuracion General"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Abre la pantalla con el asistente de configuración general de Dalvatix."
        ToolTipTitleItem28.LeftIndent = 6
        ToolTipTitleItem28.Text = "RalleNia"
        SuperToolTip14.Items.Add(ToolTipTitleItem27)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.Items.Add(ToolTipSeparatorItem14)
        SuperToolTip14.Items.Add(ToolTipTitleItem28)
        Me.AsistenteBarButtonItem.SuperTip = SuperToolTip14
        '
        'RulersSendMailBarButtonItem
        '
        Me.RulersSendMailBarButtonItem.Caption = "AAN. Reglas de plantilla de correo"
        Me.RulersSendMailBarButtonItem.Id = 68
        Me.RulersSendMailBarButtonItem.LargeImageIndex = 32
        Me.RulersSendMailBarButtonItem.Name = "RulersSendMailBarButtonItem"
        ToolTipTitleItem29.Text = "Reglas Plantilla de Correo"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Configuración de las Reglas de Plantilla de Envío de Correo."
        ToolTipTitleItem30.LeftIndent = 6
        ToolTipTitleItem30.Text = "RalleNia"
        SuperToolTip15.Items.Add(ToolTipTitleItem29)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.Items.Add(ToolTipSeparatorItem15)
        SuperToolTip15.Items.Add(ToolTipTitleItem30)
        Me.RulersSendMailBarButtonItem.SuperTip = SuperToolTip15
        '
        'rbnbtnConfigAlmacen
        '
        Me.rbnbtnConfigAlmacen.Caption = "AAC.Configuración Almacen"
        Me.rbnbtnConfigAlmacen.Id = 72
        Me.rbnbtnConfigAlmacen.LargeImageIndex = 27
        Me.rbnbtnConfigAlmacen.Name = "rbnbtnConfigAlmacen"
        ToolTipTitleItem31.Text = "Configuración Almacén"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Captura de book para registrar los datos del almacén."
        ToolTipTitleItem32.LeftIndent = 6
        ToolTipTitleItem32.Text = "RalleNia"
        SuperToolTip16.Items.Add(ToolTipTitleItem31)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.Items.Add(ToolTipSeparatorItem16)
        SuperToolTip16.Items.Add(ToolTipTitleItem32)
        Me.rbnbtnConfigAlmacen.SuperTip = SuperToolTip16
        '
        'RestriccionesBarButtonItem
        '
        Me.RestriccionesBarButtonItem.Caption = "Restricciones de Usuarios"
        Me.RestriccionesBarButtonItem.Id = 109
        Me.RestriccionesBarButtonItem.LargeImageIndex = 16
        Me.RestriccionesBarButtonItem.Name = "RestriccionesBarButtonItem"
        ToolTipTitleItem33.Text = "Restricciones de Usuarios"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Configuración de usuarios con series y sucursales permitidas."
        ToolTipTitleItem34.LeftIndent = 6
        ToolTipTitleItem34.Text = "RalleNia"
        SuperToolTip17.Items.Add(ToolTipTitleItem33)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.Items.Add(ToolTipSeparatorItem17)
        SuperToolTip17.Items.Add(ToolTipTitleItem34)
        Me.RestriccionesBarButtonItem.SuperTip = SuperToolTip17
        '
        'ReglasImpresionBButtonItm
        '
        Me.ReglasImpresionBButtonItm.Caption = "Reglas de Impresión [AAJ2]"
        Me.ReglasImpresionBButtonItm.Id = 146
        Me.ReglasImpresionBButtonItm.Name = "ReglasImpresionBButtonItm"
        '
        'ConfigReciboNetBButtonItm
        '
        Me.ConfigReciboNetBButtonItm.Caption = "Configuración ReciboNet [AAK2]"
        Me.ConfigReciboNetBButtonItm.Id = 148
        Me.ConfigReciboNetBButtonItm.Name = "ConfigReciboNetBButtonItm"
        '
        'AsistConfigInicialRecibonetBButtonItm
        '
        Me.AsistConfigInicialRecibonetBButtonItm.Caption = "Asistente Config Inicial ReciboNet [AALA]"
        Me.AsistConfigInicialRecibonetBButtonItm.Id = 150
        Me.AsistConfigInicialRecibonetBButtonItm.Name = "AsistConfigInicialRecibonetBButtonItm"
        '
        'ConfigReglasImpresionBButtonItm
        '
        Me.ConfigReglasImpresionBButtonItm.Caption = "Config Reglas de Impresión [RI, 70]"
        Me.ConfigReglasImpresionBButtonItm.Id = 158
        Me.ConfigReglasImpresionBButtonItm.Name = "ConfigReglasImpresionBButtonItm"
        '
        'FormatosImpresionBButtonItm
        '
        Me.FormatosImpresionBButtonItm.Caption = "Formatos Impresión [FI, 71]"
        Me.FormatosImpresionBButtonItm.Id = 159
        Me.FormatosImpresionBButtonItm.Name = "FormatosImpresionBButtonItm"
        '
        'MonitorInterfaseBButtonItm
        '
        Me.MonitorInterfaseBButtonItm.Caption = "Monitor Interfase [76]"
        Me.MonitorInterfaseBButtonItm.Id = 173
        Me.MonitorInterfaseBButtonItm.Name = "MonitorInterfaseBButtonItm"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Operación"
        Me.BarSubItem3.Id = 132
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.BarSubItem1, " Catálogos"), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnSatFile, "A. Archivo SAT [CCD]")})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&B. Catálogos"
        Me.BarSubItem1.Id = 37
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnClientes, "&A. Clientes [BA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnProductos, "&B. Productos [BB]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.DeliveryBarButtonItem, "&C. Oficinas de entrega [BC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.SuppliersBarButtonItem, "D. Proveedores [BBA]")})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'rbbtnClientes
        '
        Me.rbbtnClientes.Caption = "&A. Clientes"
        Me.rbbtnClientes.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnClientes.Id = 11
        Me.rbbtnClientes.LargeImageIndex = 6
        Me.rbbtnClientes.Name = "rbbtnClientes"
        ToolTipTitleItem35.Text = "Clientes"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Mediante esta opción podrá capturar los datos necesarios para llevar el control " & _
            "del catálogo de Clientes."
        ToolTipTitleItem36.LeftIndent = 6
        ToolTipTitleItem36.Text = "RalleNia"
        SuperToolTip18.Items.Add(ToolTipTitleItem35)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.Items.Add(ToolTipSeparatorItem18)
        SuperToolTip18.Items.Add(ToolTipTitleItem36)
        Me.rbbtnClientes.SuperTip = SuperToolTip18
        '
        'rbbtnProductos
        '
        Me.rbbtnProductos.Caption = "&B. Productos"
        Me.rbbtnProductos.CategoryGuid = New System.Guid("ccb65908-327c-4036-891c-b54813d313a6")
        Me.rbbtnProductos.Id = 12
        Me.rbbtnProductos.LargeImageIndex = 7
        Me.rbbtnProductos.Name = "rbbtnProductos"
        ToolTipTitleItem37.Text = "Productos"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Mediante esta opción podrá capturar los datos necesarios para llevar el control " & _
            "del catálogo de Productos."
        ToolTipTitleItem38.LeftIndent = 6
        ToolTipTitleItem38.Text = "RalleNia"
        SuperToolTip19.Items.Add(ToolTipTitleItem37)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.Items.Add(ToolTipSeparatorItem19)
        SuperToolTip19.Items.Add(ToolTipTitleItem38)
        Me.rbbtnProductos.SuperTip = SuperToolTip19
        '
        'DeliveryBarButtonItem
        '
        Me.DeliveryBarButtonItem.Caption = "&C. Oficinas de entrega"
        Me.DeliveryBarButtonItem.Id = 36
        Me.DeliveryBarButtonItem.LargeImageIndex = 16
        Me.DeliveryBarButtonItem.Name = "DeliveryBarButtonItem"
        ToolTipTitleItem39.Text = "Oficinas de entrega"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Configure aqui las opciones de oficinas de entrega para sus clientes, en caso de " & _
            "que sus clientes tengan más de una dirección de entrega de la mercancia."
        ToolTipTitleItem40.LeftIndent = 6
        ToolTipTitleItem40.Text = "RalleNia"
        SuperToolTip20.Items.Add(ToolTipTitleItem39)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.Items.Add(ToolTipSeparatorItem20)
        SuperToolTip20.Items.Add(ToolTipTitleItem40)
        Me.DeliveryBarButtonItem.SuperTip = SuperToolTip20
        '
        'SuppliersBarButtonItem
        '
        Me.SuppliersBarButtonItem.Caption = "BBA. Proveedores"
        Me.SuppliersBarButtonItem.Description = "Acceso al catalogo de proveedores"
        Me.SuppliersBarButtonItem.Id = 48
        Me.SuppliersBarButtonItem.LargeImageIndex = 6
        Me.SuppliersBarButtonItem.Name = "SuppliersBarButtonItem"
        ToolTipTitleItem41.Text = "Proveedores"
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Mediante esta opción podrá capturar los datos necesarios para llevar el control " & _
            "del catálogo de proveedores."
        ToolTipTitleItem42.LeftIndent = 6
        ToolTipTitleItem42.Text = "RalleNia"
        SuperToolTip21.Items.Add(ToolTipTitleItem41)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.Items.Add(ToolTipSeparatorItem21)
        SuperToolTip21.Items.Add(ToolTipTitleItem42)
        Me.SuppliersBarButtonItem.SuperTip = SuperToolTip21
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Facturación"
        Me.BarSubItem7.Id = 137
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "Facturación"
        Me.BarSubItem8.Id = 138
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnNueva, "A. Nueva Factura [CA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnPendienteEmitir, "B. Pendientes Emitir [CB, 50]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PendienteEnvioBarButtonItem, "C. Pendientes por Enviar [CCA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ManagerBarButtonItem, "D. Administrador de Facturas [CCAB]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PrefacturasFijasBarButtonItem, "E. Prefacturas Fijas [XFEC8400]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportBarButtonItem, "F. Importacion a prefacturas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RetencionesFormButton, "G. Retenciones [XFEC870010]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnSalidaInventarios, "H. Salida de Inventarios [XFEC760010]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.NuevaPrefacturaBButtonItm, "I.   Nueva Prefactura [130110]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AnticiposPendientesEmitirBButtonItm, "J.  Anticipos Pendientes por Emitir [ANTPXE]")})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'rbbtnNueva
        '
        Me.rbbtnNueva.Caption = "Nueva Factura"
        Me.rbbtnNueva.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnNueva.Id = 5
        Me.rbbtnNueva.LargeImageIndex = 0
        Me.rbbtnNueva.Name = "rbbtnNueva"
        ToolTipTitleItem43.Text = "Nueva Factura"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Esta opción abre un formulario en el cual le permite seleccionar la serie con la " & _
            "que se desea crear una nueva prefactura."
        ToolTipTitleItem44.LeftIndent = 6
        ToolTipTitleItem44.Text = "RalleNia"
        SuperToolTip22.Items.Add(ToolTipTitleItem43)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.Items.Add(ToolTipSeparatorItem22)
        SuperToolTip22.Items.Add(ToolTipTitleItem44)
        Me.rbbtnNueva.SuperTip = SuperToolTip22
        '
        'rbbtnPendienteEmitir
        '
        Me.rbbtnPendienteEmitir.Caption = "Pendientes Emitir"
        Me.rbbtnPendienteEmitir.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnPendienteEmitir.Id = 6
        Me.rbbtnPendienteEmitir.LargeImageIndex = 1
        Me.rbbtnPendienteEmitir.Name = "rbbtnPendienteEmitir"
        ToolTipTitleItem45.Text = "Pendientes Emitir"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Permite Visualizar/Administrar todas las prefacturas creadas y aun sin timbrar."
        ToolTipTitleItem46.LeftIndent = 6
        ToolTipTitleItem46.Text = "RalleNia"
        SuperToolTip23.Items.Add(ToolTipTitleItem45)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.Items.Add(ToolTipSeparatorItem23)
        SuperToolTip23.Items.Add(ToolTipTitleItem46)
        Me.rbbtnPendienteEmitir.SuperTip = SuperToolTip23
        '
        'PendienteEnvioBarButtonItem
        '
        Me.PendienteEnvioBarButtonItem.Caption = "Pendientes por Enviar"
        Me.PendienteEnvioBarButtonItem.Id = 57
        Me.PendienteEnvioBarButtonItem.LargeImageIndex = 2
        Me.PendienteEnvioBarButtonItem.Name = "PendienteEnvioBarButtonItem"
        ToolTipTitleItem47.Text = "Pendientes por Enviar"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Permite Visualizar/Enviar por correo las facturas timbradas."
        ToolTipTitleItem48.LeftIndent = 6
        ToolTipTitleItem48.Text = "RalleNia"
        SuperToolTip24.Items.Add(ToolTipTitleItem47)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.Items.Add(ToolTipSeparatorItem24)
        SuperToolTip24.Items.Add(ToolTipTitleItem48)
        Me.PendienteEnvioBarButtonItem.SuperTip = SuperToolTip24
        '
        'ManagerBarButtonItem
        '
        Me.ManagerBarButtonItem.Caption = "Administrador de Facturas"
        Me.ManagerBarButtonItem.Id = 63
        Me.ManagerBarButtonItem.LargeImageIndex = 28
        Me.ManagerBarButtonItem.Name = "ManagerBarButtonItem"
        ToolTipTitleItem49.Text = "Administrador de Facturas"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Esta opción permite realizar procesos de facturacion en una misma ventana."
        ToolTipTitleItem50.LeftIndent = 6
        ToolTipTitleItem50.Text = "RalleNia"
        SuperToolTip25.Items.Add(ToolTipTitleItem49)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.Items.Add(ToolTipSeparatorItem25)
        SuperToolTip25.Items.Add(ToolTipTitleItem50)
        Me.ManagerBarButtonItem.SuperTip = SuperToolTip25
        '
        'PrefacturasFijasBarButtonItem
        '
        Me.PrefacturasFijasBarButtonItem.Caption = "Prefacturas Fijas"
        Me.PrefacturasFijasBarButtonItem.Id = 64
        Me.PrefacturasFijasBarButtonItem.LargeImageIndex = 1
        Me.PrefacturasFijasBarButtonItem.Name = "PrefacturasFijasBarButtonItem"
        ToolTipTitleItem51.Text = "Prefacturas Fijas"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Abre la pantalla que permite ver las prefacturas que se configuraron como prefact" & _
            "uras fijas."
        ToolTipTitleItem52.LeftIndent = 6
        ToolTipTitleItem52.Text = "RalleNia"
        SuperToolTip26.Items.Add(ToolTipTitleItem51)
        SuperToolTip26.Items.Add(ToolTipItem26)
        SuperToolTip26.Items.Add(ToolTipSeparatorItem26)
        SuperToolTip26.Items.Add(ToolTipTitleItem52)
        Me.PrefacturasFijasBarButtonItem.SuperTip = SuperToolTip26
        '
        'ImportBarButtonItem
        '
        Me.ImportBarButtonItem.Caption = "Importacion a prefacturas"
        Me.ImportBarButtonItem.Id = 65
        Me.ImportBarButtonItem.LargeImageIndex = 29
        Me.ImportBarButtonItem.Name = "ImportBarButtonItem"
        ToolTipTitleItem53.Text = "Importación a prefacturas"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Permite importar facturas apartir de un formato de excel (.xls)"
        ToolTipTitleItem54.LeftIndent = 6
        ToolTipTitleItem54.Text = "RalleNia"
        SuperToolTip27.Items.Add(ToolTipTitleItem53)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.Items.Add(ToolTipSeparatorItem27)
        SuperToolTip27.Items.Add(ToolTipTitleItem54)
        Me.ImportBarButtonItem.SuperTip = SuperToolTip27
        '
        'RetencionesFormButton
        '
        Me.RetencionesFormButton.Caption = "Retenciones"
        Me.RetencionesFormButton.Id = 70
        Me.RetencionesFormButton.LargeImageIndex = 1
        Me.RetencionesFormButton.Name = "RetencionesFormButton"
        ToolTipTitleItem55.Text = "Retenciones"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Mediante esta opción podrá capturar los datos necesarios para registrar las Reten" & _
            "ciones."
        ToolTipTitleItem56.LeftIndent = 6
        ToolTipTitleItem56.Text = "RalleNia"
        SuperToolTip28.Items.Add(ToolTipTitleItem55)
        SuperToolTip28.Items.Add(ToolTipItem28)
        SuperToolTip28.Items.Add(ToolTipSeparatorItem28)
        SuperToolTip28.Items.Add(ToolTipTitleItem56)
        Me.RetencionesFormButton.SuperTip = SuperToolTip28
        '
        'rbbtnSalidaInventarios
        '
        Me.rbbtnSalidaInventarios.Caption = "Salida de Inventarios"
        Me.rbbtnSalidaInventarios.Id = 73
        Me.rbbtnSalidaInventarios.LargeImageIndex = 14
        Me.rbbtnSalidaInventarios.Name = "rbbtnSalidaInventarios"
        ToolTipTitleItem57.Text = "Salida de Inventarios"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Permite visualizar facturas emitidas con el fin de generar salidas de almacén."
        ToolTipTitleItem58.LeftIndent = 6
        ToolTipTitleItem58.Text = "RalleNia"
        SuperToolTip29.Items.Add(ToolTipTitleItem57)
        SuperToolTip29.Items.Add(ToolTipItem29)
        SuperToolTip29.Items.Add(ToolTipSeparatorItem29)
        SuperToolTip29.Items.Add(ToolTipTitleItem58)
        Me.rbbtnSalidaInventarios.SuperTip = SuperToolTip29
        '
        'NuevaPrefacturaBButtonItm
        '
        Me.NuevaPrefacturaBButtonItm.Caption = "Nueva Prefactura [130110]"
        Me.NuevaPrefacturaBButtonItm.Id = 156
        Me.NuevaPrefacturaBButtonItm.Name = "NuevaPrefacturaBButtonItm"
        '
        'AnticiposPendientesEmitirBButtonItm
        '
        Me.AnticiposPendientesEmitirBButtonItm.Caption = "Anticipos Pendientes por Emitir [ANTPXE]"
        Me.AnticiposPendientesEmitirBButtonItm.Id = 183
        Me.AnticiposPendientesEmitirBButtonItm.Name = "AnticiposPendientesEmitirBButtonItm"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "Consulta"
        Me.BarSubItem9.Id = 139
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnEmitidas, "A. Facturas Emitidas [CCB]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.rbbtnCanceladas, "B. Facturas Canceladas [CCC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RetencionesEmitidasFormButton, "C. Retenciones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Emitidas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PagosEmitidasFormButton, "D. PagosEmitidas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PagosRecibidosFormButton, "E. PagosRecibidos"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasCanceladasBButtonItm, "F. Facturas Canceladas [CCC2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasRecibidasBButtonItm, "G. Facturas Recibidas [CEA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasRecibidas2BButtonItm, "H. Facturas Recibidas2 [CEA2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasRecibidas3BButtonItm, "I.   Facturas Recibidas3 [63]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasRecibidas4BButtonItm, "J.  Facturas Recibidas4 [63.12]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasCreditosBButtonItm, "K. Facturas de los Créditos [XFEC500610]")})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'rbbtnEmitidas
        '
        Me.rbbtnEmitidas.Caption = "Facturas Emitidas"
        Me.rbbtnEmitidas.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnEmitidas.Id = 8
        Me.rbbtnEmitidas.LargeImageIndex = 3
        Me.rbbtnEmitidas.Name = "rbbtnEmitidas"
        ToolTipTitleItem59.Text = "Facturas Emitidas"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Esta opción permite visualizar las facturas emitidas por mes."
        ToolTipTitleItem60.LeftIndent = 6
        ToolTipTitleItem60.Text = "RalleNia"
        SuperToolTip30.Items.Add(ToolTipTitleItem59)
        SuperToolTip30.Items.Add(ToolTipItem30)
        SuperToolTip30.Items.Add(ToolTipSeparatorItem30)
        SuperToolTip30.Items.Add(ToolTipTitleItem60)
        Me.rbbtnEmitidas.SuperTip = SuperToolTip30
        '
        'rbbtnCanceladas
        '
        Me.rbbtnCanceladas.Caption = "Facturas Canceladas"
        Me.rbbtnCanceladas.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnCanceladas.Id = 9
        Me.rbbtnCanceladas.LargeImageIndex = 4
        Me.rbbtnCanceladas.Name = "rbbtnCanceladas"
        ToolTipTitleItem61.Text = "Facturas Canceladas"
        ToolTipItem31.LeftIndent = 6
        ToolTipItem31.Text = "Permite visualizar las facturas canceladas."
        ToolTipTitleItem62.LeftIndent = 6
        ToolTipTitleItem62.Text = "RalleNia"
        SuperToolTip31.Items.Add(ToolTipTitleItem61)
        SuperToolTip31.Items.Add(ToolTipItem31)
        SuperToolTip31.Items.Add(ToolTipSeparatorItem31)
        SuperToolTip31.Items.Add(ToolTipTitleItem62)
        Me.rbbtnCanceladas.SuperTip = SuperToolTip31
        '
        'RetencionesEmitidasFormButton
        '
        Me.RetencionesEmitidasFormButton.Caption = "Retenciones " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Emitidas"
        Me.RetencionesEmitidasFormButton.Id = 71
        Me.RetencionesEmitidasFormButton.LargeImageIndex = 3
        Me.RetencionesEmitidasFormButton.Name = "RetencionesEmitidasFormButton"
        ToolTipTitleItem63.Text = "Retenciones Emitidas"
        ToolTipItem32.LeftIndent = 6
        ToolTipItem32.Text = "Permite visualizar las Retenciones Emitidas."
        ToolTipTitleItem64.LeftIndent = 6
        ToolTipTitleItem64.Text = "RalleNia"
        SuperToolTip32.Items.Add(ToolTipTitleItem63)
        SuperToolTip32.Items.Add(ToolTipItem32)
        SuperToolTip32.Items.Add(ToolTipSeparatorItem32)
        SuperToolTip32.Items.Add(ToolTipTitleItem64)
        Me.RetencionesEmitidasFormButton.SuperTip = SuperToolTip32
        '
        'PagosEmitidasFormButton
        '
        Me.PagosEmitidasFormButton.Caption = "PagosEmitidas"
        Me.PagosEmitidasFormButton.Id = 122
        Me.PagosEmitidasFormButton.LargeImageIndex = 33
        Me.PagosEmitidasFormButton.Name = "PagosEmitidasFormButton"
        ToolTipTitleItem65.Text = "Pagos Emitidos"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Permite administrar los pagos emitidos por mes."
        ToolTipTitleItem66.LeftIndent = 6
        ToolTipTitleItem66.Text = "RalleNia"
        SuperToolTip33.Items.Add(ToolTipTitleItem65)
        SuperToolTip33.Items.Add(ToolTipItem33)
        SuperToolTip33.Items.Add(ToolTipSeparatorItem33)
        SuperToolTip33.Items.Add(ToolTipTitleItem66)
        Me.PagosEmitidasFormButton.SuperTip = SuperToolTip33
        '
        'PagosRecibidosFormButton
        '
        Me.PagosRecibidosFormButton.Caption = "PagosRecibidos"
        Me.PagosRecibidosFormButton.Id = 123
        Me.PagosRecibidosFormButton.Name = "PagosRecibidosFormButton"
        ToolTipTitleItem67.Text = "Pagos Recibidos"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Permite administrar los pagos recibidos por mes."
        ToolTipTitleItem68.LeftIndent = 6
        ToolTipTitleItem68.Text = "RalleNia"
        SuperToolTip34.Items.Add(ToolTipTitleItem67)
        SuperToolTip34.Items.Add(ToolTipItem34)
        SuperToolTip34.Items.Add(ToolTipSeparatorItem34)
        SuperToolTip34.Items.Add(ToolTipTitleItem68)
        Me.PagosRecibidosFormButton.SuperTip = SuperToolTip34
        '
        'FacturasCanceladasBButtonItm
        '
        Me.FacturasCanceladasBButtonItm.Caption = "Facturas Canceladas [CCC2]"
        Me.FacturasCanceladasBButtonItm.Id = 152
        Me.FacturasCanceladasBButtonItm.Name = "FacturasCanceladasBButtonItm"
        '
        'FacturasRecibidasBButtonItm
        '
        Me.FacturasRecibidasBButtonItm.Caption = "Facturas Recibidas [CEA]"
        Me.FacturasRecibidasBButtonItm.Id = 153
        Me.FacturasRecibidasBButtonItm.Name = "FacturasRecibidasBButtonItm"
        '
        'FacturasRecibidas2BButtonItm
        '
        Me.FacturasRecibidas2BButtonItm.Caption = "Facturas Recibidas2 [CEA2]"
        Me.FacturasRecibidas2BButtonItm.Id = 154
        Me.FacturasRecibidas2BButtonItm.Name = "FacturasRecibidas2BButtonItm"
        '
        'FacturasRecibidas3BButtonItm
        '
        Me.FacturasRecibidas3BButtonItm.Caption = "Facturas Recibidas3 [63]"
        Me.FacturasRecibidas3BButtonItm.Id = 160
        Me.FacturasRecibidas3BButtonItm.Name = "FacturasRecibidas3BButtonItm"
        '
        'FacturasRecibidas4BButtonItm
        '
        Me.FacturasRecibidas4BButtonItm.Caption = "Facturas Recibidas4 [63.12]"
        Me.FacturasRecibidas4BButtonItm.Id = 161
        Me.FacturasRecibidas4BButtonItm.Name = "FacturasRecibidas4BButtonItm"
        '
        'FacturasCreditosBButtonItm
        '
        Me.FacturasCreditosBButtonItm.Caption = "Facturas de los Créditos [XFEC500610]"
        Me.FacturasCreditosBButtonItm.Id = 181
        Me.FacturasCreditosBButtonItm.Name = "FacturasCreditosBButtonItm"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "ValidaNet"
        Me.BarSubItem10.Id = 140
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportCFDBarButtonItem, "A. Importacion de CFDs [CDA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ReceivedInvoicesBarButtonItem, "B. Facturas Recibidas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.SelectEsquemaImportDocumentBButtonItm, "C. Seleccion Esquema Importa Documento [61]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConfigGralValidaNetBButtonItm, "D. Configuración Gral ValidaNet [AAK1]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AsistConfigInicialValidanetBButtonItm, "E. Asistente Config Inicial Validanet [ACI]")})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'ImportCFDBarButtonItem
        '
        Me.ImportCFDBarButtonItem.Caption = "CDA. Importacion de CFDs"
        Me.ImportCFDBarButtonItem.Id = 41
        Me.ImportCFDBarButtonItem.LargeImageIndex = 21
        Me.ImportCFDBarButtonItem.Name = "ImportCFDBarButtonItem"
        ToolTipTitleItem69.Text = "Importación de CFDs"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Esta opcion abre un formulario que permite seleccionar bajo que esquema se desea " & _
            "realizar la importación de documentos."
        ToolTipTitleItem70.LeftIndent = 6
        ToolTipTitleItem70.Text = "RalleNia"
        SuperToolTip35.Items.Add(ToolTipTitleItem69)
        SuperToolTip35.Items.Add(ToolTipItem35)
        SuperToolTip35.Items.Add(ToolTipSeparatorItem35)
        SuperToolTip35.Items.Add(ToolTipTitleItem70)
        Me.ImportCFDBarButtonItem.SuperTip = SuperToolTip35
        '
        'ReceivedInvoicesBarButtonItem
        '
        Me.ReceivedInvoicesBarButtonItem.Caption = "A. Facturas Recibidas"
        Me.ReceivedInvoicesBarButtonItem.Id = 47
        Me.ReceivedInvoicesBarButtonItem.LargeImageIndex = 21
        Me.ReceivedInvoicesBarButtonItem.Name = "ReceivedInvoicesBarButtonItem"
        ToolTipTitleItem71.Text = "Recepcion de facturas"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Modulo de recepcion de facturas"
        ToolTipTitleItem72.LeftIndent = 6
        ToolTipTitleItem72.Text = "RalleNia"
        SuperToolTip36.Items.Add(ToolTipTitleItem71)
        SuperToolTip36.Items.Add(ToolTipItem36)
        SuperToolTip36.Items.Add(ToolTipSeparatorItem36)
        SuperToolTip36.Items.Add(ToolTipTitleItem72)
        Me.ReceivedInvoicesBarButtonItem.SuperTip = SuperToolTip36
        '
        'SelectEsquemaImportDocumentBButtonItm
        '
        Me.SelectEsquemaImportDocumentBButtonItm.Caption = "Seleccion Esquema Importa Documento [61]"
        Me.SelectEsquemaImportDocumentBButtonItm.Id = 157
        Me.SelectEsquemaImportDocumentBButtonItm.Name = "SelectEsquemaImportDocumentBButtonItm"
        '
        'ConfigGralValidaNetBButtonItm
        '
        Me.ConfigGralValidaNetBButtonItm.Caption = "Configuración Gral ValidaNet [AAK1]"
        Me.ConfigGralValidaNetBButtonItm.Id = 147
        Me.ConfigGralValidaNetBButtonItm.Name = "ConfigGralValidaNetBButtonItm"
        '
        'AsistConfigInicialValidanetBButtonItm
        '
        Me.AsistConfigInicialValidanetBButtonItm.Caption = "Asistente Config Inicial Validanet [ACI]"
        Me.AsistConfigInicialValidanetBButtonItm.Id = 149
        Me.AsistConfigInicialValidanetBButtonItm.Name = "AsistConfigInicialValidanetBButtonItm"
        '
        'rbbtnSatFile
        '
        Me.rbbtnSatFile.Caption = "Archivo SAT"
        Me.rbbtnSatFile.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnSatFile.Id = 10
        Me.rbbtnSatFile.LargeImageIndex = 5
        Me.rbbtnSatFile.Name = "rbbtnSatFile"
        ToolTipTitleItem73.Text = "Archvo SAT"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Esta opción permite exportar a un archivo de texto la información de los comproba" & _
            "ntes del mes seleccionado."
        ToolTipTitleItem74.LeftIndent = 6
        ToolTipTitleItem74.Text = "RalleNia"
        SuperToolTip37.Items.Add(ToolTipTitleItem73)
        SuperToolTip37.Items.Add(ToolTipItem37)
        SuperToolTip37.Items.Add(ToolTipSeparatorItem37)
        SuperToolTip37.Items.Add(ToolTipTitleItem74)
        Me.rbbtnSatFile.SuperTip = SuperToolTip37
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "Procesos"
        Me.BarSubItem4.Id = 133
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.SendCFD2CustomerBarButtonItem, "&A. Enviar CFD a Cliente [DA]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ChkVerificationBarButtonItem, "&B. Verificación de tablas [DC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.BarButtonItem3, "C . Descargar Catalogos del SAT [DD]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.eFacturasWatcherBarButtonItem, "D. eFacturasWatcher"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ReiniciarBarButtonItem, "&E. Reiniciar Proyecto [DE]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConcentradorBarButtonItem, "&F. Configuracion Concentrador [DF]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.EnvioConcentradorBarButtonItem, "&G. Enviar a Concentrador [DG]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.CleanQRcodeBarButtonItem, "&H. Borrar QRcode [DII]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.CierreDiarioBarButtonItem, "I.   Proceso de Cierre Diario"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.IVADetBarButtonItem, "&J.  Manejo IVA en Detalle [DB]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AddendaBarButtonItem, "&K.  Books de Addendas"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ListadoCertificadoBButtonItm, "L. Listado Certificado [AD2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ListaSellosFoliosBButtonItm, "M. Listado Sellos y Folios SAT [AD3]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ListaFoliosSATBButtonItm, "N. Lista folios SAT [AE2]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportacionExcelPrefacturasBButtonItm, "O. Importacion de Excel a prefacturas [CCACD]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportacionPrefacturasExcelBButtonItm, "P. Importación Prefacturas de Excel [64]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportacionFacturasExcelInterfaseBButtonItm, "Q. Importación de Facturas Excel Interfase [EXL]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportacionFacturasExcelInterfaseTMPBButtonItm, "R. Importación de Facturas Excel Interfase [EXL_TMP]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportacionFacturasExcelInterfase2018BButtonItm, "S. Importación de Facturas Excel Interfase [EXL_2018]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.AcualizacionSellosFoliosSATBButtonItm, "T. Actualización de Sellos y Folios del SAT [72]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.DescargaCertificadosBButtonItm, "U. Descarga Certificados [DH]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.CHKValidaNetBButtonItm, "V. Verifica Tablas(ValidaNet) [DCV]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.InterfaseAlphamicrosBButtonItm, "W. Interfase Alphamicros [GF]"), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem11)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'SendCFD2CustomerBarButtonItem
        '
        Me.SendCFD2CustomerBarButtonItem.Caption = "&A. Enviar CFD a Cliente"
        Me.SendCFD2CustomerBarButtonItem.Id = 35
        Me.SendCFD2CustomerBarButtonItem.LargeImageIndex = 19
        Me.SendCFD2CustomerBarButtonItem.Name = "SendCFD2CustomerBarButtonItem"
        ToolTipTitleItem75.Text = "Enviar CFD a Cliente"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Esta opción permiter enviar facturas a los clientes."
        ToolTipTitleItem76.LeftIndent = 6
        ToolTipTitleItem76.Text = "RalleNia"
        SuperToolTip38.Items.Add(ToolTipTitleItem75)
        SuperToolTip38.Items.Add(ToolTipItem38)
        SuperToolTip38.Items.Add(ToolTipSeparatorItem38)
        SuperToolTip38.Items.Add(ToolTipTitleItem76)
        Me.SendCFD2CustomerBarButtonItem.SuperTip = SuperToolTip38
        '
        'ChkVerificationBarButtonItem
        '
        Me.ChkVerificationBarButtonItem.Caption = "&C. Verificación de tablas"
        Me.ChkVerificationBarButtonItem.Id = 40
        Me.ChkVerificationBarButtonItem.LargeImageIndex = 7
        Me.ChkVerificationBarButtonItem.Name = "ChkVerificationBarButtonItem"
        ToolTipTitleItem77.Text = "Verificación de tablas"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Verifica y actualiza las tablas de Dalvatix."
        ToolTipTitleItem78.LeftIndent = 6
        ToolTipTitleItem78.Text = "RalleNia"
        SuperToolTip39.Items.Add(ToolTipTitleItem77)
        SuperToolTip39.Items.Add(ToolTipItem39)
        SuperToolTip39.Items.Add(ToolTipSeparatorItem39)
        SuperToolTip39.Items.Add(ToolTipTitleItem78)
        Me.ChkVerificationBarButtonItem.SuperTip = SuperToolTip39
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Descargar Catalogos del SAT"
        Me.BarButtonItem3.Id = 141
        Me.BarButtonItem3.LargeImageIndex = 33
        Me.BarButtonItem3.Name = "BarButtonItem3"
        ToolTipTitleItem79.Text = "Descargar Catalogos del SAT"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Permite descargar y actualizar los catalogos locales con los catalogos publicados" & _
            " por el SAT."
        ToolTipTitleItem80.LeftIndent = 6
        ToolTipTitleItem80.Text = "RalleNia"
        SuperToolTip40.Items.Add(ToolTipTitleItem79)
        SuperToolTip40.Items.Add(ToolTipItem40)
        SuperToolTip40.Items.Add(ToolTipSeparatorItem40)
        SuperToolTip40.Items.Add(ToolTipTitleItem80)
        Me.BarButtonItem3.SuperTip = SuperToolTip40
        '
        'eFacturasWatcherBarButtonItem
        '
        Me.eFacturasWatcherBarButtonItem.Caption = "&DAE. eFacturasWatcher"
        Me.eFacturasWatcherBarButtonItem.Id = 44
        Me.eFacturasWatcherBarButtonItem.LargeImageIndex = 23
        Me.eFacturasWatcherBarButtonItem.Name = "eFacturasWatcherBarButtonItem"
        ToolTipTitleItem81.Text = "eFacturasWatcher"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Esta opción permite iniciar el proceso eFacturasWatcher que permenece en monitori" & _
            "zación permanente por nuevos archivos creados en sus carpetas de entrada/salida." & _
            ""
        ToolTipTitleItem82.LeftIndent = 6
        ToolTipTitleItem82.Text = "RalleNia"
        SuperToolTip41.Items.Add(ToolTipTitleItem81)
        SuperToolTip41.Items.Add(ToolTipItem41)
        SuperToolTip41.Items.Add(ToolTipSeparatorItem41)
        SuperToolTip41.Items.Add(ToolTipTitleItem82)
        Me.eFacturasWatcherBarButtonItem.SuperTip = SuperToolTip41
        '
        'ReiniciarBarButtonItem
        '
        Me.ReiniciarBarButtonItem.Caption = "&E. Reiniciar Proyecto"
        Me.ReiniciarBarButtonItem.Id = 49
        Me.ReiniciarBarButtonItem.LargeImageIndex = 24
        Me.ReiniciarBarButtonItem.Name = "ReiniciarBarButtonItem"
        ToolTipTitleItem83.Text = "Reiniciar Proyecto"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Esta opción permite iniciar un proceso que eliminaría sus prefacturas y facturas " & _
            "emitidas; ademas sus folios comenzarían desde 1."
        ToolTipTitleItem84.LeftIndent = 6
        ToolTipTitleItem84.Text = "RalleNia"
        SuperToolTip42.Items.Add(ToolTipTitleItem83)
        SuperToolTip42.Items.Add(ToolTipItem42)
        SuperToolTip42.Items.Add(ToolTipSeparatorItem42)
        SuperToolTip42.Items.Add(ToolTipTitleItem84)
        Me.ReiniciarBarButtonItem.SuperTip = SuperToolTip42
        Me.ReiniciarBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ConcentradorBarButtonItem
        '
        Me.ConcentradorBarButtonItem.Caption = "&F. Configuracion Concentrador"
        Me.ConcentradorBarButtonItem.Id = 54
        Me.ConcentradorBarButtonItem.LargeImageIndex = 27
        Me.ConcentradorBarButtonItem.Name = "ConcentradorBarButtonItem"
        ToolTipTitleItem85.Text = "Configuración Concentrador"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Permite la Captura de la configuración del concentrado."
        ToolTipTitleItem86.LeftIndent = 6
        ToolTipTitleItem86.Text = "RalleNia"
        SuperToolTip43.Items.Add(ToolTipTitleItem85)
        SuperToolTip43.Items.Add(ToolTipItem43)
        SuperToolTip43.Items.Add(ToolTipSeparatorItem43)
        SuperToolTip43.Items.Add(ToolTipTitleItem86)
        Me.ConcentradorBarButtonItem.SuperTip = SuperToolTip43
        '
        'EnvioConcentradorBarButtonItem
        '
        Me.EnvioConcentradorBarButtonItem.Caption = "&G. Enviar a Concentrador"
        Me.EnvioConcentradorBarButtonItem.Id = 55
        Me.EnvioConcentradorBarButtonItem.LargeImageIndex = 26
        Me.EnvioConcentradorBarButtonItem.Name = "EnvioConcentradorBarButtonItem"
        ToolTipTitleItem87.Text = "Enviar a Concentrador"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Esta opción permite vizualizar las facturas que no han sido enviadas a algún proy" & _
            "ecto concentrador, de ser requerido enviar las facturas seleccionadas."
        ToolTipTitleItem88.LeftIndent = 6
        ToolTipTitleItem88.Text = "RalleNia"
        SuperToolTip44.Items.Add(ToolTipTitleItem87)
        SuperToolTip44.Items.Add(ToolTipItem44)
        SuperToolTip44.Items.Add(ToolTipSeparatorItem44)
        SuperToolTip44.Items.Add(ToolTipTitleItem88)
        Me.EnvioConcentradorBarButtonItem.SuperTip = SuperToolTip44
        '
        'CleanQRcodeBarButtonItem
        '
        Me.CleanQRcodeBarButtonItem.Caption = "&H. Borrar QRcode"
        Me.CleanQRcodeBarButtonItem.Id = 67
        Me.CleanQRcodeBarButtonItem.LargeImageIndex = 31
        Me.CleanQRcodeBarButtonItem.Name = "CleanQRcodeBarButtonItem"
        ToolTipTitleItem89.Text = "Borrar QRCode"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Esta opción permite borrar todos los Código QR de la tabla QRCode."
        ToolTipTitleItem90.LeftIndent = 6
        ToolTipTitleItem90.Text = "RalleNia"
        SuperToolTip45.Items.Add(ToolTipTitleItem89)
        SuperToolTip45.Items.Add(ToolTipItem45)
        SuperToolTip45.Items.Add(ToolTipSeparatorItem45)
        SuperToolTip45.Items.Add(ToolTipTitleItem90)
        Me.CleanQRcodeBarButtonItem.SuperTip = SuperToolTip45
        '
        'CierreDiarioBarButtonItem
        '
        Me.CierreDiarioBarButtonItem.Caption = "Proceso de Cierre Diario"
        Me.CierreDiarioBarButtonItem.Id = 213
        Me.CierreDiarioBarButtonItem.LargeImageIndex = 22
        Me.CierreDiarioBarButtonItem.Name = "CierreDiarioBarButtonItem"
        ToolTipTitleItem91.Text = "Cierre Diario"
        ToolTipItem46.LeftIndent = 6
        ToolTipItem46.Text = "Proceso de cierre diario que pasa las facturas emitidas a un proyecto histórico p" & _
            "ara dejar la base de datos actual limpia para iniciar el día."
        ToolTipTitleItem92.LeftIndent = 6
        ToolTipTitleItem92.Text = "RalleNia"
        SuperToolTip46.Items.Add(ToolTipTitleItem91)
        SuperToolTip46.Items.Add(ToolTipItem46)
        SuperToolTip46.Items.Add(ToolTipSeparatorItem46)
        SuperToolTip46.Items.Add(ToolTipTitleItem92)
        Me.CierreDiarioBarButtonItem.SuperTip = SuperToolTip46
        '
        'IVADetBarButtonItem
        '
        Me.IVADetBarButtonItem.Caption = "&B. Manejo IVA en Detalle"
        Me.IVADetBarButtonItem.Id = 39
        Me.IVADetBarButtonItem.LargeImageIndex = 3
        Me.IVADetBarButtonItem.Name = "IVADetBarButtonItem"
        ToolTipTitleItem93.Text = "Manejo IVA en Detalle"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Esta opción permite realizar la configuración de impuestos detallada."
        ToolTipTitleItem94.LeftIndent = 6
        ToolTipTitleItem94.Text = "RalleNia"
        SuperToolTip47.Items.Add(ToolTipTitleItem93)
        SuperToolTip47.Items.Add(ToolTipItem47)
        SuperToolTip47.Items.Add(ToolTipSeparatorItem47)
        SuperToolTip47.Items.Add(ToolTipTitleItem94)
        Me.IVADetBarButtonItem.SuperTip = SuperToolTip47
        '
        'AddendaBarButtonItem
        '
        Me.AddendaBarButtonItem.Caption = "&D.  Books de Addendas"
        Me.AddendaBarButtonItem.Id = 42
        Me.AddendaBarButtonItem.LargeImageIndex = 0
        Me.AddendaBarButtonItem.Name = "AddendaBarButtonItem"
        ToolTipTitleItem95.Text = "Books de Addenda"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Permite seleccionar la addenda que se quiere configurar o verificar"
        ToolTipTitleItem96.LeftIndent = 6
        ToolTipTitleItem96.Text = "RalleNia"
        SuperToolTip48.Items.Add(ToolTipTitleItem95)
        SuperToolTip48.Items.Add(ToolTipItem48)
        SuperToolTip48.Items.Add(ToolTipSeparatorItem48)
        SuperToolTip48.Items.Add(ToolTipTitleItem96)
        Me.AddendaBarButtonItem.SuperTip = SuperToolTip48
        '
        'ListadoCertificadoBButtonItm
        '
        Me.ListadoCertificadoBButtonItm.Caption = "Listado Certificado [AD2]"
        Me.ListadoCertificadoBButtonItm.Id = 143
        Me.ListadoCertificadoBButtonItm.Name = "ListadoCertificadoBButtonItm"
        '
        'ListaSellosFoliosBButtonItm
        '
        Me.ListaSellosFoliosBButtonItm.Caption = "Listado Sellos y Folios SAT [AD3]"
        Me.ListaSellosFoliosBButtonItm.Id = 144
        Me.ListaSellosFoliosBButtonItm.Name = "ListaSellosFoliosBButtonItm"
        '
        'ListaFoliosSATBButtonItm
        '
        Me.ListaFoliosSATBButtonItm.Caption = "Lista folios SAT [AE2]"
        Me.ListaFoliosSATBButtonItm.Id = 145
        Me.ListaFoliosSATBButtonItm.Name = "ListaFoliosSATBButtonItm"
        '
        'ImportacionExcelPrefacturasBButtonItm
        '
        Me.ImportacionExcelPrefacturasBButtonItm.Caption = "Importacion de Excel a prefacturas [CCACD]"
        Me.ImportacionExcelPrefacturasBButtonItm.Id = 151
        Me.ImportacionExcelPrefacturasBButtonItm.Name = "ImportacionExcelPrefacturasBButtonItm"
        '
        'ImportacionPrefacturasExcelBButtonItm
        '
        Me.ImportacionPrefacturasExcelBButtonItm.Caption = "Importación Prefacturas de Excel [64]"
        Me.ImportacionPrefacturasExcelBButtonItm.Id = 162
        Me.ImportacionPrefacturasExcelBButtonItm.Name = "ImportacionPrefacturasExcelBButtonItm"
        '
        'ImportacionFacturasExcelInterfaseBButtonItm
        '
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL]"
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Id = 165
        Me.ImportacionFacturasExcelInterfaseBButtonItm.Name = "ImportacionFacturasExcelInterfaseBButtonItm"
        '
        'ImportacionFacturasExcelInterfaseTMPBButtonItm
        '
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL_TMP]"
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Id = 166
        Me.ImportacionFacturasExcelInterfaseTMPBButtonItm.Name = "ImportacionFacturasExcelInterfaseTMPBButtonItm"
        '
        'ImportacionFacturasExcelInterfase2018BButtonItm
        '
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Caption = "Importación de Facturas Excel Interfase [EXL_2018]"
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Id = 167
        Me.ImportacionFacturasExcelInterfase2018BButtonItm.Name = "ImportacionFacturasExcelInterfase2018BButtonItm"
        '
        'AcualizacionSellosFoliosSATBButtonItm
        '
        Me.AcualizacionSellosFoliosSATBButtonItm.Caption = "Actualización de Sellos y Folios del SAT [72]"
        Me.AcualizacionSellosFoliosSATBButtonItm.Id = 179
        Me.AcualizacionSellosFoliosSATBButtonItm.Name = "AcualizacionSellosFoliosSATBButtonItm"
        '
        'DescargaCertificadosBButtonItm
        '
        Me.DescargaCertificadosBButtonItm.Caption = "Descarga Certificados [DH]"
        Me.DescargaCertificadosBButtonItm.Id = 180
        Me.DescargaCertificadosBButtonItm.Name = "DescargaCertificadosBButtonItm"
        '
        'CHKValidaNetBButtonItm
        '
        Me.CHKValidaNetBButtonItm.Caption = "Verifica Tablas(ValidaNet) [DCV]"
        Me.CHKValidaNetBButtonItm.Id = 182
        Me.CHKValidaNetBButtonItm.Name = "CHKValidaNetBButtonItm"
        '
        'InterfaseAlphamicrosBButtonItm
        '
        Me.InterfaseAlphamicrosBButtonItm.Caption = "Interfase Alphamicros [GF]"
        Me.InterfaseAlphamicrosBButtonItm.Id = 155
        Me.InterfaseAlphamicrosBButtonItm.Name = "InterfaseAlphamicrosBButtonItm"
        '
        'BarSubItem11
        '
        Me.BarSubItem11.Caption = "Utilerias"
        Me.BarSubItem11.Id = 142
        Me.BarSubItem11.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.CFDIDalvatixBarButtonItem, "&A. CFDI Dalvatix [CCB3]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ReselloBarButtonItem, "B. Resellado [66]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.BarButtonItem1, "C. Captura Complemento Notario"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ReconstruirPrefacturaBarButtonItem, "D. Reconstruir Prefactura [REPFAC]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ParametrosUsoBarButtonItem, "E. Parámetros en uso [DJ]")})
        Me.BarSubItem11.Name = "BarSubItem11"
        '
        'CFDIDalvatixBarButtonItem
        '
        Me.CFDIDalvatixBarButtonItem.Caption = "&A. CFDI Dalvatix"
        Me.CFDIDalvatixBarButtonItem.Description = "Esta opcion permite ver los CFDis que se registraron en el servicio de dalvatix"
        Me.CFDIDalvatixBarButtonItem.Id = 58
        Me.CFDIDalvatixBarButtonItem.LargeImageIndex = 20
        Me.CFDIDalvatixBarButtonItem.Name = "CFDIDalvatixBarButtonItem"
        ToolTipTitleItem97.Text = "CFDI Dalvatix"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Esta opcion le permite ver los folios registrados en el servicio de CFDI de factu" & _
            "rak."
        ToolTipTitleItem98.LeftIndent = 6
        ToolTipTitleItem98.Text = "RalleNia"
        SuperToolTip49.Items.Add(ToolTipTitleItem97)
        SuperToolTip49.Items.Add(ToolTipItem49)
        SuperToolTip49.Items.Add(ToolTipSeparatorItem49)
        SuperToolTip49.Items.Add(ToolTipTitleItem98)
        Me.CFDIDalvatixBarButtonItem.SuperTip = SuperToolTip49
        '
        'ReselloBarButtonItem
        '
        Me.ReselloBarButtonItem.Caption = "Resellado"
        Me.ReselloBarButtonItem.Id = 66
        Me.ReselloBarButtonItem.LargeImageIndex = 30
        Me.ReselloBarButtonItem.Name = "ReselloBarButtonItem"
        ToolTipTitleItem99.Text = "Resellado"
        ToolTipItem50.LeftIndent = 6
        ToolTipItem50.Text = "Pertime resellar una factura."
        ToolTipTitleItem100.LeftIndent = 6
        ToolTipTitleItem100.Text = "RalleNia"
        SuperToolTip50.Items.Add(ToolTipTitleItem99)
        SuperToolTip50.Items.Add(ToolTipItem50)
        SuperToolTip50.Items.Add(ToolTipSeparatorItem50)
        SuperToolTip50.Items.Add(ToolTipTitleItem100)
        Me.ReselloBarButtonItem.SuperTip = SuperToolTip50
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Captura Complemento Notario"
        Me.BarButtonItem1.Id = 69
        Me.BarButtonItem1.LargeImageIndex = 11
        Me.BarButtonItem1.Name = "BarButtonItem1"
        ToolTipTitleItem101.Text = "Captura Complemento Notario"
        ToolTipItem51.LeftIndent = 6
        ToolTipItem51.Text = "Esta opción permite la captura de los datos necesarios para el registro del Compl" & _
            "emento Notario"
        ToolTipTitleItem102.LeftIndent = 6
        ToolTipTitleItem102.Text = "RalleNia"
        SuperToolTip51.Items.Add(ToolTipTitleItem101)
        SuperToolTip51.Items.Add(ToolTipItem51)
        SuperToolTip51.Items.Add(ToolTipSeparatorItem51)
        SuperToolTip51.Items.Add(ToolTipTitleItem102)
        Me.BarButtonItem1.SuperTip = SuperToolTip51
        '
        'ReconstruirPrefacturaBarButtonItem
        '
        Me.ReconstruirPrefacturaBarButtonItem.Caption = "Reconstruir Prefactura"
        Me.ReconstruirPrefacturaBarButtonItem.Id = 129
        Me.ReconstruirPrefacturaBarButtonItem.LargeImageIndex = 34
        Me.ReconstruirPrefacturaBarButtonItem.Name = "ReconstruirPrefacturaBarButtonItem"
        ToolTipTitleItem103.Text = "Recontruir Prefactura"
        ToolTipItem52.LeftIndent = 6
        ToolTipItem52.Text = "Permite reconstruir prefacturas."
        ToolTipTitleItem104.LeftIndent = 6
        ToolTipTitleItem104.Text = "RalleNia"
        SuperToolTip52.Items.Add(ToolTipTitleItem103)
        SuperToolTip52.Items.Add(ToolTipItem52)
        SuperToolTip52.Items.Add(ToolTipSeparatorItem52)
        SuperToolTip52.Items.Add(ToolTipTitleItem104)
        Me.ReconstruirPrefacturaBarButtonItem.SuperTip = SuperToolTip52
        '
        'ParametrosUsoBarButtonItem
        '
        Me.ParametrosUsoBarButtonItem.Caption = "Parámetros en uso"
        Me.ParametrosUsoBarButtonItem.Id = 212
        Me.ParametrosUsoBarButtonItem.LargeImageIndex = 35
        Me.ParametrosUsoBarButtonItem.Name = "ParametrosUsoBarButtonItem"
        ToolTipTitleItem105.Text = "Parámetros en uso"
        ToolTipItem53.LeftIndent = 6
        ToolTipItem53.Text = "Permite visualizar los parámetros que están en uso en Dalvatix."
        ToolTipTitleItem106.LeftIndent = 6
        ToolTipTitleItem106.Text = "RalleNia"
        SuperToolTip53.Items.Add(ToolTipTitleItem105)
        SuperToolTip53.Items.Add(ToolTipItem53)
        SuperToolTip53.Items.Add(ToolTipSeparatorItem53)
        SuperToolTip53.Items.Add(ToolTipTitleItem106)
        Me.ParametrosUsoBarButtonItem.SuperTip = SuperToolTip53
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "Clientes"
        Me.BarSubItem5.Id = 134
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem23), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem24), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem25), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem26), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem27), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem28), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem29), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem30), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem31), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem32)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarSubItem23
        '
        Me.BarSubItem23.Caption = "Lumen Media"
        Me.BarSubItem23.Id = 202
        Me.BarSubItem23.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportArchivoExcelMiveViaBButtonItm, "A. Importación Archivos Excel (Lumen Media) [64.11]")})
        Me.BarSubItem23.Name = "BarSubItem23"
        '
        'ImportArchivoExcelMiveViaBButtonItm
        '
        Me.ImportArchivoExcelMiveViaBButtonItm.Caption = "Importación Archivos Excel (Lumen Media) [64.11]"
        Me.ImportArchivoExcelMiveViaBButtonItm.Id = 163
        Me.ImportArchivoExcelMiveViaBButtonItm.Name = "ImportArchivoExcelMiveViaBButtonItm"
        '
        'BarSubItem24
        '
        Me.BarSubItem24.Caption = "Pixel Forge"
        Me.BarSubItem24.Id = 203
        Me.BarSubItem24.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ImportArchivosExcelBellaLiaBButtonItm, "A. Importación Archivos Excel (Pixel Forge) [65]")})
        Me.BarSubItem24.Name = "BarSubItem24"
        '
        'ImportArchivosExcelBellaLiaBButtonItm
        '
        Me.ImportArchivosExcelBellaLiaBButtonItm.Caption = "Importación Archivos Excel (Pixel Forge) [65]"
        Me.ImportArchivosExcelBellaLiaBButtonItm.Id = 164
        Me.ImportArchivosExcelBellaLiaBButtonItm.Name = "ImportArchivosExcelBellaLiaBButtonItm"
        '
        'BarSubItem25
        '
        Me.BarSubItem25.Caption = "Selnelia"
        Me.BarSubItem25.Id = 204
        Me.BarSubItem25.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.FacturasEmitidasSelneliaBButtonItm, "A. Facturas Emitidas(Selnelia) [5401]")})
        Me.BarSubItem25.Name = "BarSubItem25"
        '
        'FacturasEmitidasSelneliaBButtonItm
        '
        Me.FacturasEmitidasSelneliaBButtonItm.Caption = "Facturas Emitidas(Selnelia) [5401]"
        Me.FacturasEmitidasSelneliaBButtonItm.Id = 168
        Me.FacturasEmitidasSelneliaBButtonItm.Name = "FacturasEmitidasSelneliaBButtonItm"
        '
        'BarSubItem26
        '
        Me.BarSubItem26.Caption = "Belsarel"
        Me.BarSubItem26.Id = 205
        Me.BarSubItem26.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PendientesEmitirBelsarelBButtonItm, "A. Pendientes por Emitir(Belsarel) [5011]")})
        Me.BarSubItem26.Name = "BarSubItem26"
        '
        'PendientesEmitirBelsarelBButtonItm
        '
        Me.PendientesEmitirBelsarelBButtonItm.Caption = "Pendientes por Emitir(Belsarel) [5011]"
        Me.PendientesEmitirBelsarelBButtonItm.Id = 169
        Me.PendientesEmitirBelsarelBButtonItm.Name = "PendientesEmitirBelsarelBButtonItm"
        '
        'BarSubItem27
        '
        Me.BarSubItem27.Caption = "Galbedex"
        Me.BarSubItem27.Id = 206
        Me.BarSubItem27.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.PendientesEmitirGalbedexBButtonItm, "A. Pendientes por Emitir(Galbedex) [5012]")})
        Me.BarSubItem27.Name = "BarSubItem27"
        '
        'PendientesEmitirGalbedexBButtonItm
        '
        Me.PendientesEmitirGalbedexBButtonItm.Caption = "Pendientes por Emitir(Galbedex) [5012]"
        Me.PendientesEmitirGalbedexBButtonItm.Id = 170
        Me.PendientesEmitirGalbedexBButtonItm.Name = "PendientesEmitirGalbedexBButtonItm"
        '
        'BarSubItem28
        '
        Me.BarSubItem28.Caption = "Garberex"
        Me.BarSubItem28.Id = 207
        Me.BarSubItem28.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.EstacionamientoGarberexBButtonItm, "A. Pendientes por Emitir(Garberex) [5013]")})
        Me.BarSubItem28.Name = "BarSubItem28"
        '
        'EstacionamientoGarberexBButtonItm
        '
        Me.EstacionamientoGarberexBButtonItm.Caption = "Pendientes por Emitir(Garberex) [5013]"
        Me.EstacionamientoGarberexBButtonItm.Id = 171
        Me.EstacionamientoGarberexBButtonItm.Name = "EstacionamientoGarberexBButtonItm"
        '
        'BarSubItem29
        '
        Me.BarSubItem29.Caption = "Brisavan"
        Me.BarSubItem29.Id = 208
        Me.BarSubItem29.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.BrisavanRegencyMeridaBButtonItm, "A. Brisavan Regency Merida [5014]")})
        Me.BarSubItem29.Name = "BarSubItem29"
        '
        'BrisavanRegencyMeridaBButtonItm
        '
        Me.BrisavanRegencyMeridaBButtonItm.Caption = "Brisavan Regency Merida [5014]"
        Me.BrisavanRegencyMeridaBButtonItm.Id = 172
        Me.BrisavanRegencyMeridaBButtonItm.Name = "BrisavanRegencyMeridaBButtonItm"
        '
        'BarSubItem30
        '
        Me.BarSubItem30.Caption = "Evneren"
        Me.BarSubItem30.Id = 209
        Me.BarSubItem30.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConectorValidaNetSAPEvnerenBButtonItm, "A. Conector ValidaNet-SAP(Evneren) [82]")})
        Me.BarSubItem30.Name = "BarSubItem30"
        '
        'ConectorValidaNetSAPEvnerenBButtonItm
        '
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Caption = "Conector ValidaNet-SAP(Evneren) [82]"
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Id = 174
        Me.ConectorValidaNetSAPEvnerenBButtonItm.Name = "ConectorValidaNetSAPEvnerenBButtonItm"
        '
        'BarSubItem31
        '
        Me.BarSubItem31.Caption = "Albedor"
        Me.BarSubItem31.Id = 210
        Me.BarSubItem31.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConectorValidaNetAlbedorBButtonItm, "A. Conector ValidaNet-Albedor [82.01]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConectorDalvatixAlbedorBButtonItm, "B. Conector Dalvatix-Albedor [82.02]"), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConectorReciboNetAlbedorBButtonItm, "C. Conector ReciboNet-Albedor [82.03]")})
        Me.BarSubItem31.Name = "BarSubItem31"
        '
        'ConectorValidaNetAlbedorBButtonItm
        '
        Me.ConectorValidaNetAlbedorBButtonItm.Caption = "Conector ValidaNet-Albedor [82.01]"
        Me.ConectorValidaNetAlbedorBButtonItm.Id = 175
        Me.ConectorValidaNetAlbedorBButtonItm.Name = "ConectorValidaNetAlbedorBButtonItm"
        '
        'ConectorDalvatixAlbedorBButtonItm
        '
        Me.ConectorDalvatixAlbedorBButtonItm.Caption = "Conector Dalvatix-Albedor [82.02]"
        Me.ConectorDalvatixAlbedorBButtonItm.Id = 176
        Me.ConectorDalvatixAlbedorBButtonItm.Name = "ConectorDalvatixAlbedorBButtonItm"
        '
        'ConectorReciboNetAlbedorBButtonItm
        '
        Me.ConectorReciboNetAlbedorBButtonItm.Caption = "Conector ReciboNet-Albedor [82.03]"
        Me.ConectorReciboNetAlbedorBButtonItm.Id = 177
        Me.ConectorReciboNetAlbedorBButtonItm.Name = "ConectorReciboNetAlbedorBButtonItm"
        '
        'BarSubItem32
        '
        Me.BarSubItem32.Caption = "Dorvovik"
        Me.BarSubItem32.Id = 211
        Me.BarSubItem32.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.ConectorValidaNetDorvovikBButtonItm, "A. Conector ValidNet-Dorvovik [82.04]")})
        Me.BarSubItem32.Name = "BarSubItem32"
        '
        'ConectorValidaNetDorvovikBButtonItm
        '
        Me.ConectorValidaNetDorvovikBButtonItm.Caption = "Conector ValidNet-Dorvovik [82.04]"
        Me.ConectorValidaNetDorvovikBButtonItm.Id = 178
        Me.ConectorValidaNetDorvovikBButtonItm.Name = "ConectorValidaNetDorvovikBButtonItm"
        '
        'SmallImageStatus
        '
        Me.SmallImageStatus.ImageSize = New System.Drawing.Size(12, 12)
        Me.SmallImageStatus.ImageStream = CType(resources.GetObject("SmallImageStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageStatus.Images.SetKeyName(0, "User 3_12x12.png")
        Me.SmallImageStatus.Images.SetKeyName(1, "Software.png")
        Me.SmallImageStatus.Images.SetKeyName(2, "Robot Configuration.png")
        Me.SmallImageStatus.Images.SetKeyName(3, "12.png")
        '
        'rbbtnPendienteEnvio
        '
        Me.rbbtnPendienteEnvio.Caption = "Pendientes Envio"
        Me.rbbtnPendienteEnvio.CategoryGuid = New System.Guid("6de7fc0d-c208-4b6a-a4a0-7db79e89ae96")
        Me.rbbtnPendienteEnvio.Enabled = False
        Me.rbbtnPendienteEnvio.Id = 7
        Me.rbbtnPendienteEnvio.LargeImageIndex = 2
        Me.rbbtnPendienteEnvio.Name = "rbbtnPendienteEnvio"
        Me.rbbtnPendienteEnvio.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'rbbtnSalir1
        '
        Me.rbbtnSalir1.Caption = "Salir"
        Me.rbbtnSalir1.Id = 23
        Me.rbbtnSalir1.LargeImageIndex = 18
        Me.rbbtnSalir1.Name = "rbbtnSalir1"
        '
        'rbbtnSalir2
        '
        Me.rbbtnSalir2.Caption = "Salir"
        Me.rbbtnSalir2.Id = 24
        Me.rbbtnSalir2.LargeImageIndex = 18
        Me.rbbtnSalir2.Name = "rbbtnSalir2"
        '
        'rbbtnSalir
        '
        Me.rbbtnSalir.Caption = "Salir"
        Me.rbbtnSalir.Id = 25
        Me.rbbtnSalir.LargeImageIndex = 18
        Me.rbbtnSalir.Name = "rbbtnSalir"
        '
        'blblForma
        '
        Me.blblForma.Caption = "xFEM100010"
        Me.blblForma.CategoryGuid = New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e")
        Me.blblForma.Id = 29
        Me.blblForma.Name = "blblForma"
        Me.blblForma.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'blblVersion
        '
        Me.blblVersion.Caption = "Version v2.0"
        Me.blblVersion.CategoryGuid = New System.Guid("870e6238-ab15-4dd4-9005-0f1d5e785e1e")
        Me.blblVersion.Id = 30
        Me.blblVersion.Name = "blblVersion"
        Me.blblVersion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'blblUsuario
        '
        Me.blblUsuario.Caption = "Usuario"
        Me.blblUsuario.Description = "Usuario [AUTENTICADO] en el sistema."
        Me.blblUsuario.Id = 33
        Me.blblUsuario.ImageIndex = 0
        Me.blblUsuario.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.blblUsuario.Name = "blblUsuario"
        Me.blblUsuario.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'blblProyecto
        '
        Me.blblProyecto.Caption = "Proyecto"
        Me.blblProyecto.Id = 34
        Me.blblProyecto.ImageIndex = 1
        Me.blblProyecto.Name = "blblProyecto"
        Me.blblProyecto.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarButtonItemAddenda
        '
        Me.BarButtonItemAddenda.Caption = "&H. Configuración Addenda"
        Me.BarButtonItemAddenda.Id = 56
        Me.BarButtonItemAddenda.LargeImageIndex = 20
        Me.BarButtonItemAddenda.Name = "BarButtonItemAddenda"
        ToolTipTitleItem107.Text = "Configuración Addenda"
        ToolTipItem54.LeftIndent = 6
        ToolTipItem54.Text = "Esta opción le permite administrar la captura de Addendas."
        ToolTipTitleItem108.LeftIndent = 6
        ToolTipTitleItem108.Text = "RalleNia"
        SuperToolTip54.Items.Add(ToolTipTitleItem107)
        SuperToolTip54.Items.Add(ToolTipItem54)
        SuperToolTip54.Items.Add(ToolTipSeparatorItem54)
        SuperToolTip54.Items.Add(ToolTipTitleItem108)
        Me.BarButtonItemAddenda.SuperTip = SuperToolTip54
        '
        'AntPendXEmitBarButtonItem
        '
        Me.AntPendXEmitBarButtonItem.Caption = "Anticipos pend. x emitir"
        Me.AntPendXEmitBarButtonItem.Id = 130
        Me.AntPendXEmitBarButtonItem.LargeImageIndex = 1
        Me.AntPendXEmitBarButtonItem.Name = "AntPendXEmitBarButtonItem"
        Me.AntPendXEmitBarButtonItem.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Catalogos"
        Me.BarSubItem6.Id = 136
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'ClientesMenuBSubItm
        '
        Me.ClientesMenuBSubItm.Caption = "Clientes"
        Me.ClientesMenuBSubItm.Id = 184
        Me.ClientesMenuBSubItm.LargeImageIndex = 6
        Me.ClientesMenuBSubItm.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem13), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem14), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem15), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem16), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem18), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem20), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem21)})
        Me.ClientesMenuBSubItm.Name = "ClientesMenuBSubItm"
        '
        'BarSubItem12
        '
        Me.BarSubItem12.Caption = "Lumen Media"
        Me.BarSubItem12.Id = 185
        Me.BarSubItem12.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportArchivoExcelMiveViaBButtonItm)})
        Me.BarSubItem12.Name = "BarSubItem12"
        '
        'BarSubItem13
        '
        Me.BarSubItem13.Caption = "Pixel Forge"
        Me.BarSubItem13.Id = 186
        Me.BarSubItem13.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportArchivosExcelBellaLiaBButtonItm)})
        Me.BarSubItem13.Name = "BarSubItem13"
        '
        'BarSubItem14
        '
        Me.BarSubItem14.Caption = "Selnelia"
        Me.BarSubItem14.Id = 187
        Me.BarSubItem14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.FacturasEmitidasSelneliaBButtonItm)})
        Me.BarSubItem14.Name = "BarSubItem14"
        '
        'BarSubItem15
        '
        Me.BarSubItem15.Caption = "Belsarel"
        Me.BarSubItem15.Id = 188
        Me.BarSubItem15.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PendientesEmitirBelsarelBButtonItm)})
        Me.BarSubItem15.Name = "BarSubItem15"
        '
        'BarSubItem16
        '
        Me.BarSubItem16.Caption = "Solremex"
        Me.BarSubItem16.Id = 189
        Me.BarSubItem16.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PendientesEmitirGalbedexBButtonItm)})
        Me.BarSubItem16.Name = "BarSubItem16"
        '
        'BarSubItem17
        '
        Me.BarSubItem17.Caption = "Garberex"
        Me.BarSubItem17.Id = 190
        Me.BarSubItem17.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.EstacionamientoGarberexBButtonItm)})
        Me.BarSubItem17.Name = "BarSubItem17"
        '
        'BarSubItem18
        '
        Me.BarSubItem18.Caption = "Brisavan"
        Me.BarSubItem18.Id = 191
        Me.BarSubItem18.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BrisavanRegencyMeridaBButtonItm)})
        Me.BarSubItem18.Name = "BarSubItem18"
        '
        'BarSubItem19
        '
        Me.BarSubItem19.Caption = "Evneren"
        Me.BarSubItem19.Id = 192
        Me.BarSubItem19.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetSAPEvnerenBButtonItm)})
        Me.BarSubItem19.Name = "BarSubItem19"
        '
        'BarSubItem20
        '
        Me.BarSubItem20.Caption = "Albedor"
        Me.BarSubItem20.Id = 193
        Me.BarSubItem20.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetAlbedorBButtonItm), New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorDalvatixAlbedorBButtonItm), New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorReciboNetAlbedorBButtonItm)})
        Me.BarSubItem20.Name = "BarSubItem20"
        '
        'BarSubItem21
        '
        Me.BarSubItem21.Caption = "Dorvovik"
        Me.BarSubItem21.Id = 194
        Me.BarSubItem21.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ConectorValidaNetDorvovikBButtonItm)})
        Me.BarSubItem21.Name = "BarSubItem21"
        '
        'BarSubItem22
        '
        Me.BarSubItem22.Caption = "BarSubItem22"
        Me.BarSubItem22.Id = 195
        Me.BarSubItem22.Name = "BarSubItem22"
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents New_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Timestamp_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Documents Check Out_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "Documents Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Documents Delete_32x32.png")
        Me.LargeImage.Images.SetKeyName(5, "Perspective Save Configuration_32x32.png")
        Me.LargeImage.Images.SetKeyName(6, "Group_32x32.png")
        Me.LargeImage.Images.SetKeyName(7, "Shipping 2.png")
        Me.LargeImage.Images.SetKeyName(8, "Software.png")
        Me.LargeImage.Images.SetKeyName(9, "Bank 2 Add_32x32.png")
        Me.LargeImage.Images.SetKeyName(10, "Building_32x32.png")
        Me.LargeImage.Images.SetKeyName(11, "Graphic-Design_32x32.png")
        Me.LargeImage.Images.SetKeyName(12, "Industrial_32x32.png")
        Me.LargeImage.Images.SetKeyName(13, "Industrial-2_32x32.png")
        Me.LargeImage.Images.SetKeyName(14, "Mathematics_32x32.png")
        Me.LargeImage.Images.SetKeyName(15, "Printing-and-Publishing_32x32.png")
        Me.LargeImage.Images.SetKeyName(16, "Security_32x32.png")
        Me.LargeImage.Images.SetKeyName(17, "Mail List.png")
        Me.LargeImage.Images.SetKeyName(18, "Logout.png")
        Me.LargeImage.Images.SetKeyName(19, "Document Forward.png")
        Me.LargeImage.Images.SetKeyName(20, "XML Data 2.png")
        Me.LargeImage.Images.SetKeyName(21, "Documents Down.png")
        Me.LargeImage.Images.SetKeyName(22, "Hard Drive Configuration.png")
        Me.LargeImage.Images.SetKeyName(23, "Robot.png")
        Me.LargeImage.Images.SetKeyName(24, "Warning.png")
        Me.LargeImage.Images.SetKeyName(25, "Robot Configuration.png")
        Me.LargeImage.Images.SetKeyName(26, "Global Settings.png")
        Me.LargeImage.Images.SetKeyName(27, "Symbol Configuration.png")
        Me.LargeImage.Images.SetKeyName(28, "1374806597_file-manager.png")
        Me.LargeImage.Images.SetKeyName(29, "1381616792_application-vnd.ms-excel.png")
        Me.LargeImage.Images.SetKeyName(30, "1383956585_stamp.png")
        Me.LargeImage.Images.SetKeyName(31, "1392936262_Android-QR-Code.png")
        Me.LargeImage.Images.SetKeyName(32, "Eng.png")
        Me.LargeImage.Images.SetKeyName(33, "12.png")
        Me.LargeImage.Images.SetKeyName(34, "Document Refresh 2.png")
        Me.LargeImage.Images.SetKeyName(35, "1407447721_advance_search.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup6})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "A. Configuracion"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnEmpresa)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnOperaciones)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnSucursales)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnCertificados)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnFolios)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnSeries)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnPlantillaCorreo)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbbtnFormatoImpresion)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AddendasBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemAddenda)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.InterfaseConfigBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.PrintRulesBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.GeneralConfigBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.InterfaseBetaConfigBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.AsistenteBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.RulersSendMailBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.rbnbtnConfigAlmacen)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.RestriccionesBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "A. Configuracion General"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.rbbtnSalir1)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Salir"
        Me.RibbonPageGroup6.Visible = False
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup5, Me.SuppliersRibbonPageGroup, Me.RibbonPageGroup7})
        Me.RibbonPage3.Name = "RibbonPage3"
        Me.RibbonPage3.Text = "B. Catalogos"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.rbbtnClientes)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.rbbtnProductos)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.DeliveryBarButtonItem)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Capturas"
        '
        'SuppliersRibbonPageGroup
        '
        Me.SuppliersRibbonPageGroup.ItemLinks.Add(Me.SuppliersBarButtonItem)
        Me.SuppliersRibbonPageGroup.Name = "SuppliersRibbonPageGroup"
        Me.SuppliersRibbonPageGroup.Text = "B. Proveedores"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.rbbtnSalir2)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Salir"
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup2, Me.RibbonPageGroup3, Me.ImportCFDRibbonPageGroup, Me.ReceivedInvoicesRibbonPageGroup, Me.RibbonPageGroup4, Me.RibbonPageGroup8})
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "C. Facturacion"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.rbbtnNueva)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.rbbtnPendienteEmitir)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.rbbtnPendienteEnvio)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PendienteEnvioBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ManagerBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.PrefacturasFijasBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportBarButtonItem)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.RetencionesFormButton)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.rbbtnSalidaInventarios)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Facturacion"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.rbbtnEmitidas)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.rbbtnCanceladas)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.RetencionesEmitidasFormButton)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PagosEmitidasFormButton)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.PagosRecibidosFormButton)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Consulta"
        '
        'ImportCFDRibbonPageGroup
        '
        Me.ImportCFDRibbonPageGroup.ItemLinks.Add(Me.ImportCFDBarButtonItem)
        Me.ImportCFDRibbonPageGroup.Name = "ImportCFDRibbonPageGroup"
        Me.ImportCFDRibbonPageGroup.Text = "D. Importacion de Facturas"
        '
        'ReceivedInvoicesRibbonPageGroup
        '
        Me.ReceivedInvoicesRibbonPageGroup.ItemLinks.Add(Me.ReceivedInvoicesBarButtonItem)
        Me.ReceivedInvoicesRibbonPageGroup.Name = "ReceivedInvoicesRibbonPageGroup"
        Me.ReceivedInvoicesRibbonPageGroup.Text = "E. Recepcion de Facturas"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.rbbtnSatFile)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Interfases"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.rbbtnSalir)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Salir"
        '
        'ProcessesRibbonPage
        '
        Me.ProcessesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ProcessesRibbonPageGroup, Me.ConfigurationProcessRibbonPageGroup})
        Me.ProcessesRibbonPage.Name = "ProcessesRibbonPage"
        Me.ProcessesRibbonPage.Text = "D. Procesos"
        '
        'ProcessesRibbonPageGroup
        '
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.SendCFD2CustomerBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.ChkVerificationBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.BarButtonItem3)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.eFacturasWatcherBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.ReiniciarBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.ConcentradorBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.EnvioConcentradorBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.CleanQRcodeBarButtonItem)
        Me.ProcessesRibbonPageGroup.ItemLinks.Add(Me.CierreDiarioBarButtonItem)
        Me.ProcessesRibbonPageGroup.Name = "ProcessesRibbonPageGroup"
        Me.ProcessesRibbonPageGroup.Text = "Procesos"
        '
        'ConfigurationProcessRibbonPageGroup
        '
        Me.ConfigurationProcessRibbonPageGroup.ItemLinks.Add(Me.IVADetBarButtonItem)
        Me.ConfigurationProcessRibbonPageGroup.ItemLinks.Add(Me.AddendaBarButtonItem)
        Me.ConfigurationProcessRibbonPageGroup.Name = "ConfigurationProcessRibbonPageGroup"
        Me.ConfigurationProcessRibbonPageGroup.Text = "Procesos de configuracion"
        '
        'UtilitiesRibbonPage
        '
        Me.UtilitiesRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.GeneralRibbonPageGroup})
        Me.UtilitiesRibbonPage.Name = "UtilitiesRibbonPage"
        Me.UtilitiesRibbonPage.Text = "E. Utilerias"
        '
        'GeneralRibbonPageGroup
        '
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.CFDIDalvatixBarButtonItem)
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.ReselloBarButtonItem)
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.BarButtonItem1)
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.ReconstruirPrefacturaBarButtonItem)
        Me.GeneralRibbonPageGroup.ItemLinks.Add(Me.ParametrosUsoBarButtonItem)
        Me.GeneralRibbonPageGroup.Name = "GeneralRibbonPageGroup"
        Me.GeneralRibbonPageGroup.Text = "General"
        '
        'RibbonPage4
        '
        Me.RibbonPage4.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup9})
        Me.RibbonPage4.Name = "RibbonPage4"
        Me.RibbonPage4.Text = "Clientes"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.ClientesMenuBSubItm)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "Clientes"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblForma)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblVersion)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblUsuario)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblProyecto)
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 505)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(1516, 31)
        '
        'DescargarCatalogosCfdi33BarButtonItem
        '
        Me.DescargarCatalogosCfdi33BarButtonItem.Caption = "Descargar Catalogos del SAT"
        Me.DescargarCatalogosCfdi33BarButtonItem.Id = 120
        Me.DescargarCatalogosCfdi33BarButtonItem.LargeImageIndex = 7
        Me.DescargarCatalogosCfdi33BarButtonItem.Name = "DescargarCatalogosCfdi33BarButtonItem"
        ToolTipTitleItem109.Text = "Descargar Catálogos del SAT"
        ToolTipItem55.LeftIndent = 6
        ToolTipItem55.Text = "Descarga los catálogos del CFDI 3.3"
        ToolTipTitleItem110.LeftIndent = 6
        ToolTipTitleItem110.Text = "RalleNia"
        SuperToolTip55.Items.Add(ToolTipTitleItem109)
        SuperToolTip55.Items.Add(ToolTipItem55)
        SuperToolTip55.Items.Add(ToolTipSeparatorItem55)
        SuperToolTip55.Items.Add(ToolTipTitleItem110)
        Me.DescargarCatalogosCfdi33BarButtonItem.SuperTip = SuperToolTip55
        '
        'xFEM100011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1516, 536)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "xFEM100011"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "eFacturacion"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
