' Runs the main window: loading calls FormLoadEvents inside an error guard that stores the message
' in LastErrorDesc_ and writes it to ErrorLog, each menu item opens a shared child form inside
' this window, and closing saves settings, asks for a yes/no confirmation, may show the backup
' dialog, then exits the application.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports SR_DatabaseLayer
Imports SR_Common
Imports SR_Common.PublicVariables

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Ending the application here also closes any other forms still open.
            Application.Exit()
        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved before the question, so they are stored even when the user then
        ' cancels the close.
        Call SaveSettings()

        If MsgBox("آیا از برنامه خارج می شوید", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxRight, "خروج از برنامه") = MsgBoxResult.No Then
            ' Answering No cancels the close and the window stays open.
            e.Cancel = True
        Else
            If My.Settings.AutomaticBackUp = True Then
                ' The dialog is shown modally, so exiting waits until the backup dialog closes.
                Call My.Forms.FrmBackUp.ShowDialog()
            End If
        End If

    End Sub

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call FormLoadEvents()
        Catch ex As System.Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

    Private Sub mnuPersonCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPersonCategory.Click
        With My.Forms.FrmSelectPersonCategory
            ' My.Forms gives one default instance, so repeated clicks reuse the same window rather
            ' than opening copies, and MdiParent keeps it inside this form.
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub mnuPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPerson.Click
        With My.Forms.FrmSelectPerson
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub mnuGoodCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoodCategory.Click
        With My.Forms.FrmSelectGoodCategory
            ' The caption is set on each open, before the form is shown.
            .Text = "طبقه بندی کالا"
            .MdiParent = Me
            .Show()
            .Focus()
        End With

    End Sub
    Private Sub mnuGoodCategoryTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoodCategoryTree.Click

        With My.Forms.FrmTreeGoodCategory
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

End Class
