''' <summary>
''' An MDI container form that hosts child windows and arranges them from the window menu. It also
''' shows or hides a table-edit group and a database command area. Two Boolean fields hold the
''' visibility of those areas. InitCtrls sets both to True, and every resize of the form passes the
''' current pair to ResizeControls. That method rebuilds the two toggle captions, moves the database
''' label and its buttons, and stretches splDB across the form's width.
''' </summary>
Public Class frmDBEMain
    '子フォームの表示位置修正用
    Private m_ChildFormNumber As Integer


    ''' <summary>
    ''' These two flags are the state that the Resize handler re-applies. If they change without a
    ''' call to ResizeControls, the controls stay out of date until the next resize.
    ''' </summary>
    Private mblnViewTbl As Boolean  'テーブル編集ボタンの表示可否制御
    Private mblnViewDbs As Boolean  'データベース操作ボタンの表示可否制御

    Private martTblDefs() As ArrayList  'テーブル定義文のコレクション配列

    '子ウィンドウの新規作成
    Private Sub ShowNewForm(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' Windows フォームをコンストラクトします。
        Dim ChildForm As New System.Windows.Forms.Form
        ' Setting MdiParent before Show makes the new form open inside this form's client area
        ' instead of as a separate top-level window.
        ChildForm.MdiParent = Me

        ' ウィンドウを区別するための番号を割り当てます。
        m_ChildFormNumber += 1
        ' The counter only increases, so numbers are not reused after windows close; the third
        ' window created is titled "ウィンドウ 3".
        ChildForm.Text = "ウィンドウ " & m_ChildFormNumber

        ChildForm.Show()

    End Sub

    'ファイルを開く
    Private Sub OpenFile(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles mnuFileOpen.Click

        Dim OpenFileDialog As New OpenFileDialog
        Dim fName As String

        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Each filter entry is a description|pattern pair, and the first pair (*.txt) is the one
        ' selected when the dialog opens.
        OpenFileDialog.Filter = "テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

        ' Only an OK result copies the chosen path; Cancel leaves fName as Nothing.
        If OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            fName = OpenFileDialog.FileName
        End If
    End Sub

    '名前を付けて保存
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        Dim SaveFileDialog As New SaveFileDialog
        Dim fName As String

        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

        If SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' As with opening, the path is taken only when the user confirms with OK.
            fName = SaveFileDialog.FileName
        End If

    End Sub

    'アプリケーションの終了
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuFileExit.Click

        ' Closing this MDI parent also closes any open child forms.
        Me.Close()

    End Sub

    'クリップボードへの切り取り
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuEditCut.Click

    End Sub

    'クリップボードへのコピー
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuEditCopy.Click

    End Sub

    'クリップボードからの貼り付け
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles mnuEditPaste.Click

    End Sub

    'ステータスバーの表示制御
    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuDispStaBar.Click
        ' [表示] メニューの [ステータス バー] が選択されたら、
        ' その選択状態が変わるごとに、Ｃheck プロパティーを反転し、
        ' 現在プロパティーに表示されているステータス バーが表示されます。
        stsMsg.Visible = mnuDispStaBar.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuWinLap.Click
        ' 子ウィンドウを重ねて表示します。
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuWinLR.Click
        ' 子ウィンドウを縦に並べて表示します。
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuWinUpDown.Click
        ' 子ウィンドウを横に並べて表示します。
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    'アイコンの整列
    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)
        ' ArrangeIcons only lines up minimized child windows and leaves the others where they are.
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    'すべての子ウィンドウを閉じる
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuWinAlClose.Click
        ' すべての子フォームを捜し、それぞれを閉じます。
        Dim ChildForm As Form

        ' Each child gets its own Close call, so a child that cancels its closing stays open
        ' without stopping the rest.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next

    End Sub

    'フォームロード時
    Private Sub frmDBEMain_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    'フォームのリサイズ時
    Private Sub frmDBEMain_Resize(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Me.Resize

        'フォームのサイズ変更に伴って、動的にコントロールの英字・位置・不可視制御など行う
        ResizeControls(mblnViewTbl, mblnViewDbs)
    End Sub

    'フォームのリサイズ時
    Private Sub ResizeControls(ByVal blnViewTbl As Boolean, ByVal blnViewDb As Boolean)
        ' Each caption ends up "<<<" when its area is shown and ">>>" when it is hidden. The
        ' database area is hidden exactly in the Else branch.
        Dim strViewTbl As String    'テーブルパネル表示ボタンのキャプション
        Dim strViewDb As String     'データベースパネル表示ボタンのキャプション

        'テーブルパネル表示ボタンのキャプションを指定
        Const cstrClose As String = "<<<"
        Const cstrOpen As String = ">>>"

        ' Both panels shown puts lblDB at 107. Only the database panel shown moves it up to 34.
        ' Any other case sets the database caption to ">>>", the table caption by its panel, and
        ' leaves lblDB.Top as it was.
        If blnViewTbl And blnViewDb Then
            strViewTbl = cstrClose
            lblDB.Top = 107
            strViewDb = cstrClose
        ElseIf Not blnViewTbl And blnViewDb Then
            strViewTbl = cstrOpen
            lblDB.Top = 34
            strViewDb = cstrClose
        Else
            If blnViewTbl Then strViewTbl = cstrClose Else strViewTbl = cstrOpen
            strViewDb = cstrOpen
        End If

        '表示可否をセット
        grpTblEdit.Visible = blnViewTbl
        cmdViewCngTbl.Text = strViewTbl
        ' The buttons follow lblDB. With both areas shown the label sits at 107, so cmdUpdate and
        ' cmdExit go to 132. With only the database area shown they go to 34 + 25 = 59.
        cmdUpdate.Top = lblDB.Top + 25
        cmdExit.Top = cmdUpdate.Top
        lblDB.Visible = blnViewDb
        cmdUpdate.Visible = blnViewDb
        cmdExit.Visible = blnViewDb
        cmdViewCngDb.Text = strViewDb

        ' splDB takes the form width left after splTbl, less 10 pixels; a form 800 wide with
        ' splTbl at 200 gives 590.
        splDB.Width = Me.Width - splTbl.Width - 10

    End Sub

    'データ項目の初期値を設定
    Private Sub InitCtrls()

        ' Both areas start visible, so the first layout shows "<<<" on both toggles and puts lblDB
        ' at 107.
        mblnViewTbl = True
        mblnViewDbs = True

        ' Applies the layout at once instead of waiting for the first resize of the form.
        ResizeControls(mblnViewTbl, mblnViewDbs)

    End Sub

End Class
