' Extends MonthCalendar to highlight a list of warning dates. After the native control paints,
' WndProc calls OnPaint, which picks the warning dates inside the display range, locates the day
' grid by probing HitTest inward from the edges, and derives the cell size. DrawText then fills
' each date's cell with a translucent color and redraws its day number. Highlighting happens only
' for a 1x1 layout, when YearDispMode and Calender_Flg are both off.
Imports System.Drawing
Imports System.Windows.Forms

Namespace MonthCalendarEx
    ''' <summary>
    ''' Addtional properties and methods of the standard .NET MonthCalendar control.
    ''' </summary>
    Public Class MonthCalendarEx
        Inherits MonthCalendar

        Private _warningDates As New List(Of DateTime)
        ''' <summary>
        ''' These setters do not invalidate the control, so changes appear at the next repaint.
        ''' Dates keep their time part, which affects both the range test in OnPaint and the
        ''' BoldedDates match.
        ''' </summary>
        Public Property WarningDates() As List(Of DateTime)
            Get
                Return _warningDates
            End Get
            Set(value As List(Of DateTime))
                _warningDates = value
            End Set
        End Property

        ''' <summary>
        ''' Alpha 192 lets the native cell show partly through the fill.
        ''' </summary>
        Private _warningDateBackColor As Color = Color.FromArgb(192, 255, 192, 192)
        Public Property WarningDateBackColor() As Color
            Get
                Return _warningDateBackColor
            End Get
            Set(value As Color)
                _warningDateBackColor = value
            End Set
        End Property

        Private _warningDateForeColor As Color = Color.FromArgb(255, 128, 0, 0)
        Public Property WarningDateForeColor() As Color
            Get
                Return _warningDateForeColor
            End Get
            Set(value As Color)
                _warningDateForeColor = value
            End Set
        End Property

        Protected Shared WM_PAINT As Integer = 15
        Protected Overrides Sub OnClick(e As EventArgs)
            Dim form As New Form
            form.Show()
            MyBase.OnClick(e)
        End Sub
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            MyBase.WndProc(m)
            ' Because the base handles WM_PAINT first, the overlay lands on top of the native
            ' drawing. OnPaint is then called directly with a Graphics for the window handle and
            ' the whole control as the clip rectangle.
            If m.Msg = WM_PAINT Then
                ' 描画に関するメッセージです
                ' 描画処理が発生します
                Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
                Dim e As New PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height))
                Me.OnPaint(e)
            End If
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)

            ' 警告対象の日がなければ処理を抜ける
            If WarningDates.Count <= 0 Then
                Return
            End If

            ' Month Calendar が1x1でなければ何もしない
            If Not (CalendarDimensions.Height = 1 AndAlso CalendarDimensions.Width = 1) Then
                Return
            End If

            ' 年単位の表示なら何もしない
            If YearDispMode Then
                Return
            End If

            If Calender_Flg Then
                Return
            End If

            ' 表示する日を抽出する
            Dim r As System.Windows.Forms.SelectionRange
            Dim warningVisibleDates As New List(Of DateTime)
            ' False requests the full display range, including leading and trailing days of
            ' adjacent months, so Start is the top-left cell that DrawText measures from.
            r = GetDisplayRange(False)
            For Each date1 As DateTime In Me.WarningDates
                If date1 >= r.Start AndAlso date1 <= r.End Then
                    warningVisibleDates.Add(date1)
                End If
            Next

            ' 表示する日がなければ処理を抜ける
            If warningVisibleDates.Count <= 0 Then
                Return
            End If

            ' 罫線の上限座標の探索
            Dim marginX, marginY As Integer
            Dim centerY As Integer
            '１行目の日付の左上の座標を調査する
            marginX = 0
            ' Scans rightward along one fixed row until HitTest reports a date cell. marginX
            ' becomes the grid's left edge, or Width if no cell is found.
            centerY = Me.Width \ 2
            Do Until Me.HitTest(marginX, centerY).HitArea = System.Windows.Forms.MonthCalendar.HitArea.PrevMonthDate OrElse Me.HitTest(marginX, centerY).HitArea = System.Windows.Forms.MonthCalendar.HitArea.Date OrElse marginX >= Me.Width
                marginX += 1
            Loop
            marginY = 0
            ' Probes 25 pixels inside that left edge, moving down to the top of the first date
            ' row.
            Do Until Me.HitTest(marginX + 25, marginY).HitArea = System.Windows.Forms.MonthCalendar.HitArea.PrevMonthDate OrElse Me.HitTest(marginX + 25, marginY).HitArea = System.Windows.Forms.MonthCalendar.HitArea.Date OrElse marginY >= Me.Height
                marginY += 1
            Loop

            ' 最終行の日付の左下の座標を調査する
            Dim lastBottom As Integer
            lastBottom = Me.Height
            ' Moves upward from the bottom at x = 25 until a date or next-month date is hit, which
            ' gives the grid's bottom. The loop ends at -1 if nothing matches, which the check
            ' below rejects.
            Do Until Me.HitTest(25, lastBottom).HitArea = System.Windows.Forms.MonthCalendar.HitArea.NextMonthDate OrElse Me.HitTest(25, lastBottom).HitArea = System.Windows.Forms.MonthCalendar.HitArea.Date OrElse lastBottom < 0
                lastBottom -= 1
            Loop
            ' 座標の検出に失敗したときは処理を抜ける
            If marginY <= 0 OrElse lastBottom <= 0 Then
                Return
            End If

            ' 罫線１個分の幅を調査する
            Dim dayBoxWidth, dayBoxHeight As Integer
            ' The grid width is split into 7 columns, or 8 with the week-number column, and the
            ' Double quotient is rounded. For example, Width 227 and marginX 10 give 207 / 7 =
            ' 29.57, stored as 30. The height below splits the grid into six week rows and
            ' truncates, so (150 - 40) / 6 gives 18.
            dayBoxWidth = (Me.Width - (marginX * 2)) / IIf(ShowWeekNumbers, 8, 7)
            ' 罫線１個分の高さを調査する
            dayBoxHeight = Math.Truncate((lastBottom - marginY) / 6.0F)

            ' 描画用Brushを生成する
            Using warningBrush As Brush = New SolidBrush(_warningDateBackColor)
                ' 警告対象の日ごとに処理を行う
                For Each warningDate As DateTime In warningVisibleDates
                    Me.DrawText(e.Graphics, warningBrush, r, warningDate, dayBoxWidth, dayBoxHeight, marginY, lastBottom, marginX)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Drawing warning text.
        ''' </summary>
        Private Sub DrawText(ByVal graphics As Graphics, ByVal warningBrush As Brush, ByVal calendarRange As System.Windows.Forms.SelectionRange, ByVal visDate As DateTime, ByVal dayBoxWidth As Integer, ByVal dayBoxHeight As Integer, ByVal firstWeekPosition As Integer, ByVal lastWeekPosition As Integer, ByVal leftMargin As Integer)
            ' 描画対象の日の曜日の位置とカレンダーの左上の日との差を求める
            Dim difference As TimeSpan = visDate.Subtract(calendarRange.Start)
            ' Row and column come from the day offset from the top-left cell. For example, 17 days
            ' after Start gives row 17 \ 7 = 2 and column 17 Mod 7 = 3.
            Dim y As Integer = difference.Days \ 7
            Dim x As Integer = difference.Days Mod 7
            Dim yPaddingMeasure As Integer
            ' Windows 2000以降のOSでは表示用の座標をボールドフォント幅だけ修正する
            If OS_VersionMajor = 5 Then
                yPaddingMeasure = 1
            Else
                yPaddingMeasure = 5
            End If

            ' 描画座標を求める
            Dim fixXPosition As Integer = leftMargin + (leftMargin \ 10) + 1
            ' Continuing with dayBoxWidth 30, dayBoxHeight 18, firstWeekPosition 40 and padding 5
            ' gives X = 3 * 30 + 12 = 102 and Y = 40 + 2 * 18 + 5 = 81. The size is 28 x 16, two
            ' pixels smaller than the cell each way.
            Dim drawRectangle As System.Drawing.Rectangle = New System.Drawing.Rectangle((x + IIf(Me.ShowWeekNumbers, 1, 0)) * dayBoxWidth + fixXPosition, firstWeekPosition + y * dayBoxHeight + yPaddingMeasure, dayBoxWidth - 2, dayBoxHeight - 2)

            ' 警告文字列の背景を塗る
            graphics.FillRectangle(warningBrush, drawRectangle)

            ' 描画対象の日の日付がボールドで描画されているかを調べる
            Dim isBoldedDate As Boolean = False
            ' Uses exact DateTime equality, so a bolded entry with a different time of day does
            ' not count. Matching the style keeps the redrawn number looking like the native one.
            For Each boldedDate As DateTime In Me.BoldedDates
                If boldedDate = visDate Then
                    isBoldedDate = True
                End If
            Next

            ' 警告文字列を描画する
            Using boxFont As System.Drawing.Font = New System.Drawing.Font(Me.Font, If(isBoldedDate, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
                ' 日付文字列を描画する
                System.Windows.Forms.TextRenderer.DrawText(graphics, visDate.Day.ToString(), boxFont, drawRectangle, _warningDateForeColor, System.Windows.Forms.TextFormatFlags.VerticalCenter Or System.Windows.Forms.TextFormatFlags.HorizontalCenter)
            End Using
        End Sub

    End Class
End Namespace
