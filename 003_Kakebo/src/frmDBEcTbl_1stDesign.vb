''' <summary>
''' Form class whose only code is an empty paint handler for the split container's first panel.
''' </summary>
Public Class frmDBEcTbl_1stDesign

    Private Sub SplitContainer1_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplBase.Panel1.Paint

    End Sub
End Class
