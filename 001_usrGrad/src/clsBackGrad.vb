' Builds a background bitmap made of four gradient quadrants, tilted 15 degrees and cut back to
' the requested size, and keeps the last result in a field. DrawBackgroundImage paints the
' quadrants through clsDrawGra using the two colour properties. It then draws that picture rotated
' onto a larger bitmap and stretches a same-aspect rectangle of it into a bitmap of the caller's
' size. The instance owns the stored bitmap: a new draw or Dispose disposes the previous one, so
' set the colours before drawing.
Option Explicit On
Option Strict On
Imports System.Drawing.Drawing2D

Public Class clsBackGrad
    ''' <summary>
    ''' Last bitmap from DrawBackgroundImage or from the GraduationImage setter; disposed when
    ''' replaced by a draw or by Dispose.
    ''' </summary>
    Private mbmpImage As Bitmap
    ''' <summary>
    ''' With the linear ramp used here, the start colour lands at the bottom or right edge of each
    ''' quadrant, where its weight reaches 1.
    ''' </summary>
    Private mclrGraSta As Color = Color.DarkGray
    Private mclrGraEnd As Color = Color.White

    Public Property GraduationColorStart() As Color
        Get
            GraduationColorStart = mclrGraSta
        End Get
        Set(ByVal Value As Color)
            mclrGraSta = Value
        End Set
    End Property
    Public Property GraduationColorEnd() As Color
        Get
            GraduationColorEnd = mclrGraEnd
        End Get
        Set(ByVal Value As Color)
            mclrGraEnd = Value
        End Set
    End Property
    Public Property GraduationImage() As Bitmap
        Get
            GraduationImage = mbmpImage
        End Get
        Set(ByVal Value As Bitmap)
            mbmpImage = Value
        End Set
    End Property
    ''' <summary>
    ''' Releases the held bitmap; a second call finds Nothing and does nothing more.
    ''' </summary>
    Public Sub Dispose()
        Call clsBackGrad_Finalize()
    End Sub

    Public Sub New()
        mbmpImage = Nothing
    End Sub
    Private Sub clsBackGrad_Finalize()
        If Not (mbmpImage Is Nothing) Then
            mbmpImage.Dispose()
        End If
        mbmpImage = Nothing
    End Sub
    Public Function DrawBackgroundImage(ByVal rectBound As Rectangle) As Bitmap
        ' rectBound is a ByVal copy, so zeroing X and Y never moves the caller's rectangle; only
        ' Width and Height matter below.
        With rectBound
            .X = 0
            .Y = 0
            .Width = rectBound.Width
            .Height = rectBound.Height
        End With
        ' Zero width or height makes the Bitmap constructor throw ArgumentException.
        Dim bmp As New Bitmap(rectBound.Width, rectBound.Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp)
        With g2
            .Clear(Color.Transparent)
            '-- Style
            Dim clrSta As Color = mclrGraSta
            Dim clrEnd As Color = mclrGraEnd
            '-- Draw the background
            '-- Top - Left
            Dim Rect As New Rectangle
            With Rect
                .X = 0
                .Y = 0
                ' Integer division: width 101 gives 50-pixel quadrants, and the inclusive loops in
                ' clsDrawGra still reach column 100.
                .Height = rectBound.Height \ 2
                .Width = rectBound.Width \ 2
            End With
            ' Every call passes blnRound False, so the direction flag has no effect on the colours
            ' and each quadrant ramps linearly from end colour to start colour.
            clsDrawGra.DrawGraduationV(Rect, g2, clrSta, clrEnd, False, True)

            '-- Top - Right
            With Rect
                .X = rectBound.Width \ 2
                .Y = 0
                .Height = rectBound.Height \ 2
                .Width = rectBound.Width \ 2
            End With
            clsDrawGra.DrawGraduation(Rect, g2, clrSta, clrEnd, False, False)

            '-- Bottom - Left
            With Rect
                .X = 0
                .Y = rectBound.Height \ 2
                .Height = rectBound.Height \ 2
                .Width = rectBound.Width \ 2
            End With
            clsDrawGra.DrawGraduation(Rect, g2, clrSta, clrEnd, False, True)

            '-- Bottom - Right
            With Rect
                .X = rectBound.Width \ 2
                .Y = rectBound.Height \ 2
                .Height = rectBound.Height \ 2
                .Width = rectBound.Width \ 2
            End With
            clsDrawGra.DrawGraduationV(Rect, g2, clrSta, clrEnd, False, False)
        End With
        g2.Dispose()
        g2 = Nothing

        '==========================================================
        '== Find the boundry of rotation and translation.
        Dim rectToolBarX As Double = rectBound.Height
        Dim rectToolBarY As Double = rectBound.Width
        Dim dblDegree As Double = 15.0#
        Dim dblArc As Double = (dblDegree / 180.0#) * Math.PI
        Dim dblCos As Double = Math.Cos(dblArc)
        Dim dblSin As Double = Math.Sin(dblArc)
        Dim dblGraW As Double, dblGraH As Double
        If rectToolBarY > rectToolBarX Then
            ' For width 200 and height 100 (sin≈0.2588, cos≈0.9659), this gives dblGraW≈134.8 and
            ' dblGraH≈67.4, keeping the 2:1 ratio.
            dblGraW = (rectToolBarY * rectToolBarX) / (rectToolBarX * dblCos + rectToolBarY * dblSin)
        Else
            dblGraW = (rectToolBarY * rectToolBarY) / (rectToolBarY * dblCos + rectToolBarX * dblSin)
        End If
        dblGraH = (rectToolBarX / rectToolBarY) * dblGraW
        Dim dblGraX As Double, dblGraY As Double
        If rectToolBarY > rectToolBarX Then
            ' In the same example, the rectangle starts at about (67.4, 47.2) in bmp2.
            dblGraX = ((rectToolBarY - dblGraW * dblCos) * dblCos)
            dblGraY = ((rectToolBarY - dblGraH * dblSin) * dblSin)
        Else
            dblGraX = (rectToolBarX * dblSin - dblGraW * dblSin * dblSin)
            dblGraY = ((dblGraW) * dblCos * dblSin)
        End If
        ' The height is the rotated bounding height H·cos+W·sin, and the width uses W rather than
        ' W·cos. For 200×100 this is about 226×148.
        Dim dblGameW As Double = rectToolBarX * dblSin + rectToolBarY
        Dim dblGameH As Double = rectToolBarX * dblCos + rectToolBarY * dblSin

        '==========================================================
        '== Calculate Image
        Dim bmp2 As Bitmap = New Bitmap(CInt(dblGameW), CInt(dblGameH))
        Dim g3 As Graphics = Graphics.FromImage(bmp2)
        With g3
            .Clear(Color.Transparent)
            .PageUnit = GraphicsUnit.Pixel
            Dim rectPaint As RectangleF
            Dim rectSource As RectangleF
            Dim ptNew As PointF
            ptNew.X = CInt(rectToolBarX * dblSin)
            ptNew.Y = CSng(0.0#)
            Dim m As New Matrix()
            m.RotateAt(CSng(dblDegree), ptNew)
            .Transform = m
            ' TranslateTransform prepends by default, so each point first shifts right by H·sin
            ' and is then rotated about that same point. The top-left corner stays on the top
            ' edge, and the bottom-left corner swings to x=0.
            .TranslateTransform(CInt(rectToolBarX * dblSin), CSng(0.0#))
            '-- Draw
            rectSource.X = 0
            rectSource.Y = 0
            rectSource.Width = bmp.Width
            rectSource.Height = bmp.Height
            rectPaint.X = 0
            rectPaint.Y = 0
            rectPaint.Width = bmp.Width
            rectPaint.Height = bmp.Height
            .DrawImage(bmp, rectPaint, rectSource, GraphicsUnit.Pixel)
        End With
        g3.Dispose()
        g3 = Nothing
        bmp.Dispose()
        bmp = Nothing

        '==========================================================
        '== Sub Image
        Dim bmpNew As New Bitmap(rectBound.Width, rectBound.Height)
        Dim g4 As Graphics
        Dim rectPaint2 As RectangleF
        Dim rectSource2 As RectangleF
        rectPaint2.X = 0
        rectPaint2.Y = 0
        rectPaint2.Width = CInt(rectBound.Width)
        rectPaint2.Height = CInt(rectBound.Height)
        rectSource2.X = CSng(dblGraX)
        rectSource2.Y = CSng(dblGraY)
        rectSource2.Width = CSng(dblGraW)
        rectSource2.Height = CSng(dblGraH)
        g4 = Graphics.FromImage(bmpNew)
        With g4
            ' Stretches the cut rectangle to the full size, which in the example is a
            ' magnification of about 1.48.
            .DrawImage(bmp2, rectPaint2, rectSource2, GraphicsUnit.Pixel)
        End With
        g4.Dispose()
        g4 = Nothing
        bmp2.Dispose()
        bmp2 = Nothing

        '== Clear image
        If Not mbmpImage Is Nothing Then
            mbmpImage.Dispose()
            mbmpImage = Nothing
        End If
        mbmpImage = bmpNew
        DrawBackgroundImage = bmpNew
    End Function
End Class
