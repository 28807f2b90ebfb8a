// Stand-in for the constants and event types of the tree grid control's type library and ActiveX wrapper
// (Galtarix.Memphis.TreeGrid), which no file holds. Each enum holds the names that callers use; names that callers
// use for one setting share its value. The event classes carry the fields that the handlers read and set.
namespace Galtarix.Memphis.TreeGrid
{
    using System;
    using System.Collections.Specialized;

    public enum AlignConstants
    {
        AlignLeft = 0,
        MpsPicLeft = 0,
        CenterRightAlign = 1,
    }

    // The values that callers also test as numbers: 4 and 5 on a row (a right click there shows the row's menu), 6 the
    // column headers, 9 a row's other cells, 10 a cell's picture (frmMain.14.vb ItemClick, ctlFileLists.8.vb,
    // 120 ctlImageCleanupProfiles.vb).
    public enum AreaTypeConstants
    {
        ltvwHotSpot = 4,
        MpsItemLabel = 5,
        MpsColumnLabel = 6,
        mpsArea_Header = 6,
        mpsHeaderArea = 6,
        mpsNonScrollableCells = 7,
        mpsOnRowHeader = 8,
        CellArea = 9,
        tgCellArea = 9,
        mpsArea_Cell = 9,
        TG_AREA_CELLPIC = 10,
    }

    public enum ButtonConstants
    {
        LeftButton = 1,
        eButtonLeft = 1,
        lsbLeftButton = 1,
        mpsButtonLeft = 1,
        mpsLeftButton = 1,
        tgLeftButton = 1,
        // The button that works a cell's drop-down list (103 opens its zone field mapping list for it, its twin 102 for
        // button 1): the left button. Which cells show a drop-down button was the native grid's designer state.
        mpsTGDownButton = 1,
        eButtonRight = 2,
        mpsRightButton = 2,
    }

    public enum ButtonStyleConstants
    {
        ltvwButtonLine = 0,
        CC_BS_BUTTON_LINES = 1,
        IconAndButtonStyle = 2,
        pvTextButton = 3,
    }

    public enum ColumnSortConstants
    {
        TGS_NoSort = 0,
    }

    public enum DragMethodConstants
    {
        mpsOLEDragManual = 1,
        DM_Immediate = 2,
        MpsCustomDrag = 3,
    }

    public enum DropEffectConstants
    {
        MpsEffectCopy = 1,
    }

    public enum DropHighlightStyleConstants
    {
        mpsThreeDNone = 0,
        mpsDropHighlightLine = 1,
        mpsDropHighlightTextFocusCell = 2,
        DHH_Dotted = 3,
    }

    public enum GridStyleConstants
    {
    }

    public enum HeaderAppearanceConstants
    {
        NoHeaderAppearance = 0,
        MpsFlatHeader = 1,
        mpsColHeaderFlat = 1,
        mpsFlat = 1,
        HA_ThreeD = 2,
        mpsThreeD = 2,
        MpsSunken = 3,
        mpsBox = 4,
        Flat3DHeaderAppearance = 5,
    }

    public enum ItemStyleConstants
    {
        mpsOneLineItems = 0,
        ltvwNoHorzLines = 1,
        RowStyle = 2,
        mpsCellItem = 3,
        MPS_HOTTREKKING = 4,
    }

    public enum MultiSelectConstants
    {
        mpsMultiSelectOn = 1,
        MpsSimpleMultiSelect = 1,
        mpsSimpleMulti = 1,
        mpsAnyLevel = 2,
    }

    public enum NoFocusStyleConstants
    {
        NoFocusStyleNone = 0,
        FS_None = 0,
        FileNoFocusStyleNone = 0,
        MpsNoFocusInvisible = 0,
        ltvwNoHighlight = 0,
        HighlightRow = 1,
        HighLight = 1,
        ShowHighlighted = 1,
        mpsNoFocusStyleHighlightOnly = 1,
        RowColSelect = 1,
        mpsTGNoFocusRowStyle = 1,
        mpsKeepNode = 1,
        NoFocusAlways = 1,
        SolidGrayNoFocusStyle = 2,
        NoFocusRect = 3,
        MPSTG_NOFOCUS_RECT = 3,
        mpsNoFocusRectangle = 3,
        tgNFFocusRect = 3,
        FS_Dots = 4,
        FileNoFocusStyleDotted = 4,
        mpsNoFocusDotted = 4,
        mpsDotHighlight = 4,
        MPS_HOTTREKKING = 5,
        mpsNoFocusHot = 5,
    }

    public enum OLEDropModeConstants
    {
        mpsOLEDropManual = 1,
        OLD_Manual = 1,
    }

    public enum RowHeaderAppearanceConstants
    {
        None = 0,
        rhaNone = 0,
        RowHeaderNone = 0,
        RowHeaderAppearanceNone = 0,
        RowHeadersHidden = 0,
        NoRowHeaderStyle = 0,
        MpsRowHeadersNone = 0,
        MpsTreeGridRowHead_None = 0,
        ROWHEADERAPPEARANCECONSTANTS_NOROWHEADERS = 0,
        mpsHeaderHidden = 0,
        mpsNoFrame = 0,
        mpsNoHeader = 0,
        mpsNoRowHeader = 0,
        mpsNone = 0,
        mpsRowHeaderAppearanceHidden = 0,
        mpsRowHeaderAppearanceNone = 0,
        mpsRowHeaderNone = 0,
        mpsTGHeaderAppearanceNone = 0,
        mpsTreeRowHeaderNone = 0,
        nmpshdrNone = 0,
        tgRHAppBlank = 0,
        tgRowHeaderNone = 0,
        FlatMatrix = 1,
        refRowHeaderFlat = 1,
        mcsHap2Normal = 1,
        ltvw3Dim = 2,
        RHA_Picture = 3,
        MPSTG_ROWHDR_VISIBLE_EMPTY = 4,
        TGR_NoAutoExpand = 5,
    }

    public enum SelectStyleConstants
    {
        SS_Explorer = 1,
        mpsSelectWholeRow = 2,
    }

    public enum SortTypeConstants
    {
        SortTypeAscending = 0,
        MpsSortAscending = 0,
        ST_Ascending = 0,
        eSortAscending = 0,
        MpsSortString = 0,
        eSortLiteral = 0,
        mpsSortAlphaNoCase = 0,
        SortTypeDescending = 1,
        MpsSortDescending = 1,
        cscSortStringDescending = 1,
        sysimgSortTypeDescending = 1,
        mpsSortNumeric = 2,
        mpsSortNumericLong = 2,
        cscSortAscendNumeric = 2,
        mpsSortNumericLevel = 2,
        mpsSortNumericLevelReverse = 3,
        SortTypeCustom = 4,
        mpsSortNone = 5,
        mpsSortUndefined = 5,
    }

    [Flags]
    public enum TextStyleConstants
    {
        mpsTextNormal = 0,
        TextStyle = 0,
        mpsTextStyleShowText = 0,
        MPS_TEXTCENTER = 1,
        TGS_Center = 1,
        ltvwTextRight = 2,
        ltvwWithImageText = 4,
        IconAndTextStyle = 4,
        CC_TS_LINE_LEFT_SHOW_PICTURE = 4,
        MpsBtn = 8,
        mpsTextWordWrap = 16,
        MpsWordWrapLargeText = 16,
        mpsStringMultiLine = 16,
        Hidden = 32,
        mpsTextStyleNotVisible = 32,
        MPS_TEXTOFF = 32,
        TextEditCombo = 64,
        TextEditDropDown = 128,
        TGS_AutoExpand = 256,
        White = 512,
    }

    public enum TreeLineStyleConstants
    {
        TLS_Dots = 1,
    }

    public enum TriStateConstants
    {
        TGT_False = 0,
    }

    /// <summary>The data of a drag and drop: data by clipboard format, and the list of dragged files.</summary>
    public interface IMpsTGDataObject
    {
        StringCollection Files { get; }
        bool GetFormat(short format);
        object GetData(short format);
        void SetData(object data = null, short format = 0);
    }

    public class _IMpsTreeGridEvents_AfterEditEvent
    {
        public int index;
        public short colNum;
        public string newString;
        public bool cancel;

        public _IMpsTreeGridEvents_AfterEditEvent(int index, short colNum, string newString, bool cancel)
        {
            this.index = index;
            this.colNum = colNum;
            this.newString = newString;
            this.cancel = cancel;
        }
    }

    public delegate void _IMpsTreeGridEvents_AfterEditEventHandler(object sender, _IMpsTreeGridEvents_AfterEditEvent e);

    public class _IMpsTreeGridEvents_CaretChangeEvent
    {
        public int index;

        public _IMpsTreeGridEvents_CaretChangeEvent(int index)
        {
            this.index = index;
        }
    }

    public delegate void _IMpsTreeGridEvents_CaretChangeEventHandler(object sender, _IMpsTreeGridEvents_CaretChangeEvent e);

    public class _IMpsTreeGridEvents_ItemClickEvent
    {
        public int index;
        public short colNum;
        public ButtonConstants button;
        public AreaTypeConstants areaType;

        public _IMpsTreeGridEvents_ItemClickEvent(int index, short colNum, ButtonConstants button, AreaTypeConstants areaType)
        {
            this.index = index;
            this.colNum = colNum;
            this.button = button;
            this.areaType = areaType;
        }
    }

    public delegate void _IMpsTreeGridEvents_ItemClickEventHandler(object sender, _IMpsTreeGridEvents_ItemClickEvent e);

    public class _IMpsTreeGridEvents_ItemClickAgainEvent
    {
        public int index;
        public short colNum;
        public ButtonConstants button;

        public _IMpsTreeGridEvents_ItemClickAgainEvent(int index, short colNum, ButtonConstants button)
        {
            this.index = index;
            this.colNum = colNum;
            this.button = button;
        }
    }

    public delegate void _IMpsTreeGridEvents_ItemClickAgainEventHandler(object sender, _IMpsTreeGridEvents_ItemClickAgainEvent e);

    public class _IMpsTreeGridEvents_ItemDblClickEvent
    {
        public int index;
        public short colNum;
        public ButtonConstants button;

        public _IMpsTreeGridEvents_ItemDblClickEvent(int index, short colNum, ButtonConstants button)
        {
            this.index = index;
            this.colNum = colNum;
            this.button = button;
        }
    }

    public delegate void _IMpsTreeGridEvents_ItemDblClickEventHandler(object sender, _IMpsTreeGridEvents_ItemDblClickEvent e);

    public class _IMpsTreeGridEvents_KeyDownEvent
    {
        public short keyCode;
        public short shift;

        public _IMpsTreeGridEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public delegate void _IMpsTreeGridEvents_KeyDownEventHandler(object sender, _IMpsTreeGridEvents_KeyDownEvent e);

    public class _IMpsTreeGridEvents_KeyPressEvent
    {
        public short keyAscii;

        public _IMpsTreeGridEvents_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    public delegate void _IMpsTreeGridEvents_KeyPressEventHandler(object sender, _IMpsTreeGridEvents_KeyPressEvent e);

    public class _IMpsTreeGridEvents_KeyUpEvent
    {
        public short keyCode;
        public short shift;

        public _IMpsTreeGridEvents_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public delegate void _IMpsTreeGridEvents_KeyUpEventHandler(object sender, _IMpsTreeGridEvents_KeyUpEvent e);

    public class _IMpsTreeGridEvents_MouseMoveEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _IMpsTreeGridEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public delegate void _IMpsTreeGridEvents_MouseMoveEventHandler(object sender, _IMpsTreeGridEvents_MouseMoveEvent e);

    public class _IMpsTreeGridEvents_MouseUpEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _IMpsTreeGridEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public delegate void _IMpsTreeGridEvents_MouseUpEventHandler(object sender, _IMpsTreeGridEvents_MouseUpEvent e);

    public class _IMpsTreeGridEvents_OLEDragDropEvent
    {
        public IMpsTGDataObject pData;
        public int effect;

        public _IMpsTreeGridEvents_OLEDragDropEvent(IMpsTGDataObject pData, int effect)
        {
            this.pData = pData;
            this.effect = effect;
        }
    }

    public delegate void _IMpsTreeGridEvents_OLEDragDropEventHandler(object sender, _IMpsTreeGridEvents_OLEDragDropEvent e);

    public class _IMpsTreeGridEvents_OLEDragOverEvent
    {
        public IMpsTGDataObject pData;
        public int effect;

        public _IMpsTreeGridEvents_OLEDragOverEvent(IMpsTGDataObject pData, int effect)
        {
            this.pData = pData;
            this.effect = effect;
        }
    }

    public delegate void _IMpsTreeGridEvents_OLEDragOverEventHandler(object sender, _IMpsTreeGridEvents_OLEDragOverEvent e);

    public class _IMpsTreeGridEvents_OLESetDataEvent
    {
        public IMpsTGDataObject pData;
        public short format;

        public _IMpsTreeGridEvents_OLESetDataEvent(IMpsTGDataObject pData, short format)
        {
            this.pData = pData;
            this.format = format;
        }
    }

    public delegate void _IMpsTreeGridEvents_OLESetDataEventHandler(object sender, _IMpsTreeGridEvents_OLESetDataEvent e);

    public class _IMpsTreeGridEvents_OLEStartDragEvent
    {
        public IMpsTGDataObject pData;
        public int allowedEffects;

        public _IMpsTreeGridEvents_OLEStartDragEvent(IMpsTGDataObject pData, int allowedEffects)
        {
            this.pData = pData;
            this.allowedEffects = allowedEffects;
        }
    }

    public delegate void _IMpsTreeGridEvents_OLEStartDragEventHandler(object sender, _IMpsTreeGridEvents_OLEStartDragEvent e);

    public class _IMpsTreeGridEvents_PostEditEvent
    {
        public int index;
        public short colNum;
        public bool accepted;

        public _IMpsTreeGridEvents_PostEditEvent(int index, short colNum, bool accepted)
        {
            this.index = index;
            this.colNum = colNum;
            this.accepted = accepted;
        }
    }

    public delegate void _IMpsTreeGridEvents_PostEditEventHandler(object sender, _IMpsTreeGridEvents_PostEditEvent e);

    public class _IMpsTreeGridEvents_SortCompareEvent
    {
        public string stringVal1;
        public string stringVal2;
        public int retVal;

        public _IMpsTreeGridEvents_SortCompareEvent(string stringVal1, string stringVal2, int retVal)
        {
            this.stringVal1 = stringVal1;
            this.stringVal2 = stringVal2;
            this.retVal = retVal;
        }
    }

    public delegate void _IMpsTreeGridEvents_SortCompareEventHandler(object sender, _IMpsTreeGridEvents_SortCompareEvent e);

    public class _IMpsTreeGridEvents_ToolTipCellEvent
    {
        public int itemIndex;
        public short column;
        public string text;

        public _IMpsTreeGridEvents_ToolTipCellEvent(int itemIndex, short column, string text)
        {
            this.itemIndex = itemIndex;
            this.column = column;
            this.text = text;
        }
    }

    public delegate void _IMpsTreeGridEvents_ToolTipCellEventHandler(object sender, _IMpsTreeGridEvents_ToolTipCellEvent e);
}

namespace Galtarix.Memphis.TreeGrid.VBRUN
{
    /// <summary>
    /// Only None (0) and Copy (1) are named here. The VB6 runtime's enum of this name also holds
    /// vbDropEffectMove (2) and vbDropEffectScroll (&amp;H80000000), so an effect carrying those
    /// bits has no named member in this stub.
    /// </summary>
    public enum DragDropEffectConstants
    {
        vbDropEffectNone = 0,
        vbDropEffectCopy = 1,
    }

    /// <summary>
    /// Only text (1) is named here. The VB6 runtime's clipboard constants also name other formats,
    /// among them vbCFBitmap (2) and vbCFFiles (15), so callers that need the file list use the
    /// number 15 itself, as the data object does through its own constant.
    /// </summary>
    public enum ClipBoardConstants
    {
        vbCFText = 1,
    }
}
