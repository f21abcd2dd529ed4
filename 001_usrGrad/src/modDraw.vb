' Shared helpers that fill a rectangle line by line with a blend of two colours. DrawGraduation
' draws horizontal lines down the rectangle and DrawGraduationV draws vertical lines across it.
' Each computes a start-colour weight per line and converts it with GetMidColor.
Option Explicit On
Option Strict On
Imports System.Drawing.Drawing2D

Module modDraw
#Region " == Draw Gradutaion == "
    Public Class clsDrawGra
        Public Shared Sub DrawGraduation(ByVal rect As Rectangle, ByVal g As Graphics, ByVal clrSta As Color, ByVal clrEnd As Color, ByVal blnRound As Boolean, ByVal blnToDown As Boolean)
            '== Draw the arc from toolstrip to contentpanel.
            Dim pen As New Pen(Color.AliceBlue)
            ' Inclusive bounds draw Height+1 lines, so the line at Bottom gets weight 1.
            For i As Integer = rect.Top To rect.Bottom
                Dim intLen As Integer
                If (blnToDown) Then
                    intLen = (i - rect.Top)
                Else
                    intLen = (rect.Bottom - i)
                End If

                '== Find new color
                Dim l As Integer = rect.Height
                Dim K As Double = 3 '== range from 1 to 10.
                Dim t3 As Double = Math.Asin(intLen / (l * K))
                Dim t As Double = Math.Asin(intLen / l)
                ' Rounded weight: intLen 0 ends at 1. Half the height gives t≈0.524, t3≈0.167 and
                ' Per≈0.44, which inverts to 0.56 and Pow(…,6) turns into about 0.031.
                Dim Per As Double = (2 * t3 + 2 * t) / Math.PI
                ' At intLen=l the sum is π+2·asin(1/3), so near the far end the weight is forced
                ' to 0, the pure end colour.
                If Per > 1.0 Then
                    Per = 0.0
                Else
                    Per = 1.0 - Per
                End If
                If (blnRound) Then
                    Per = Math.Pow(Per, 6.0) '-- (0 to 1) conver to (0 to 1)
                    If Per > 1.0 Then Per = 1.0
                Else
                    Per = (i - rect.Top) / (rect.Height)
                End If
                ' The pen is reused, and its colour is replaced before each line.
                pen.Color = GetMidColor(Per, clrSta, clrEnd)
                g.DrawLine(pen, rect.Left, i, rect.Right, i)
            Next i
            pen.Dispose()
        End Sub
        Public Shared Sub DrawGraduationV(ByVal rect As Rectangle, ByVal g As Graphics, ByVal clrSta As Color, ByVal clrEnd As Color, ByVal blnRound As Boolean, ByVal blnEndToStart As Boolean)
            '== Draw the arc from toolstrip to contentpanel.
            Dim pen As New Pen(Color.AliceBlue)
            For i As Integer = rect.Left To rect.Right
                Dim intLen As Integer
                If (blnEndToStart) Then
                    intLen = (i - rect.Left)
                Else
                    intLen = (rect.Right - i)
                End If

                '== Find new color
                Dim l As Integer = rect.Width
                Dim K As Double = 3 '== range from 1 to 10.
                Dim t3 As Double = Math.Asin(intLen / (l * K))
                Dim t As Double = Math.Asin(intLen / l)
                Dim Per As Double = (2 * t3 + 2 * t) / Math.PI
                If Per > 1.0 Then
                    Per = 0.0
                Else
                    Per = 1.0 - Per
                End If
                If (blnRound) Then
                    Per = Math.Pow(Per, 6.0) '-- (0 to 1) conver to (0 to 1)
                    If Per > 1.0 Then Per = 1.0
                Else
                    Per = (i - rect.Left) / (rect.Width)
                End If
                pen.Color = GetMidColor(Per, clrSta, clrEnd)
                g.DrawLine(pen, i, rect.Top, i, rect.Bottom)
            Next i
            pen.Dispose()
        End Sub
        ''' <summary>
        ''' dblPow weights clrSta and 1−dblPow weights clrEnd, alpha included. For example, 0.25
        ''' between R 200 and R 0 gives 50. CType to Byte throws OverflowException outside 0–255.
        ''' </summary>
        Public Shared Function GetMidColor(ByVal dblPow As Double, ByVal clrSta As Color, ByVal clrEnd As Color) As Color
            '== Colors
            Dim bA As Byte
            Dim bR As Byte
            Dim bG As Byte
            Dim bB As Byte
            Dim dblPow2 As Double
            dblPow2 = 1 - dblPow
            bA = CType((clrSta.A * dblPow + clrEnd.A * dblPow2), Byte)
            bR = CType((clrSta.R * dblPow + clrEnd.R * dblPow2), Byte)
            bG = CType((clrSta.G * dblPow + clrEnd.G * dblPow2), Byte)
            bB = CType((clrSta.B * dblPow + clrEnd.B * dblPow2), Byte)
            Return Color.FromArgb(CInt(bA), CInt(bR), CInt(bG), CInt(bB))
        End Function
    End Class
#End Region
End Module
