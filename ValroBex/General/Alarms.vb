Imports SR_Common

Namespace General
    ''' <summary>
    ''' The alarms FrmMain shows when it opens: each one only when its application setting is on
    ''' and it has rows to show, inside the main window.
    ''' </summary>
    Public Class Alarms
        Public Shared Sub ShowAlarm_CheckPay()
            If Not PublicVariables.AppSettings_.ChequePayAlarm Then Exit Sub
            If New SR_DatabaseLayer.Salesroom.ChequePayH().Select_Mature(PublicVariables.AppSettings_.ChequePayAlarmDays, "").Rows.Count = 0 Then Exit Sub
            ShowInMain(New FrmAlarmCheckPay)
        End Sub

        Public Shared Sub ShowAlarm_CheckRec()
            If Not PublicVariables.AppSettings_.ChequeRecAlarm Then Exit Sub
            If New SR_DatabaseLayer.Salesroom.ChequeRecH().Select_Mature(PublicVariables.AppSettings_.ChequeRecAlarmDays, "").Rows.Count = 0 Then Exit Sub
            ShowInMain(New FrmAlarmCheckRec)
        End Sub

        Public Shared Sub ShowAlarm_OrderPoint()
            If Not PublicVariables.AppSettings_.OrderPointAlarm Then Exit Sub
            If New SR_DatabaseLayer.Salesroom.Reports().OrderPoint(-1, "").Rows.Count = 0 Then Exit Sub
            ShowInMain(My.Forms.FrmReportOrderPoint)
        End Sub

        Private Shared Sub ShowInMain(ByVal Frm As Form)
            Frm.MdiParent = My.Forms.FrmMain
            Frm.Show()
        End Sub
    End Class
End Namespace
