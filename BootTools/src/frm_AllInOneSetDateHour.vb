Public Class frm_AllInOneSetDateHour
    ''' <summary>
    ''' Each tick of the PC timer copies the PC clock into these public Date_ fields, so they are at
    ''' most about one second old.
    ''' </summary>
    Public Date_Hour As Integer
    Public Date_Minute As Integer
    Public Date_Second As Integer
    Public Date_DayOfWeek As Integer
    Public Date_Day As Integer
    Public Date_Month As Integer
    Public Date_Year As Integer
    ''' <summary>
    ''' The Rtcc_ fields are never assigned in this form; btn_ReadRtcc_Click shows them only after
    ''' NORRORIX_ReadRAM_PIC returns True.
    ''' </summary>
    Public Rtcc_Hour As Integer
    Public Rtcc_Minute As Integer
    Public Rtcc_Second As Integer
    Public Rtcc_DayOfWeek As Integer
    Public Rtcc_Day As Integer
    Public Rtcc_Month As Integer
    Public Rtcc_Year As Integer

    Private Sub frm_AllInOneSetDateHour_NORRORIX_Activated(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) Handles Me.Activated
        Me.BringToFront()
    End Sub

#Region "Form Loade"
    Private Sub frm_AllInOneSetDateHour_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Apply the language text to the controls and the tooltip before the clock timer starts
        ' showing values.
        SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, ttp_UpdateAllInOneNorrorix)

        ' start timer PC
        tmr_PcTimeAndDate.Interval = 1000
        ' A 1000 ms interval refreshes the PC labels and Date_ fields once per second.
        tmr_PcTimeAndDate.Start()

    End Sub
#End Region

#Region "Closing form"
    Private Sub frm_AllInOneSetDateHour_FormClosing(ByVal sender As System.Object,
                                                   ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Stop both timers so neither handler runs after the form closes, including a pending
        ' periodic write.
        tmr_PcTimeAndDate.Stop()
        tmr_UpdateRTCC.Stop()


    End Sub

#End Region

#Region "Timer delay click button"
    Private Sub tmr_PcTimeAndDate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_PcTimeAndDate.Tick
        ' Read Date.Now once so every field comes from the same instant; separate reads could
        ' straddle a rollover, such as 23:59:59 to 00:00:00, and give a mismatched time and date.
        Dim dtNow As Date = Date.Now
        ' ora
        lbl_PcTime.Text = String.Format("{0:00}", dtNow.Hour) & ":" & _
                          String.Format("{0:00}", dtNow.Minute) & ":" & _
                          String.Format("{0:00}", dtNow.Second)

        'data

        lbl_PcDate.Text = String.Format("{0:00}", dtNow.Day) & "/" & _
                          String.Format("{0:00}", dtNow.Month) & "/" & _
                          String.Format("{0:0000}", dtNow.Year)

        Date_Hour = dtNow.Hour
        Date_Minute = dtNow.Minute
        Date_Second = dtNow.Second
        Date_Day = dtNow.Day
        Date_Month = dtNow.Month
        Date_Year = dtNow.Year
        ' The DayOfWeek enum is stored as its integer value, from Sunday = 0 to Saturday = 6.
        Date_DayOfWeek = dtNow.DayOfWeek
    End Sub

    Private Sub tmr_UpdateRTCC_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_UpdateRTCC.Tick
        ' The first tick comes 500 ms after Start; restarting with 5000 ms makes later ticks come
        ' every 5 seconds.
        tmr_UpdateRTCC.Stop()
        tmr_UpdateRTCC.Interval = 5000
        tmr_UpdateRTCC.Start()

        If NORRORIX_WriteRAM_PIC(Me.Handle) = False Then
            ' On failure the warning is appended, and the timer keeps running, so the next tick
            ' tries again.
            FwRevString += String_Warnings(58)
        End If


    End Sub

    Private Sub btn_StartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_StartUpdate.Click
        btn_StartUpdate.Enabled = False
        btn_StopUpdate.Enabled = True
        tmr_UpdateRTCC.Interval = 500
        tmr_UpdateRTCC.Start()
    End Sub

    Private Sub btn_StopUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_StopUpdate.Click
        btn_StartUpdate.Enabled = True
        btn_StopUpdate.Enabled = False
        ' Stopping also sets AbortedByUser back to False.
        AbortedByUser = False
        tmr_UpdateRTCC.Stop()
    End Sub

    Private Sub btn_ReadRtcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadRtcc.Click
        ' On failure the RTCC labels keep their previous text.
        If NORRORIX_ReadRAM_PIC(Me.Handle) = False Then
            FwRevString += String_Warnings(58)
        Else


            lbl_RtccTime.Text = String.Format("{0:00}", Rtcc_Hour) & ":" & _
                          String.Format("{0:00}", Rtcc_Minute) & ":" & _
                          String.Format("{0:00}", Rtcc_Second)


            lbl_RtccDate.Text = String.Format("{0:00}", Rtcc_Day) & "/" & _
                              String.Format("{0:00}", Rtcc_Month) & "/" & _
                              String.Format("{0:0000}", Rtcc_Year)

        End If
    End Sub

#End Region

End Class
