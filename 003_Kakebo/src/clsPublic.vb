''' <summary>
''' Holds application-wide settings and shared helpers: file paths, the database version chosen from
''' an INI key, a registry of open forms, menu item slots and the list of table section names. The
''' nested clsTableInf describes one table definition whose column array keeps a placeholder at
''' index 0, so real columns start at 1. DBVer returns DBVER_UNKNOWN until SetDBVer runs.
''' TableNumber and TableSectionName share one section-name array, so its size must be set through
''' TableNumber before names are stored.
''' </summary>
Friend Class clsPublic

    Public Enum enmctlType
        FormIs
        TextBoxIs
        DataGridIs
    End Enum

    ''' <summary>
    ''' Describes one table definition: names, screen position, column definitions and the drawing
    ''' and form objects tied to it.
    ''' </summary>
    Friend Class clsTableInf
        Public strName As String = ""
        Public strNameJP As String = ""
        Public pntPos As Point
        Public typCols() As typRecordDataType
        Public picTbl As PictureBox
        Public bmpTbls As Bitmap
        Public frmDBEtbl As frmDBETbl
        Public nOldTblNo As Integer = -1
        Public blnDeleted As Boolean = True

        Public Sub New()
            pntPos.X = -1
            pntPos.Y = -1
            ' A one-element array gives InitCol0 a slot 0 to reset; callers grow it for real
            ' columns.
            ReDim typCols(0)
            picTbl = Nothing
            bmpTbls = Nothing
            frmDBEtbl = Nothing
            InitCol0()
        End Sub

        ''' <summary>
        ''' Copies names, position, old number, deletion flag and every column field by field from
        ''' objTblInf; picTbl, bmpTbls and frmDBEtbl are not copied and keep this object's own
        ''' values.
        ''' </summary>
        Public Sub Copy(ByVal objTblInf As clsTableInf)
            strName = objTblInf.strName
            strNameJP = objTblInf.strNameJP
            pntPos = objTblInf.pntPos
            nOldTblNo = objTblInf.nOldTblNo
            blnDeleted = objTblInf.blnDeleted
            ' Resizing to the source length discards the current columns, so both arrays end with
            ' the same upper bound.
            ReDim typCols(objTblInf.typCols.Length - 1)
            For i As Integer = 0 To objTblInf.typCols.Length - 1
                With objTblInf
                    typCols(i).blInputPlus = .typCols(i).blInputPlus
                    typCols(i).blMainKey = .typCols(i).blMainKey
                    typCols(i).blNullPermmit = .typCols(i).blNullPermmit
                    typCols(i).blUnique = .typCols(i).blUnique
                    typCols(i).CellWidth = .typCols(i).CellWidth
                    typCols(i).eDataType = .typCols(i).eDataType
                    typCols(i).eOldDataType = .typCols(i).eOldDataType
                    typCols(i).eFrColDataType = .typCols(i).eFrColDataType
                    typCols(i).iChkInputTxtLen = .typCols(i).iChkInputTxtLen
                    typCols(i).iFrColNumber = .typCols(i).iFrColNumber
                    typCols(i).ipointx = .typCols(i).ipointx
                    typCols(i).sFieldName = .typCols(i).sFieldName
                    typCols(i).sFrTableField = .typCols(i).sFrTableField
                    typCols(i).sFrTableKey = .typCols(i).sFrTableKey
                    typCols(i).sFrTableName = .typCols(i).sFrTableName
                    typCols(i).sJPName = .typCols(i).sJPName
                    typCols(i).Visible = .typCols(i).Visible
                    typCols(i).nOldColNum = .typCols(i).nOldColNum
                    typCols(i).blnDeleted = .typCols(i).blnDeleted
                End With
            Next
        End Sub
        ''' <summary>
        ''' Scans from index 1, skipping the placeholder, and returns the first column marked as
        ''' main key, or -1 when none is; with keys on columns 2 and 3 it returns 2.
        ''' </summary>
        Friend Function GetMainKeyColNo() As Integer
            Dim nMainKeyColNo As Integer = -1

            For i As Integer = 1 To typCols.Length - 1
                If typCols(i).blMainKey = True Then
                    nMainKeyColNo = i
                    Exit For
                End If
            Next

            GetMainKeyColNo = nMainKeyColNo
        End Function
        ''' <summary>
        ''' Returns Nothing for an empty list, a negative index or one at or past Count; with three
        ''' tables, nTblNo 3 gives Nothing and 2 gives the last one.
        ''' </summary>
        Friend Shared Function GetTblInf(ByVal arTbls As ArrayList, ByVal nTblNo As Integer) As clsTableInf

            If arTbls.Count < 1 Then
                Return Nothing
            ElseIf arTbls.Count <= nTblNo Then
                Return Nothing
            ElseIf nTblNo < 0 Then
                Return Nothing
            End If
            Return arTbls(nTblNo)

        End Function
        ''' <summary>
        ''' Resets the placeholder column at index 0 to blank names, -1 numbers and NOTDEFINED
        ''' types, with every flag off except blnDeleted, which is set True.
        ''' </summary>
        Friend Sub InitCol0()
            With Me
                .typCols(0).blnDeleted = True
                .typCols(0).nOldColNum = -1
                .typCols(0).sFieldName = ""
                .typCols(0).sJPName = ""
                .typCols(0).ipointx = -1
                .typCols(0).sFrTableName = ""
                .typCols(0).sFrTableField = ""
                .typCols(0).sFrTableKey = ""
                .typCols(0).eFrColDataType = enmDataType.NOTDEFINED
                .typCols(0).Visible = False
                .typCols(0).CellWidth = 0
                .typCols(0).eDataType = enmDataType.NOTDEFINED
                .typCols(0).blInputPlus = False
                .typCols(0).blMainKey = False
                .typCols(0).blNullPermmit = False
                .typCols(0).blUnique = False
                .typCols(0).iChkInputTxtLen = -1
            End With
        End Sub
    End Class

    Public Enum enmDBVer
        '//DBバージョン定
        '＊ＤＢの定数を遡れる場合
        DBVER_VB6 = 0   'DBバージョン定
        DBVER_2008      'DBバージョン定
        DBVER_2008_VER2X      'DBバージョン定
        ''' <summary>
        ''' Initial value of mnDbVer until SetDBVer assigns a real version.
        ''' </summary>
        DBVER_UNKNOWN   '（後でＤＢから取得できる）
    End Enum

    Public Enum SORTDATATYPE As Integer
        NOSELECT = -1
        STR = 1
        ''' <summary>
        ''' Counting resumes from STR = 1, so STR_TOUNICDE is 2 and INT is 3.
        ''' </summary>
        STR_TOUNICDE
        INT
    End Enum

    Public Enum SORTORDER As Integer
        NOSELECT = -1
        UP = 1
        ''' <summary>
        ''' Follows UP = 1, so DOWN is 2.
        ''' </summary>
        DOWN
    End Enum
    Public sInitFilePath As String      'ＩＮＩファイルの全パス
    Public sAppPath As String       'アプリのパス
    Public sDBPath As String        'ＤＢのパス
    Public sIconPath As String      'アイコンのパス


    Private frmForm As Form
    Private objTxt As TextBox
    ''' <summary>
    ''' Four slots, indices 0 to 3; the default property indexes this array directly, so a number
    ''' outside that range raises an exception.
    ''' </summary>
    Private mnudata(3) As System.Windows.Forms.ToolStripMenuItem
    Default Public Property menuObj(ByVal num As Short) As System.Windows.Forms.ToolStripMenuItem
        Get
            Return mnudata(num)
        End Get
        Set(value As System.Windows.Forms.ToolStripMenuItem)
            mnudata(num) = value
        End Set
    End Property

    'テーブル定義名数をセット・取得する
    Public Property TableNumber() As Integer
        Get
            ' Returns the upper bound, not the element count: after setting 5 the array holds
            ' indices 0 to 5 and this returns 5.
            Return UBound(sIniSections)
        End Get
        Set(ByVal Value As Integer)
            ' Preserve keeps already stored section names when the array grows; shrinking drops
            ' the names above the new bound.
            ReDim Preserve sIniSections(Value)
        End Set
    End Property

    Public Property TableSectionName(ByVal iTableNum As Integer) As String
        Get
            ' iTableNum must lie between 0 and the bound set through TableNumber.
            Return sIniSections(iTableNum)
        End Get
        Set(ByVal Value As String)
            sIniSections(iTableNum) = Value
        End Set
    End Property

    Private m_frms As New ArrayList(0)

    ' Call this procedure in Form_Load of all forms.
    Public Sub RegisterForm(ByVal frm As Form)
        ' There is no duplicate check, so registering a form twice lists it twice.
        m_frms.Add(frm)
    End Sub
    ' Call this procedure in Form_Unload of all forms.
    Public Sub UnegisterForm(ByVal frm As Form)
        Dim index As Integer = m_frms.IndexOf(frm)
        If index >= 0 Then
            ' Remove drops only the first occurrence of the form.
            m_frms.Remove(frm)
        End If
    End Sub

    Public Function GetForms() As ArrayList
        ' Returns the live list, not a copy, so callers see later registrations, and changes they
        ' make affect the registry.
        Return m_frms
    End Function


    Public Sub SetDBVer(ByVal strVerionStr As String)
        ' The input is upper-cased before matching, so only entries of strINI_KEYS written in
        ' upper case can match.
        strVerionStr = strVerionStr.ToUpper()

        Select Case strVerionStr
            Case strINI_KEYS(2)
                mnDbVer = enmDBVer.DBVER_VB6
            Case strINI_KEYS(3)
                mnDbVer = enmDBVer.DBVER_2008
            Case strINI_KEYS(4)
                mnDbVer = enmDBVer.DBVER_2008_VER2X
            ' Any unmatched string falls back to DBVER_VB6, so after a call DBVer is never
            ' DBVER_UNKNOWN.
            Case Else
                mnDbVer = enmDBVer.DBVER_VB6
        End Select
    End Sub


    Private mnDbVer As enmDBVer = enmDBVer.DBVER_UNKNOWN
    Public ReadOnly Property DBVer() As enmDBVer
        Get
            Return mnDbVer
        End Get
    End Property

    ''' <summary>
    ''' Defaults to False until IsGraMode is set.
    ''' </summary>
    Private mblnUseGra As Boolean
    Public Property IsGraMode() As Boolean
        Get
            Return mblnUseGra
        End Get
        Set(ByVal value As Boolean)
            mblnUseGra = value
        End Set
    End Property


    Public ctlType As enmctlType
    ''' <summary>
    ''' Backing array for TableNumber and TableSectionName; it stays unallocated until TableNumber
    ''' is first set.
    ''' </summary>
    Private sIniSections() As String

End Class
