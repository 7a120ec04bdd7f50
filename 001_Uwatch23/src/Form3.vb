Imports System.IO

Public Class Form3

    ''' <summary>
    ''' Each picker sits on its own tab (DateTimePicker1 on 履歴, DateTimePicker2 on 帳票), so the tab
    ''' shown tells which one opened the dialog.
    ''' </summary>
    Private Function Picker() As DateTimePicker
        If Form1.TabControl1.SelectedTab Is Form1.TabPage4 Then Return Form1.DateTimePicker2
        Return Form1.DateTimePicker1
    End Function

    ''' <summary>
    ''' Runs at every ShowDialog, as the default instance is reused: the calendar starts on the
    ''' picker's day and marks each day that has a GPS_Data\yyyymmdd.mdb file. Calender_Flg is False
    ''' only while the dialog is shown, so the marks are drawn only once the dates are in place.
    ''' </summary>
    Private Sub Form3_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            Calender_Flg = True
            Exit Sub
        End If
        Dim Days As New List(Of DateTime)
        If Directory.Exists(Application.StartupPath & "\GPS_Data") Then
            For Each mdb As FileInfo In New DirectoryInfo(Application.StartupPath & "\GPS_Data").GetFiles("*.mdb")
                Dim Day As DateTime
                If DateTime.TryParseExact(Path.GetFileNameWithoutExtension(mdb.Name), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, Day) Then Days.Add(Day)
            Next
        End If
        MonthCalendarEx1.WarningDates = Days
        MonthCalendarEx1.SetDate(Picker.Value)
        YearDispMode = False
        Calender_Flg = False
        MonthCalendarEx1.Invalidate()
    End Sub

    ''' <summary>
    ''' A click on the title zooms the calendar out to months or years, where the day marks do not
    ''' fit; a click on a day brings the day view back.
    ''' </summary>
    Private Sub MonthCalendarEx1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MonthCalendarEx1.MouseDown
        Select Case MonthCalendarEx1.HitTest(e.Location).HitArea
            Case MonthCalendar.HitArea.TitleMonth, MonthCalendar.HitArea.TitleYear
                YearDispMode = True
            Case MonthCalendar.HitArea.Date
                YearDispMode = False
        End Select
    End Sub

    ''' <summary>
    ''' The chosen day goes back to the picker; its ValueChanged reloads the history or the report.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Picker.Value = MonthCalendarEx1.SelectionStart
        DialogResult = DialogResult.OK
    End Sub

End Class
