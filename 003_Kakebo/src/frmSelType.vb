' Lets the user pick columns of one table to classify by, and passes Add, Delete and Clear
' requests to the owning frmSum, which keeps the resulting list. SetTblNum and SetParentFrm must
' be called before the form loads, because Load reads the table definition for mTableNum and the
' buttons call mFrmParent. Every column is listed, in table order. The Resize handler refreshes
' layout and the optional gradient background together, and Load also calls it directly.
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmSelType
  Inherits System.Windows.Forms.Form
  Dim mTableNum As Short
  Dim mSameTblNum As Short
  Dim mCols() As modKakei.typRecordDataType
  Dim mFrCols() As modKakei.typRecordDataType

  Dim mFrmParent As frmSum

  Dim mobjBackGrad As usrGrad.clsBackGrad             '背景画像操作クラス

  Public Sub SetTblNum(ByRef intTblNum As Short, ByRef intSameTblNum As Short)
    mTableNum = intTblNum
    mSameTblNum = intSameTblNum
  End Sub
  Public Sub SetParentFrm(ByRef frmParent As frmSum)
    mFrmParent = frmParent
  End Sub
  Private Sub frmSelType_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim Ind As Integer
    Const strTitTop As String = "分類する項目の選択："
    Me.Text = strTitTop & modKakei.GetTableJPName(ObjPublic.TableSectionName(mTableNum), Nothing) & " )"
    If mSameTblNum <> 1 Then
      Me.Text = Me.Text & StrConv(CStr(mSameTblNum), VbStrConv.Wide)
    End If

    Call modKakei.GetTableDef(mTableNum, mCols, mFrCols)

    With Me.lstType
      .Items.Clear()

      ' Every column from index 1 is listed in order, so list position p always holds mCols index
      ' p + 1, which ItemData records.
      For Ind = 1 To UBound(mCols)
        .Items.Insert(Ind - 1, mCols(Ind).sJPName)
        VB6.SetItemData(Me.lstType, Ind - 1, Ind)
      Next
    End With

    ' Called directly so that the layout, button positions and background are set before the first
    ' display. The null sender and arguments are never read by the handler.
    Call frmSelType_Resize(Nothing, Nothing)

  End Sub

  ''' <summary>
  ''' Hiding on a user close keeps the instance alive for reuse. Any other reason lets the form
  ''' close, after which FormClosed disposes the gradient.
  ''' </summary>
  Private Sub frmSelType_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
      eventArgs.Cancel = True
      Me.Visible = False
    Else
      eventArgs.Cancel = False
    End If
  End Sub

  Private Sub frmSelType_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    If mobjBackGrad IsNot Nothing Then
      mobjBackGrad.Dispose()
      mobjBackGrad = Nothing
    End If

  End Sub

  Private Sub frmSelType_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    If mobjBackGrad IsNot Nothing Then
      e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
    End If
  End Sub

  Private Sub frmSelType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Dim lngWidth As Integer

    ' The buttons follow the right edge but never sit further left than 225. For example, a form
    ' 500 wide with an 80-wide button puts them at 405.
    lngWidth = Me.Width - Me.cmdAdd.Width - 15
    If lngWidth < 225 Then lngWidth = 225

    Me.cmdAdd.Left = lngWidth
    Me.cmdDel.Left = lngWidth
    Me.cmdClear.Left = lngWidth

    ' This reduces to cmdAdd.Left - 15 - lstType.Left, so the list ends 15 pixels before the
    ' buttons. With the numbers above and the list at Left 10, the width is 380.
    Me.lstType.Width = Me.Width - (Me.Width - Me.cmdAdd.Left) - 15 - Me.lstType.Left

    lngWidth = Me.Height - Me.lstType.Top - 40
    If lngWidth < 210 Then lngWidth = 210

    Me.lstType.Height = lngWidth

    ' Clear is bottom-aligned with the list, so this line must come after the height update.
    Me.cmdClear.Top = Me.lstType.Bounds.Bottom - Me.cmdClear.Height

    Call RedrawGra()
  End Sub

  Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
    Dim ind As Integer

    With Me.lstType
      ' Nothing happens without a selection. Otherwise both the displayed name and the mCols index
      ' from ItemData are handed to TypesAdd.
      If .SelectedIndex = -1 Then Exit Sub
      ind = .SelectedIndex

      Call mFrmParent.TypesAdd(VB6.GetItemString(Me.lstType, ind), VB6.GetItemData(Me.lstType, ind))

    End With

  End Sub

  Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click

    Call mFrmParent.TypesClear()

  End Sub

  Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
    Dim intInd As Integer

    With Me.lstType
      If .SelectedIndex = -1 Then Exit Sub

      ' TypesDel receives the 1-based list position, not ItemData. Because every column is listed
      ' in order, this is the same number as the mCols index.
      intInd = .SelectedIndex + 1

      Call mFrmParent.TypesDel(intInd)

    End With
  End Sub

  Private Sub RedrawGra()
    Dim bolGrMode As Boolean
    Dim objColor As System.Drawing.Color

    bolGrMode = ObjPublic.IsGraMode

    ' In graphics mode the three buttons are made transparent so the gradient shows through.
    ' Otherwise they return to the system control colour.
    If bolGrMode = True Then
      objColor = System.Drawing.Color.Transparent

      If mobjBackGrad Is Nothing Then
        mobjBackGrad = New usrGrad.clsBackGrad
      End If
      Call mobjBackGrad.DrawBackgroundImage(Me.Bounds)

    Else
      If mobjBackGrad IsNot Nothing Then
        mobjBackGrad.Dispose()
      End If
      mobjBackGrad = Nothing

      objColor = System.Drawing.SystemColors.Control
    End If

    Me.Invalidate()
    Me.cmdAdd.BackColor = objColor
    Me.cmdDel.BackColor = objColor
    Me.cmdClear.BackColor = objColor

  End Sub

End Class
