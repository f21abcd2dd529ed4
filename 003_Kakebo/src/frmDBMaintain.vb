' Runs the database maintenance menu: the user can import or export the ini and mdb pair, open the
' table editor or SQL window, reset all data, optimise the mdb, or build an ini from a foreign
' mdb. Child windows are registered with ObjPublic and found again by exact type through
' SearchRegisterdForm, so each window opens only once and destructive actions can refuse to run
' while one is open. Import and export always treat the ini and mdb as a pair that share a base
' name. The last folder used is stored back into the ini file by SaveIni_DBMaintainDir, and the
' next file dialog starts there. The gradient background is rebuilt on load, on resize and when
' the mode changes, and RedrawGra passes the change on to any open child windows.
Imports Kakebo.clsPublic

Imports usrGrad

Imports dbaccess

Public Class frmDBMaintain
    ''' <summary>
    ''' Menu form that opened this one; it is shown again and told to reload its table information
    ''' when this form closes.
    ''' </summary>
    Private mfrmParent As frmSelect
    ''' <summary>
    ''' Single instance of the extra-tools window; it is created on demand by cmdEtcFrm_Click and
    ''' reused while the field is set.
    ''' </summary>
    Private mfrmDBMetc As frmDBMetc
    Private mobjBackGrad As usrGrad.clsBackGrad                 'グラデーション背景制御クラス
    ''' <summary>
    ''' Friend, so other classes in the assembly can drop the stored reference; the next click on
    ''' cmdEtcFrm then creates a fresh window instead of activating one that has closed.
    ''' </summary>
    Friend Sub SetDBMetcObj_Nothing()
        mfrmDBMetc = Nothing
    End Sub
    ''' <summary>
    ''' Applies the current gradient setting. In gradient mode the background image is created if
    ''' needed and redrawn for the current bounds, and the buttons are made transparent so the image
    ''' shows through. Otherwise the image is disposed and the buttons go back to the system control
    ''' colour.
    ''' </summary>
    Friend Sub RedrawGra()
        Dim blnGraMode As Boolean = ObjPublic.IsGraMode
        Dim clrControls As Color
        If blnGraMode Then
            clrControls = Color.Transparent
            If mobjBackGrad Is Nothing Then
                mobjBackGrad = New clsBackGrad
            End If
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
        Else
            If Not mobjBackGrad Is Nothing Then
                mobjBackGrad.Dispose()
            End If
            mobjBackGrad = Nothing
            clrControls = SystemColors.Control
        End If
        ' Invalidate forces a repaint so that frmDBMaintain_Paint draws the new image, or stops
        ' drawing it once mobjBackGrad has been cleared.
        Me.Invalidate()
        cmdDbImport.BackColor = clrControls
        cmdDbExport.BackColor = clrControls
        cmdDbEdit.BackColor = clrControls
        cmdDbReset.BackColor = clrControls
        cmdSqlDInput.BackColor = clrControls
        cmdOptimize.BackColor = clrControls
        cmdDbMerge.BackColor = clrControls
        cmdCreateInifromMdb.BackColor = clrControls
        cmdCreateMdbFromIni.BackColor = clrControls
        cmdEtcFrm.BackColor = clrControls
        cmdBack.BackColor = clrControls

        ' Open child windows get the same redraw, so a mode change made here also reaches the
        ' table editor and the SQL window.
        Dim frmCurrent As Form
        Dim frmDBEcTbls As frmDBEcTbls
        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            frmDBEcTbls = frmCurrent
            frmDBEcTbls.RedrawGra()
            frmDBEcTbls = Nothing
        End If
        frmCurrent = Nothing
        frmCurrent = GetSqlExecFrm()
        If Not frmCurrent Is Nothing Then
            Dim frmSQLExc As frmSQLExcec = frmCurrent
            frmSQLExc.RedrawGra()
            frmSQLExc = Nothing
        End If
        frmCurrent = Nothing
    End Sub
    Friend Sub New(ByVal frmParent As frmSelect)

        ' この呼び出しは、 Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mfrmParent = frmParent
    End Sub
    ''' <summary>
    ''' The order of calls matters. Init_Controls clears mobjBackGrad and hides buttons before
    ''' anything is sized. ResizeForm then changes the height, and its own RedrawGra call rebuilds
    ''' the image for the final bounds.
    ''' </summary>
    Private Sub frmDBMenu_Load(ByVal sender As Object, ByVal e As _
                               System.EventArgs) Handles MyBase.Load
        Call Init_Controls()
        Call RedrawGra()
        Call ResizeForm()
        Me.Invalidate()
    End Sub
    Private Sub frmDBMaintain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '自身で生成したオブジェクトを解放する
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.Dispose()
            mobjBackGrad = Nothing
        End If
        Call Dispose()      'Dispose呼
    End Sub

    ''' <summary>
    ''' Before this form may close, it asks each registered child window to close. If a child is
    ''' still registered afterwards, for example because it cancelled its own close, this close is
    ''' cancelled too and the menu stays open.
    ''' </summary>
    Private Sub frmDBMaintain_FormClosing(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim frmCurrent As Form
        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent.Close()
            frmCurrent = GetDBEditFrm()
            If Not frmCurrent Is Nothing Then
                e.Cancel = True
                GoTo CSCloseFrm
            End If
        End If
        frmCurrent = GetSqlExecFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent.Close()
            frmCurrent = GetSqlExecFrm()
            If Not frmCurrent Is Nothing Then
                e.Cancel = True
                GoTo CSCloseFrm
            End If
        End If

        ' On an accepted close, control passes back to the parent menu. The parent refreshes its
        ' table information and becomes visible again, and the database connection is recreated if
        ' ObjDBAccess was cleared while this form was open.
        Call mfrmParent.ReloadTblInf()
        mfrmParent.Visible = True
        e.Cancel = False
        mfrmParent = Nothing
        If ObjDBAccess Is Nothing Then
            ObjDBAccess = New clsDBAccess
            Call ObjDBAccess.Connect(ObjPublic.sDBPath)
        End If
CSCloseFrm:
    End Sub
    ''' <summary>
    ''' Paints the cached gradient bitmap at the top left on each repaint; nothing is drawn in plain
    ''' mode.
    ''' </summary>
    Private Sub frmDBMaintain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Not mobjBackGrad Is Nothing Then
            e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' The image is rebuilt only when gradient mode is active, so that it keeps covering the new
    ''' bounds.
    ''' </summary>
    Private Sub frmDBMenu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not mobjBackGrad Is Nothing Then
            mobjBackGrad.DrawBackgroundImage(Me.Bounds)
            Me.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Replaces the live ini and mdb with a chosen pair. The steps are: back up the live pair to
    ''' "_tmp" files, delete the live files, then copy the chosen pair into place. Each failure
    ''' jumps to a label, and the labels fall through so that only the steps already done are
    ''' undone.
    ''' </summary>
    Private Sub cmdDbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbImport.Click
        Dim blnRes As Boolean
        Dim strImportDirName As String = ""
        Call LoadIni_DBMaintainDir(strImportDirName)
        Dim fOpenFile_TKM As New System.Windows.Forms.OpenFileDialog

        fOpenFile_TKM.Multiselect = False
        fOpenFile_TKM.RestoreDirectory = True
        fOpenFile_TKM.InitialDirectory = strImportDirName
        fOpenFile_TKM.DefaultExt = "*.ini;*.mdb"
        fOpenFile_TKM.ShowHelp = False
        fOpenFile_TKM.ShowReadOnly = False
        fOpenFile_TKM.Filter = _
            "Kakebo-DataBase files(*.ini;*.mdb)|*.ini;*.mdb|" & _
            "Ini files(*.ini)|*.ini|mdb files(*.mdb)|*.mdb|" & _
            "All files (*.*)|*.*"
        Dim ResSave As System.Windows.Forms.DialogResult
        ResSave = fOpenFile_TKM.ShowDialog
        Dim strOpenFileName As String
        If ResSave = System.Windows.Forms.DialogResult.OK Then
            strOpenFileName = fOpenFile_TKM.FileName
        Else
            fOpenFile_TKM.Dispose()
            fOpenFile_TKM = Nothing
            Exit Sub
        End If

        fOpenFile_TKM.Dispose()
        fOpenFile_TKM = Nothing

        ' Picking either file of a pair gives the same base name. For example, choosing
        ' D:\data\home.mdb yields D:\data\home.ini and D:\data\home.mdb, whatever the selected
        ' extension was.
        Dim strImportSpecifiedIniPath As String = System.IO.Path.GetDirectoryName(strOpenFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(strOpenFileName)
        ' Strings are immutable, so the later concatenations give the two variables separate
        ' values even if Clone returned the same instance.
        Dim strImportSpecifiedMdbPath As String = CType(strImportSpecifiedIniPath.Clone(), String)
        strImportSpecifiedIniPath &= ".ini"
        strImportSpecifiedMdbPath &= ".mdb"

        Dim objErr As Object = Nothing
        Dim strAfullpath As String
        Dim strBfullpath As String
        ' Both sides are expanded to full paths and lowercased, so the comparison ignores case and
        ' relative spelling. This stops the pair that is in use from being imported over itself.
        strAfullpath = System.IO.Path.GetFullPath(strImportSpecifiedIniPath).ToLower()
        strBfullpath = System.IO.Path.GetFullPath(ObjPublic.sInitFilePath).ToLower()
        If strAfullpath = strBfullpath Then
            '自身のiniファイルが選択されている↑
            MessageBox.Show("ファイル " & strImportSpecifiedIniPath & "は使用中の DB のためインポートできません。別のファイルを指定して下さい。")
            GoTo INPORTFIN
        End If

        strAfullpath = System.IO.Path.GetFullPath(strImportSpecifiedMdbPath).ToLower()
        strBfullpath = System.IO.Path.GetFullPath(ObjPublic.sDBPath).ToLower()
        If strAfullpath = strBfullpath Then
            '自身のmdbファイルが選択されている↑

            MessageBox.Show("ファイル " & strImportSpecifiedMdbPath & "は使用中の DB のためインポートできません。別のファイルを指定して下さい。")
            GoTo INPORTFIN
        End If

        objErr = Nothing

        '取り込むファイル二つの存在チェック↓
        If System.IO.File.Exists(strImportSpecifiedIniPath) = False Then
            MessageBox.Show("ファイル " & strImportSpecifiedIniPath & "が見つかりません。処理を中断します。")
            GoTo INPORTFIN
        End If
        If System.IO.File.Exists(strImportSpecifiedMdbPath) = False Then
            MessageBox.Show("ファイル " & strImportSpecifiedMdbPath & "が見つかりません。処理を中断します。")
            GoTo INPORTFIN
        End If


        '上書き失敗対策バックアップ作成↓
        Dim strCurrentBackupIniPath As String = ObjPublic.sInitFilePath & "_tmp"
        Dim strCurrentBackupMdbPath As String = ObjPublic.sDBPath & "_tmp"

        blnRes = TryCopy(ObjPublic.sInitFilePath, strCurrentBackupIniPath)
        If blnRes = False Then
            MessageBox.Show("処理失敗に備えたバックアップファイル " & _
                strCurrentBackupIniPath & _
                "が作成できません。手動で" & _
                strCurrentBackupIniPath & _
                "を削除してから再度実行して下さい。処理を中断します。")
            GoTo INPORTFIN
        End If
        ' A failure here leaves only the ini backup to remove, so control jumps straight to
        ' INPORTINITMPKILL.
        blnRes = TryCopy(ObjPublic.sDBPath, strCurrentBackupMdbPath)
        If blnRes = False Then
            MessageBox.Show("処理失敗に備えたバックアップファイル " & _
                strCurrentBackupMdbPath & _
                "が作成できません。手動で" & _
                strCurrentBackupMdbPath & _
                "を削除してから再度実行して下さい。処理を中断します。")
            GoTo INPORTINITMPKILL
        End If

        Dim strCurrentPath As String
        strCurrentPath = ObjPublic.sInitFilePath
        ' Each live file is deleted before the copy over it. A failed mdb delete jumps to
        ' INPORTINIRESTORE, because the ini has already been deleted at that point.
        If System.IO.File.Exists(strCurrentPath) = True Then
            blnRes = TryKill(strCurrentPath)
            If blnRes = False Then
                MessageBox.Show("ファイル " & strCurrentPath & "が削除できません。処理を中断します。")
                GoTo INPORTMDBTMPKILL
            End If
        End If
        strCurrentPath = ObjPublic.sDBPath
        If System.IO.File.Exists(strCurrentPath) = True Then
            blnRes = TryKill(strCurrentPath)
            If blnRes = False Then
                MessageBox.Show("ファイル " & strCurrentPath & "が削除できません。処理を中断します。")
                GoTo INPORTINIRESTORE
            End If
        End If

        ' From here both live files are gone, so any copy failure goes to IMPORTBACKUPRESTORE to
        ' put both backups back.
        blnRes = TryCopy(strImportSpecifiedIniPath, ObjPublic.sInitFilePath)
        If blnRes = False Then
            MessageBox.Show("ファイル " & strImportSpecifiedIniPath & _
                "を" & _
                ObjPublic.sInitFilePath & "にコピーできません。処理を中断します。")
            GoTo IMPORTBACKUPRESTORE
        End If

        blnRes = TryCopy(strImportSpecifiedMdbPath, ObjPublic.sDBPath)
        If blnRes = False Then
            MessageBox.Show("ファイル " & strImportSpecifiedMdbPath & _
                "を" & _
                ObjPublic.sDBPath & "にコピーできません。処理を中断します。")
            ' The imported ini is deleted so that the restore can copy the backup in its place.
            Call TryKill(ObjPublic.sInitFilePath)
            GoTo IMPORTBACKUPRESTORE
        End If
        '正常終了↓
        Call TryKill(strCurrentBackupMdbPath)
        Call TryKill(strCurrentBackupIniPath)
        Call SaveIni_DBMaintainDir(System.IO.Path.GetDirectoryName(strOpenFileName))

        MessageBox.Show("インポートが終了しました。", "インポート処理の完了", MessageBoxButtons.OK)
        GoTo INPORTFIN


' Rollback chain, entered at the label that matches how far the import got: restore the mdb,
' restore the ini, remove the mdb backup, remove the ini backup. Entering lower in the chain skips
' the steps that are not needed.
IMPORTBACKUPRESTORE:
        Call TryCopy(strCurrentBackupMdbPath, ObjPublic.sDBPath)
INPORTINIRESTORE:
        Call TryCopy(strCurrentBackupIniPath, ObjPublic.sInitFilePath)
INPORTMDBTMPKILL:
        Call TryKill(strCurrentBackupMdbPath)
INPORTINITMPKILL:
        Call TryKill(strCurrentBackupIniPath)
INPORTFIN:
    End Sub
    ''' <summary>
    ''' Copies the live ini and mdb to a chosen base name. The dialog's own overwrite prompt is
    ''' turned off because one confirmation covering both files is shown instead.
    ''' </summary>
    Private Sub cmdDbExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbExport.Click
        Dim strExportDirName As String = ""
        Dim blnIniExist As Boolean
        Dim blnMdbExist As Boolean

        Call LoadIni_DBMaintainDir(strExportDirName)
        Dim fSaveFile_TKM As New System.Windows.Forms.SaveFileDialog

        fSaveFile_TKM.RestoreDirectory = True
        fSaveFile_TKM.InitialDirectory = strExportDirName
        fSaveFile_TKM.DefaultExt = "*.ini;*.mdb"
        fSaveFile_TKM.ShowHelp = False
        fSaveFile_TKM.OverwritePrompt = False
        fSaveFile_TKM.Filter = _
            "Kakebo-DataBase files(*.ini;*.mdb)|*.ini;*.mdb|" & _
            "Ini files(*.ini)|*.ini|mdb files(*.mdb)|*.mdb|" & _
            "All files (*.*)|*.*"

        Dim ResSave As System.Windows.Forms.DialogResult
        ResSave = fSaveFile_TKM.ShowDialog
        Dim strSaveFileName As String
        If ResSave = System.Windows.Forms.DialogResult.OK Then
            strSaveFileName = fSaveFile_TKM.FileName
        Else
            fSaveFile_TKM.Dispose()
            fSaveFile_TKM = Nothing
            Exit Sub
        End If

        fSaveFile_TKM.Dispose()
        fSaveFile_TKM = Nothing

        Dim strSaveIniPath As String = System.IO.Path.GetDirectoryName(strSaveFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(strSaveFileName)
        Dim strSaveMdbPath As String = CType(strSaveIniPath.Clone(), String)
        strSaveIniPath &= ".ini"
        strSaveMdbPath &= ".mdb"

        blnIniExist = System.IO.File.Exists(strSaveIniPath)
        blnMdbExist = System.IO.File.Exists(strSaveMdbPath)

        ' The message lists whichever of the two target files exist, comma-separated when both do.
        ' Any that exist are deleted before copying, and a failed delete stops the export before
        ' anything is written.
        If blnIniExist Or blnMdbExist Then
            Dim strMsg As String
            Dim respOverWrite As DialogResult
            strMsg = ""
            If blnIniExist Then
                strMsg = strSaveIniPath
            End If
            If blnMdbExist Then
                If blnIniExist Then
                    strMsg &= ", "
                End If
                strMsg &= strSaveMdbPath
            End If
            strMsg &= " は既に存在します。上書きしますか？"
            respOverWrite = MessageBox.Show(strMsg, "上書きの確認", _
                MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            If respOverWrite <> Windows.Forms.DialogResult.OK Then
                GoTo EXPORTFIN
            End If
            If blnIniExist Then
                If TryKill(strSaveIniPath) = False Then
                    MessageBox.Show("エラー：上書き前の" & strSaveIniPath & _
                        " を削除出来ませんでした。他のプログラムが使用中の可能性があります。", "エクスポートの失敗", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo EXPORTFIN
                End If
            End If
            If blnMdbExist Then
                If TryKill(strSaveMdbPath) = False Then
                    MessageBox.Show("エラー：上書き前の" & strSaveMdbPath & _
                        " を削除出来ませんでした。他のプログラムが使用中の可能性があります。", "エクスポートの失敗", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo EXPORTFIN
                End If
            End If
        End If

        ' Both copies are always attempted, even when the first fails. The folder is remembered
        ' only when both succeed.
        Dim blnSaveRes As Boolean = TryCopy(ObjPublic.sInitFilePath, strSaveIniPath)
        Dim blmSaveDBRes As Boolean = TryCopy(ObjPublic.sDBPath, strSaveMdbPath)
        If blnSaveRes = False Or blmSaveDBRes = False Then
            Dim msg As String = ""
            If blnSaveRes = False Then
                msg = "エラー：" & strSaveIniPath & " を保存出来ませんでした。"
            End If
            If blmSaveDBRes = False Then
                If blnSaveRes = False Then
                    msg = "エラー："
                End If
                msg &= strSaveMdbPath & " を保存出来ませんでした。"
            End If
            MessageBox.Show(msg)
            GoTo EXPORTFIN
        End If
        Call SaveIni_DBMaintainDir(System.IO.Path.GetDirectoryName(strSaveFileName))

        MessageBox.Show("エクスポートが終了しました。", "エクスポート処理の完了", _
                        MessageBoxButtons.OK)
EXPORTFIN:
    End Sub

    ''' <summary>
    ''' Only one table editor is allowed. An existing one is brought to the front; a new one is
    ''' registered with ObjPublic so that GetDBEditFrm and the close logic can find it.
    ''' </summary>
    Private Sub cmdDbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbEdit.Click
        Dim frmCurrent As Form
        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent.Activate()
            GoTo FINEDIT
        End If

        Dim fFrmTbls As New frmDBEcTbls
        ObjPublic.RegisterForm(fFrmTbls)
        Call fFrmTbls.Show()
        fFrmTbls = Nothing
FINEDIT:
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        '他に自身を閉じる処理を追加する場合は この下に↓
        Me.Close()

    End Sub

    ''' <summary>
    ''' Resetting is refused while the table editor is open. Otherwise it needs three Yes answers,
    ''' with a forced ten-second pause before the second and third questions.
    ''' </summary>
    Private Sub cmdDbReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbReset.Click
        Dim frmCurrent As Form
        Dim res As DialogResult
        Dim dtTargetTime As DateTime
        Dim blnRes As Boolean
        Dim msg As String

        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            msg = "保存するデータ項目を編集中の場合は初期化できません。" & vbCrLf
            msg &= "変更処理を一度中断してください。"
            MessageBox.Show(msg, "初期化の失敗", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FINRESET
        End If

        res = MessageBox.Show("全てのデータを初期化しますか？" & vbCrLf & "初期化を行うと今まで入力したデータは全て消去されます。", "全データの初期化", _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
        If res = Windows.Forms.DialogResult.Yes Then
            ' During each pause the form is disabled, and DoEvents runs every 100 ms (about 100
            ' rounds) so the application keeps repainting. During the second pause the form is
            ' also hidden.
            Me.Enabled = False
            dtTargetTime = DateTime.Now.AddSeconds(10.0)
            While dtTargetTime > DateTime.Now
                Call Application.DoEvents()
                Call System.Threading.Thread.Sleep(100)
            End While
            res = MessageBox.Show("本当に全データを初期化して良いですか？" & vbCrLf & _
                                "全データが消えて困る場合は一度バックアップを取る事を" & vbCrLf & _
                                "強くお勧めします。", "全データの初期化", _
                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            If res <> Windows.Forms.DialogResult.Yes Then
                Me.Enabled = True
                GoTo FINRESET
            End If
            Me.Enabled = False
            Me.Visible = False
            dtTargetTime = DateTime.Now.AddSeconds(10.0)
            While dtTargetTime > DateTime.Now
                Call Application.DoEvents()
                Call System.Threading.Thread.Sleep(100)
            End While
            Me.Visible = True
            Me.Enabled = True
            res = MessageBox.Show("本当に、本当に初期化して良いですか？" & vbCrLf & _
                                "保存形式、データ入力画面で入力したデータは全て" & vbCrLf & _
                                "失われます。", "全データの初期化", _
                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)

            If res <> Windows.Forms.DialogResult.Yes Then
                GoTo FINRESET
            End If
            ' The success message appears only when PrepareDefaultMdbIni returns True.
            blnRes = PrepareDefaultMdbIni(True, Nothing)
            If blnRes Then
                MessageBox.Show("全データの初期化が終わりました。", "全データの初期化", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
FINRESET:
    End Sub

    ''' <summary>
    ''' Unlike cmdDbEdit_Click, an existing SQL window is not activated; the click simply does
    ''' nothing while one is registered.
    ''' </summary>
    Private Sub cmdSqlDInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSqlDInput.Click
        For Each frmCurrent As Form In ObjPublic.GetForms()
            If TypeOf frmCurrent Is frmSQLExcec Then
                GoTo FINSQLDINPUT
            End If
        Next frmCurrent
        Dim fFrmSqlExecute As New frmSQLExcec
        ObjPublic.RegisterForm(fFrmSqlExecute)
        Call fFrmSqlExecute.Show()
        fFrmSqlExecute = Nothing
FINSQLDINPUT:
    End Sub

    ''' <summary>
    ''' Optimisation is refused while the SQL window or the table editor is open, so neither holds
    ''' the database during the rebuild. The progress form is hidden and disposed whatever
    ''' RebuildMdb returns.
    ''' </summary>
    Private Sub cmdOptimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptimize.Click
        Dim respMsgBox As System.Windows.Forms.DialogResult
        Dim blnRes As Boolean
        Dim frmCurrent As Form

        frmCurrent = GetSqlExecFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent = Nothing
            MessageBox.Show("ＳＱＬ実行画面を閉じてから" & _
                            "再度実行して下さい。", "最適化の実行", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo FINOPTIMIZE
        End If

        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent = Nothing
            MessageBox.Show("テーブル編集画面を閉じてから" & _
                            "再度実行して下さい。", "最適化の実行", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo FINOPTIMIZE
        End If
        respMsgBox = MessageBox.Show("この最適化処理は、mdbファイルを新たに作り直して全てのデータを再度保存し直すだけです。" & vbCrLf & _
            "定期的に最適化を行う事により、mdbファイル破損によるデータ損失の可能性を低く出来ます。また mdb ファイルの巨大化を防ぐ事が出来ます。" & _
            "最適化の実行前は必ずデータのバックアップを取る事を強くお勧めします。" & vbCrLf & vbCrLf & _
            "最適化を行いますか？", "最適化の実行", _
        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
        If respMsgBox = Windows.Forms.DialogResult.Yes Then
            Dim frmP As New frmProgress
            blnRes = RebuildMdb(frmP, ObjPublic)
            frmP.Visible = False
            frmP.Dispose()
            frmP = Nothing

            If blnRes Then
                MessageBox.Show("最適化処理が終了しました。", "データベースの最適化", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
FINOPTIMIZE:
    End Sub

    ''' <summary>
    ''' Uses the same guards as optimisation. It then asks for an mdb, confirms, builds the ini and
    ''' mdb from the chosen file with MakeIniMdb_FromMdb, and finishes with RebuildMdb. A failed
    ''' build skips the rebuild.
    ''' </summary>
    Private Sub cmdCreateInifromMdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateInifromMdb.Click
        Dim respMsgBox As System.Windows.Forms.DialogResult
        Dim blnRes As Boolean
        Dim frmCurrent As Form

        frmCurrent = GetSqlExecFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent = Nothing
            MessageBox.Show("ＳＱＬ実行画面を閉じてから" & _
                            "再度実行して下さい。", "最適化の実行", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo FINCREATEINIFROMMDB
        End If

        frmCurrent = GetDBEditFrm()
        If Not frmCurrent Is Nothing Then
            frmCurrent = Nothing
            MessageBox.Show("テーブル編集画面を閉じてから" & _
                            "再度実行して下さい。", "最適化の実行", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo FINCREATEINIFROMMDB
        End If

        '対象 mdb ファイルの選択↓
        Dim strImportDirName As String = ""
        Dim objErr As Object = Nothing
        Dim strImportSpecifiedMdbPath As String
        Call LoadIni_DBMaintainDir(strImportDirName)

        Dim fOpenFile_MDB As New System.Windows.Forms.OpenFileDialog

        fOpenFile_MDB.RestoreDirectory = True
        fOpenFile_MDB.InitialDirectory = strImportDirName
        fOpenFile_MDB.DefaultExt = "*.mdb"
        fOpenFile_MDB.ShowHelp = False
        fOpenFile_MDB.CheckFileExists = True
        fOpenFile_MDB.Filter = _
            "MS-access Database files(*.mdb)|*.mdb|" & _
            "All files (*.*)|*.*"
        Dim ResSave As System.Windows.Forms.DialogResult
        ResSave = fOpenFile_MDB.ShowDialog()
        If ResSave = System.Windows.Forms.DialogResult.OK Then
            strImportSpecifiedMdbPath = fOpenFile_MDB.FileName
            objErr = Nothing
        Else
            GoTo FINCREATEINIFROMMDB
        End If

        respMsgBox = MessageBox.Show("アクセス形式の mdb ファイルを取り込むと、家計簿内の全データは消去されて mdb ファイルに沿ったデータが作成されます。" & vbCrLf & _
        "mdb ファイルから取得可能な限りの情報を取得する事により Kakebo.ini ファイルを構築します。場合によっては本ソフトで扱えないデータ形式があるかも知れません。" & _
        "取り込み後に「保存するデータ項目を変更」で表示順序や日本語項目名を変更して下さい。" & _
        "実行前は必ずデータのバックアップを取る事を強くお勧めします。" & vbCrLf & _
        vbCrLf & "アクセス形式の mdb ファイルの取り込みを行いますか？", "アクセス形式の mdb ファイルの取り込み", _
        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
        If respMsgBox <> Windows.Forms.DialogResult.Yes Then
            GoTo FINCREATEINIFROMMDB
        End If
        Dim frmP As New frmProgress
        blnRes = MakeIniMdb_FromMdb(strImportSpecifiedMdbPath, frmP, ObjPublic)
        If Not blnRes Then
            GoTo FINCREATEINIFROMMDB
        End If
        blnRes = RebuildMdb(frmP, ObjPublic)
        frmP.Visible = False
        frmP.Dispose()
        frmP = Nothing

        If blnRes Then
            MessageBox.Show("最適化処理が終了しました。", "データベースの最適化", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
FINCREATEINIFROMMDB:
    End Sub

    ''' <summary>
    ''' Single-instance handling for the extra-tools window through the mfrmDBMetc field. The new
    ''' window receives this form in its constructor.
    ''' </summary>
    Private Sub cmdEtcFrm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEtcFrm.Click
        If Not mfrmDBMetc Is Nothing Then
            mfrmDBMetc.Activate()
            GoTo FINETCFRM
        End If
        mfrmDBMetc = New frmDBMetc(Me)
        mfrmDBMetc.Show()
FINETCFRM:
    End Sub
    ''' <summary>
    ''' Hides the merge and the two conversion buttons, and shortens grpDbKeep by one button height
    ''' to close the resulting gap. The window gets a fixed border, so the user cannot resize it.
    ''' </summary>
    Private Sub Init_Controls()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        cmdDbMerge.Visible = False
        cmdCreateInifromMdb.Visible = False
        cmdCreateMdbFromIni.Visible = False

        grpDbKeep.Height -= cmdDbMerge.Height

        mfrmDBMetc = Nothing
        mobjBackGrad = Nothing
    End Sub
    ''' <summary>
    ''' Stacks the groups vertically, each starting below the previous one. The 15-pixel margin is
    ''' added only when the group above is visible. For example, grpMdbInOut at Top 10 with Height
    ''' 100 puts grpDbEdit at 125. The window height ends 45 pixels below the back button.
    ''' </summary>
    Private Sub ResizeForm()
        Dim intEachMargin As Integer = 15

        'メニュー一覧
        grpDbEdit.Top = (grpMdbInOut.Top + grpMdbInOut.Height)
        If grpMdbInOut.Visible = True Then
            grpDbEdit.Top += intEachMargin
        End If

        grpDbKeep.Top = (grpDbEdit.Top + grpDbEdit.Height)
        If grpDbEdit.Visible = True Then
            grpDbKeep.Top += intEachMargin
        End If


        grpEtc.Top = (grpDbKeep.Top + grpDbKeep.Height)
        If grpDbKeep.Visible = True Then
            grpEtc.Top += intEachMargin
        End If


        cmdBack.Top = (grpEtc.Top + grpEtc.Height + intEachMargin)
        Me.Height = (cmdBack.Top + cmdBack.Height + intEachMargin * 3)

        Call RedrawGra()
    End Sub
    ''' <summary>
    ''' Writes strDir as the last-folder key into the ini file. The file is streamed in Shift-JIS to
    ''' a "_Newtmp" copy, with the key inserted or replaced, and the copy is then swapped in.
    ''' Returns True only when the whole swap succeeds; every failure path removes the temporary
    ''' file.
    ''' </summary>
    Private Function SaveIni_DBMaintainDir(ByVal strDir As String, _
                                Optional ByVal objPubForIni As clsPublic = Nothing) As Boolean
        Const YET As Boolean = False
        Const DONE As Boolean = True

        Const KEY_TO As Boolean = True
        Const KEY_IZ As Boolean = False


        Dim strInifilePath As String
        Dim strInifileBkupPath As String
        Dim blnWriteExit As Boolean

        Dim blnSaveResult As Boolean = False
        If objPubForIni Is Nothing Then objPubForIni = ObjPublic
        Dim strTmpPath As String = objPubForIni.sInitFilePath & "_Newtmp"
        Dim fBaseStream As System.IO.FileStream = Nothing   'ファイルオープン
        Dim fStreamW As System.IO.StreamWriter = Nothing
        Dim fStreamR As System.IO.StreamReader = Nothing
        Dim blnRet As Boolean
        'ファイルオープン↓
        Try
            fBaseStream = New System.IO.FileStream(strTmpPath, _
                                    System.IO.FileMode.Create)
            fStreamW = New System.IO.StreamWriter(CType(fBaseStream, System.IO.Stream), _
                                    System.Text.Encoding.GetEncoding("SJIS"))
        Catch ex As Exception
            ex = Nothing
            blnSaveResult = YET
            GoTo FINREAD
        End Try
        Try
            fStreamR = New System.IO.StreamReader(objPubForIni.sInitFilePath, _
                                            System.Text.Encoding.GetEncoding("SJIS"))
        Catch ex As Exception
            ex = Nothing
            blnSaveResult = YET
            GoTo FINERROR
        End Try
        '大文字小文字区別を避ける↓
        Dim strLowerName As String = strINI_KEYS(0)
        Dim strLowerKey As String = strINI_KEYS(8)
        strLowerName = strLowerName.ToLower()
        strLowerKey = strLowerKey.ToLower()

        Dim strKEY As String = strINI_KEYS(5) & _
                        "="
        ' A line is trimmed of spaces and tabs before it is tested. For example, "  [Foo]\t"
        ' becomes "[Foo]", and the section name is "foo".
        Dim ptArray(1) As Char       ' 区切り文字↓
        Dim strData As String = ""
        Dim blnIsTargetArea As Boolean = KEY_IZ
        ptArray(0) = " "c
        ptArray(1) = vbTab
        ' Lines are copied until one of two things happens: a header other than the target section
        ' appears, or a line inside the target section starts with the key and "=". In the second
        ' case the old key line is not copied, so the new value replaces it.
        While fStreamR.EndOfStream = False
            strData = fStreamR.ReadLine()
            blnWriteExit = False
            Dim strTrimedLine As String = strData.Trim(ptArray)
            If strTrimedLine.Length > 3 AndAlso _
                (strTrimedLine.Substring(0, 1) = "[") AndAlso _
                (strTrimedLine.Substring(strTrimedLine.Length - 1) = "]") Then
                Dim strRangeName As String
                strRangeName = strTrimedLine.Substring(1, strTrimedLine.Length - 2)
                strRangeName = strRangeName.ToLower()
                If (strRangeName = strLowerName) Then
                    blnIsTargetArea = KEY_TO
                Else
                    If (strRangeName = strLowerKey) Then
                        Exit While
                    Else
                        Exit While
                    End If
                End If
            End If
            ' The key prefix is compared case-sensitively, unlike the section names.
            If (blnIsTargetArea = KEY_TO) AndAlso (strTrimedLine.Length > strKEY.Length) AndAlso _
                strTrimedLine.Substring(0, strKEY.Length) = strKEY Then
                blnWriteExit = True
                Exit While
            End If
            fStreamW.WriteLine(strData)
            blnWriteExit = True
        End While

        ' blnWriteExit is False only when the loop stopped on a header (or the file was empty). In
        ' that case three blank lines and the held-back header line follow the new key, so the
        ' next section keeps its header.
        fStreamW.WriteLine(strKEY & strDir)
        If blnWriteExit = False Then
            fStreamW.WriteLine("")
            fStreamW.WriteLine("")
            fStreamW.WriteLine("")
        End If
        If blnWriteExit = False Then
            fStreamW.WriteLine(strData)
        End If
        While fStreamR.EndOfStream = False
            strData = fStreamR.ReadLine()
            fStreamW.WriteLine(strData)
        End While

        fStreamR.Close()
        fStreamR.Dispose()
        fStreamR = Nothing

        If Not fStreamW Is Nothing Then
            fStreamW.Close()
            fStreamW.Dispose()
            fStreamW = Nothing
        End If
        If Not fBaseStream Is Nothing Then
            fBaseStream.Close()
            fBaseStream.Dispose()
            fBaseStream = Nothing
        End If


        'ファイルのコピーと二重ファイル消し処理
        strInifilePath = objPubForIni.sInitFilePath
        strInifileBkupPath = strInifilePath & "_bkuptmp"
        ' Swap order: move the original to "_bkuptmp", copy the new file into place, then delete
        ' the backup. If the copy fails, the backup is moved back. If the backup cannot be
        ' deleted, the new file is removed and the backup restored, so the ini never ends up
        ' missing.
        If Not TryMove(strInifilePath, strInifileBkupPath) Then
            blnSaveResult = YET
            GoTo FINERROR
        End If

        If Not TryCopy(strTmpPath, strInifilePath) Then
            blnSaveResult = YET
            Call TryMove(strInifileBkupPath, strInifilePath)
            GoTo FINERROR
        End If
        If Not TryKill(strInifileBkupPath) Then
            blnSaveResult = YET
            Call TryKill(strInifilePath)
            Call TryMove(strInifileBkupPath, strInifilePath)
            GoTo FINERROR
        End If
        Call TryKill(strTmpPath)

        blnSaveResult = DONE

        blnRet = blnSaveResult
        GoTo FINSUB
        '後始末を書く↓
FINERROR:
        If Not fStreamW Is Nothing Then
            fStreamW.Close()
            fStreamW.Dispose()
            fStreamW = Nothing
        End If
        If Not fBaseStream Is Nothing Then
            fBaseStream.Close()
            fBaseStream.Dispose()
            fBaseStream = Nothing
        End If
        Call TryKill(strTmpPath)
FINREAD:

        If Not fStreamR Is Nothing Then
            fStreamR.Close()
            fStreamR.Dispose()
            fStreamR = Nothing
        End If
        blnRet = blnSaveResult
FINSUB:

        Return blnRet
    End Function
    ''' <summary>
    ''' Reads the import/export folder key (strINI_KEYS(5)).
    ''' </summary>
    Private Function LoadIni_DBMaintainDir(ByRef strDir As String, _
                                Optional ByVal objPubForIni As clsPublic = Nothing) As Boolean
        Dim blnRet As Boolean
        blnRet = LoadIni_DBMaintainDir_FromMdbDir(strDir, True, objPubForIni)
        Return blnRet
    End Function
    ''' <summary>
    ''' The blnDBMainstain argument is not used; False is always passed, so this reads
    ''' strINI_KEYS(6).
    ''' </summary>
    Private Function LoadIni_FromMdbDir(ByRef strDir As String, ByVal blnDBMainstain As Boolean, _
                                Optional ByVal objPubForIni As clsPublic = Nothing) As Boolean
        Dim blnRet As Boolean
        blnRet = LoadIni_DBMaintainDir_FromMdbDir(strDir, False, objPubForIni)
        Return blnRet
    End Function
    ''' <summary>
    ''' Reads one folder value from the strINI_KEYS(0) section of the ini through
    ''' GetPrivateProfileString. Returns True when the API copied any characters.
    ''' </summary>
    Private Function LoadIni_DBMaintainDir_FromMdbDir(ByRef strDir As String, ByVal blnDBMainstain As Boolean, _
                                Optional ByVal objPubForIni As clsPublic = Nothing) As Boolean
        If objPubForIni Is Nothing Then objPubForIni = ObjPublic
        Dim intRes As Integer
        Dim blnWinOk As Boolean
        Dim intIndex As Integer
        Dim strKEY As String
        Dim strbuff2 As String = New String(Chr(0), 255)
        If blnDBMainstain Then
            strKEY = strINI_KEYS(5)
        Else
            strKEY = strINI_KEYS(6)
        End If
        ' The whole 255-character buffer is offered, so a long folder is read back whole. "0"
        ' is the default text.
        intRes = Win32Wrap.GetPrivateProfileString( _
                    strINI_KEYS(0), _
                    strKEY, "0", strbuff2, 255, objPubForIni.sInitFilePath)
        strKEY = Nothing
        ' The API writes into the preset buffer, so the text is cut at the first sNull.
        intIndex = InStr(strbuff2, sNull)
        strDir = strbuff2.Substring(0, intIndex - 1)
        ' A return count of zero means nothing was copied. strDir then falls back to the location
        ' of the entry assembly, which is the path of the executable file.
        If intRes = 0 Then
            strDir = System.Reflection.Assembly.GetEntryAssembly.Location
            blnWinOk = False
        Else
            blnWinOk = True
        End If
        Return blnWinOk
    End Function
    Private Function GetDBEditFrm() As Form
        Dim frmRes As Form

        frmRes = SearchRegisterdForm(0)


        Return frmRes
    End Function
    Private Function GetSqlExecFrm() As Form
        Dim frmRes As Form

        frmRes = SearchRegisterdForm(1)


        Return frmRes
    End Function
    ''' <summary>
    ''' Mode 0 finds the table editor and mode 1 the SQL window; any other mode returns Nothing. The
    ''' runtime type must match exactly, and the first match in registration order is returned.
    ''' </summary>
    Private Function SearchRegisterdForm(ByVal nMode As Integer) As Form
        Dim blnRegistedTrg As Boolean = False
        Dim frmCurrent As Form = Nothing
        Dim arrFrms As ArrayList
        Dim intFrmsIndex As Integer

        arrFrms = ObjPublic.GetForms
        For intFrmsIndex = 0 To arrFrms.Count - 1
            frmCurrent = arrFrms(intFrmsIndex)
            Select Case nMode
                Case 0
                    If frmCurrent.GetType Is frmDBEcTbls.GetType Then
                        blnRegistedTrg = True
                        GoTo BreakFor
                    End If
                Case 1
                    If frmCurrent.GetType Is frmSQLExcec.GetType Then
                        blnRegistedTrg = True
                        GoTo BreakFor
                    End If
            End Select
        Next intFrmsIndex
BreakFor:
        If blnRegistedTrg = True Then
            arrFrms = Nothing
            Return frmCurrent
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Comparison helper that returns -1, 0 or 1. A null first argument sorts first (even when both
    ''' are null), and a null second argument sorts last. Only objDiffA decides between numeric and
    ''' string comparison. For example, 3 against 7 gives -1, and "b" against "a" compared as
    ''' strings gives a positive result.
    ''' </summary>
    Friend Shared Function RetObjDiff(ByVal objDiffA As Object, ByVal objDiffB As Object) As Integer
        Dim intRes As Integer
        If IsObjectNull(objDiffA) Then
            intRes = -1
            GoTo BREAKCOMPET
        ElseIf IsObjectNull(objDiffB) Then
            intRes = 1
            GoTo BREAKCOMPET
        End If

        Dim typesd As clsPublic.SORTDATATYPE       'ソート方法
        Dim strA As String
        Dim strB As String
        Dim intA As Integer
        Dim intB As Integer
        If IsObjNum(objDiffA) Then
            typesd = clsPublic.SORTDATATYPE.INT
        Else
            typesd = clsPublic.SORTDATATYPE.STR
        End If

        Select Case typesd
            Case clsPublic.SORTDATATYPE.STR, clsPublic.SORTDATATYPE.STR_TOUNICDE
                strA = objDiffA.ToString()
                strB = objDiffB.ToString()
                ' String.Compare with no options is case-sensitive and uses the current culture's
                ' ordering.
                intRes = String.Compare(strA, strB)
            Case clsPublic.SORTDATATYPE.INT
                intA = CType(objDiffA, Integer)
                intB = CType(objDiffB, Integer)
                If intA > intB Then
                    intRes = 1
                ElseIf intA = intB Then
                    intRes = 0
                Else
                    intRes = -1
                End If
        End Select
BREAKCOMPET:
        Return intRes
    End Function
End Class
