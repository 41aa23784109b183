' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' the enumerations the forms name, with the members they use.
Namespace Global.C1.Win.C1FlexGrid

    Public Enum SelectionModeEnum
        [Default] = 0
        Cell = 1
        Row = 2
        Column = 3
    End Enum

    Public Enum FocusRectEnum
        None = 0
        Light = 1
        Solid = 2
    End Enum

    ' .AllowMerging = 1 in the forms means Free.
    Public Enum AllowMergingEnum
        None = 0
        Free = 1
    End Enum

    Public Enum AllowResizingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    ' Ordered Left*, Center*, Right*, General*; the forms' ".Cols(1).TextAlign = 4" is CenterCenter.
    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        GeneralTop = 9
        GeneralCenter = 10
        GeneralBottom = 11
    End Enum

    Public Enum ImageAlignEnum
        LeftCenter = 1
        CenterCenter = 4
        RightCenter = 7
    End Enum

    Public Enum ShowButtonsEnum
        WithFocus = 0
        Always = 1
    End Enum

    <Flags()> Public Enum PrintGridFlags
        ActualSize = 0
        FitToPage = 1
        FitToPageWidth = 2
        ShowPageSetupDialog = 4
        ShowPreviewDialog = 8
        ShowPrintDialog = 16
        ExtendLastCol = 32
    End Enum

    ' SaveExcel(path, sheet, 1) in a form means IncludeFixedCells.
    <Flags()> Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
        VisibleOnly = 2
    End Enum

    <Flags()> Public Enum ClearFlags
        Content = 1
        Style = 2
        All = 3
    End Enum

    Namespace Util.BaseControls
        Public Enum BorderStyleEnum
            None = 0
            FixedSingle = 1
            Fixed3D = 2
            XpThemes = 3
        End Enum
    End Namespace

End Namespace
