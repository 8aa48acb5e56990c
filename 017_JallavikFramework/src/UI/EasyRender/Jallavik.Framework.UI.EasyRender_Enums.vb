Namespace Jallavik.Framework.UI.EasyRender

    ''' <summary>
    ''' Parts of the user interface whose look the theme manager chooses.
    ''' </summary>
    Public Enum ApplicationUIElement
        [Default] = 0
        Control
        BackGround
        ForeGround
        Bar
        BarMain
        Selected
        Spinner
        CueBannerSystem
        CueBannerCustom
        CheckedNormal
        CheckedDisabled
        UncheckedNormal
        UncheckedDisabled
        MixedNormal
        MixedDisabled
        CaptionBeginColor
        CaptionEndColor
        ' Elements that 010's windows, menus and lists ask the theme for
        ContextMenu
        DocumentsMenuStrip
        DocumentsToolStrip
        MenuSelectionBackColor
        LabelBackColor
        ucBEDate
        MainWindow
        Form
        MenuStripCommon
        ToolStripCommon
        imagenopreview
        ' Elements that 005's theme manager, trees, lists and login ask the theme for
        ImageLoader01 = imagenopreview + 1
        Loader04
        ImageBackgroundWinTitle
        ImageReportBase
        DateFormatControl
        RowEditorDateTime
        ColorHighlight
        ColorToolBarBackground
        ColorButtonBorder
        ColorDarkShadow
        TextBase
        TextSecondary
        TextDisabled
        BottoneMenuRibbonApplicazione_10_Evidenziato
        ' Elements that ADR's theme manager, main window, trees and tool bars ask the theme for
        Window = BottoneMenuRibbonApplicazione_10_Evidenziato + 1
        BackColor1
        BackColor2
        BackColor3
        BackColor4
        BarColor1
        HeaderPanel
        CaptionBorder
        ExplorerHeaderStrip
        ExplorerHeaderStripHot
        ExplorerHeaderStripPressed
        ExplorerTabStrip
        MainLogo
        AppLogoWait
        AppLogoFull
        MenuStripIcon
        ToolStripIcon
        ToolStripElement
        Toolbar
        DebugConsoleIcon
        SmallPictureSize
        StandardPictureSize
        XSPictureSize
        ' Elements whose date format the machinery program's pages (002) ask the theme for
        NavTopNewsPubbDate = MenuStripIcon + 100
        DataRecord
        Grid
        TableCell
    End Enum

    ''' <summary>
    ''' Kind of a stored theme (column flUtente, a byte). All (255) lists every kind.
    ''' </summary>
    Public Enum ThemeType As Byte
        Undefined = 0
        NonSpecificato = 0
        SystemIni = 1
        SystemType = 2
        User = 3
        Utente = 3
        All = 255
    End Enum

End Namespace
