''' <summary>
''' Paints gradients straight onto a control through CreateGraphics, so the drawing lasts only until
''' the control next repaints and callers must redraw it. LinearGradient fills oRectangle, or the
''' whole DisplayRectangle when the rectangle is empty. Oblong draws a pill shape: two circles of
''' diameter inHeight at x = inLeft and x = inLeft + inWidth, joined by a rectangle from inLeft +
''' inHeight/2 that is inWidth wide. For example, left 10, width 100 and height 20 span x 10 to 130.
''' It then outlines the shape with lines and half-circle arcs in the average of the two colours, so
''' (200,100,0) and (100,50,0) give (150,75,0). Exceptions are logged with ralreTia_WriteErrInLog.
''' </summary>
Public Class clDisplay

  Inherits StandardShared

  Public Sub New()

  End Sub

  Public Sub LinearGradient(ByVal oControl As Control, ByVal colorUp As System.Drawing.Color, ByVal colorDown As System.Drawing.Color, ByVal Orientation As System.Drawing.Drawing2D.LinearGradientMode, ByVal oRectangle As System.Drawing.Rectangle)
    Try
      Using oGraphics As Graphics = oControl.CreateGraphics

        If oRectangle.IsEmpty Then oRectangle = oControl.DisplayRectangle 'Permet de grader toute la surface si pas de rectangle
        Using myBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(oRectangle, colorUp, colorDown, Orientation)
          oGraphics.FillRectangle(myBrush, oRectangle)
        End Using
      End Using
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  Public Sub Oblong(ByVal oControl As Control, ByVal inLeft As Integer, ByVal inTop As Integer, ByVal inWidth As Integer, ByVal inHeight As Integer, ByVal oColorUp As System.Drawing.Color, ByVal oColorDown As System.Drawing.Color)
    Try
      Using oGraphics As Graphics = oControl.CreateGraphics
        oGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using myBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(New Rectangle(inLeft, inTop, inWidth, inHeight), oColorUp, oColorDown, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
          oGraphics.FillEllipse(myBrush, New Rectangle(inLeft, inTop, inHeight, inHeight))
          oGraphics.FillEllipse(myBrush, New Rectangle(inLeft + inWidth, inTop, inHeight, inHeight))
          oGraphics.FillRectangle(myBrush, New Rectangle(inLeft + inHeight / 2, inTop, inWidth, inHeight))
          Using myPen As Pen = New Pen(Color.FromArgb(CByte((CInt(oColorUp.R) + oColorDown.R) / 2), CByte((CInt(oColorUp.G) + oColorDown.G) / 2), CByte((CInt(oColorUp.B) + oColorDown.B) / 2)), 1)
            oGraphics.DrawLine(myPen, CSng(inLeft + inHeight / 2), inTop, CSng(inLeft + inWidth + inHeight / 2), inTop)
            oGraphics.DrawLine(myPen, CSng(inLeft + inHeight / 2), inTop + inHeight, CSng(inLeft + inWidth + inHeight / 2), inTop + inHeight)
            oGraphics.DrawArc(myPen, New Rectangle(inLeft, inTop, inHeight, inHeight), 90, 180)
            oGraphics.DrawArc(myPen, New Rectangle(inLeft + inWidth, inTop, inHeight, inHeight), 270, 180)
          End Using
        End Using
      End Using
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

End Class
