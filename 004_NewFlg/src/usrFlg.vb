' Implements a spreadsheet-like grid control: a virtual-mode DGViewEx grid shows rows kept in
' marCellDatas, and a floating text box, txtFocus, is laid over a cell to edit it. Grid keys and
' clicks open the editor through MaketxtFocus. LosttxtFocus parses the text by the column's
' enmCOL_TYPE, writes the cell and records a clsUndInf entry, which Undo and Redo replay against
' the same row list. Copy, paste, clear and row insert or delete work on the grid selection, check
' host loading callbacks, and save undo snapshots before changing data. Per-column candidate
' strings drive autocompletion and a host list through delegates.
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' The ProgId attribute gives the class a COM programmatic identifier for when it is registered for
''' COM interop.
''' </summary>
<System.Runtime.InteropServices.ProgId("usrFlg_NET.usrFlg")> _
Public Class usrFlg
    Inherits System.Windows.Forms.ContainerControl

#Region "Enums"
    ''' <summary>
    ''' Records which part last took input: GOT_DGVMAIN for the grid, GOT_TXTFOCUS for the editing
    ''' text box, GOT_FORM for neither. Copy, paste, clear and Undo branch on this value, and
    ''' GOT_FORM makes them do nothing.
    ''' </summary>
    Private Enum enmFOCUS
        GOT_FORM = 0
        GOT_TXTFOCUS = 1
        GOT_DGVMAIN = 2
    End Enum

    ''' <summary>
    ''' IME state asked for when MaketxtFocus opens the editor on a TEXT column. IME_AUTO keeps the
    ''' text box's current mode unless that mode is NoControl or Disable, in which case IME is
    ''' turned on.
    ''' </summary>
    Private Enum enmIMEMODE
        IME_ON = 0
        IME_OFF = 1
        IME_AUTO = 2
    End Enum

    Public Enum enmSORT_TYPE
        SORT_STR = 0
        SORT_STR_TOUNICODE = 1
        SORT_NUM = 2
    End Enum

    ''' <summary>
    ''' Per-column data type held in menmColInputType. ColFormat maps it to cell style and
    ''' ValueType, LosttxtFocus uses it to parse typed text, and MaketxtFocus allows IME only for
    ''' TEXT. New columns added through MaxCol start at value 0, which is INT.
    ''' </summary>
    Public Enum enmCOL_TYPE
        INT = 0
        INT_CURRENCY
        INT_DAY
        INT_MONTH
        INT_YEAR
        TEXT
        TEXT_IMENG
        SMALLINT
        GUID
        BIT
        BYTES
        LONGBINARY
        VARBINARY
        BINARY
        LONGCHAR
        CHARS
        CURRENCY
        REAL
        DBL
        DATETIME
        NONE
    End Enum
#End Region

#Region "Declare Delegates"
    ''' <summary>
    ''' Signatures for host callbacks. Each stored delegate is invoked only after a Nothing check,
    ''' except the sort comparer, which SortOn hands to dgvMainSortCmp unchecked and which must
    ''' therefore be set first.
    ''' </summary>
    Public Delegate Sub dlgdef_ImeChanged(ByVal blnImeOn As Boolean)
    Public Delegate Function dlgdef_CmpObj(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
    ''' <summary>
    ''' Asked before rows are added or deleted, with the anchor row and whether it is an add.
    ''' Returning False cancels the operation before any undo entry or data change.
    ''' </summary>
    Public Delegate Function dlgdef_IsCanRowEdit(ByVal nRow As Integer, ByVal blnAdd As Boolean) As Boolean
    ''' <summary>
    ''' Asked for each absolute row in CellValueNeeded; False makes every cell of that row show the
    ''' text (NoLoaded) instead of its data.
    ''' </summary>
    Public Delegate Function dlgdef_IsDataLoaded(ByVal nRow As Integer) As Boolean
    ''' <summary>
    ''' Asked by IsPostRangeLoaded with an inclusive absolute row span, smaller row first; False
    ''' stops copy, paste and clear for that selection.
    ''' </summary>
    Public Delegate Function dlgdef_IsDatasLoaded(ByVal nRow0 As Integer, ByVal nRow1 As Integer) As Boolean
    Public Delegate Sub dlgdef_RowCntChanged()
    Public Delegate Sub dlgdef_GetUndoStatus(ByVal blnCanUndo As Boolean)
    Public Delegate Sub dlgdef_GetRedoStatus(ByVal blnCanRedo As Boolean)
    ''' <summary>
    ''' Arguments: the typed key string, the column, the 1-based position of the matching candidate
    ''' within that column's list, and a close flag. A close call passes Nothing, -1, -1 and True.
    ''' </summary>
    Public Delegate Sub dlgdef_InpList_CoreStrChanged(ByVal strCoreKey As String, ByVal nCol As Integer, ByVal nColPlusNoTop As Integer, ByVal blnFrmClose As Boolean)
    Public Delegate Sub dlgdef_InpList_Selected(ByVal nColPlusNo As Integer)
    Public Delegate Function dlgdef_InpList_StrComp(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
    Public Delegate Sub dlgdef_InpList_SetStrCompMode()
    Public Delegate Sub dlgdef_InpList_RecoverStrCompMode()
    Public Delegate Sub dlgdef_dgvColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Private mdlgt_txtFocusImeChangeCallBack As dlgdef_ImeChanged = Nothing
    Private mdlgt_IsRowEditCallBack As dlgdef_IsCanRowEdit = Nothing
    Private mdlgt_IsDataLoadedCallBack As dlgdef_IsDataLoaded = Nothing
    Private mdlgt_RowCntChangedCallBack As dlgdef_RowCntChanged = Nothing
    Private mdlgt_IsDatasLoadedCallBack As dlgdef_IsDatasLoaded = Nothing

#End Region

#Region "Member Variable"
    'Defind Undo
    Private marUndoInfs As ArrayList
    ''' <summary>
    ''' Number of entries at the front of marUndoInfs that have been undone. The list keeps the
    ''' newest entry at index 0, so the next Undo replays index mnUndoCurPos and the next Redo
    ''' replays index mnUndoCurPos - 1.
    ''' </summary>
    Private mnUndoCurPos As Integer
    Private mdlgt_GetUndoStatusCallBack As dlgdef_GetUndoStatus = Nothing
    Private mdlgt_GetRedoStatusCallBack As dlgdef_GetRedoStatus = Nothing

    'Defind List and Select
    Private mstrInpList_CoreStr As String
    ''' <summary>
    ''' Column and key string last sent to the host list. CallInpListStatusChanged and the text box
    ''' handlers compare against them to choose between a full list change and a plain selection
    ''' move.
    ''' </summary>
    Private mnInpList_CurCol As Integer
    Private mnInpList_ListTop As Integer
    Private mdlgt_InpLCoreStrChanged_CallBack As dlgdef_InpList_CoreStrChanged = Nothing
    Private mdlgt_InpLSelected_CallBack As dlgdef_InpList_Selected = Nothing
    Private mdlgt_InpLStrComp_CallBack As dlgdef_InpList_StrComp = Nothing
    Private mdlgt_InpLSetStrCompMode_CallBack As dlgdef_InpList_SetStrCompMode
    Private mdlgt_InpLRecoverStrCompMode_CallBack As dlgdef_InpList_RecoverStrCompMode


    'Defind Common
    Public Const CNSCLICK_ALEFT As Short = 1
    Public Const CNSCLICK_ARIGHT As Short = 2
    ''' <summary>
    ''' Cell the editor works on: X is the column and Y the absolute row used to index marCellDatas.
    ''' </summary>
    Private mpntCur As Point
    Private menmCurFocus As enmFOCUS
    ''' <summary>
    ''' Latest Shift and Ctrl states seen by the key handlers; TabMove passes them on to the grid.
    ''' </summary>
    Private mShift, mCtrlKeyDown As Boolean
    ''' <summary>
    ''' When False, CellPainting suppresses all cell painting. Row add and delete switch it off
    ''' while they work and restore the earlier value at the end.
    ''' </summary>
    Private mblnAutoRefresh As Boolean
    Public mTblNum As Short
    Private mbl_dgvMainNotFocus As Boolean

    'Defind Input
    Private msInput() As String
    ''' <summary>
    ''' Per column c: (c,0) is the first index in msInput, (c,1) the last index and (c,2) the list
    ''' switch, where 1 enables candidates. Before InputIndexMake runs, (c,0) holds the candidate
    ''' count set through InputColMax instead.
    ''' </summary>
    Private mInputIndex(,) As Integer
    ''' <summary>
    ''' Data behind the virtual grid: one ArrayList per absolute row, each with one object per
    ''' column, and Nothing marks an empty cell. Undo entries hold a reference to this same list.
    ''' </summary>
    Public marCellDatas As ArrayList
    ''' <summary>
    ''' Set by every KeyPress in the text box and cleared once completion runs, so only typed input,
    ''' not programmatic Text changes, triggers autocompletion in TextChanged.
    ''' </summary>
    Private mKeyPress As Boolean
    ''' <summary>
    ''' True once InputIndexMake has turned the counts into ranges; InputColsNum and
    ''' InputColLastIndex report 0 until then.
    ''' </summary>
    Private mblnInit_InputColsNum_OK As Boolean
    Private mfrmMain_Scroll_OK As Byte
    Private mblnCellChanged As Boolean
    ''' <summary>
    ''' When True, the next Leave of the text box skips storing its text. Enter and Escape set it
    ''' before moving focus back to the grid, because storing or discarding has already been done by
    ''' then.
    ''' </summary>
    Private mtxtFcsPreserveData As Boolean
    Private menmColInputType() As enmCOL_TYPE

    ''' <summary>
    ''' Text length after the previous TextChanged; a shorter current length means characters were
    ''' deleted, and completion is then skipped.
    ''' </summary>
    Private miStrCnt As Integer

    ''' <summary>
    ''' Host callback for column width changes; ColWidth detaches it while it sets a width.
    ''' </summary>
    Private mdlgt_dgvMain_col As dlgdef_dgvColumnWidthChanged

    ''' <summary>
    ''' Set while MaketxtFocus changes the selection so that any Scroll event raised meanwhile does
    ''' not close the editor through dgvMain_Scroll.
    ''' </summary>
    Private mblnScrollEventDisable As Boolean
    ''' <summary>
    ''' Comparer used by SortOn, set through SortCmpFunc.
    ''' </summary>
    Private mdlgt_CmpFunc As dlgdef_CmpObj

    ''' <summary>
    ''' Bridge object tying the grid, the text box and this control together; passed to show_r_menu
    ''' and SelAll.
    ''' </summary>
    Public mobjInD As clsInBridge
    ''' <summary>
    ''' Starting row height, taken from the text box's height in init_dgvMain.
    ''' </summary>
    Public mlngRowDefHeight As Integer
#End Region

#Region "Sort Function dlgdef_CmpObj Callback"
    Public Property SortCmpFunc() As dlgdef_CmpObj
        Get
            Return mdlgt_CmpFunc
        End Get
        Set(ByVal Value As dlgdef_CmpObj)
            mdlgt_CmpFunc = Value
        End Set
    End Property

    'Sort By clmSortがマップしてる列で ASCに
    Public Sub SortOn(ByVal nCol As Integer)
        ' Sorts the row lists of marCellDatas by column nCol in the order the host comparer gives.
        ' ArrayList.Sort is not stable, so rows whose keys compare equal can change places. The
        ' grid is not refreshed here.
        Dim objSort As New dgvMainSortCmp(mdlgt_CmpFunc)
        With objSort
            .SetSortCol(nCol)
        End With
        marCellDatas.Sort(objSort)
        objSort = Nothing
    End Sub

#End Region

#Region "Property"
    '***************************************************************************
    '* Name : IsCellsChanged
    '* Function: Cell Changed Probiety
    '* Date Created: 2006/01/11
    '***************************************************************************
    Public Property IsCellsChanged() As Boolean
        Get
            Return mblnCellChanged
        End Get
        Set(ByVal Value As Boolean)
            ' This class sets the flag to True on every data-changing edit except Undo and Redo,
            ' and resets it only in UserControl_initialize.
            mblnCellChanged = Value
        End Set
    End Property

    '***************************************************************************
    '* Name : Set_DelegateColChanged
    '* Function: CallBack for Set Delegate in Column's Width Changed Event
    '* Date Created: 2006/01/25
    '***************************************************************************

    Public Property Set_DelegateColChanged() As dlgdef_dgvColumnWidthChanged
        Get
            Return mdlgt_dgvMain_col
        End Get
        Set(ByVal Value As dlgdef_dgvColumnWidthChanged)
            mdlgt_dgvMain_col = Value
        End Set
    End Property


    'Property Description:
    'Changes or returns the header text of a column.
    Default Public Property ColHeaderText(ByVal lngCol As Long) As String
        Get
            ' Default property, so ctl(3) reads or sets the header of column 3; the Long index is
            ' narrowed with CInt.
            Return dgvMain.Columns.Item(CInt(lngCol)).HeaderText
        End Get
        Set(ByVal Value As String)
            dgvMain.Columns.Item(CInt(lngCol)).HeaderText = Value
        End Set
    End Property

    Public Property ColFormat(ByVal lngCol As Long) As enmCOL_TYPE
        Get
            ' Returns the stored type, not the column's ValueType; the MaxCol setter resizes the
            ' array with the column count.
            Return menmColInputType(lngCol)
        End Get
        Set(ByVal value As enmCOL_TYPE)
            Dim objColumn As DataGridViewColumn
            objColumn = dgvMain.Columns.Item(CInt(lngCol))
            menmColInputType(lngCol) = value
            ' Only the display side changes here: alignment, format string and ValueType. INT
            ' types keep their current alignment, CURRENCY gets a numeric format with group
            ' separators, and LONGBINARY, VARBINARY, BINARY and LONGCHAR only record the type.
            Select Case menmColInputType(lngCol)
                Case enmCOL_TYPE.CURRENCY
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Format = "###,###,###0"
                        .ValueType = GetType(Long)
                    End With
                Case enmCOL_TYPE.INT, enmCOL_TYPE.INT_DAY, enmCOL_TYPE.INT_MONTH, enmCOL_TYPE.INT_YEAR
                    With objColumn
                        .ValueType = GetType(Long)
                    End With
                Case enmCOL_TYPE.TEXT, enmCOL_TYPE.TEXT_IMENG, enmCOL_TYPE.NONE
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(String)
                    End With
                Case enmCOL_TYPE.BIT
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Boolean)
                    End With
                Case enmCOL_TYPE.REAL
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Single)
                    End With
                Case enmCOL_TYPE.DBL
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Double)
                    End With
                Case enmCOL_TYPE.DATETIME
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Date)
                    End With
                Case enmCOL_TYPE.GUID
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Guid)
                    End With
                Case enmCOL_TYPE.BYTES
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Byte)
                    End With
                Case enmCOL_TYPE.CHARS
                    With objColumn
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Format = ""
                        .ValueType = GetType(Char)
                    End With
                Case enmCOL_TYPE.LONGBINARY, enmCOL_TYPE.VARBINARY, enmCOL_TYPE.BINARY, enmCOL_TYPE.LONGCHAR
                    ' Do Nothing
            End Select
            objColumn = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Types edited as whole numbers with a range check: only INT_DAY, INT_MONTH and CURRENCY. INT
    ''' and INT_YEAR are not in the set, so paste and LosttxtFocus handle them as text. During
    ''' editing CURRENCY is caught earlier by the Decimal branch of LosttxtFocus, while paste stores
    ''' it as Long.
    ''' </summary>
    Public Function IsEnmLngSet(ByVal enmValue As enmCOL_TYPE) As Boolean
        Dim blnOK As Boolean

        blnOK = False

        Select Case enmValue
            Case enmCOL_TYPE.INT_DAY, enmCOL_TYPE.INT_MONTH, enmCOL_TYPE.CURRENCY
                blnOK = True
            Case Else
        End Select

        IsEnmLngSet = blnOK
    End Function

    ''' <summary>
    ''' TEXT and TEXT_IMENG are the only text types; MaketxtFocus disables IME for every type
    ''' outside this set.
    ''' </summary>
    Public Function IsEnmStrSet(ByVal enmValue As enmCOL_TYPE) As Boolean
        Dim blnOK As Boolean

        blnOK = False

        Select Case enmValue
            Case enmCOL_TYPE.TEXT, enmCOL_TYPE.TEXT_IMENG
                blnOK = True
            Case Else
        End Select

        IsEnmStrSet = blnOK
    End Function

    ''' <summary>
    ''' Only TEXT_IMENG; MaketxtFocus disables IME for it even though IsEnmStrSet counts it as text.
    ''' </summary>
    Public Function IsEnmStrSet_noIme(ByVal enmValue As enmCOL_TYPE) As Boolean
        Dim blnOK As Boolean

        blnOK = False

        Select Case enmValue
            Case enmCOL_TYPE.TEXT_IMENG
                blnOK = True
            Case Else
        End Select

        IsEnmStrSet_noIme = blnOK
    End Function

    Public Sub CellDeSelect()
        ' A range marked null with SetNull is handed to SetSelectedRange to clear the grid
        ' selection.
        Dim objCel As New DGViewEx.clsCelRange

        objCel.SetNull()
        dgvMain.SetSelectedRange(objCel, Nothing)
    End Sub
#End Region

#Region " GetImeMode and Set textFocus's Back Color"
    Public Sub Set_delegateImeChanged(ByVal dltFunc As dlgdef_ImeChanged)
        mdlgt_txtFocusImeChangeCallBack = dltFunc
    End Sub

    ''' <summary>
    ''' Colours the editor by its IME state, sky blue for Off or Disable and pink for any other
    ''' mode, and reports on or off to the host callback. Called after each key or text change in
    ''' the editor and when it opens.
    ''' </summary>
    Private Sub SettxtFocusColor()
        Dim blnImeOn As Boolean
        Dim clrSet As System.Drawing.Color

        Select Case txtFocus.ImeMode
            Case Windows.Forms.ImeMode.Off, Windows.Forms.ImeMode.Disable
                clrSet = Color.SkyBlue
                blnImeOn = False
            Case Else
                clrSet = Color.Pink
                blnImeOn = True
        End Select
        txtFocus.BackColor = clrSet
        If mdlgt_txtFocusImeChangeCallBack IsNot Nothing Then
            mdlgt_txtFocusImeChangeCallBack.Invoke(blnImeOn)
        End If
    End Sub

#End Region

#Region " Can edit row"
    Public Sub Set_delegateRowCanEdit(ByVal dltFunc As dlgdef_IsCanRowEdit)
        mdlgt_IsRowEditCallBack = dltFunc
    End Sub
#End Region

#Region " Is Data Demand Loaded"
    Public Sub Set_delegateDemandData(ByVal dltFunc As dlgdef_IsDataLoaded)
        mdlgt_IsDataLoadedCallBack = dltFunc
    End Sub

#End Region

#Region "Row Cnt Changed Notify Callback"
    Public Sub Set_delegateRowCntChanged(ByVal dltFunc As dlgdef_RowCntChanged)
        mdlgt_RowCntChangedCallBack = dltFunc
    End Sub
#End Region

#Region " Is Data Loads"
    Public Sub Set_delegateDatasLoadChanged(ByVal dltFunc As dlgdef_IsDatasLoaded)
        mdlgt_IsDatasLoadedCallBack = dltFunc
    End Sub

#End Region

#Region " Cat And CutPut"
    ''' <summary>
    ''' Copies the selection of whichever part has focus. In the text box only non-empty selected
    ''' text is copied. In the grid, GetDgvClip builds tab-separated text and the clipboard is
    ''' cleared first; if the built text is empty the clipboard stays cleared and the result is
    ''' still True. mnuEditCut_click uses the result to decide whether to clear.
    ''' </summary>
    Private Function ClipCopy() As Boolean
        Dim blnOK As Boolean
        Dim strClip As String

        blnOK = False

        Select Case menmCurFocus
            Case enmFOCUS.GOT_FORM
                Exit Function
            Case enmFOCUS.GOT_TXTFOCUS
                If txtFocus.SelectedText <> "" Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(txtFocus.SelectedText)
                    blnOK = True
                End If
            Case enmFOCUS.GOT_DGVMAIN
                strClip = ""
                blnOK = GetDgvClip(strClip)
                If blnOK = False Then
                    Exit Function
                End If
                My.Computer.Clipboard.Clear()
                If strClip <> "" And (strClip Is Nothing) = False Then
                    My.Computer.Clipboard.SetText(strClip)
                    blnOK = True
                End If
        End Select

        ClipCopy = blnOK
    End Function

    ''' <summary>
    ''' Builds the selection as tab-separated text, rows joined by CrLf with no trailing line break
    ''' and hidden columns left out. Example: rows 2..3, columns 0..2 with column 1 hidden and
    ''' values a,b,c and d,e,f give a Tab c CrLf d Tab f. Returns False without touching strClip
    ''' when nothing is selected or the rows are not loaded.
    ''' </summary>
    Private Function GetDgvClip(ByRef strClip As String) As Boolean
        Dim objCelR As DGViewEx.clsCelRange

        With dgvMain
            objCelR = .GetSelectedRange
            If objCelR.IsNull = True Then
                'objCelR has null
                objCelR = Nothing
                Return False
            End If
            If IsPostRangeLoaded(objCelR) = False Then
                '範囲データがまだ読み込まれていない
                Return False
            End If

            ' SwapPos is applied so the ascending loops below run from X0 to X1; a single-cell
            ' selection is turned into a one-cell range by copying X0 into X1.
            objCelR.SwapPos()
            If objCelR.IsPoint = True Then
                objCelR.X1 = objCelR.X0
            End If

            Dim sbClip As New System.Text.StringBuilder("")
            For nRow As Integer = objCelR.X0.Y To objCelR.X1.Y 'Row:Start to end
                Dim sbRowClip As New System.Text.StringBuilder("")
                Dim blnFirstCol As Boolean = True
                For nCol As Integer = objCelR.X0.X To objCelR.X1.X    'Col:Start to end
                    If .Columns(nCol).Visible = True Then
                        If blnFirstCol = False Then
                            sbRowClip.Append(vbTab)
                        End If
                        blnFirstCol = False
                        Dim objData As Object = FieldObj(nRow, nCol)
                        If objData Is Nothing = False Then
                            sbRowClip.Append(objData.ToString())
                        Else
                            sbRowClip.Append("")
                        End If
                    End If
                Next
                If nRow <> objCelR.X0.Y Then
                    sbClip.Append(ControlChars.CrLf)
                End If
                sbClip.Append(sbRowClip)
                sbRowClip = Nothing
            Next
            strClip = sbClip.ToString
            sbClip = Nothing
            Return True
        End With

    End Function

    Private Sub PasteClip()
        Dim lngSelStart As Integer
        Dim strBuf, strAdd As String

        Select Case menmCurFocus
            Case enmFOCUS.GOT_FORM
                Exit Sub
            Case enmFOCUS.GOT_TXTFOCUS
                With txtFocus
                    strBuf = .Text
                    lngSelStart = .SelectionStart
                    strAdd = My.Computer.Clipboard.GetText()

                    ' Replaces the selected text with the clipboard text and puts the caret after
                    ' the insert. Example: text abcd with bc selected (start 1, length 2) and
                    ' clipboard XY gives aXYd with the caret at 3.
                    .Text = Microsoft.VisualBasic.Left(strBuf, .SelectionStart) & _
                                My.Computer.Clipboard.GetText & _
                                Microsoft.VisualBasic.Mid(.Text, .SelectionStart + 1 + .SelectionLength)

                    .SelectionStart = lngSelStart + Microsoft.VisualBasic.Len(strAdd)
                End With
            Case enmFOCUS.GOT_DGVMAIN
                PasteClip_dgView()
        End Select
    End Sub

    ''' <summary>
    ''' Pastes clipboard text, rows split by CrLf and cells by Tab, into the grid data. A single
    ''' selected cell grows to the clipboard's size, clipped at the last row; a selected range is
    ''' filled, repeating the clipboard rows from the top when the range is taller. Hidden columns
    ''' are skipped, the target cells are snapshotted into a PASTE undo entry first, and that entry
    ''' is dropped again if no value changed.
    ''' </summary>
    Private Sub PasteClip_dgView()
        Dim strBuf As String
        Dim nRowMax As Integer
        Dim nColMax As Integer
        Dim nRowIndex, nColIndex As Integer
        Dim blnIsPoint As Boolean
        Dim blnCellEdit As Boolean
        Dim objGrid As DGViewEx
        Dim objUndoInf As clsUndInf

        strBuf = My.Computer.Clipboard.GetText

        If strBuf = "" Then
            Exit Sub
        End If

        objGrid = dgvMain

        Dim objCelR As DGViewEx.clsCelRange
        objCelR = objGrid.GetSelectedRange

        If objCelR.IsNull = True Then
            objCelR = Nothing
            Exit Sub
        End If

        If IsPostRangeLoaded(objCelR) = False Then
            '範囲データがまだ読み込まれていない
            objCelR = Nothing
            Exit Sub
        End If

        objCelR.SwapPos()
        blnIsPoint = objCelR.IsPoint
        If blnIsPoint = True Then
            objCelR.X1 = objCelR.X0
        End If

        '貼り付けのラインの長さを見る
        Dim intNextRet As Integer
        Dim intRetPos As Integer
        ' Counts rows as CrLf occurrences plus one, so a trailing line break adds an empty last
        ' row: a CrLf b gives 2, a CrLf b CrLf gives 3.
        intNextRet = 1
        intRetPos = 1
        nRowMax = 1
        Do While intRetPos <> 0
            intRetPos = InStr(intNextRet, strBuf, vbCrLf)
            If intRetPos = 0 Then Exit Do
            intNextRet = intRetPos + 2
            nRowMax = nRowMax + 1
        Loop

        ' For a single cell the bottom row is start + row count - 1, limited to the last grid row.
        ' Example: start row 8, 3 clipboard rows and 10 grid rows: 10 <= 11, so the bottom becomes
        ' row 9 and only 2 rows are pasted. A range only has its bottom limited to the last row.
        If blnIsPoint Then
            objCelR.X1.Y = objCelR.X0.Y + nRowMax - 1
            If objGrid.VRowCount <= objCelR.X0.Y + nRowMax Then
                objCelR.X1.Y = objGrid.VRowCount - 1
            End If
        Else
            If objGrid.VRowCount <= objCelR.X1.Y Then
                objCelR.X1.Y = objGrid.VRowCount - 1
            End If
        End If
        objGrid = Nothing

        objGrid = dgvMain
        Dim pos As Integer
        ' Counts columns in the first line only, as Tab occurrences plus one, with pos as that
        ' line's length. Example: a Tab b Tab c CrLf d gives pos 5 and 3 columns.
        pos = InStr(strBuf, vbCrLf)
        If pos = 0 Then
            pos = Len(strBuf)
        Else
            pos = pos - 1
        End If

        Dim post As Integer
        nColMax = 1
        post = 1
        Do While post < pos
            post = InStr(post, Microsoft.VisualBasic.Left(strBuf, pos), vbTab)
            If post = 0 Then Exit Do
            nColMax = nColMax + 1
            post = post + 1
        Loop

        Dim nColMaxTmp As Integer
        nColMaxTmp = nColMax

        ' Walks right from the first selected column until as many visible columns as the
        ' clipboard has have been passed, stopping at the last grid column or, for a range, at its
        ' right edge. nRowIndex ends as the rightmost visible column reached, or -1 when none is
        ' visible, which ends the paste; for a single cell it becomes the undo range's right edge.
        nColIndex = objCelR.X0.X
        nRowIndex = -1
        Do While nColMaxTmp > 0 '列を横方向にループ
            If objGrid.Columns(nColIndex).Visible = True Then
                nRowIndex = nColIndex
                nColMaxTmp = nColMaxTmp - 1
            End If
            nColIndex = nColIndex + 1
            If nColIndex = objGrid.ColumnCount Then Exit Do
            If blnIsPoint = False Then
                If nColIndex > objCelR.X1.X Then Exit Do
            End If
        Loop

        If nRowIndex = -1 Then
            objCelR = Nothing
            Exit Sub
        End If

        ' The undo entry is created and its before-snapshot taken before any cell is written;
        ' CreateUndoBuf also throws away entries that had been undone.
        objUndoInf = CreateUndoBuf()

        Dim objCelRUndo As New DGViewEx.clsCelRange

        objCelRUndo.SetRange(objCelR)
        If blnIsPoint = True Then
            objCelRUndo.X1.X = nRowIndex
        End If
        objUndoInf.SelecetedCells = objCelRUndo
        objUndoInf.SavePre_Paste(objCelRUndo)


        objGrid = Nothing

        '1行ずつ代入

        Dim nRow As Integer
        nRow = 0

        Dim lngRows As String()
        With dgvMain
            ' Split with a count limit leaves all remaining text in the last element, so that
            ' element is cut at its first line break by PasteClip_CutAfterKey; the result has at
            ' most one element per target row.
            lngRows = strBuf.Split(New String() {vbCrLf}, objCelR.X1.Y - objCelR.X0.Y + 1, StringSplitOptions.None)
            Dim strRowLastIndex As Integer = lngRows.Length - 1
            lngRows(strRowLastIndex) = PasteClip_CutAfterKey(lngRows(strRowLastIndex), vbCrLf)
        End With

        With dgvMain
            ' Each row's cell split is limited the same way: to the columns from the start to the
            ' grid's last column for a single cell, or to the range width, and its last element is
            ' cut at the first Tab.
            Dim strCell As String() = New String(0) {}
            strCell(0) = vbTab
            blnCellEdit = False
            Do While objCelR.X0.Y <= objCelR.X1.Y
                Dim lngColumns As String()
                If blnIsPoint = True Then
                    lngColumns = lngRows(nRow).Split(strCell, .ColumnCount - 1 - objCelR.X0.X + 1, StringSplitOptions.None)
                Else
                    lngColumns = lngRows(nRow).Split(strCell, objCelR.X1.X - objCelR.X0.X + 1, StringSplitOptions.None)
                End If
                Dim strCellLastIndex As Integer = lngColumns.Length - 1
                lngColumns(strCellLastIndex) = PasteClip_CutAfterKey(lngColumns(strCellLastIndex), vbTab)
                Dim lngColIndex As Integer = objCelR.X0.X
                Dim lngCellNo As Integer = 0
                ' Cells go to visible columns in order; a hidden column is passed over without
                ' using up a clipboard cell.
                Do While lngColIndex < .ColumnCount And lngCellNo < lngColumns.Length
                    If .Columns(lngColIndex).Visible = False Then
                        lngColIndex += 1
                    Else
                        Dim blnCellReset As Boolean
                        blnCellReset = PasteClip_CellSet(objCelR.X0.Y, lngColIndex, lngColumns(lngCellNo))
                        blnCellEdit = blnCellEdit Or blnCellReset
                        lngCellNo += 1
                        lngColIndex += 1
                    End If
                Loop
                objCelR.X0.Y += 1
                nRow = nRow + 1
                ' When the clipboard rows run out, a range starts again at clipboard row 0, so 2
                ' clipboard rows fill a 5-row range as rows 0, 1, 0, 1, 0; a single cell stops.
                If nRow >= lngRows.Length Then
                    '以上の大きさがある、
                    If blnIsPoint = False Then '繰り返し貼り付け（エクセルのような動作）
                        nRow = 0
                    Else
                        Exit Do
                    End If
                End If
            Loop
            ' Only a paste that changed a value keeps its entry, and SavePost_Paste then snapshots
            ' the new values for Redo. Otherwise DeleteUndoBuf(0) removes the entry that was just
            ' put at the front.
            If blnCellEdit = True Then
                objUndoInf.SavePost_Paste()
                objUndoInf = Nothing
            Else
                DeleteUndoBuf(0)
            End If
        End With


    End Sub

    ''' <summary>
    ''' Returns the text before the first occurrence of strKey, or the text unchanged when the key
    ''' is absent or begins at the last character. Examples: c CrLf d gives c, c CrLf gives c, and x
    ''' Tab stays x Tab because the Tab is the last character.
    ''' </summary>
    Private Function PasteClip_CutAfterKey(ByVal strSrc As String, ByVal strKey As String) As String
        Dim nPos As Integer

        nPos = strSrc.IndexOf(strKey)
        If nPos < 0 OrElse (nPos + 1) >= strSrc.Length Then
            Return strSrc
        End If
        Return strSrc.Substring(0, nPos)
    End Function

    '***************************************************************************
    '* Name : PasteClip_CellSet
    '* Function: Single Cell data go back to dgv member
    '* Date Created: 2005/11/7()
    '* Caller: PasteClip_dgView()
    '***************************************************************************
    Public Function PasteClip_CellSet(ByVal nRow As Integer, ByVal nCol As Integer, ByVal strNewData As String) As Boolean
        ' Writes one pasted string into the row list and returns True only when the stored value
        ' changed, which also sets IsCellsChanged. Types in IsEnmLngSet must parse as Long and
        ' pass IsLngInType for the column, or the cell is left as it is; an old value that is not
        ' numeric always counts as different. Every other type stores the string as given.
        Dim rowCur As ArrayList
        Dim blnOK As Boolean
        Dim isDifferent As Boolean
        Dim lngNewVal, lngOldVal As Long
        Dim objOldData As Object
        Dim strOld As String

        PasteClip_CellSet = False
        rowCur = marCellDatas(nRow)

        Select Case IsEnmLngSet(ColFormat(nCol))
            Case True
                blnOK = Long.TryParse(strNewData, lngNewVal)
                If blnOK = False Then
                    Exit Function
                End If
                If IsLngInType(lngNewVal, ColFormat(nCol)) = False Then
                    Exit Function
                End If

                objOldData = rowCur.Item(nCol)
                If IsNumeric(objOldData) = False Then
                    isDifferent = True
                Else
                    lngOldVal = CLng(objOldData)
                    If lngNewVal <> lngOldVal Then
                        isDifferent = True
                    End If
                End If

                If isDifferent = True Then
                    rowCur.Item(nCol) = lngNewVal
                    IsCellsChanged = True
                    PasteClip_CellSet = True
                End If
            Case Else
                ' VB string comparison treats Nothing as an empty string, so pasting an empty cell
                ' onto an empty (Nothing) cell is not a change.
                strOld = rowCur.Item(nCol)
                If strOld <> strNewData Then
                    rowCur.Item(nCol) = strNewData
                    '文字列のデータ入力・・・異なる場合（クリア含む）のみセット
                    IsCellsChanged = True
                    PasteClip_CellSet = True
                End If
        End Select
    End Function

    ''' <summary>
    ''' Clears selected text in the editor, or the selected grid cells through ClrDgvClip; with
    ''' GOT_FORM it does nothing.
    ''' </summary>
    Public Sub ClearData()
        Select Case menmCurFocus
            Case enmFOCUS.GOT_FORM
            Case enmFOCUS.GOT_TXTFOCUS
                txtFocus.SelectedText = ""
            Case enmFOCUS.GOT_DGVMAIN
                ClrDgvClip()
        End Select
    End Sub

    ''' <summary>
    ''' Sets each non-empty cell of the selected range to Nothing after taking a CUT undo snapshot
    ''' of the range, and removes the entry again when no cell held a value. Cells holding Nothing,
    ''' or an object whose text is empty, are left as they are.
    ''' </summary>
    Private Sub ClrDgvClip()
        Dim rowCur As ArrayList
        Dim objCelR As DGViewEx.clsCelRange
        Dim blnSetData As Boolean
        Dim objOldData As Object

        objCelR = dgvMain.GetSelectedRange

        If objCelR.IsNull = True Then
            objCelR = Nothing
            Exit Sub
        End If

        If IsPostRangeLoaded(objCelR) = False Then
            '範囲データがまだ読み込まれていない
            objCelR = Nothing
            Exit Sub
        End If

        Dim objUndoInf As clsUndInf
        objUndoInf = CreateUndoBuf()
        objUndoInf.SelecetedCells = objCelR
        objUndoInf.SavePre_Cut(objCelR)

        If objCelR.IsNull = True Then
            DeleteUndoBuf(0)
            Exit Sub
        End If

        ' A single cell becomes a one-cell range; otherwise SwapPos is applied so the loops run
        ' from X0 to X1. The undo snapshot above works on its own normalised copy, so it does not
        ' depend on this step.
        If objCelR.IsPoint = True Then
            objCelR.X1 = objCelR.X0
        Else
            objCelR.SwapPos()
        End If

        blnSetData = False

        For nRow As Integer = objCelR.X0.Y To objCelR.X1.Y
            rowCur = marCellDatas(nRow)
            For nCol As Integer = objCelR.X0.X To objCelR.X1.X
                objOldData = rowCur.Item(nCol)
                If objOldData Is Nothing Then
                ElseIf objOldData.ToString = "" Then
                Else
                    rowCur.Item(nCol) = Nothing
                    blnSetData = True
                End If
            Next
            IsCellsChanged = True
        Next
        If blnSetData = False Then
            DeleteUndoBuf(0)
        End If
    End Sub

    ''' <summary>
    ''' Inserts intAddNum empty rows before absolute row intRowPoint, with a negative point taken as
    ''' 0, and grows VRowCount to match. Each row is a separate clone of a template with MaxCol
    ''' Nothing entries, so no two rows share a list. Example: rows 0..4 and RowAddNum(2, 3) move
    ''' old row 2 to index 5 and give VRowCount 8. Callers create the undo entry.
    ''' </summary>
    Public Sub RowAddNum(ByVal intRowPoint As Integer, ByVal intAddNum As Integer)
        If intRowPoint < 0 Then intRowPoint = 0

        Dim nColMax As Integer
        Dim nCol As Integer
        Dim newData As ArrayList
        Dim nRow As Integer
        nColMax = MaxCol
        newData = New ArrayList
        For nCol = 0 To nColMax - 1
            newData.Add(Nothing)
        Next
        For nRow = intRowPoint To intRowPoint + intAddNum - 1
            marCellDatas.Insert(intRowPoint, newData.Clone())
        Next
        newData = Nothing

        dgvMain.VRowCount += intAddNum
    End Sub

    ''' <summary>
    ''' Removes nDelNum rows starting at nRowPoint by removing at the same index again and again,
    ''' since each removal shifts the following rows up; VRowCount is reduced first. Callers create
    ''' the undo entry.
    ''' </summary>
    Public Sub RowDelNum(ByVal nRowPoint As Integer, ByVal nDelNum As Integer)
        Dim nNum As Integer
        nNum = nDelNum
        dgvMain.VRowCount -= nDelNum
        With marCellDatas
            Do While nNum > 0
                .RemoveAt(nRowPoint)
                nNum = nNum - 1
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Asks the host whether every row of the range is loaded, passing the smaller row first
    ''' whatever the corner order; without a callback all rows count as loaded.
    ''' </summary>
    Public Function IsPostRangeLoaded(ByVal objAbsRng As DGViewEx.clsCelRange) As Boolean
        Dim nRow0, nRow1 As Integer

        IsPostRangeLoaded = False

        If mdlgt_IsDatasLoadedCallBack IsNot Nothing Then
            If objAbsRng.IsPoint = True Then
                nRow0 = objAbsRng.X0.Y
                nRow1 = nRow0
            Else
                nRow0 = Math.Min(objAbsRng.X0.Y, objAbsRng.X1.Y)
                nRow1 = Math.Max(objAbsRng.X0.Y, objAbsRng.X1.Y)
            End If
            IsPostRangeLoaded = mdlgt_IsDatasLoadedCallBack.Invoke(nRow0, nRow1)
        Else
            IsPostRangeLoaded = True
        End If
    End Function

#End Region

#Region "Undo"


    'ユーザによる更新操作をメモるクラス
    Public Sub Set_DelegateGetUndoStatus( _
        ByVal dlgtFunc As dlgdef_GetUndoStatus _
    )
        mdlgt_GetUndoStatusCallBack = dlgtFunc
    End Sub

    Public Sub Set_DelegateGetRedoStatus( _
        ByVal dlgtFunc As dlgdef_GetRedoStatus _
    )
        mdlgt_GetRedoStatusCallBack = dlgtFunc
    End Sub

    ''' <summary>
    ''' Undo is possible while some entry has not been undone yet, that is while mnUndoCurPos is
    ''' below the entry count.
    ''' </summary>
    Public Function IsCanUndo() As Boolean
        If marUndoInfs.Count = 0 Then
            Return False
        End If

        If mnUndoCurPos >= marUndoInfs.Count Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Redo is possible once at least one entry has been undone, that is while mnUndoCurPos is
    ''' above 0.
    ''' </summary>
    Public Function IsCanRedo() As Boolean
        If marUndoInfs.Count = 0 Then
            Return False
        End If
        If mnUndoCurPos <= 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Replays the entry at mnUndoCurPos backwards, reselects its saved selection, advances the
    ''' position and reports the new states. The display position is computed before the data is
    ''' restored. With focus in the text box it does nothing. Example: entries C, B, A at position
    ''' 0: Undo restores C's old values and the position becomes 1, so the next Undo takes B.
    ''' </summary>
    Public Sub Undo()
        If menmCurFocus = enmFOCUS.GOT_TXTFOCUS Then
        Else
            If IsCanUndo = False Then
                Exit Sub
            End If

            Dim objUndoInf As clsUndInf
            objUndoInf = CType(marUndoInfs.Item(mnUndoCurPos), clsUndInf)

            Dim objSelCellPos As DGViewEx.clsCelRange
            objSelCellPos = objUndoInf.CreateDispPos(False)

            ' The data pointer is set again right before replay so the entry writes into the
            ' current marCellDatas.
            objUndoInf.SetGridDataPointer(marCellDatas)
            objUndoInf.Undo()
            dgvMain.SetSelectedRange(objUndoInf.SelecetedCells, objSelCellPos)
            objSelCellPos = Nothing

            If mnUndoCurPos < marUndoInfs.Count Then
                mnUndoCurPos += 1
            End If
            If mdlgt_GetUndoStatusCallBack Is Nothing = False Then
                mdlgt_GetUndoStatusCallBack.Invoke(IsCanUndo())
            End If
            If mdlgt_GetRedoStatusCallBack Is Nothing = False Then
                mdlgt_GetRedoStatusCallBack.Invoke(IsCanRedo())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the position back by one and reapplies that entry, then computes the display position
    ''' from the redone state and reselects. Continuing the example, position 1 returns to 0 and C's
    ''' new values are written again. With focus in the text box the call goes to the text box's own
    ''' Undo instead.
    ''' </summary>
    Public Sub Redo()
        If menmCurFocus = enmFOCUS.GOT_TXTFOCUS Then
            txtFocus.Undo()
        Else
            If IsCanRedo() = False Then
                Exit Sub
            End If

            mnUndoCurPos -= 1
            Dim objUndoInf As clsUndInf
            objUndoInf = CType(marUndoInfs.Item(mnUndoCurPos), clsUndInf)
            objUndoInf.SetGridDataPointer(marCellDatas)
            objUndoInf.Redo()

            Dim objSelCellPos As DGViewEx.clsCelRange
            objSelCellPos = objUndoInf.CreateDispPos(True)

            With dgvMain
                .SetSelectedRange(objUndoInf.SelecetedCells, objSelCellPos)
            End With
            objSelCellPos = Nothing
            If mdlgt_GetUndoStatusCallBack Is Nothing = False Then
                mdlgt_GetUndoStatusCallBack.Invoke(IsCanUndo())
            End If
            If mdlgt_GetRedoStatusCallBack Is Nothing = False Then
                mdlgt_GetRedoStatusCallBack.Invoke(IsCanRedo())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts with an empty history in which nothing has been undone.
    ''' </summary>
    Private Sub Init_UndoInf()
        marUndoInfs = New ArrayList
        marUndoInfs.Clear()

        mnUndoCurPos = 0
    End Sub

    ''' <summary>
    ''' Disposes each entry from the end of the list and then drops the list; an empty list is
    ''' created first when the field is Nothing so the loop has something to check.
    ''' </summary>
    Private Sub Finalize_UndoInf()
        If marUndoInfs Is Nothing Then marUndoInfs = New ArrayList

        Do While marUndoInfs.Count > 0
            Dim objUndoInf As clsUndInf
            objUndoInf = CType(marUndoInfs.Item(marUndoInfs.Count - 1), clsUndInf)
            If (objUndoInf Is Nothing) = False Then
                objUndoInf.Dispose()
                objUndoInf = Nothing
            End If
            marUndoInfs.RemoveAt(marUndoInfs.Count - 1)
        Loop
        marUndoInfs.Clear()
        marUndoInfs = Nothing
    End Sub

    ''' <summary>
    ''' Starts a new history entry. Undone entries go first: each DeleteUndoBuf(0) also lowers
    ''' mnUndoCurPos, so the loop ends at 0 with the redo branch gone. The new entry goes to index 0
    ''' with the grid and its first absolute cell position, entries beyond 50 are disposed from the
    ''' oldest end, and the host is told the states. Callers then call a SavePre_ method before
    ''' changing data. Example: C, B, A at position 1 becomes N, B, A at position 0.
    ''' </summary>
    Private Function CreateUndoBuf() As clsUndInf
        Dim objUndoInf As clsUndInf

        Do While mnUndoCurPos > 0
            DeleteUndoBuf(0)
        Loop

        objUndoInf = New clsUndInf()
        objUndoInf.SetGridDataPointer(marCellDatas)

        objUndoInf.dgViewExToEdited = dgvMain
        objUndoInf.FirstCellPos = dgvMain.GetFirstAbsCellPos

        marUndoInfs.Insert(0, objUndoInf)

        Do While marUndoInfs.Count > 50
            Dim objUndoInfOld As clsUndInf
            objUndoInfOld = CType(marUndoInfs.Item(marUndoInfs.Count - 1), clsUndInf)
            marUndoInfs.RemoveAt(marUndoInfs.Count - 1)
            objUndoInfOld.Dispose()
            objUndoInfOld = Nothing
        Loop

        If (mdlgt_GetUndoStatusCallBack Is Nothing) = False Then
            mdlgt_GetUndoStatusCallBack.Invoke(IsCanUndo())
        End If
        If mdlgt_GetRedoStatusCallBack Is Nothing = False Then
            mdlgt_GetRedoStatusCallBack.Invoke(IsCanRedo())
        End If

        Return objUndoInf
    End Function

    ''' <summary>
    ''' Removes and disposes one entry. A removal below mnUndoCurPos lowers the position so it still
    ''' points at the same next entry to undo; an index past the end shows an error message and
    ''' changes nothing.
    ''' </summary>
    Private Sub DeleteUndoBuf(ByVal nUndoNo As Integer)
        Dim objUndoInf As clsUndInf

        If nUndoNo >= marUndoInfs.Count Then
            MessageBox.Show( _
                    "プログラムエラー：usrflg.DeleteUndoBuf 存在しない Undo 情報を削除しようとしました。", "プログラムエラー", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error _
            )
            Exit Sub
        End If

        objUndoInf = CType(marUndoInfs.Item(nUndoNo), clsUndInf)
        marUndoInfs.RemoveAt(nUndoNo)
        objUndoInf.Dispose()
        objUndoInf = Nothing

        If nUndoNo < mnUndoCurPos Then
            mnUndoCurPos -= 1
        End If
    End Sub

    ''' <summary>
    ''' One undoable edit: its kind, the edited cell range, the selection to restore, and snapshots
    ''' of the affected cells before (marPreDatas) and after (marPostDatas), each a list of row
    ''' lists. It works directly on the shared row list given to SetGridDataPointer and repaints
    ''' through the grid in dgViewExToEdited. Row numbers in it are absolute, as in marCellDatas.
    ''' </summary>
    Private Class clsUndInf
        Public Enum enmEDIT_TYPE
            NONE = 0
            CELLSET = 1
            ROWADD = 2
            ROWDEL = 3
            PASTE = 4
            CUT = 5
        End Enum

        ''' <summary>
        ''' An entry that never gets a SavePre_ call stays NONE, and Undo and Redo then do nothing
        ''' with it.
        ''' </summary>
        Private menmEditType As enmEDIT_TYPE = enmEDIT_TYPE.NONE
        Private mgdvEdit As DGViewEx = Nothing
        Private marGridData As ArrayList = Nothing
        Private marPreDatas As ArrayList
        Private marPostDatas As ArrayList
        ''' <summary>
        ''' Edited range: for row edits X is 0 and Y spans the first to last row, and for a single
        ''' cell X1 is null.
        ''' </summary>
        Private mobjCelEditRng As DGViewEx.clsCelRange
        ''' <summary>
        ''' Grid selection when the edit began, reselected by Undo and Redo.
        ''' </summary>
        Private mobjCelSelected As DGViewEx.clsCelRange
        Private mpntFistCell As Point

        Public Sub New()
            marPreDatas = New ArrayList
            marPostDatas = New ArrayList
            mobjCelEditRng = New DGViewEx.clsCelRange
            mobjCelEditRng.SetNull()

            mobjCelSelected = New DGViewEx.clsCelRange
            mobjCelSelected.SetNull()
            mpntFistCell.X = -1
            mpntFistCell.Y = -1
        End Sub

        Public Sub Dispose()
            marGridData = Nothing
            RelasearCellData(marPreDatas)
            marPreDatas = Nothing
            RelasearCellData(marPostDatas)
            marPostDatas = Nothing
            mobjCelEditRng = Nothing
            mobjCelSelected = Nothing
            mgdvEdit = Nothing
        End Sub

        Public Property SelecetedCells() As DGViewEx.clsCelRange
            Get
                Return mobjCelSelected
            End Get
            Set(ByVal value As DGViewEx.clsCelRange)
                mobjCelSelected.SetRange(value)
            End Set
        End Property

        Public Property FirstCellPos() As Point
            Get
                Return mpntFistCell
            End Get
            Set(ByVal value As Point)
                mpntFistCell = value
            End Set
        End Property

        Public Property dgViewExToEdited() As DGViewEx
            Get
                Return mgdvEdit
            End Get
            Set(ByVal value As DGViewEx)
                mgdvEdit = value
            End Set
        End Property

        ''' <summary>
        ''' Stores a reference to the row list, so every snapshot and replay reads and writes the
        ''' control's live data.
        ''' </summary>
        Public Sub SetGridDataPointer(ByVal arData As ArrayList)
            marGridData = arData
        End Sub

        ''' <summary>
        ''' Records a deletion of nRowCnt rows from nRowPos, with column 0 as a placeholder, and
        ''' clones each row about to go so Undo_RowDel can reinsert it. ArrayList.Clone is shallow,
        ''' so the cell objects are shared with the snapshot. Must run before the rows are removed.
        ''' </summary>
        Public Sub SavePre_RowDel(ByVal nRowPos As Integer, ByVal nRowCnt As Integer)
            menmEditType = enmEDIT_TYPE.ROWDEL
            mobjCelEditRng.X0.Y = nRowPos
            mobjCelEditRng.X0.X = 0
            mobjCelEditRng.X1.Y = nRowPos + nRowCnt - 1
            mobjCelEditRng.X1.X = 0

            marPreDatas.Clear()
            For nRow As Integer = mobjCelEditRng.X0.Y To mobjCelEditRng.X1.Y
                Dim rowCur As ArrayList = marGridData(nRow)
                marPreDatas.Add(rowCur.Clone())
            Next
            marPostDatas.Clear()
        End Sub

        ''' <summary>
        ''' A row insertion needs no data snapshot: Undo removes the rows and Redo creates them
        ''' again empty.
        ''' </summary>
        Public Sub SavePre_RowAdd(ByVal nRowPos As Integer, ByVal nRowCnt As Integer)
            menmEditType = enmEDIT_TYPE.ROWADD
            mobjCelEditRng.X0.Y = nRowPos
            mobjCelEditRng.X0.X = 0
            mobjCelEditRng.X1.Y = nRowPos + nRowCnt - 1
            mobjCelEditRng.X1.X = 0

            marPreDatas.Clear()
            marPostDatas.Clear()
        End Sub

        ''' <summary>
        ''' Records a single-cell edit: X1 is nulled to mark one cell, and the old value is stored
        ''' as a one-row, one-cell snapshot. SavePost_CellSet must follow with the new value,
        ''' because Redo_Cellset reads marPostDatas(0).
        ''' </summary>
        Public Sub SavePre_CellSet(ByVal pntPos As Point)
            menmEditType = enmEDIT_TYPE.CELLSET
            mobjCelEditRng.X0 = pntPos
            mobjCelEditRng.SetNull(DGViewEx.POS.X1)

            marPreDatas.Clear()
            Dim arNewDatas As New ArrayList
            Dim arData As ArrayList = marGridData(pntPos.Y)
            arNewDatas.Add(arData(pntPos.X))
            marPreDatas.Add(arNewDatas)
            marPostDatas.Clear()
        End Sub

        ''' <summary>
        ''' Appends, so it has to be called once after SavePre_CellSet cleared the list;
        ''' Redo_Cellset reads index 0.
        ''' </summary>
        Public Sub SavePost_CellSet(ByVal objNewData As Object)
            Dim arNewData As New ArrayList
            arNewData.Add(objNewData)
            marPostDatas.Add(arNewData)
        End Sub

        Public Sub SavePre_Paste(ByVal objCell As DGViewEx.clsCelRange)
            SavePre_PasteOrCut(True, objCell)
        End Sub

        ''' <summary>
        ''' Snapshots the range's values after pasting, in the same shape as the before snapshot.
        ''' </summary>
        Public Sub SavePost_Paste()
            SavePrePost_SaveCell(marPostDatas)
        End Sub

        Public Sub SavePre_Cut(ByVal objCell As DGViewEx.clsCelRange)
            SavePre_PasteOrCut(False, objCell)
        End Sub

        ''' <summary>
        ''' Sets the kind, stores the range and snapshots its current cells as the before state; the
        ''' after state is cleared and, for paste only, filled later by SavePost_Paste.
        ''' </summary>
        Public Sub SavePre_PasteOrCut(ByVal blnPaste As Boolean, ByVal objCell As DGViewEx.clsCelRange)
            If blnPaste Then
                menmEditType = enmEDIT_TYPE.PASTE
            Else
                menmEditType = enmEDIT_TYPE.CUT
            End If
            mobjCelEditRng.SetRange(objCell)

            marPreDatas.Clear()
            SavePrePost_SaveCell(marPreDatas)
            marPostDatas.Clear()
        End Sub

        ''' <summary>
        ''' Appends one row list per row of the edit range holding that row's cells in the range's
        ''' columns; a range with a null X1 is treated as one cell, and SwapPos is applied before
        ''' the loops. RedoUndo_Paste reads snapshots back over the same normalised range, so the
        ''' two must stay in step. Example: columns 1..3 of rows 4..5 give 2 row lists of 3 cells
        ''' each.
        ''' </summary>
        Public Sub SavePrePost_SaveCell(ByVal arCellSaveData As ArrayList)
            Dim objCelRng As New DGViewEx.clsCelRange
            objCelRng.SetRange(mobjCelEditRng)
            If objCelRng.IsNull(DGViewEx.POS.X1) = True Then
                objCelRng.X1 = objCelRng.X0
            End If
            objCelRng.SwapPos()

            For nRow As Integer = objCelRng.X0.Y To objCelRng.X1.Y
                Dim rowCur As ArrayList = marGridData(nRow)
                Dim rowSub As New ArrayList
                For nCol As Integer = objCelRng.X0.X To objCelRng.X1.X
                    rowSub.Add(rowCur(nCol))
                Next
                arCellSaveData.Add(rowSub)
            Next
        End Sub

        ''' <summary>
        ''' PASTE and CUT are undone the same way, by writing the before snapshot back; NONE does
        ''' nothing.
        ''' </summary>
        Public Sub Undo()
            Select Case menmEditType
                Case enmEDIT_TYPE.CELLSET 'Cellset
                    Undo_Cellset()
                Case enmEDIT_TYPE.PASTE, enmEDIT_TYPE.CUT
                    Undo_PasteCut()
                Case enmEDIT_TYPE.ROWADD
                    Undo_RowAdd()
                Case enmEDIT_TYPE.ROWDEL
                    Undo_RowDel()
                Case enmEDIT_TYPE.NONE
                    Exit Sub
            End Select
        End Sub

        ''' <summary>
        ''' Writes the saved old value back and repaints the cell only when its row is on screen;
        ''' the absolute row passes through GetRerRowNum first because InvalidateCell takes the
        ''' grid's row index.
        ''' </summary>
        Private Sub Undo_Cellset()
            Dim pntCellPos As System.Drawing.Point
            pntCellPos = mobjCelEditRng.X0
            Dim rowCur As ArrayList = marGridData(pntCellPos.Y)
            Dim arPreData As ArrayList = marPreDatas(0)
            rowCur(pntCellPos.X) = arPreData(0)

            If dgViewExToEdited.IsRowAbsDisplayed(pntCellPos.Y) = True Then
                pntCellPos.Y = dgViewExToEdited.GetRerRowNum(pntCellPos.Y)
                dgViewExToEdited.InvalidateCell(pntCellPos.X, pntCellPos.Y)
            End If
        End Sub

        Private Sub Undo_PasteCut()
            RedoUndo_Paste(False)
        End Sub

        ''' <summary>
        ''' Removes the inserted rows by deleting at the first row's index nRowCnt times, then
        ''' shrinks VRowCount and refreshes. Example: rows added at 4..6 are removed by three
        ''' deletions at index 4.
        ''' </summary>
        Private Sub Undo_RowAdd()
            Dim nRow0 As Integer
            Dim nRowCnt As Integer
            Dim nCntRowAdd As Integer

            nRow0 = mobjCelEditRng.X0.Y
            nRowCnt = mobjCelEditRng.X1.Y - mobjCelEditRng.X0.Y + 1
            '変更したＲｏｗを移動
            nCntRowAdd = nRowCnt

            Do While nCntRowAdd > 0
                Dim rowCur As ArrayList = marGridData(nRow0)
                ' Each row list is emptied before the row is taken out, dropping its references to
                ' the cell objects.
                Do While rowCur.Count > 0
                    Dim objData As Object
                    objData = rowCur.Item(rowCur.Count - 1)
                    rowCur.RemoveAt(rowCur.Count - 1)
                    objData = Nothing
                Loop
                marGridData.RemoveAt(nRow0)
                rowCur.Clear()
                rowCur = Nothing
                nCntRowAdd -= 1
            Loop
            With mgdvEdit
                .VRowCount -= nRowCnt
                mgdvEdit.Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Reinserts clones of the saved rows at consecutive indexes from the first deleted row,
        ''' keeping their order, then grows VRowCount by the number of saved rows. Inserting clones
        ''' leaves the snapshot unchanged for a later Redo followed by another Undo.
        ''' </summary>
        Private Sub Undo_RowDel()
            Dim nRow0 As Integer
            Dim nCntRowDel As Integer

            nRow0 = mobjCelEditRng.X0.Y
            '変更したＲｏｗを移動
            nCntRowDel = marPreDatas.Count
            For nCnt As Integer = 0 To marPreDatas.Count - 1
                Dim rowCur As ArrayList = marPreDatas(nCnt)
                Dim rowAbsPos As Integer
                rowAbsPos = nRow0 + nCnt
                marGridData.Insert(rowAbsPos, rowCur.Clone())
            Next

            With mgdvEdit
                .VRowCount += nCntRowDel
                mgdvEdit.Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Unlike Undo, PASTE and CUT differ here: a paste writes the after snapshot, a cut empties
        ''' the range.
        ''' </summary>
        Public Sub Redo()
            Select Case menmEditType
                Case enmEDIT_TYPE.CELLSET
                    Redo_Cellset()
                Case enmEDIT_TYPE.PASTE
                    Redo_Paste()
                Case enmEDIT_TYPE.CUT
                    Redo_Cut()
                Case enmEDIT_TYPE.ROWADD
                    Redo_RowAdd()
                Case enmEDIT_TYPE.ROWDEL
                    Redo_RowDel()
                Case enmEDIT_TYPE.NONE
                    Exit Sub
            End Select
        End Sub

        ''' <summary>
        ''' Writes the value saved by SavePost_CellSet and repaints the cell the same way
        ''' Undo_Cellset does.
        ''' </summary>
        Private Sub Redo_Cellset()
            Dim pntCellPos As System.Drawing.Point
            pntCellPos = mobjCelEditRng.X0
            Dim rowCur As ArrayList = marGridData(pntCellPos.Y)
            Dim arPreData As ArrayList = marPostDatas(0)
            rowCur(pntCellPos.X) = arPreData(0)

            If dgViewExToEdited.IsRowAbsDisplayed(pntCellPos.Y) = True Then
                pntCellPos.Y = dgViewExToEdited.GetRerRowNum(pntCellPos.Y)
                dgViewExToEdited.InvalidateCell(pntCellPos.X, pntCellPos.Y)
            End If
        End Sub

        Private Sub Redo_Paste()
            RedoUndo_Paste(True)
        End Sub

        ''' <summary>
        ''' Copies a snapshot back cell by cell over the normalised edit range, marPreDatas for undo
        ''' and marPostDatas for redo. Snapshot rows and cells count from 0 at the range's top-left,
        ''' matching SavePrePost_SaveCell, and the whole grid is invalidated afterwards.
        ''' </summary>
        Private Sub RedoUndo_Paste(ByVal blnRedo As Boolean)
            Dim objCelR As New DGViewEx.clsCelRange
            objCelR.SetRange(mobjCelEditRng)

            If objCelR.IsNull(DGViewEx.POS.X1) = True Then
                objCelR.X1 = objCelR.X0
            End If
            objCelR.SwapPos()

            Dim nRowPaste, nColPaste As Integer
            nRowPaste = 0

            For nRow As Integer = objCelR.X0.Y To objCelR.X1.Y
                Dim rowCur As ArrayList = marGridData(nRow)

                Dim arDatas As ArrayList
                If blnRedo = False Then
                    arDatas = marPreDatas
                Else
                    arDatas = marPostDatas
                End If

                Dim arData As ArrayList = arDatas(nRowPaste)
                arDatas = Nothing

                nColPaste = 0
                For nCol As Integer = objCelR.X0.X To objCelR.X1.X
                    rowCur(nCol) = arData(nColPaste)

                    nColPaste += 1
                Next
                nRowPaste += 1
            Next
            objCelR = Nothing
            Me.dgViewExToEdited.Invalidate()
        End Sub

        ''' <summary>
        ''' Sets each cell of the range to Nothing again, so a cut needs no after snapshot.
        ''' </summary>
        Private Sub Redo_Cut()
            Dim objCelR As New DGViewEx.clsCelRange
            objCelR.SetRange(mobjCelEditRng)
            If objCelR.IsNull(DGViewEx.POS.X1) = True Then
                objCelR.X1 = objCelR.X0
            End If
            objCelR.SwapPos()

            For nRow As Integer = objCelR.X0.Y To objCelR.X1.Y
                Dim rowCur As ArrayList = marGridData(nRow)
                For nCol As Integer = objCelR.X0.X To objCelR.X1.X
                    rowCur(nCol) = Nothing
                Next
            Next
            objCelR = Nothing
            Me.dgViewExToEdited.Invalidate()
        End Sub


        ''' <summary>
        ''' Recreates the added rows at the first row's index, each a clone of a template with one
        ''' Nothing per grid column, then grows VRowCount and refreshes.
        ''' </summary>
        Private Sub Redo_RowAdd()
            Dim nRow0 As Integer
            Dim nRowCnt As Integer
            Dim nCntRowAdd As Integer
            Dim arRowDatas As ArrayList
            Dim nCntColAdd As Integer
            Dim nColCntMax As Integer

            nRow0 = mobjCelEditRng.X0.Y
            nRowCnt = mobjCelEditRng.X1.Y - mobjCelEditRng.X0.Y + 1
            'Row追加部分を作る(Mem) 
            arRowDatas = New ArrayList
            'MaxColの取得
            nColCntMax = dgViewExToEdited.ColumnCount
            For nCntColAdd = 0 To nColCntMax - 1
                arRowDatas.Add(Nothing)
            Next

            nCntRowAdd = nRowCnt
            Do While nCntRowAdd > 0
                marGridData.Insert(nRow0, arRowDatas.Clone())
                nCntRowAdd -= 1
            Loop

            Do While arRowDatas.Count > 0
                Dim objData As Object
                objData = arRowDatas.Item(arRowDatas.Count - 1)
                arRowDatas.RemoveAt(arRowDatas.Count - 1)
                objData = Nothing
            Loop
            arRowDatas.Clear()
            arRowDatas = Nothing

            With dgViewExToEdited
                .VRowCount += nRowCnt
                mgdvEdit.Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Deletes the same rows again by removing at the first index nRowCnt times, then shrinks
        ''' VRowCount and refreshes.
        ''' </summary>
        Private Sub Redo_RowDel()
            Dim nRow0 As Integer
            Dim nRowCnt As Integer
            Dim nCntRowDel As Integer
            Dim arRowDat As ArrayList

            nRow0 = mobjCelEditRng.X0.Y
            nRowCnt = mobjCelEditRng.X1.Y - mobjCelEditRng.X0.Y + 1

            nCntRowDel = nRowCnt
            Do While nCntRowDel > 0
                '1 Row Datas Delete
                arRowDat = marGridData.Item(nRow0)
                marGridData.RemoveAt(nRow0)
                Do While arRowDat.Count > 0
                    Dim objData As Object
                    objData = arRowDat.Item(arRowDat.Count - 1)
                    arRowDat.RemoveAt(arRowDat.Count - 1)
                    objData = Nothing
                Loop
                arRowDat.Clear()
                arRowDat = Nothing
                nCntRowDel -= 1
            Loop
            With dgViewExToEdited
                .VRowCount -= nRowCnt
                mgdvEdit.Refresh()
            End With
        End Sub

        ''' <summary>
        ''' Chooses the cell range passed with the restored selection to SetSelectedRange. Undoing a
        ''' deletion or redoing an insertion returns the edit range with its left column set to the
        ''' selection's left column. Undoing an insertion or redoing a deletion returns the single
        ''' cell just above the block at that column, or Nothing when the block starts at row 0.
        ''' Other kinds return the edit range unchanged. Example: undoing rows added at 5..7 gives
        ''' row 4.
        ''' </summary>
        Public Function CreateDispPos(ByVal blnRedo As Boolean) As DGViewEx.clsCelRange
            Dim objCelRng, objCelSel As DGViewEx.clsCelRange
            Dim blnRowScrollSet As Boolean

            objCelRng = New DGViewEx.clsCelRange
            objCelSel = New DGViewEx.clsCelRange
            objCelSel.SetRange(mobjCelSelected)
            objCelSel.SwapPos()
            objCelRng.SetRange(mobjCelEditRng)
            blnRowScrollSet = False


            Select Case menmEditType
                Case enmEDIT_TYPE.ROWADD '前の行
                    '前の行を返す
                    If blnRedo = True Then
                        objCelRng.X0.X = objCelSel.X0.X
                        objCelSel = Nothing
                        Return objCelRng
                    End If
                Case enmEDIT_TYPE.ROWDEL '次の行
                    '次の行を返す
                    If blnRedo = False Then
                        objCelRng.X0.X = objCelSel.X0.X
                        objCelSel = Nothing
                        Return objCelRng
                    End If
                Case Else '開始ポイント
                    '開始ポイントを返す
                    Return objCelRng
            End Select

            objCelRng.SwapPos()
            objCelRng.X0.X = objCelSel.X0.X
            objCelSel = Nothing
            objCelRng.SetNull(DGViewEx.POS.X1)
            If objCelRng.X0.Y > 0 Then
                objCelRng.X0.Y -= 1
            Else
                objCelRng = Nothing
            End If
            Return objCelRng
        End Function

    End Class
#End Region


#Region "InputList Implement"
    ''' <summary>
    ''' The host list is driven only through the delegates set by these methods; none of them is
    ''' required.
    ''' </summary>
    Public Sub Set_DelegateInpList_CoreStrChanged(ByVal dlgtFunc As dlgdef_InpList_CoreStrChanged)
        mdlgt_InpLCoreStrChanged_CallBack = dlgtFunc
    End Sub

    Public Sub Set_DelegateInpList_Selected(ByVal dlgtFunc As dlgdef_InpList_Selected)
        mdlgt_InpLSelected_CallBack = dlgtFunc
    End Sub

    Public Sub Set_DelegateInpList_StrComp(ByVal dlgtFunc As dlgdef_InpList_StrComp)
        mdlgt_InpLStrComp_CallBack = dlgtFunc
    End Sub

    Public Sub Set_DelegateInpList_SetStrCompMode(ByVal dlgtFunc As dlgdef_InpList_SetStrCompMode)
        mdlgt_InpLSetStrCompMode_CallBack = dlgtFunc
    End Sub

    Public Sub Set_DelegateInpList_RecoverStrCompMode(ByVal dlgtFunc As dlgdef_InpList_RecoverStrCompMode)
        mdlgt_InpLRecoverStrCompMode_CallBack = dlgtFunc
    End Sub

    ''' <summary>
    ''' These two expose the editor's current text and its Bounds rectangle.
    ''' </summary>
    Public Function GettxtFocusText() As String
        GettxtFocusText = txtFocus.Text
    End Function

    Public Function GettxtFocusRect() As Rectangle
        GettxtFocusRect = txtFocus.Bounds
    End Function

    ''' <summary>
    ''' Clears the list callbacks and the remembered key string; the comparison callback from
    ''' Set_DelegateInpList_StrComp is left as it is.
    ''' </summary>
    Private Sub Init_InpListInf()
        mdlgt_InpLCoreStrChanged_CallBack = Nothing
        mdlgt_InpLSelected_CallBack = Nothing
        mdlgt_InpLSetStrCompMode_CallBack = Nothing
        mdlgt_InpLRecoverStrCompMode_CallBack = Nothing
        mstrInpList_CoreStr = Nothing
    End Sub

    ''' <summary>
    ''' After the editor opens, a list-enabled column sends an empty key string so the host list
    ''' starts from that column's candidates; any other column closes the list.
    ''' </summary>
    Private Sub InpList_ProcessListUpdateAftermaketxtFocus()
        If InputSW(mpntCur.X) = 1 Then
            CallInpListStatusChanged("", mpntCur.X, False)
        Else
            mstrInpList_CoreStr = Nothing
            CallInpListStatusChanged(Nothing, -1, True)
        End If
    End Sub

    ''' <summary>
    ''' Decides what to tell the host list. It closes the list when asked to, or when the target
    ''' column is valid but has no list enabled. Otherwise a different column, an earlier close (no
    ''' remembered key) or a changed key string sends CoreStrChanged with the 1-based position of
    ''' the exact match and remembers column and key; the same column and key only sends Selected.
    ''' No match is sent as position 1.
    ''' </summary>
    Private Sub CallInpListStatusChanged(ByVal strCoreText As String, ByVal nColNew As Integer, ByVal blnFrmClose As Boolean)
        If MaxCol > 0 AndAlso (nColNew >= 0 And nColNew < MaxCol) = True Then
            '有効なカラムの時
            If InputSW(nColNew) <> 1 Then
                blnFrmClose = True
            End If
        End If

        If blnFrmClose = True Then
            '終了時
            If mdlgt_InpLCoreStrChanged_CallBack Is Nothing = True Then Exit Sub
            mstrInpList_CoreStr = Nothing
            mdlgt_InpLCoreStrChanged_CallBack.Invoke(Nothing, -1, -1, True)
            Exit Sub
        End If

        Dim i As Integer
        Dim blnColChanged As Boolean = False

        If mnInpList_CurCol <> nColNew Then
            '列が変わった時
            blnColChanged = True
        ElseIf mstrInpList_CoreStr Is Nothing Then
            '前でクローズしたとき
            blnColChanged = True
        ElseIf strCoreText <> mstrInpList_CoreStr Then
            '条件となる文字列が変わった時
            blnColChanged = True
        End If

        If blnColChanged = True Then
            'カラムが変化した時
            If mdlgt_InpLCoreStrChanged_CallBack Is Nothing = True Then Exit Sub

            ' The absolute index is made 1-based within the current cell's column slice: index -
            ' first index + 1. Example: slice 10..14 and a match at 12 give 3.
            i = FindInputStr(nColNew, strCoreText, True)
            If i < 0 Then
                i = 1
            Else
                i = i - mInputIndex(mpntCur.X, 0) + 1
            End If

            mdlgt_InpLCoreStrChanged_CallBack.Invoke(strCoreText, nColNew, i, False)

            mnInpList_CurCol = nColNew
            mstrInpList_CoreStr = strCoreText
        Else
            '同じ列での変更
            If mdlgt_InpLSelected_CallBack Is Nothing = True Then Exit Sub

            i = FindInputStr(nColNew, strCoreText, True)
            If i < 0 Then
                i = 1
            Else
                i = i - mInputIndex(mpntCur.X, 0) + 1
            End If

            mdlgt_InpLSelected_CallBack.Invoke(i)
        End If

    End Sub

    ''' <summary>
    ''' Sorts each list-enabled column's slice of msInput in place with the host comparer, skipping
    ''' slices with a single entry; without a comparer nothing happens. The set and recover
    ''' callbacks wrap the sort as they wrap FindInputStr, whose binary search depends on this
    ''' order.
    ''' </summary>
    Private Sub SortInputSuppportData()
        If mdlgt_InpLStrComp_CallBack Is Nothing = True Then
            Exit Sub
        End If
        If mdlgt_InpLSetStrCompMode_CallBack Is Nothing = False Then _
            mdlgt_InpLSetStrCompMode_CallBack.Invoke()

        'Sort
        Dim intTellCol, intLBound, intTopIndex, intLastIndex As Integer

        intTopIndex = 0
        ' Visits every column row of mInputIndex, from 0 to the upper bound of its first
        ' dimension.
        intLastIndex = UBound(mInputIndex, 1)
        For intTellCol = intTopIndex To intLastIndex
            If InputSW(intTellCol) = 1 Then
                '連動する列
                If mInputIndex(intTellCol, 1) - mInputIndex(intTellCol, 0) > 0 Then
                    intLBound = mInputIndex(intTellCol, 0)
                    SortInputSuppportData_QuickSort(msInput, intLBound, mInputIndex(intTellCol, 1))
                End If
            End If
        Next

        If mdlgt_InpLRecoverStrCompMode_CallBack Is Nothing = False Then _
            mdlgt_InpLRecoverStrCompMode_CallBack.Invoke()

    End Sub

    ''' <summary>
    ''' Recursive quicksort over the inclusive range lngStart..lngend with the middle element as
    ''' pivot. The pivot value is held aside and the start value copied into the middle slot;
    ''' smaller elements are swapped to the front, then the start slot takes the last smaller
    ''' element and the pivot goes between. Example: c, a, b: pivot a, nothing is smaller, giving a,
    ''' c, b; the right part c, b then sorts to a, b, c.
    ''' </summary>
    Private Sub SortInputSuppportData_QuickSort(ByRef strArray() As String, ByVal lngStart As Integer, ByVal lngend As Integer)
        Dim intAlignPoint, intStroeIdx As Integer
        Dim strAlign, strSwap As String
        Dim i As Integer

        If lngStart >= lngend Then
            Exit Sub
        End If

        intAlignPoint = (lngStart + lngend) \ 2

        strAlign = strArray(intAlignPoint)
        strArray(intAlignPoint) = strArray(lngStart)

        intStroeIdx = lngStart
        For i = lngStart + 1 To lngend
            '小さいやつを先頭に送り込む
            If mdlgt_InpLStrComp_CallBack.Invoke(strArray(i), strAlign) < 0 Then
                intStroeIdx = intStroeIdx + 1
                strSwap = strArray(intStroeIdx)
                strArray(intStroeIdx) = strArray(i)
                strArray(i) = strSwap
            End If
        Next

        strArray(lngStart) = strArray(intStroeIdx)
        strArray(intStroeIdx) = strAlign

        SortInputSuppportData_QuickSort(strArray, lngStart, intStroeIdx - 1)
        SortInputSuppportData_QuickSort(strArray, intStroeIdx + 1, lngend)

    End Sub

    ''' <summary>
    ''' Searches one column's sorted slice of msInput and returns the absolute index, or -1 with no
    ''' comparer or no match. With blnAllMatch True it needs an equal string; with False a candidate
    ''' matches when its leading characters equal strFind, and the result is then moved back to the
    ''' earliest such candidate. Each step compares a midpoint through the host comparer; once two
    ''' entries remain, both are tested directly.
    ''' </summary>
    Private Function FindInputStr(ByVal nCol As Integer, ByVal strFind As String, ByRef blnAllMatch As Boolean) As Integer
        Dim i, nDiviedHead, intMid, LBound, intLastIndex As Integer
        Dim strStatic As String
        Dim nLen As Integer

        If Me.mdlgt_InpLStrComp_CallBack Is Nothing = True Then
            Return -1
        End If
        If mdlgt_InpLSetStrCompMode_CallBack Is Nothing = False Then
            mdlgt_InpLSetStrCompMode_CallBack.Invoke()
        End If


        LBound = mInputIndex(nCol, 0)
        intLastIndex = mInputIndex(nCol, 1)
        i = -1

        If LBound <> intLastIndex Then
            'バイナリサーチ
            Do While LBound < intLastIndex

                ' nDiviedHead ends as the gap halved and rounded down: a gap of 5 gives 2, a gap
                ' of 4 gives 2, a gap of 1 gives 0.
                nDiviedHead = intLastIndex - LBound
                If nDiviedHead Mod 2 = 1 Then
                    nDiviedHead = nDiviedHead - 1
                End If
                nDiviedHead = nDiviedHead \ 2

                If nDiviedHead = 0 Then
                    strStatic = Nothing
                    If blnAllMatch = False Then
                        'LBound point value
                        nLen = Math.Min(msInput(LBound).Length, strFind.Length)
                        strStatic = msInput(LBound).Substring(0, nLen)

                    End If

                    If _
                        (blnAllMatch = True And strFind = msInput(LBound)) OrElse _
                        (blnAllMatch = False And strFind = strStatic) _
                    Then
                        i = LBound
                        Exit Do
                    End If

                    strStatic = Nothing
                    If blnAllMatch = False Then
                        'LBound One plus point value
                        nLen = Math.Min(msInput(LBound + 1).Length, strFind.Length)
                        strStatic = msInput(LBound + 1).Substring(0, nLen)
                    End If

                    If intLastIndex = LBound + 1 Then
                        If (blnAllMatch = True And strFind = msInput(LBound + 1)) OrElse _
                            (blnAllMatch = False And strFind = strStatic) _
                        Then
                            i = LBound + 1
                            Exit Do
                        End If
                    End If
                    '２分を終わり、２つのとき	1
                    '３つのとき		2

                    Exit Do
                End If

                If (nDiviedHead = 1 Or nDiviedHead = 2) And (LBound + nDiviedHead) > intLastIndex Then
                    '２分したとき、真ん中の値よりうえにずれていたとき
                    Exit Do
                End If


                strStatic = Nothing
                If blnAllMatch = False Then
                    'Mid point value
                    nLen = Math.Min(msInput(LBound + nDiviedHead).Length, strFind.Length)
                    strStatic = msInput(LBound + nDiviedHead).Substring(0, nLen)
                End If

                If (blnAllMatch = True And strFind = msInput(LBound + nDiviedHead)) OrElse _
                    (blnAllMatch = False And strFind = strStatic) _
                Then
                    i = LBound + nDiviedHead
                    Exit Do
                End If

                ' The bound moves onto the midpoint rather than past it, so the midpoint stays in
                ' range. Example: slice 1..5 holding ab, ac, b, c, d and an exact search for c:
                ' midpoint 3 (b) differs and c is not less, so LBound becomes 3; the gap of 2
                ' gives midpoint 4, which matches.
                If (blnAllMatch = True And mdlgt_InpLStrComp_CallBack.Invoke(strFind, msInput(LBound + nDiviedHead)) < 0) OrElse _
                    (blnAllMatch = False AndAlso mdlgt_InpLStrComp_CallBack.Invoke(strFind, strStatic) < 0) _
                Then
                    intLastIndex = intLastIndex - nDiviedHead
                Else
                    LBound = LBound + nDiviedHead
                End If
            Loop
        ElseIf blnAllMatch = False Then
            i = mInputIndex(nCol, 0)
        End If

        ' Prefix mode then walks backwards while earlier entries still start with strFind.
        ' Example: ab, abc, abd at 4..6, a match found at 6 and strFind ab end at 4.
        If blnAllMatch = False Then
            '文字列前方一致で走査
            For intMid = i - 1 To mInputIndex(nCol, 0) Step -1
                nLen = Math.Min(strFind.Length, msInput(intMid).Length)
                If strFind = msInput(intMid).Substring(0, nLen) Then
                    i = intMid
                Else
                    Exit For
                End If
            Next
        End If

        '比較モードリセット
        If Me.mdlgt_InpLRecoverStrCompMode_CallBack Is Nothing = False Then
            mdlgt_InpLRecoverStrCompMode_CallBack.Invoke()
        End If

        FindInputStr = i
    End Function
#End Region


#Region "Grid Property Delegate"

    ''' <summary>
    ''' Reading casts the stored object to String with CType, so a numeric cell comes back as its
    ''' text; writing stores the string itself whatever the column type. No undo entry or repaint.
    ''' </summary>
    Public Property Field(ByVal intRow As Integer, ByVal intCol As Integer) As String
        Get
            Dim rowCur As ArrayList
            rowCur = marCellDatas(intRow)
            Return CType(rowCur(intCol), String)
        End Get
        Set(ByVal Value As String)
            Dim rowCur As ArrayList
            rowCur = marCellDatas(intRow)
            rowCur(intCol) = Value
        End Set
    End Property

    ''' <summary>
    ''' Untyped access to the stored cell object by absolute row and column, with no undo entry or
    ''' repaint.
    ''' </summary>
    Public Property FieldObj(ByVal intRow As Integer, ByVal intCol As Integer) As Object
        Get
            Dim rowCur As ArrayList
            rowCur = marCellDatas(intRow)
            Return rowCur(intCol)
        End Get
        Set(ByVal value As Object)
            Dim rowCur As ArrayList
            rowCur = marCellDatas(intRow)
            rowCur(intCol) = value
        End Set
    End Property

    ''' <summary>
    ''' Row count of the data. Setting it removes rows from the end or appends empty rows with
    ''' MaxCol Nothing cells each, then sets VRowCount to the same value.
    ''' </summary>
    Public Property MaxRow() As Integer
        Get
            Return marCellDatas.Count()
        End Get
        Set(ByVal Value As Integer)
            Dim aData As ArrayList
            Dim nColCnt As Integer
            Dim nColCntMax As Integer

            If marCellDatas.Count > Value Then
                Do While marCellDatas.Count > Value        'RowMAx
                    marCellDatas.RemoveAt(marCellDatas.Count - 1)
                Loop
            Else
                nColCntMax = MaxCol
                aData = New ArrayList
                For nColCnt = 0 To nColCntMax - 1
                    aData.Add(Nothing)
                Next
                Do While marCellDatas.Count() < Value        'RowMAx
                    marCellDatas.Add(aData.Clone())
                Loop
                aData = Nothing
            End If

            dgvMain.VRowCount = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid's column count; setting it keeps the row lists and menmColInputType in step.
    ''' Growing pads every row with Nothing, then adds columns with empty names; shrinking removes
    ''' grid columns, then each row's trailing entries; 0 releases the row data and clears the
    ''' columns. ReDim Preserve keeps existing column types, and new slots start at 0, which is INT.
    ''' </summary>
    Public Property MaxCol() As Integer
        Get
            Return dgvMain.ColumnCount
        End Get
        Set(ByVal value As Integer)
            If value = dgvMain.ColumnCount Then
                Return
            End If
            If value > dgvMain.ColumnCount Then
                Dim aData As ArrayList
                Dim nColCnt As Integer
                Dim nColCntMax As Integer
                Dim nRowCnt As Integer
                Dim nRowCntMax As Integer
                nColCntMax = MaxCol
                nRowCntMax = MaxRow
                For nRowCnt = 0 To nRowCntMax - 1
                    aData = CType(marCellDatas.Item(nRowCnt), ArrayList)
                    For nColCnt = nColCntMax To value - 1
                        aData.Add(Nothing)
                    Next
                Next
                With Me.dgvMain
                    Do While value > dgvMain.ColumnCount
                        .Columns.Add("", "")
                    Loop
                End With
            ElseIf value = 0 Then
                Call RelasearCellData(marCellDatas)
                marCellDatas = Nothing
                dgvMain.Columns.Clear()
            Else
                Dim aData As ArrayList
                Dim nRowCnt, nRowCntMax, nColCnt, nColCntMax As Integer
                nColCntMax = MaxCol
                With dgvMain
                    Do While .ColumnCount > value
                        .Columns.RemoveAt(.ColumnCount - 1)
                    Loop
                End With
                nRowCntMax = MaxRow
                For nRowCnt = 0 To nRowCntMax - 1
                    aData = CType(marCellDatas.Item(nRowCnt), ArrayList)
                    For nColCnt = nColCntMax - 1 To value Step -1
                        aData.RemoveAt(nColCnt)
                    Next
                Next
            End If
            If value > 0 Then
                ReDim Preserve menmColInputType(value - 1)
            Else
                menmColInputType = Nothing
            End If
        End Set
    End Property



#End Region

#Region "Input Property Delegate"
    ''' <summary>
    ''' Allocates candidate slots 0..Value, with 0 taken as 1. InputIndexMake puts column 0's first
    ''' candidate at slot 1, so the total candidate count fits when Value equals it.
    ''' </summary>
    Public WriteOnly Property InputMax() As Integer
        Set(ByVal Value As Integer)
            If Value = 0 Then
                Value = 1
            End If
            ReDim msInput(Value)
        End Set
    End Property

    ''' <summary>
    ''' Stores a column's candidate count in slot 0; InputIndexMake later replaces it with the
    ''' column's first index, so all counts must be set before that call.
    ''' </summary>
    Public WriteOnly Property InputColMax(ByVal iCol As Integer) As Integer
        Set(ByVal Value As Integer)
            Me.mInputIndex(iCol, 0) = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting it allocates mInputIndex for columns 0..Value with three slots each and discards
    ''' earlier contents; reading returns the first-dimension upper bound only after InputIndexMake.
    ''' </summary>
    Public Property InputColsNum() As Integer
        Get
            If mblnInit_InputColsNum_OK = True And (Me.mInputIndex Is Nothing) = False Then
                InputColsNum = UBound(Me.mInputIndex, 1)
            Else
                InputColsNum = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            ReDim mInputIndex(Value, 2)
        End Set
    End Property

    Public ReadOnly Property InputColLastIndex(ByVal nCol As Integer) As Integer
        Get
            If mblnInit_InputColsNum_OK = True And (Me.mInputIndex Is Nothing) = False Then
                InputColLastIndex = mInputIndex(nCol, 1) - mInputIndex(nCol, 0) + 1
            Else
                InputColLastIndex = 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' nNum is 1-based within the column: InputCol(2, 1) is the entry at column 2's first index.
    ''' </summary>
    Public Property InputCol(ByVal nCol As Integer, ByVal nNum As Integer) As String
        Get
            Return msInput(mInputIndex(nCol, 0) + nNum - 1)
        End Get
        Set(ByVal Value As String)
            msInput(mInputIndex(nCol, 0) + nNum - 1) = Value
        End Set
    End Property

    ''' <summary>
    ''' Column switch in slot 2: 1 turns on completion and the host list for that column, any other
    ''' value leaves them off.
    ''' </summary>
    Public Property InputSW(ByVal iCol As Integer) As Integer
        Get
            InputSW = mInputIndex(iCol, 2)
        End Get
        Set(ByVal Value As Integer)
            mInputIndex(iCol, 2) = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Cursor row from GetCurCursolPos; setting it moves the cursor to that row in the current
    ''' column as a single-cell selection.
    ''' </summary>
    Public Property Row() As Integer
        Get
            Return dgvMain.GetCurCursolPos().Y
        End Get
        Set(ByVal Value As Integer)
            SetNewRoworCol(Value, True)
        End Set
    End Property
    '
    Public Property Col() As Integer
        Get
            Return dgvMain.GetCurCursolPos().X
        End Get
        Set(ByVal Value As Integer)
            SetNewRoworCol(Value, False)
        End Set
    End Property

    ''' <summary>
    ''' Copies the cursor position, replaces one coordinate and selects that one cell, passing the
    ''' same range as both arguments of SetSelectedRange.
    ''' </summary>
    Private Sub SetNewRoworCol(ByVal nValue As Integer, ByVal blnIsRowSet As Boolean)
        Dim objCel As New DGViewEx.clsCelRange
        Dim pntCur As Point

        pntCur = dgvMain.GetCurCursolPos
        objCel.X0 = pntCur
        If (blnIsRowSet = True) Then
            objCel.X0.Y = nValue
        Else
            objCel.X0.X = nValue
        End If

        objCel.SetNull(DGViewEx.POS.X1)
        dgvMain.SetSelectedRange(objCel, objCel)
    End Sub

    Public Property ColVisible(ByVal lngCol As Long) As Boolean
        Get
            Return dgvMain.Columns.Item(CInt(lngCol)).Visible
        End Get
        Set(ByVal value As Boolean)
            dgvMain.Columns.Item(CInt(lngCol)).Visible = value
        End Set
    End Property

    Public Property ColWidth(ByVal lngCol As Long) As Integer
        Get
            Return dgvMain.Columns.Item(CInt(lngCol)).Width
        End Get
        Set(ByVal value As Integer)
            ' The width-change delegate is detached while the width is set so this programmatic
            ' change does not reach the host callback, then put back.
            Dim dlgt_dgvMain_col As dlgdef_dgvColumnWidthChanged = mdlgt_dgvMain_col
            mdlgt_dgvMain_col = Nothing
            dgvMain.Columns.Item(CInt(lngCol)).Width = value
            mdlgt_dgvMain_col = dlgt_dgvMain_col

        End Set
    End Property

    ''' <summary>
    ''' The row argument is not used: the value is the row template's height, shared by all rows.
    ''' </summary>
    Public Property RowHeight(ByVal lngRow As Long) As Integer
        Get
            Return dgvMain.RowTemplate.Height
        End Get
        Set(ByVal value As Integer)
            dgvMain.RowTemplate.Height = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to row header visibility, shown only for 1. Values below 0 or above 2 throw
    ''' clsUsrFlgException; any accepted value other than 1 hides the headers.
    ''' </summary>
    Public Property FixedCols() As Long
        Get
            If dgvMain.RowHeadersVisible Then
                Return 1
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Long)
            Dim blnValue As Boolean

            If value > 2 Or value < 0 Then
                Throw New clsUsrFlgException(clsUsrFlgException.USRFLG_ERRNUM.USRFLG_NOTACCEPT_INDEX_COL)
            End If

            Select Case value
                Case 0
                    blnValue = False
                Case 1
                    blnValue = True
            End Select
            dgvMain.RowHeadersVisible = blnValue
        End Set
    End Property

    ''' <summary>
    ''' Maps to column header visibility; only 0 and 1 are accepted and others throw. While column
    ''' headers are hidden, MaketxtFocus does nothing, so cells cannot be edited.
    ''' </summary>
    Public Property FixedRows() As Short
        Get
            If dgvMain.ColumnHeadersVisible = True Then
                Return 1
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Short)
            Dim blnValue As Boolean

            If value >= 2 Or value < 0 Then
                Throw New clsUsrFlgException(clsUsrFlgException.USRFLG_ERRNUM.USRFLG_NOTACCEPT_INDEX_ROW)
            End If

            Select Case value
                Case 0
                    blnValue = False
                Case 1
                    blnValue = True
            End Select
            dgvMain.ColumnHeadersVisible = blnValue
        End Set
    End Property

    ''' <summary>
    ''' False suppresses cell painting through CellPainting; setting True repaints at once.
    ''' </summary>
    Public Property Redraw() As Boolean
        Get
            Return mblnAutoRefresh
        End Get
        Set(ByVal Value As Boolean)
            mblnAutoRefresh = Value
            If (mblnAutoRefresh = True) Then
                dgvMain.Refresh()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Takes column then row and passes them to SetCellColor as a Point with X as the column.
    ''' </summary>
    Public Sub ColorSet(ByVal nCol As Integer, ByVal nRow As Integer, ByVal clrSet As System.Drawing.Color)
        Dim pntPos As Point
        With pntPos
            .X = nCol
            .Y = nRow
        End With
        ColorSet(pntPos, clrSet)
    End Sub

    Public Sub ColorSet(ByVal pntPos As Point, ByVal clrSet As System.Drawing.Color)
        dgvMain.SetCellColor(pntPos, clrSet)
    End Sub

    Public Sub ColorReset()
        dgvMain.ClearAllCellColor()
    End Sub

    Public Property Enabled() As Boolean
        Get
            Return dgvMain.Enabled
        End Get
        Set(ByVal Value As Boolean)
            dgvMain.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and sets Row, so it follows the cursor row.
    ''' </summary>
    Public Property TopRow() As Integer

        Get
            Return Row
        End Get
        Set(ByVal Value As Integer)
            Row = Value
        End Set
    End Property

    ''' <summary>
    ''' Index of the first scrolled column on display; setting it scrolls horizontally.
    ''' </summary>
    Public Property TopCol() As Integer

        Get
            Return dgvMain.FirstDisplayedScrollingColumnIndex
        End Get
        Set(ByVal Value As Integer)
            dgvMain.FirstDisplayedScrollingColumnIndex = Value
        End Set
    End Property

#Region "Help Methods 1. InputSet"

    '-------------------------------------------------------------------------------
    '各列のインデックスをセット
    '-------------------------------------------------------------------------------
    Public Sub InputIndexMake()
        ' Turns the per-column counts from InputColMax into inclusive first and last indexes laid
        ' end to end in msInput from slot 1. A column with count 0 gets first and last equal to
        ' the previous column's last index. Example: counts 3, 0, 2 give 1..3, 3..3 and 4..5.
        ' Returns early when msInput has only slot 0.
        Dim nNum, i, nLastIndex As Integer

        If UBound(msInput) = 0 Then Exit Sub

        nNum = mInputIndex(0, 0)
        If nNum = 0 Then
            mInputIndex(0, 0) = 0       'Start
            mInputIndex(0, 1) = 0       'Last
            nLastIndex = 0
        Else
            mInputIndex(0, 0) = 1       'Start
            mInputIndex(0, 1) = 1 + nNum - 1      'Last
            nLastIndex = mInputIndex(0, 1)
        End If
        For i = 1 To UBound(mInputIndex)
            nNum = mInputIndex(i, 0)
            If nNum = 0 Then
                mInputIndex(i, 0) = nLastIndex
                mInputIndex(i, 1) = nLastIndex
            Else
                nLastIndex = nLastIndex + 1
                mInputIndex(i, 0) = nLastIndex
                nLastIndex = nLastIndex + (nNum - 1)
                mInputIndex(i, 1) = nLastIndex
            End If
        Next
        mblnInit_InputColsNum_OK = True

    End Sub

    '-------------------------------------------------------------------------------
    'ソートの操作（外部命令から操作可能にする）

    '-------------------------------------------------------------------------------
    Public Sub SortInputDatas()
        SortInputSuppportData()
    End Sub

    '-------------------------------------------------------------------------------
    '作成した変数をクリアー
    '-------------------------------------------------------------------------------
    Public Sub InputClear()
        ' After erasing, InputMax, InputColsNum, InputColMax and InputIndexMake have to run again
        ' before candidates are used.
        Erase msInput
        Erase mInputIndex
    End Sub

    '-------------------------------------------------------------------------------
    '外部メソッドのEquivalent System
    '-------------------------------------------------------------------------------
    Public Sub EditCopy()
        ' These public methods run the same routines as the context menu items.
        mnuEditCopy_click()     'same Parts
    End Sub

    Public Sub EditPaste()
        mnuEditPaste_Click()
    End Sub

    Public Sub EditCut()
        mnuEditCut_click()
    End Sub

    Public Sub EditClear()
        mnuEditClear_click()
    End Sub

    Public Sub EditRowAdd()
        mnuEditRowAdd_Click()
    End Sub

    Public Sub EditRowDelete()
        mnuEditRowDelete_Click()
    End Sub

    Public Sub EditSelAll()
        tsmSelAll_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Adds lngNum rows at the selection's top row, or at the cursor row without a selection, with
    ''' an undo entry.
    ''' </summary>
    Public Sub RowAddWithNumFromMenu(ByVal lngNum As Integer)
        mnuEditRows_AddDel(True, lngNum)
    End Sub

    '-------------------------------------------------------------------------------
    '指定された場所から行を削除する
    '-------------------------------------------------------------------------------
    Public Sub RowDelWithNum(ByVal intRowPoint As Integer, ByVal intDelNum As Integer)
        ' Removes rows with no undo entry, permission callback or row-count notification, unlike
        ' the menu delete.
        Dim i As Integer

        With dgvMain
            For i = intDelNum To 1 Step -1
                marCellDatas.RemoveAt(intRowPoint)
            Next
            dgvMain.VRowCount -= intDelNum
        End With
    End Sub

    '-------------------------------------------------------------------------------
    '       *** For Last Row Add
    '-------------------------------------------------------------------------------
    Public Sub RowAddLastWithNum(ByVal nRowNum As Integer)
        ' Appends nRowNum empty rows after the last row with an undo entry, asking the host first
        ' with the selection's top row, or the cursor row, as anchor. The grid is disabled and
        ' painting suppressed until every path reaches nothingToDo, which restores both. On an
        ' empty grid the selection moves to the first valid cell afterwards.
        dgvMain.Enabled = False
        Dim blnAutoRefresh As Boolean = mblnAutoRefresh
        mblnAutoRefresh = False

        Dim objCelR As DGViewEx.clsCelRange
        objCelR = dgvMain.GetSelectedRange

        Dim objUndoInf As clsUndInf
        Dim pntCur As Point
        Dim objCelRUndo As DGViewEx.clsCelRange
        With objCelR
            objCelRUndo = New DGViewEx.clsCelRange
            objCelRUndo.SetRange(objCelR)
            objCelRUndo.SwapPos()
            If objCelRUndo.IsNull(DGViewEx.POS.X0) = False Then
                pntCur = objCelRUndo.X0
            Else
                pntCur = dgvMain.GetCurCursolPos
            End If
            objCelRUndo = Nothing
        End With
        If Not (mdlgt_IsRowEditCallBack Is Nothing) Then
            Dim blnRowEdit As Boolean
            blnRowEdit = mdlgt_IsRowEditCallBack.Invoke(pntCur.Y, True)
            If blnRowEdit = False Then
                GoTo nothingToDo
            End If
        End If

        Dim nRowFirst As Boolean
        If dgvMain.VRowCount = 0 Then
            nRowFirst = True
        Else
            nRowFirst = False
        End If

        mblnCellChanged = True
        objUndoInf = CreateUndoBuf()
        With objUndoInf
            .SelecetedCells = objCelR
            ' The undo range starts at the old row count, which is the index of the first appended
            ' row; it is recorded before RowAddNum changes that count.
            .SavePre_RowAdd(dgvMain.VRowCount, nRowNum)
        End With
        objUndoInf = Nothing
        RowAddNum(dgvMain.VRowCount, nRowNum)

        Dim objCelR0 As DGViewEx.clsCelRange = Nothing
        If nRowFirst = True Then
            objCelR0 = New DGViewEx.clsCelRange
            objCelR0.SetRange(dgvMain.GetAbsValidRange)
            objCelR0.SetNull(DGViewEx.POS.X1)
            objCelR.X0 = objCelR0.X0
            objCelR.SetNull(DGViewEx.POS.X1)
        End If
        dgvMain.SetSelectedRange(objCelR, objCelR0)
        objCelR0 = Nothing
        If Not (mdlgt_RowCntChangedCallBack Is Nothing) Then
            mdlgt_RowCntChangedCallBack.Invoke()
        End If

nothingToDo:
        dgvMain.Enabled = True
        dgvMain.Focus()
        mblnAutoRefresh = blnAutoRefresh
        dgvMain.Refresh()

        objCelR = Nothing

    End Sub
#End Region

    ''' <summary>
    ''' IComparer for ArrayList.Sort over row lists: it compares the two rows' cells in the chosen
    ''' column through the host delegate, whose sign decides the order.
    ''' </summary>
    Friend Class dgvMainSortCmp
        Implements System.Collections.IComparer
        Private mintColNum As Integer = 0
        Private mdlgt_CmpFunc As dlgdef_CmpObj

        Public Sub New(ByVal dlgt_CmpFunc As dlgdef_CmpObj)
            mdlgt_CmpFunc = dlgt_CmpFunc
        End Sub

        Public Sub SetSortCol(ByVal intCol As Integer)
            mintColNum = intCol
        End Sub

        ''' <summary>
        ''' A negative, zero or positive result from the delegate puts x before, level with, or
        ''' after y.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim objRow1, objRow2 As ArrayList
            Dim objData1, objData2 As Object

            objRow1 = CType(x, ArrayList)
            objRow2 = CType(y, ArrayList)
            objData1 = objRow1(mintColNum)
            objData2 = objRow2(mintColNum)
            Return mdlgt_CmpFunc.Invoke(objData1, objData2)
        End Function
    End Class

    ''' <summary>
    ''' The callback fields are cleared, then InitializeComponent has to run before
    ''' UserControl_initialize, which uses txtFocus, dgvMain and cmsPopup. The menu items are then
    ''' wired to the same routines the public Edit methods call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        mdlgt_txtFocusImeChangeCallBack = Nothing
        mdlgt_IsRowEditCallBack = Nothing
        mdlgt_IsDataLoadedCallBack = Nothing
        mdlgt_RowCntChangedCallBack = Nothing
        mdlgt_IsDatasLoadedCallBack = Nothing
        mdlgt_GetUndoStatusCallBack = Nothing
        mdlgt_GetRedoStatusCallBack = Nothing

        '呼び出し前に初期化
        InitializeComponent()

        UserControl_initialize()


        'Menuのイベント
        dgvMain.ContextMenuStrip = cmsPopup     'マウスのイベントはコントロールに属していて、デフォルトのまま画面で使用するとcontextipopupはkeyimputしか扱えない

        AddHandler tsmCopy.Click, AddressOf tsmCopy_Click
        AddHandler tsmPaste.Click, AddressOf tsmPaste_Click
        AddHandler tsmCut.Click, AddressOf tsmCut_Click
        AddHandler tsmClear.Click, AddressOf tsmClear_Click

        AddHandler tsmRowAdd.Click, AddressOf tsmRowAdd_Click
        AddHandler tsmRowDelete.Click, AddressOf tsmRowDelete_Click
    End Sub

#Region "Initilize"
    ''' <summary>
    ''' init_txtFocus runs before init_dgvMain, which copies the text box's font and height.
    ''' mInputIndex starts sized from the grid's column count, the list flag stays off until
    ''' InputIndexMake, and every starting column gets type NONE, which ColFormat treats as text.
    ''' </summary>
    Private Sub UserControl_initialize()
        init_txtFocus()
        Init_UndoInf()
        init_dgvMain()
        Init_InpListInf()
        ReDim msInput(1)
        ReDim mInputIndex(dgvMain.Columns.Count, 2)
        mblnInit_InputColsNum_OK = False
        mblnCellChanged = False
        ReDim menmColInputType(dgvMain.ColumnCount - 1)
        For nColInputIdx As Integer = 0 To menmColInputType.Length - 1
            menmColInputType(nColInputIdx) = enmCOL_TYPE.NONE
        Next
        mCtrlKeyDown = False
        mblnAutoRefresh = True

        'clsInBridge 設定
        mobjInD = New clsInBridge
        With mobjInD
            .DGV = Me.dgvMain
            .TextBox = Me.txtFocus
            .USRFLG = Me
            If (dgvMain.Focused()) Then
            End If
        End With
    End Sub

    ''' <summary>
    ''' Puts the grid in virtual mode with programmatic editing, so values come from CellValueNeeded
    ''' and typing goes through txtFocus; user row add, delete and column reordering are off. It
    ''' starts with seven columns and one empty row list per grid row, each with one Nothing per
    ''' column, and both header areas hidden.
    ''' </summary>
    Private Sub init_dgvMain()
        Dim nCol As Integer
        Dim nRow As Integer
        Dim rowNew As ArrayList
        Dim nColCnt As Integer

        With dgvMain
            .Enabled = True

            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically     'EditOnClick EditProgrammatically
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect

            .AllowUserToResizeRows = False
            .MultiSelect = True
            .VirtualMode = True     'VirtualMode だとセルのデータををリアルタムイベントで提供する

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True

            .Font = txtFocus.Font
            .RowPerPage = 200

            .Columns.Clear()
            .Columns.Add("0", "Col0")
            .VRowCount = 5
            marCellDatas = New ArrayList
            For nCol = 0 To 5
                .Columns.Add(CStr(nCol), CStr(nCol))
                .Columns(nCol).Width = 40
            Next
            For nRow = 0 To .Rows.Count - 1
                rowNew = New ArrayList
                For nColCnt = 0 To .ColumnCount - 1
                    rowNew.Add(Nothing)
                Next
                marCellDatas.Add(rowNew)
            Next
            menmCurFocus = enmFOCUS.GOT_DGVMAIN
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            mlngRowDefHeight = txtFocus.Height
            dgvMain.ContextMenuStrip = cmsPopup
            mblnScrollEventDisable = False
            mdlgt_dgvMain_col = Nothing

        End With
    End Sub

    ''' <summary>
    ''' The editor starts hidden, with zero size, far outside the control; MaketxtFocus gives it a
    ''' cell's bounds when editing starts.
    ''' </summary>
    Private Sub init_txtFocus()

        With txtFocus
            .Visible = False
            .CausesValidation = True
            .Height = 0
            .Width = 0
            .Left = 20000
            .Top = 20000
            .BorderStyle = BorderStyle.Fixed3D
            .BackColor = Color.SkyBlue
        End With
        mtxtFcsPreserveData = False
    End Sub

    ''' <summary>
    ''' Drops the bridge and the arrays and releases the row data through Finalize_DgvMain.
    ''' </summary>
    Private Sub Finalize_Controls()
        mobjInD = Nothing
        msInput = Nothing
        msInput = Nothing
        mInputIndex = Nothing
        mInputIndex = Nothing
        menmColInputType = Nothing
        menmColInputType = Nothing
        Finalize_DgvMain()
    End Sub


    Private Sub Finalize_DgvMain()
        Call RelasearCellData(marCellDatas)
        marCellDatas = Nothing
    End Sub

#End Region

#Region "Copy&Paste等"

    ''' <summary>
    ''' Each menu action refreshes the grid afterwards because the virtual grid shows data changes
    ''' only when it repaints.
    ''' </summary>
    Public Sub mnuEditClear_click()
        ClearData()     'Same Part
        dgvMain.Refresh()
    End Sub

    Public Sub mnuEditCopy_click()
        ClipCopy() 'Same Part end
        dgvMain.Refresh()
    End Sub

    ''' <summary>
    ''' Cut is copy followed by clear, and clearing is skipped when the copy reported False, so
    ''' nothing is removed without being copied first.
    ''' </summary>
    Public Sub mnuEditCut_click()
        Dim blnOK As Boolean

        blnOK = ClipCopy()
        If blnOK = False Then
            Exit Sub
        End If

        ClearData()
        dgvMain.Refresh()
    End Sub

    Private Sub mnuEditPaste_Click()
        PasteClip()     'Same Part
        dgvMain.Refresh()
    End Sub

#End Region

#Region "行追加||行削除を行う"

    Private Sub mnuEditRowAdd_Click()
        mnuEditRows_AddDel(True)
    End Sub

    Private Sub mnuEditRowDelete_Click()
        mnuEditRows_AddDel(False)
    End Sub

    ''' <summary>
    ''' Adds or deletes rows at the anchor: the selection's top row after SwapPos, or the cursor row
    ''' without a selection. The host can veto, and a delete on an empty grid does nothing. The
    ''' count is the selection height, at least 1 and always 1 on an empty grid, unless nRowNum is
    ''' given. The undo snapshot is taken before the rows change; then the selection is adjusted and
    ''' the host told the row count changed.
    ''' </summary>
    Private Sub mnuEditRows_AddDel(ByVal blnAdd As Boolean, Optional ByVal nRowNum As Integer = -1)
        dgvMain.Enabled = False
        Dim blnAutoRefresh As Boolean = mblnAutoRefresh
        mblnAutoRefresh = False

        Dim objCelR As DGViewEx.clsCelRange
        objCelR = dgvMain.GetSelectedRange

        Dim objUndoInf As clsUndInf
        Dim pntCur As Point
        Dim objCelRUndo As DGViewEx.clsCelRange
        With objCelR
            objCelRUndo = New DGViewEx.clsCelRange
            objCelRUndo.SetRange(objCelR)
            objCelRUndo.SwapPos()
            If objCelRUndo.IsNull(DGViewEx.POS.X0) = False Then
                'セル範囲が選択されていた時
                pntCur = objCelRUndo.X0
            Else
                pntCur = dgvMain.GetCurCursolPos
            End If
            objCelRUndo = Nothing
        End With
        If Not (mdlgt_IsRowEditCallBack Is Nothing) Then
            Dim blnRowEdit As Boolean
            blnRowEdit = mdlgt_IsRowEditCallBack.Invoke(pntCur.Y, blnAdd)
            If blnRowEdit = False Then
                GoTo nothingToDo
            End If
        End If

        If dgvMain.VRowCount = 0 And blnAdd = False Then
            GoTo nothingToDo
        End If

        Dim nRowFirst As Boolean
        If dgvMain.VRowCount = 0 Then
            nRowFirst = True
        Else
            nRowFirst = False
        End If

        mblnCellChanged = True

        Dim nCnt As Integer
        If (nRowNum = -1) Then
            nCnt = objCelR.GetYLength
            If nRowFirst = True Or nCnt = 0 Then
                nCnt = 1
            End If
        Else
            nCnt = nRowNum

        End If


        objUndoInf = CreateUndoBuf()
        With objUndoInf
            .SelecetedCells = objCelR
            If blnAdd = True Then
                .SavePre_RowAdd(pntCur.Y, nCnt)
            Else
                .SavePre_RowDel(pntCur.Y, nCnt)
            End If
        End With
        objUndoInf = Nothing
        If blnAdd = True Then
            RowAddNum(pntCur.Y, nCnt)
        Else
            RowDelNum(pntCur.Y, nCnt)
        End If

        ' After an insert on an empty grid the selection becomes the first valid cell. For a range
        ' the rows went in above it, so its lower end grows by nCnt to cover new and old rows:
        ' rows 3..5 with 3 rows added become 3..8. After a delete the cursor stays on the same
        ' row, limited to the new last row, or the selection is cleared when no rows remain.
        Dim objCelR0 As DGViewEx.clsCelRange = Nothing
        If blnAdd = True Then
            If nRowFirst = True Then
                objCelR0 = New DGViewEx.clsCelRange
                objCelR0.SetRange(dgvMain.GetAbsValidRange)
                objCelR0.SetNull(DGViewEx.POS.X1)
                objCelR.X0 = objCelR0.X0
                objCelR.SetNull(DGViewEx.POS.X1)
            ElseIf objCelR.IsRange = True Then
                If objCelR.X0.Y < objCelR.X1.Y Then
                    objCelR.X1.Y += nCnt
                Else
                    objCelR.X0.Y += nCnt
                End If
            ElseIf objCelR.IsPoint Then

            End If
        Else
            objCelR0 = New DGViewEx.clsCelRange
            If dgvMain.VRowCount = 0 Then
                objCelR.SetNull()
                objCelR0.SetNull()
            Else
                pntCur.Y = Math.Min(pntCur.Y, dgvMain.VRowCount - 1)
                objCelR.X0 = pntCur
                objCelR.SetNull(DGViewEx.POS.X1)
                objCelR0.X0 = pntCur
                objCelR0.SetNull(DGViewEx.POS.X1)
            End If
        End If

        dgvMain.SetSelectedRange(objCelR, objCelR0)
        objCelR0 = Nothing
        If Not (mdlgt_RowCntChangedCallBack Is Nothing) Then
            mdlgt_RowCntChangedCallBack.Invoke()
        End If

' Every path, a veto included, re-enables and focuses the grid and restores the painting flag
' saved at the start.
nothingToDo:
        dgvMain.Enabled = True
        dgvMain.Focus()
        mblnAutoRefresh = blnAutoRefresh
        dgvMain.Refresh()

        objCelR = Nothing

    End Sub


    Private Sub mnuEditUndo_Click()
        Undo()
    End Sub

    Private Sub mnuEditRedo_Click()
        Redo()
    End Sub

#End Region


#Region "Eventhandler"

    Private Sub tsmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditCopy_click()
    End Sub

    Private Sub tsmPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditPaste_Click()
    End Sub

    Private Sub tsmCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditCut_click()
    End Sub

    Private Sub tsmClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditClear_click()
    End Sub

    Private Sub tsmRowAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditRowAdd_Click()
    End Sub

    Private Sub tsmRowDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuEditRowDelete_Click()
    End Sub

    '-----------------------------------------------------
    '  User_Resize
    '-----------------------------------------------------
    Private Sub usrFlg_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        With dgvMain
            .Height = Me.Height
            .VWidth = Me.Width
            .Top = 0
            .Left = 0
        End With
    End Sub

    ''' <summary>
    ''' Stores the edit unless Enter or Escape already dealt with it, hides the editor and closes
    ''' the host list.
    ''' </summary>
    Private Sub txtfocus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFocus.Leave
        Dim blnUpdate As Boolean = True

        If mtxtFcsPreserveData Then
            blnUpdate = False
            mtxtFcsPreserveData = False
        End If

        LosttxtFocus(blnUpdate)
        mstrInpList_CoreStr = Nothing
        CallInpListStatusChanged(Nothing, -1, True)

    End Sub

    ''' <summary>
    ''' Runs after every change to the editor's text. A leading or trailing Tab is cut, or the first
    ''' CrLf removed, and setting Text raises this handler again. Otherwise, after a typed key with
    ''' the caret at the end and the text no shorter than before, the text is completed from the
    ''' column's candidates.
    ''' </summary>
    Private Sub txtfocus_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFocus.TextChanged
        Dim nPos As Integer
        Dim strSrc As String
        Dim strCoreNew As String
        Dim strWord As String

        strSrc = txtFocus.Text
        nPos = InStr(strSrc, vbTab, CompareMethod.Binary)
        If nPos <> 0 Then
            strCoreNew = Microsoft.VisualBasic.Left(strSrc, 1)
            If strCoreNew = vbTab Then
                strSrc = Microsoft.VisualBasic.Right(strSrc, Len(strSrc) - 1)
            End If

            strCoreNew = Microsoft.VisualBasic.Right(strSrc, 1)
            If strCoreNew = vbTab Then
                strSrc = Microsoft.VisualBasic.Left(strSrc, Len(strSrc) - 1)
            End If

            txtFocus.Text = strSrc
            Exit Sub
        End If

        nPos = InStr(strSrc, vbCrLf, CompareMethod.Binary)
        If nPos <> 0 Then
            strCoreNew = Microsoft.VisualBasic.Left(strSrc, nPos - 1)
            strCoreNew = strCoreNew & Mid(strSrc, nPos + 2)
            txtFocus.Text = strCoreNew
            Exit Sub
        End If

        If mKeyPress = True Then
            Dim nStrCnt As Integer
            Dim strCoreText As String
            Dim nWordIndex As Integer

            strCoreText = txtFocus.Text
            nStrCnt = Len(strCoreText)
            ' Deleting (shorter text), typing before the end or an empty box skips completion and
            ' only updates miStrCnt.
            If (txtFocus.SelectionStart <> nStrCnt) Or nStrCnt = 0 Or nStrCnt < miStrCnt Then
                miStrCnt = nStrCnt
                Exit Sub
            End If

            If Me.InputSW(mpntCur.X) = 1 Then
                nWordIndex = FindInputStr(mpntCur.X, strCoreText, False)
                If nWordIndex <> -1 Then
                    With txtFocus
                        mKeyPress = False
                        ' The rest of the first candidate that starts with the typed text is
                        ' appended and selected, so further typing replaces it. Example: typed ab
                        ' and candidate abcde append cde and select positions 2 to 4. mKeyPress
                        ' was cleared above so the TextChanged raised by setting Text does not
                        ' complete again.
                        strWord = Mid(msInput(nWordIndex), nStrCnt + 1, msInput(nWordIndex).Length - nStrCnt + 1)
                        .Text = .Text & strWord

                        .SelectionStart = nStrCnt
                        .SelectionLength = strWord.Length

                        nWordIndex = nWordIndex - mInputIndex(mpntCur.X, 0) + 1
                        ' A new key string sends CoreStrChanged with the 1-based position and is
                        ' remembered; the same key string only moves the list selection.
                        If Not (mstrInpList_CoreStr IsNot Nothing AndAlso strCoreText = mstrInpList_CoreStr) Then
                            If mdlgt_InpLCoreStrChanged_CallBack Is Nothing = False Then mdlgt_InpLCoreStrChanged_CallBack.Invoke(strCoreText, mpntCur.X, nWordIndex, False)
                            mstrInpList_CoreStr = strCoreText
                            mnInpList_CurCol = mpntCur.X
                        Else
                            If mdlgt_InpLSelected_CallBack Is Nothing = False Then mdlgt_InpLSelected_CallBack.Invoke(nWordIndex)
                        End If

                    End With
                End If
            End If
            mKeyPress = False
        End If
        miStrCnt = Microsoft.VisualBasic.Len(txtFocus.Text)
        SettxtFocusColor()
    End Sub

    Private Sub txtfocus_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFocus.Enter
        menmCurFocus = enmFOCUS.GOT_TXTFOCUS
        Call show_r_menu(mobjInD, CNSCLICK_ALEFT)
    End Sub

    ''' <summary>
    ''' F2 in the editor acts as Enter through txtfocus_KeyPress. Up and Down step through the
    ''' column's sorted candidates: the current entry is found by an exact match on the whole text,
    ''' or else by a prefix match on the typed part, the text without its completed selected tail.
    ''' The next or previous entry is used only inside the column slice and only while it still
    ''' starts with the typed part; an empty box starts at the first candidate.
    ''' </summary>
    Private Sub txtfocus_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFocus.KeyDown
        '内部成分
        Dim intNextIndex As Integer
        Dim strCoreText, strNow As String
        Dim intStartPos As Integer
        Dim nWordIndex As Integer
        Dim txtFcs As TextBox

        mShift = e.Shift
        mCtrlKeyDown = e.Control
        menmCurFocus = enmFOCUS.GOT_TXTFOCUS

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F2
                intNextIndex = 13 '. chr13
                Call txtfocus_KeyPress(txtFocus, New System.Windows.Forms.KeyPressEventArgs(Microsoft.VisualBasic.Chr(intNextIndex)))
                e.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Up
                If Me.InputSW(mpntCur.X) = 1 Then
                    strCoreText = txtFocus.Text
                    intStartPos = txtFocus.SelectionStart
                    nWordIndex = -1

                    If Microsoft.VisualBasic.Len(strCoreText) > 0 Then
                        txtFcs = txtFocus

                        strNow = strCoreText
                        If txtFcs.SelectionLength > 0 Then
                            If Microsoft.VisualBasic.Right(strCoreText, txtFcs.SelectionLength) = txtFcs.SelectedText Then
                                strNow = Microsoft.VisualBasic.Left(strNow, txtFcs.SelectionStart)
                            End If
                        End If
                        txtFcs = Nothing

                        nWordIndex = FindInputStr(mpntCur.X, strCoreText, True)
                        If nWordIndex = -1 Then
                            nWordIndex = FindInputStr(mpntCur.X, strNow, False)
                        End If

                        If nWordIndex <> -1 Then
                            Select Case e.KeyCode
                                Case System.Windows.Forms.Keys.Down
                                    nWordIndex = nWordIndex + 1
                                Case System.Windows.Forms.Keys.Up
                                    nWordIndex = nWordIndex - 1
                            End Select

                            If nWordIndex < mInputIndex(mpntCur.X, 0) Or nWordIndex > mInputIndex(mpntCur.X, 1) Then
                                nWordIndex = -1
                            ElseIf (strNow = Microsoft.VisualBasic.Left(msInput(nWordIndex), Microsoft.VisualBasic.Len(strNow)) = False) Then
                                nWordIndex = -1
                            End If
                        End If
                    Else
                        strNow = ""
                        nWordIndex = mInputIndex(mpntCur.X, 0)
                    End If

                    ' The chosen candidate replaces the text, and everything after the original
                    ' caret is selected. Example: caret at 2 and next candidate abxy show abxy
                    ' with xy selected.
                    If nWordIndex <> -1 Then
                        mKeyPress = False
                        txtFocus.Text = msInput(nWordIndex)
                        txtFocus.SelectionStart = intStartPos
                        txtFocus.SelectionLength = Microsoft.VisualBasic.Len(msInput(nWordIndex)) - intStartPos
                        nWordIndex = nWordIndex - mInputIndex(mpntCur.X, 0) + 1

                        If Not (mstrInpList_CoreStr IsNot Nothing AndAlso strNow = mstrInpList_CoreStr) Then
                            '条件となる文字列が変わっている時
                            If mdlgt_InpLCoreStrChanged_CallBack Is Nothing = False Then _
                                mdlgt_InpLCoreStrChanged_CallBack.Invoke(strNow, mpntCur.X, nWordIndex, False)

                            mstrInpList_CoreStr = strNow
                            mnInpList_CurCol = mpntCur.X
                        Else
                            If mdlgt_InpLSelected_CallBack Is Nothing = False Then _
                                mdlgt_InpLSelected_CallBack.Invoke(nWordIndex)
                        End If
                    End If
                End If
                ' Up and Down are always marked handled here, so they never move the caret, even
                ' on a column without candidates.
                e.Handled = True
                miStrCnt = Microsoft.VisualBasic.Len(txtFocus.Text)
        End Select
        SettxtFocusColor()
    End Sub

    '-----------------------------------------------------
    '  txtfocus.KeyPress
    '-----------------------------------------------------
    Private Sub txtfocus_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFocus.KeyPress
        ' Enter stores the text and Escape discards it; both close the editor and list and return
        ' focus to the grid at the edited cell. mtxtFcsPreserveData is set before focusing the
        ' grid so the Leave that follows does not store a second time. Every key sets mKeyPress so
        ' the next TextChanged may complete.
        Dim blnUpdateData As Boolean

        Select Case e.KeyChar
            Case ControlChars.Cr, ChrW(27)
                txtFocus.SelectionLength = 0
                txtFocus.SelectionStart = 0

                Select Case e.KeyChar
                    Case ControlChars.Cr
                        mtxtFcsPreserveData = False
                        blnUpdateData = True
                    Case ChrW(27)
                        mtxtFcsPreserveData = True
                        blnUpdateData = False
                End Select

                LosttxtFocus(blnUpdateData)
                CallInpListStatusChanged(Nothing, -1, True)

                menmCurFocus = enmFOCUS.GOT_DGVMAIN
                Call show_r_menu(mobjInD, CNSCLICK_ALEFT)

                ' CurrentCell needs the grid's row index, so the absolute row goes through
                ' GetRerRowNum.
                dgvMain.CurrentCell = dgvMain(mpntCur.X, dgvMain.GetRerRowNum(mpntCur.Y))

                e.Handled = True

                mtxtFcsPreserveData = True
                dgvMain.Focus()
        End Select
        mKeyPress = True
        SettxtFocusColor()


    End Sub
    '-----------------------------------------------------
    '  KeyUp
    '-----------------------------------------------------
    Private Sub txtfocus_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFocus.KeyUp
        mShift = e.Shift
        mCtrlKeyDown = e.Control
    End Sub
    '-----------------------------------------------------
    '  MouseClick
    '-----------------------------------------------------
    Private Sub txtfocus_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtFocus.MouseDown
        menmCurFocus = enmFOCUS.GOT_TXTFOCUS
    End Sub

    ''' <summary>
    ''' Opens the editor on the cursor cell; a negative column index from the first selected cell
    ''' stops it.
    ''' </summary>
    Private Sub dgvMain_CellDoubleClick( _
                            ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs _
        ) Handles dgvMain.CellDoubleClick
        Dim nCol As Integer

        nCol = dgvMain.SelectedCells.Item(0).ColumnIndex
        If nCol < 0 Then Exit Sub
        mpntCur.X = nCol
        mpntCur = dgvMain.GetCurCursolPos
        MaketxtFocus(enmIMEMODE.IME_AUTO)
        InpList_ProcessListUpdateAftermaketxtFocus()
    End Sub

    Private Sub dgvMain_CellPainting( _
                            ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs _
        ) Handles dgvMain.CellPainting
        ' While Redraw is False, painting of every cell is skipped.
        If mblnAutoRefresh = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Supplies values in virtual mode: the grid row index goes through GetAbsRowNum to read
    ''' marCellDatas. Rows the host reports as not loaded show (NoLoaded). Nothing and DBNull are
    ''' shown as an empty string, and other values go to the grid as stored, where the column's cell
    ''' style formats them.
    ''' </summary>
    Private Sub dgvMain_CellValueNeeded( _
                            ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs _
        ) Handles dgvMain.CellValueNeeded
        Dim rowCur As ArrayList
        Dim nRowAbs As Integer
        Dim objData As Object
        Dim blnIsEmpty As Boolean

        If e.RowIndex >= marCellDatas.Count Then Exit Sub

        If Not (mdlgt_IsDataLoadedCallBack Is Nothing) Then
            Dim blnIsLoaded As Boolean

            blnIsLoaded = mdlgt_IsDataLoadedCallBack.Invoke(dgvMain.GetAbsRowNum(e.RowIndex))
            If blnIsLoaded = False Then
                e.Value = "(NoLoaded)"
                Exit Sub
            End If
        End If
        nRowAbs = dgvMain.GetAbsRowNum(e.RowIndex)
        rowCur = marCellDatas(nRowAbs)
        objData = rowCur.Item(e.ColumnIndex)

        blnIsEmpty = False
        If objData Is Nothing = False Then
            Dim typeCur As Type
            typeCur = objData.GetType()

            If Type.GetTypeCode(typeCur) = TypeCode.Int32 Or Type.GetTypeCode(typeCur) = TypeCode.Int64 Then
                If CLng(objData) = 0 Then
                    blnIsEmpty = True
                End If
            End If
        End If

        If ((objData Is DBNull.Value OrElse objData Is Nothing) And blnIsEmpty = False) Then
            objData = ""
        End If
        e.Value = objData
    End Sub

    Private Sub dgvMain_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
        ) Handles dgvMain.Click
        menmCurFocus = enmFOCUS.GOT_DGVMAIN
    End Sub

    ''' <summary>
    ''' Forwards width changes to the host callback when one is set.
    ''' </summary>
    Private Sub dgvMain_ColumnWidthChanged( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs _
        ) Handles dgvMain.ColumnWidthChanged

        If (mdlgt_dgvMain_col Is Nothing) = False Then
            mdlgt_dgvMain_col.Invoke(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Hands IME control to the focused control while the grid has focus, and records the grid as
    ''' focused.
    ''' </summary>
    Private Sub dgvMain_Enter( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs _
        ) Handles dgvMain.Enter

        Me.ImeMode = Windows.Forms.ImeMode.NoControl

        menmCurFocus = enmFOCUS.GOT_DGVMAIN

    End Sub

    ''' <summary>
    ''' Ctrl+A, Ctrl+Z and Ctrl+Y are swallowed here. Delete and Backspace clear the selection, Tab
    ''' goes to ProcessTabKey with the Shift state and stays unhandled, and the Apps key opens the
    ''' context menu. F2 and ProcessKey, the key code sent while an IME composes, open the editor if
    ''' it is not already in use, with IME on for ProcessKey, which is then passed to the editor's
    ''' KeyDown. Letters and digits open it with IME off.
    ''' </summary>
    Private Sub dgvMain_KeyDown( _
                    ByVal sender As Object, _
                    ByVal eventArgs As System.Windows.Forms.KeyEventArgs _
        ) Handles dgvMain.KeyDown
        mShift = eventArgs.Shift
        mCtrlKeyDown = eventArgs.Control
        menmCurFocus = enmFOCUS.GOT_DGVMAIN

        If dgvMain.SelectedCells.Count <= 0 Then Exit Sub

        If mCtrlKeyDown = True Then
            Select Case eventArgs.KeyCode
                Case System.Windows.Forms.Keys.A, System.Windows.Forms.Keys.Z, System.Windows.Forms.Keys.Y
                    eventArgs.Handled = True
                    Exit Sub
            End Select
        End If
        mpntCur = dgvMain.GetCurCursolPos

        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.Delete
                Call ClearData()
                eventArgs.Handled = True
                dgvMain.Refresh()
            Case System.Windows.Forms.Keys.Tab
                ProcessTabKey(mShift)
                eventArgs.Handled = False

            Case System.Windows.Forms.Keys.Apps
                Call show_r_menu(mobjInD, CNSCLICK_ARIGHT)
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.ProcessKey
                'キー入力でtextFocusがフォーカスを得る時、得ないときがある
                If menmCurFocus <> enmFOCUS.GOT_TXTFOCUS Then
                    Dim imeOn As enmIMEMODE = enmIMEMODE.IME_AUTO
                    If eventArgs.KeyCode = Keys.ProcessKey Then
                        imeOn = enmIMEMODE.IME_ON
                    End If
                    Me.MaketxtFocus(imeOn)
                    InpList_ProcessListUpdateAftermaketxtFocus()

                    If (eventArgs.KeyCode <> System.Windows.Forms.Keys.F2) Then
                        txtfocus_KeyDown(sender, eventArgs)
                        eventArgs.Handled = True
                    End If

                End If

            Case _
                System.Windows.Forms.Keys.A To System.Windows.Forms.Keys.Z, _
               System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9, _
               System.Windows.Forms.Keys.NumPad0 To System.Windows.Forms.Keys.NumPad9
                Me.MaketxtFocus(enmIMEMODE.IME_OFF)
                InpList_ProcessListUpdateAftermaketxtFocus()
        End Select

    End Sub

    ''' <summary>
    ''' Character codes 1, 26 and 25 (Ctrl+A, Ctrl+Z, Ctrl+Y) are dropped while Ctrl is down, and
    ''' Backspace is marked handled. For other characters the editor opens; since MaketxtFocus
    ''' selects all of the cell's text, assigning the typed character to SelectedText replaces the
    ''' old content with it. Space, q, Enter, Escape and Backspace open the editor without being
    ''' inserted.
    ''' </summary>
    Private Sub dgvMain_KeyPress( _
                    ByVal sender As Object, _
                    ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs _
        ) Handles dgvMain.KeyPress
        '内部成分
        Dim intNextIndex As Integer

        With dgvMain

            If .SelectedCells.Count <= 0 Then Exit Sub

            mpntCur = dgvMain.GetCurCursolPos
        End With

        menmCurFocus = enmFOCUS.GOT_DGVMAIN
        If mCtrlKeyDown = True Then
            Select Case Microsoft.VisualBasic.Asc(EventArgs.KeyChar)
                Case 1, 26, 25
                    EventArgs.Handled = True
                    Exit Sub
            End Select
        End If

        intNextIndex = Microsoft.VisualBasic.Asc(EventArgs.KeyChar)

        Select Case intNextIndex
            Case 8 'vbKeyBack
                EventArgs.Handled = True
            Case Else
                Select Case EventArgs.KeyChar
                    Case "C"c
                        mnuEditCopy_click()
                    Case "V"c
                        mnuEditPaste_Click()
                    Case "X"c
                        mnuEditCut_click()
                    Case "Z"c
                        mnuEditUndo_Click()
                    Case "Y"c
                        mnuEditRedo_Click()
                    Case ControlChars.Back
                        Exit Sub
                    Case Else
                        MaketxtFocus(enmIMEMODE.IME_AUTO)
                        InpList_ProcessListUpdateAftermaketxtFocus()

                        Select Case EventArgs.KeyChar
                            Case " "c, "q"c, ControlChars.Cr, ChrW(27), "q"c, ControlChars.Back
                                EventArgs.Handled = True
                            Case Else
                                txtFocus.SelectedText = EventArgs.KeyChar.ToString()
                        End Select
                End Select
        End Select

    End Sub

    Private Sub dgvMain_KeyUp( _
                    ByVal sender As Object, _
                    ByVal EventArgs As System.Windows.Forms.KeyEventArgs _
        ) Handles dgvMain.KeyUp
        mShift = EventArgs.Shift
        mCtrlKeyDown = EventArgs.Control
        menmCurFocus = enmFOCUS.GOT_DGVMAIN
    End Sub

    Private Sub dgvMain_MouseDown( _
                    ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.MouseEventArgs _
        ) Handles dgvMain.MouseDown
        menmCurFocus = enmFOCUS.GOT_DGVMAIN

    End Sub

    '-----------------------------------------------------
    '  TabKey Preview
    '-----------------------------------------------------
    Private Sub txtfocus_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtFocus.PreviewKeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Tab
                LosttxtFocus(True, True)
                TabMove()
                mpntCur = dgvMain.GetCurCursolPos()
                MaketxtFocus(enmIMEMODE.IME_AUTO)
                InpList_ProcessListUpdateAftermaketxtFocus()
                e.IsInputKey = True
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' A scroll while editing discards the edit and closes the list; scrolling caused by
    ''' MaketxtFocus itself is excluded through mblnScrollEventDisable.
    ''' </summary>
    Private Sub dgvMain_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvMain.Scroll

        If txtFocus.Visible And mblnScrollEventDisable = False Then
            LosttxtFocus(False)
            mstrInpList_CoreStr = Nothing
            CallInpListStatusChanged(Nothing, -1, True)
        End If
    End Sub

    Private Sub usrFlg_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        dgvMain.Refresh()
    End Sub


#End Region

    ''' <summary>
    ''' Select-all goes through SelAll with the bridge object.
    ''' </summary>
    Private Sub tsmSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelAll.Click
        SelAll(mobjInD)
    End Sub

    ''' <summary>
    ''' Removing a child control drops the bridge object.
    ''' </summary>
    Private Sub usrFlg_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlRemoved

        mobjInD = Nothing

    End Sub

#Region "Private method"
    '***************************************************************************
    '* Name : LosttxtFocus
    '* Function: Focus lost Event's Sub
    '* Input : blnUpdate : mark for update cell obj
    '*         blnNextExec : keep the text box shown
    '* Date Created: 2005/10/16
    '***************************************************************************
    Private Sub LosttxtFocus(Optional ByVal blnUpdate As Boolean = True, Optional ByVal blnNextExec As Boolean = False)
        ' Finishes an edit. With blnUpdate and a valid cell the text is converted by column type:
        ' unparsable text leaves the cell alone, an empty box clears a non-empty cell to Nothing,
        ' and an equal value is no change. Converting a Nothing old value gives the type's
        ' default, so typing 0 into an empty numeric cell changes nothing. A change is written
        ' with a CELLSET undo entry and the cell repainted.
        Dim rowCur As ArrayList
        Dim blnUpdated As Boolean
        If (mpntCur.Y >= 0 And mpntCur.X >= 0) = True Then
            If blnUpdate = True Then
                Dim strData As String
                Dim nRow As Integer
                Dim objOld As Object
                Dim objNew As Object

                strData = txtFocus.Text
                blnUpdated = False
                nRow = mpntCur.Y
                rowCur = marCellDatas.Item(nRow)
                objOld = rowCur.Item(mpntCur.X)
                objNew = Nothing
                If Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.BYTES Then
                    Dim bytNew As Byte
                    If Byte.TryParse(strData, bytNew) = True Then
                        Dim bytOld As Byte
                        bytOld = CByte(objOld)
                        If bytOld <> bytNew Then
                            objNew = bytNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.CURRENCY Then
                    Dim curNew As Decimal
                    If Decimal.TryParse(strData, curNew) = True Then
                        Dim curOld As Decimal
                        curOld = Convert.ToDecimal(objOld)
                        If curOld <> curNew Then
                            objNew = curNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.CHARS Then
                    ' Char.TryParse accepts exactly one character.
                    Dim Char1Byte As Char
                    If Char.TryParse(strData, Char1Byte) = True Then
                        If CType(objOld, Char) <> Char1Byte Then
                            objNew = Char1Byte
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.LONGCHAR Then
                    '未対応
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.BYTES Then
                    Dim byteNum As Byte
                    If Byte.TryParse(strData, byteNum) = True Then
                        If CType(objOld, Byte) <> byteNum Then
                            objNew = byteNum
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.GUID Then
                    Dim blnSet As Boolean
                    Dim objNewGuid As Guid
                    Dim objOldGuid As Guid
                    blnSet = False
                    ' A text that does not parse as a Guid, or an old value that cannot be cast to
                    ' Guid, lands in the Catch and is then treated like unparsable text.
                    Try
                        objNewGuid = New Guid(strData)
                        objOldGuid = CType(objOld, Guid)
                        blnSet = True
                    Catch x As Exception
                        x = Nothing
                        objNewGuid = System.Guid.Empty
                    End Try
                    If blnSet Then
                        If objOldGuid <> objNewGuid Then
                            objNew = objNewGuid
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.DBL Then
                    Dim dblNew As Double
                    If Double.TryParse(strData, dblNew) = True Then
                        Dim dblOld As Double
                        dblOld = CDbl(objOld)
                        If dblOld <> dblNew Then
                            objNew = dblNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.REAL Then
                    Dim fltNew As Single
                    If Single.TryParse(strData, fltNew) = True Then
                        Dim fltOld As Single
                        fltOld = CSng(objOld)
                        If fltOld <> fltNew Then
                            objNew = fltNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.BIT Then
                    Dim blnSet As Boolean
                    Dim blnNew As Boolean
                    Dim blnOld As Boolean

                    blnSet = False
                    ' Boolean.TryParse takes True and False in any letter case; yes and no are
                    ' also accepted after ToLower.
                    If Boolean.TryParse(strData, blnNew) = True Then
                        blnSet = True
                    ElseIf (strData.ToLower() = "yes") Then
                        blnSet = True
                        blnNew = True
                    ElseIf (strData.ToLower() = "no") Then
                        blnSet = True
                        blnNew = False
                    End If
                    If blnSet Then
                        blnOld = CType(objOld, Boolean)
                        If blnOld <> blnNew Then
                            objNew = blnNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.DATETIME Then
                    Dim dteNew As Date
                    If Date.TryParse(strData, dteNew) = True Then
                        Dim dteOld As Date
                        dteOld = CType(objOld, Date)
                        If dteOld <> dteNew Then
                            objNew = dteNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf Me.menmColInputType(mpntCur.X) = enmCOL_TYPE.SMALLINT Then
                    Dim siNew As Short
                    If Short.TryParse(strData, siNew) = True Then
                        Dim siOld As Short
                        siOld = CType(objOld, Short)
                        If siOld <> siNew Then
                            objNew = siNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                ElseIf IsEnmLngSet(Me.menmColInputType(mpntCur.X)) Then
                    Dim blnRange As Boolean = False

                    Dim lngNew As Integer
                    ' Parsed as Integer, then IsLngInType checks the value against the column
                    ' type; only values passing both are compared with the old one.
                    If Integer.TryParse(strData, lngNew) = True Then
                        blnRange = IsLngInType(lngNew, Me.menmColInputType(mpntCur.X))
                    End If

                    If blnRange Then
                        Dim lngOld As Long
                        lngOld = CType(objOld, Long)
                        If lngOld <> lngNew Then
                            objNew = lngNew
                            blnUpdated = True
                        End If
                    ElseIf strData = "" Then
                        If Not (objOld Is Nothing) Then
                            objNew = Nothing
                            blnUpdated = True
                        End If
                    End If
                Else
                    ' Every other type, INT and INT_YEAR included, compares and stores the raw
                    ' string; CStr of Nothing is an empty string, so an empty box on an empty cell
                    ' is no change.
                    If CStr(objOld) <> strData Then
                        objNew = strData
                        blnUpdated = True
                    End If
                End If


                ' The undo entry is created and the old value snapshotted before the row list is
                ' written, then the new value is saved for Redo; InvalidateCell takes the grid's
                ' row index, hence GetRerRowNum.
                If blnUpdated Then
                    Dim objUndoInf As clsUndInf
                    objUndoInf = CreateUndoBuf()

                    '変更されたカーソル位置を報告
                    With objUndoInf
                        .SelecetedCells = dgvMain.GetSelectedRange()
                        .SavePre_CellSet(mpntCur)
                    End With
                    mblnCellChanged = True
                    rowCur(mpntCur.X) = objNew
                    objUndoInf.SavePost_CellSet(objNew)
                    dgvMain.InvalidateCell(mpntCur.X, dgvMain.GetRerRowNum(mpntCur.Y))

                End If
            End If
        End If
        ' With blnNextExec the box stays visible for the Tab move; otherwise it is parked at
        ' -2000, -2000 and hidden.
        If (blnNextExec = False) Then
            txtFocus.Top = -2000
            txtFocus.Left = -2000
            txtFocus.Visible = False
        End If

    End Sub
    '***************************************************************************
    '* Name : MaketxtFocus
    '* Function: Show the text box over the current cell for editing
    '* Input : mpntCur : newpostion
    '* Date Created: 2006/05/10
    '***************************************************************************
    Private Sub MaketxtFocus(Optional ByVal enmIME_ifStr As enmIMEMODE = enmIMEMODE.IME_AUTO)
        ' Opens the editor over the cell in mpntCur; nothing happens while column headers are
        ' hidden. When the cell's row or column is not displayed, the cell is selected as a single
        ' cell first, with Scroll handling switched off meanwhile. The box gets the cell's text
        ' fully selected and the cell's rectangle, with the header height as fallback height and a
        ' minimum width of 32, then its IME mode and colour.
        With dgvMain
            If Not .ColumnHeadersVisible Then Exit Sub
        End With
        mblnScrollEventDisable = True
        Dim pntBuf As Point
        'For Focus Scroll
        pntBuf = mpntCur
        pntBuf.Y = dgvMain.GetRerRowNum(pntBuf.Y)
        Dim blnAllCellSelected As Boolean
        blnAllCellSelected = False
        If dgvMain.IsRowDisplayed(pntBuf.Y) Then
            If Not dgvMain.IsColDisplayed(pntBuf.X) Then
                blnAllCellSelected = True
            End If
        Else
            blnAllCellSelected = True
        End If

        If blnAllCellSelected Then
            Dim objCelR As New DGViewEx.clsCelRange
            objCelR.X0 = mpntCur
            objCelR.SetNull(DGViewEx.POS.X1)
            dgvMain.SetSelectedRange(objCelR, Nothing)
        End If

        With txtFocus
            Dim i As Integer
            Dim objText As Object

            objText = Me.FieldObj(mpntCur.Y, mpntCur.X)
            If objText Is Nothing Then objText = "" Else objText = objText.ToString

            .Text = objText.ToString
            '全てを選択
            .SelectionStart = 0
            .SelectionLength = Microsoft.VisualBasic.Len(.Text)

            Dim rRect As Rectangle = dgvMain.GetCellDisplayRectangle(pntBuf.X, pntBuf.Y, False)

            Dim rSetVal As Rectangle = dgvMain.GetCellDisplayRectangle(pntBuf.X, pntBuf.Y, False)
            i = rSetVal.Height
            If (i <= 0) Then i = dgvMain.ColumnHeadersHeight
            .Height = i
            rSetVal = dgvMain.GetCellDisplayRectangle(pntBuf.X, pntBuf.Y, False)
            i = rSetVal.Width
            If (i < 32) Then i = 32
            .Width = i

            .Top = rRect.Top
            .Left = rRect.Left
            .Visible = True

            'input control ImeMode.
            If (Me.IsEnmStrSet(menmColInputType(mpntCur.X)) = False) Or _
                   (Me.IsEnmStrSet_noIme(menmColInputType(mpntCur.X))) Then
                ' Reached for every non-TEXT type and for TEXT_IMENG. Only TEXT reaches the Else
                ' branch, where IME_OFF and IME_ON set the mode and IME_AUTO keeps the box's
                ' current mode unless it is NoControl or Disable, which become On.
                .ImeMode = Windows.Forms.ImeMode.Disable
            Else
                Dim enm_nextIme As System.Windows.Forms.ImeMode
                Select Case enmIME_ifStr
                    Case enmIMEMODE.IME_OFF
                        enm_nextIme = Windows.Forms.ImeMode.Off
                    Case enmIMEMODE.IME_ON
                        enm_nextIme = Windows.Forms.ImeMode.On
                    Case enmIMEMODE.IME_AUTO
                        Select Case .ImeMode
                            Case Windows.Forms.ImeMode.NoControl, Windows.Forms.ImeMode.Disable
                                enm_nextIme = Windows.Forms.ImeMode.On
                            Case Else
                                enm_nextIme = .ImeMode
                        End Select
                End Select
                .ImeMode = enm_nextIme
            End If
            SettxtFocusColor()

            ' Focus moves to the box only when focus is recorded as being somewhere else.
            If menmCurFocus <> enmFOCUS.GOT_TXTFOCUS Then .Focus()

        End With
        mblnScrollEventDisable = False

    End Sub
    '***************************************************************************
    '* Name : tsmPopup_PopupMenu
    '* Function: Display the object menu
    '* Date Created: 2005/10/25
    '* Caller: Call from show_r_menu()
    '***************************************************************************
    Private Sub tsmPopup_PopupMenu()
        ' Shows the context menu at the grid's bottom-right corner, given in the active control's
        ' coordinates.
        Dim pnt As Point
        With dgvMain
            pnt.X = .Width
            pnt.Y = .Height
        End With
        With cmsPopup
            .Show(Me.ActiveControl, pnt)
        End With
    End Sub
    '***************************************************************************
    '* Name : show_r_menu
    '* Function: Display RightClick menu
    '* Input : objInD : object interface
    '*         Button : mouse button flags
    '* Date Created: 2005/10/25
    '* Caller: txtFocus's KeyPress & Enter and dgvMain's KeyDown
    '***************************************************************************
    Private Sub show_r_menu(ByRef objInD As clsInBridge, ByVal Button As Short)
        ' Only the right-button flag, tested with And against CNSCLICK_ARIGHT, opens the menu;
        ' calls with CNSCLICK_ALEFT show nothing.
        Select Case menmCurFocus
            Case enmFOCUS.GOT_FORM
            Case enmFOCUS.GOT_TXTFOCUS
            Case enmFOCUS.GOT_DGVMAIN
        End Select


        If Button And CNSCLICK_ARIGHT Then
            tsmPopup_PopupMenu()
        End If
    End Sub

    '***************************************************************************
    '* Name : TabMove
    '* Function: Move for Tab & ShiftTab process
    '* Input : mShift : check SHift is existed
    '* Date Created: 2006/05/07
    '* Caller: txtFocus's PreviewKeyDown
    '***************************************************************************
    Private Sub TabMove()
        ' Moves the cursor with MoveCellByTab using the saved Shift and Ctrl states, then reads
        ' the new position into mpntCur with its row passed through GetRerRowNum.
        dgvMain.MoveCellByTab(mShift, mCtrlKeyDown)
        mpntCur = dgvMain.GetCurCursolPos
        mpntCur.Y = dgvMain.GetRerRowNum(mpntCur.Y)
    End Sub

#End Region

End Class
