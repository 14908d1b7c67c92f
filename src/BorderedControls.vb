''' <summary>
''' A flat ComboBox, which has no border of its own, that draws a one-pixel border around itself.
''' </summary>
Public Class BorderedComboBox
    Inherits ComboBox

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        ' WM_PAINT: the border goes on top of what the combo box painted.
        If m.Msg = &HF Then
            Using g As Graphics = CreateGraphics()
                ControlPaint.DrawBorder(g, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
            End Using
        End If
    End Sub
End Class

''' <summary>
''' A GroupBox that draws a one-pixel border around itself.
''' </summary>
Public Class BorderedGroupBox
    Inherits GroupBox

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
    End Sub
End Class
