' The ETL schedule form, opened from dwdataconn: how often and when the nightly ETL program runs.
' OK keeps the choice in Module1's freq_type, freq_interval, active_start_time and
' interval1..interval7, and sets scheduled.
Friend Class schedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The index of the chosen item is stored as freq_type, so the order of the items added in New
    ''' matters: 0 is 每天 and 1 is 每周.
    ''' </summary>
    Public WithEvents freqtype As New ComboBox With {.Name = "freqtype", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(120, 20), .Size = New Size(150, 21)}
    Public WithEvents freqinterval As New NumericUpDown With {.Name = "freqinterval", .Minimum = 1, .Maximum = 100, .Location = New Point(120, 50), .Size = New Size(150, 21)}
    Public WithEvents starttime As New DateTimePicker With {.Name = "starttime", .Format = DateTimePickerFormat.Time, .ShowUpDown = True, .Location = New Point(120, 80), .Size = New Size(150, 21)}
    ''' <summary>
    ''' Seven boxes, days(0) to days(6), are created in New. Box i is stored in interval(i + 1), so
    ''' days(0), captioned 日, goes to interval1.
    ''' </summary>
    Public days(6) As CheckBox
    Public WithEvents OKButton As New Button With {.Name = "OKButton", .Text = "确定", .Location = New Point(200, 180), .Size = New Size(81, 25)}
    Public WithEvents CancelButton_Renamed As New Button With {.Name = "CancelButton_Renamed", .Text = "取消", .Location = New Point(290, 180), .Size = New Size(81, 25)}

    Public Sub New()
        Name = "schedule"
        Text = "ETL调度"
        ClientSize = New Size(400, 220)
        StartPosition = FormStartPosition.CenterScreen
        freqtype.Items.AddRange({"每天", "每周"})
        ' Preselecting the first item means freq_type is 0 rather than -1 if OK is pressed without
        ' a choice.
        freqtype.SelectedIndex = 0
        Dim captions = {"频率", "间隔", "开始时间"}
        For i = 0 To 2
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(20, 23 + 30 * i), .AutoSize = True})
        Next
        Dim names = {"日", "一", "二", "三", "四", "五", "六"}
        For i = 0 To 6
            ' The names interval1 to interval7 follow the Module1 variables they fill. The boxes
            ' sit 50 pixels apart, so i = 6 is placed at x = 320.
            days(i) = New CheckBox With {.Name = "interval" & (i + 1), .Text = names(i), .Location = New Point(20 + 50 * i, 120), .Size = New Size(45, 21)}
        Next
        Controls.AddRange({freqtype, freqinterval, starttime, OKButton, CancelButton_Renamed})
        Controls.AddRange(days)
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        freq_type = freqtype.SelectedIndex
        freq_interval = CInt(freqinterval.Value)
        ' The date part is dropped and a 24-hour clock is used, so 2:05:09 PM becomes "140509".
        active_start_time = starttime.Value.ToString("HHmmss")
        interval1 = days(0).Checked
        interval2 = days(1).Checked
        interval3 = days(2).Checked
        interval4 = days(3).Checked
        interval5 = days(4).Checked
        interval6 = days(5).Checked
        interval7 = days(6).Checked
        ' scheduled is set only on this path, so closing or cancelling leaves it and the other
        ' Module1 values as they were.
        scheduled = True
        Me.Close()
    End Sub

    Private Sub CancelButton_Renamed_Click(sender As Object, e As EventArgs) Handles CancelButton_Renamed.Click
        ' Cancel writes nothing back to Module1.
        Me.Close()
    End Sub
End Class
