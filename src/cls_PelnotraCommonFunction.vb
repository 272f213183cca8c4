''' <summary>
''' 共通関数クラス
''' </summary>
Public Class cls_PelnotraCommonFunction

    ''' <summary>
    ''' ラベルの角を丸める
    ''' </summary>
    ''' <param name="lbl">ラベル</param>
    ''' <remarks>ラベルと同じ大きさで角の丸いRegionを設定する</remarks>
    Public Sub SetRegionToLabel(ByVal lbl As Label)
        ' Capped at 16 pixels, so a label 10 high gets d = 10 and its short sides become
        ' half-circles.
        Dim d As Integer = Math.Min(lbl.Height, 16)     '角の直径
        Dim path As New Drawing.Drawing2D.GraphicsPath
        ' Quarter arcs go clockwise from the top-left, and the path joins each to the next with a
        ' straight edge.
        path.AddArc(0, 0, d, d, 180, 90)
        path.AddArc(lbl.Width - d, 0, d, d, 270, 90)
        path.AddArc(lbl.Width - d, lbl.Height - d, d, d, 0, 90)
        path.AddArc(0, lbl.Height - d, d, d, 90, 90)
        path.CloseFigure()
        ' The label is neither painted nor clickable outside this shape.
        lbl.Region = New Drawing.Region(path)
    End Sub

End Class
