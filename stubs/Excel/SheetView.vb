' Stand-in for Microsoft Excel written for this program: the plain window that shows the active sheet
' (column letters, row numbers, the values and the active cell), from the window's top row down.

Friend Class SheetView
    Inherits Form
    Friend Shared ReadOnly StartSize As New Size(760, 440)
    Private Const HeaderWidth As Integer = 56, ColumnWidth As Integer = 96, RowHeight As Integer = 20
    Private ReadOnly app As Application

    Friend Sub New(app As Application)
        Me.app = app
        Text = "Excel"
        ClientSize = StartSize
        BackColor = Color.White
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub

    ''' <summary>Whole rows that fit below the column headers in a client area this high.</summary>
    Friend Shared Function RowsFitting(height As Integer) As Integer
        Return Math.Max(1, height \ RowHeight - 1)
    End Function

    ''' <summary>A, B, ... Z, AA, AB, ...</summary>
    Private Shared Function ColumnName(column As Integer) As String
        Dim name = ""
        Do While column > 0
            name = Chr(65 + (column - 1) Mod 26) & name
            column = (column - 1) \ 26
        Loop
        Return name
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim sheet = app.ActiveSheet
        Dim title = If(sheet Is Nothing, "Excel", sheet.Book.Name & " - " & sheet.Name & " - Excel")
        If Text <> title Then Text = title
        Dim g = e.Graphics
        g.FillRectangle(Brushes.Gainsboro, 0, 0, ClientSize.Width, RowHeight)
        g.FillRectangle(Brushes.Gainsboro, 0, 0, HeaderWidth, ClientSize.Height)
        If sheet Is Nothing Then Return
        Dim columns = (ClientSize.Width - HeaderWidth) \ ColumnWidth + 1
        Dim rows = RowsFitting(ClientSize.Height) + 1
        Dim centre As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        Dim left As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.None, .FormatFlags = StringFormatFlags.NoWrap}
        Dim right As New StringFormat(left) With {.Alignment = StringAlignment.Far}
        For c = 1 To columns
            Dim x = HeaderWidth + (c - 1) * ColumnWidth
            g.DrawString(ColumnName(c), Font, Brushes.Black, New RectangleF(x, 0, ColumnWidth, RowHeight), centre)
            g.DrawLine(Pens.Silver, x, 0, x, ClientSize.Height)
        Next
        For i = 0 To rows - 1
            Dim r = sheet.ScrollRow + i, y = (i + 1) * RowHeight
            g.DrawString(r.ToString(), Font, Brushes.Black, New RectangleF(0, y, HeaderWidth, RowHeight), centre)
            g.DrawLine(Pens.Silver, 0, y, ClientSize.Width, y)
            For c = 1 To columns
                Dim v As Object = Nothing
                If Not sheet.Values.TryGetValue(New Point(c, r), v) Then Continue For
                Dim shown = CStr(v), number As Double
                Dim cell As New RectangleF(HeaderWidth + (c - 1) * ColumnWidth + 2, y, ColumnWidth - 4, RowHeight)
                ' Numbers stand at the right of the cell, text at the left, as Excel shows them.
                g.DrawString(shown, Font, Brushes.Black, cell, If(Double.TryParse(shown, number), right, left))
            Next
        Next
        Dim active = sheet.ActiveRow - sheet.ScrollRow
        If active >= 0 AndAlso active < rows Then
            Using pen As New Pen(Color.DarkGreen, 2)
                g.DrawRectangle(pen, HeaderWidth + (sheet.ActiveColumn - 1) * ColumnWidth, (active + 1) * RowHeight, ColumnWidth, RowHeight)
            End Using
        End If
    End Sub

    ''' <summary>The wheel scrolls three rows a notch, as in Excel.</summary>
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        If app.ActiveSheet IsNot Nothing Then app.ActiveWindow.SmallScroll(Down:=-3 * e.Delta \ 120)
    End Sub
End Class
