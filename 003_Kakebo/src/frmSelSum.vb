' Shows a picker that lists only the numeric columns of one table and reports the chosen column to
' the owning frmSum, hiding instead of closing. SetTblNum and SetParentFrm must be called before
' the form loads. Load reads the table definition for mTableNum and fills lstType, and a selection
' calls mFrmParent.PutSumCol with the column's mCols index. Load and Resize both go through
' RedrawGra, which keeps the gradient image in mobjBackGrad in step with the global graphics mode
' so Paint can draw it.
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmSelSum
  Inherits System.Windows.Forms.Form
  Dim mTableNum As Short
  Dim mSameTblNum As Short
  ''' <summary>
  ''' The load loop reads this from index 1 upward, so slot 0 is never listed.
  ''' </summary>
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
  Private Sub frmSelSum_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim blnSet As Boolean
    Dim Ind As Short
    Dim Ind2 As Short
    Const strTitTop As String = "集計選択 "

    Me.Text = strTitTop & modKakei.GetTableJPName(ObjPublic.TableSectionName(mTableNum), Nothing) & " )"
    ' When the same table is open more than once, any number other than 1 is added to the title as
    ' full-width digits, so 2 shows as "２".
    If mSameTblNum <> 1 Then
      Me.Text = Me.Text & StrConv(CStr(mSameTblNum), VbStrConv.Wide)
    End If

    Call modKakei.GetTableDef(mTableNum, mCols, mFrCols)

    With Me.lstType
      .Items.Clear()

      ' A column qualifies when it has a foreign key whose target type is numeric, or, with no
      ' foreign key, when its own type is numeric.
      For Ind = 1 To UBound(mCols)
        blnSet = False
        '外部キーの項目で、属性先が数字
        If modKakei.IsHaveFrKey(mCols(Ind)) = True Then
          If modKakei.IsEnmTypeNum(mCols(Ind).eFrColDataType) = True Then
            blnSet = True
          End If
        Else                                                'それ以外で、数字項目ならば
          If modKakei.IsEnmTypeNum(mCols(Ind).eDataType) = True Then
            blnSet = True
          End If
        End If

        If blnSet = True Then
          ' Ind2 - 1 equals the current item count, so each match is appended. ItemData keeps the
          ' mCols index because filtering shifts positions: if only columns 2 and 3 are numeric,
          ' they sit at list positions 0 and 1.
          Ind2 = .Items.Count + 1
          .Items.Insert(Ind2 - 1, mCols(Ind).sJPName)
          VB6.SetItemData(Me.lstType, Ind2 - 1, Ind)
        End If
      Next
    End With

    Call RedrawGra()

  End Sub
  ''' <summary>
  ''' A user close only hides the form, so the same instance and its loaded list can be shown again.
  ''' Any other close reason goes through, and FormClosed then disposes the gradient.
  ''' </summary>
  Private Sub frmSelSum_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Dim Cancel As Boolean
    If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
      Cancel = True
      Me.Visible = False
    End If
    eventArgs.Cancel = Cancel
  End Sub

  Private Sub frmSelSum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    If mobjBackGrad IsNot Nothing Then
      mobjBackGrad.Dispose()
      mobjBackGrad = Nothing
    End If

  End Sub

  Private Sub frmSelSum_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    If mobjBackGrad IsNot Nothing Then
      e.Graphics.DrawImage(mobjBackGrad.GraduationImage, 0, 0)
    End If
  End Sub

  Private Sub frmSelSum_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Dim lngWidth As Integer

    ' The list grows with the form but never shrinks below 180. For example, a form 400 wide with
    ' the list at Left 10 gives 400 - 10 - 20 = 370.
    lngWidth = Me.Width - Me.lstType.Left - 20
    If lngWidth < 180 Then lngWidth = 180
    Me.lstType.Width = lngWidth

    lngWidth = Me.Height - Me.lstType.Top - Me.lstType.Left - 30
    If lngWidth < 180 Then lngWidth = 180
    Me.lstType.Height = lngWidth

    Call RedrawGra()

  End Sub

  Private Sub lstType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstType.SelectedIndexChanged

    Dim Ind As Short
    Dim indSel As Short

    indSel = -1
    With Me.lstType
      For Ind = 0 To .Items.Count - 1
        If .GetSelected(Ind) = True Then
          indSel = Ind
          Exit For
        End If
      Next
      ' After Exit For, Ind still holds the first selected position, so it equals indSel. Its
      ' ItemData is the mCols index passed to PutSumCol.
      If indSel <> -1 Then
        Call mFrmParent.PutSumCol(VB6.GetItemData(Me.lstType, Ind))

      End If
    End With


  End Sub
  ''' <summary>
  ''' When graphics mode is on, this rebuilds the background image at the form's current bounds;
  ''' when it is off, it frees the image. It then invalidates the form so Paint draws the new image
  ''' or nothing.
  ''' </summary>
  Private Sub RedrawGra()
    Dim bolGrMode As Boolean

    bolGrMode = ObjPublic.IsGraMode

    If bolGrMode = True Then
      If mobjBackGrad Is Nothing Then
        mobjBackGrad = New usrGrad.clsBackGrad
      End If
      Call mobjBackGrad.DrawBackgroundImage(Me.Bounds)

    Else
      If mobjBackGrad IsNot Nothing Then
        mobjBackGrad.Dispose()
      End If
      mobjBackGrad = Nothing

    End If

    Me.Invalidate()

  End Sub

End Class
