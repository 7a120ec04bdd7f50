Imports System.Drawing.Printing

Public Class Form4

    ''' <summary>The next ListView1 row to print; a page that is full leaves the rest to the next.</summary>
    Private PrintRow As Integer

    ''' <summary>
    ''' Runs at every ShowDialog, as the default instance is reused: lists the vehicle chosen in
    ''' Form1.ComboBox6 on the day of Form1.DateTimePicker2, every row checked for printing.
    ''' </summary>
    Private Sub Form4_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ListView1.Items.Clear()
        If Form1.ComboBox6.SelectedIndex <> -1 Then MDB_SerchReportF4(Form1.ComboBox6.SelectedItem.ToString)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintRow = 0
    End Sub

    ''' <summary>
    ''' A title line (vehicle and day), then ListView1's headers and its checked rows as a table whose
    ''' columns keep ListView1's proportions across the margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Using Fnt As New Font("MS UI Gothic", 10)
            Dim RowH As Single = Fnt.GetHeight(e.Graphics) + 6
            Dim y As Single = e.MarginBounds.Top
            e.Graphics.DrawString("帳票  " & Form1.ComboBox6.Text & "  " & Form1.DateTimePicker2.Value.ToString("yyyy/MM/dd"), Fnt, Brushes.Black, e.MarginBounds.Left, y)
            y += RowH * 2
            PrintCells(e, Fnt, ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray, y, RowH)
            y += RowH
            Do While PrintRow < ListView1.Items.Count
                Dim Item As ListViewItem = ListView1.Items(PrintRow)
                If Item.Checked Then
                    If y + RowH > e.MarginBounds.Bottom Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    PrintCells(e, Fnt, Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray, y, RowH)
                    y += RowH
                End If
                PrintRow += 1
            Loop
        End Using
    End Sub

    Private Sub PrintCells(ByVal e As PrintPageEventArgs, ByVal Fnt As Font, ByVal Texts() As String, ByVal y As Single, ByVal RowH As Single)
        Dim Total As Integer = ListView1.Columns.Cast(Of ColumnHeader).Sum(Function(c) c.Width)
        Dim x As Single = e.MarginBounds.Left
        Using Fmt As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
            For i As Integer = 0 To Math.Min(Texts.Length, ListView1.Columns.Count) - 1
                Dim Cell As New RectangleF(x, y, CSng(ListView1.Columns(i).Width * e.MarginBounds.Width / Total), RowH)
                e.Graphics.DrawRectangle(Pens.Black, Cell.X, Cell.Y, Cell.Width, Cell.Height)
                e.Graphics.DrawString(Texts(i), Fnt, Brushes.Black, Cell, Fmt)
                x += Cell.Width
            Next
        End Using
    End Sub

End Class
