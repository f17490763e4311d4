' Shared helpers that apply user settings to the main form and to grids, let the user pick a font
' for any control, and show a pending error message. Each method reads its values from application
' settings or shared public variables at call time, so a changed setting takes effect on the next
' call.
Imports SR_Common

Public Class ClsGeneral

    Private Const ClassFullName_ As String = "ValroBex\Public Class ClsGeneral\"

    Public Shared Sub SetBackgroundImage()
        Try
            ' Image.FromFile keeps the file open while the image lives. If loading or the layout
            ' cast fails, the exception is ignored. A failed cast on the next line leaves the new
            ' image with the old layout.
            My.Forms.FrmMain.BackgroundImage = System.Drawing.Image.FromFile(My.Settings.BackGrnImgPath)
            My.Forms.FrmMain.BackgroundImageLayout = CType(My.Settings.BackGrnImgLayout, ImageLayout)
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub SetDatagridviewStyle(ByVal datagridView_Value As Janus.Windows.GridEX.GridEX)
        Try
            With datagridView_Value
                ' Only the three schemes that have a grid equivalent are mapped. Any other setting
                ' leaves the grid's current scheme unchanged.
                Select Case My.Settings.Office2007Colortable
                    Case DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme.Black
                        .Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Black

                    Case DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme.Blue
                        .Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Blue

                    Case DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme.Silver
                        .Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Silver

                End Select
                .SelectedFormatStyle.BackColor = My.Settings.GridEX_SelectionBackColor
            End With
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub Change_Font(ByVal control_ As Windows.Forms.Control)
        Try
            Dim FontDialog_ As New Windows.Forms.FontDialog
            With FontDialog_
                Try
                    ' Seeds the dialog with the control's current font. A failure here is ignored,
                    ' so the dialog still opens with its default font.
                    .Font = control_.Font
                Catch ex As Exception
                End Try
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' A blank font name leaves the control's font unchanged.
                    If .Font.Name.Trim = "" Then Exit Sub
                    control_.Font = .Font
                End If
            End With
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

    Public Shared Sub MsgLastError()
        If PublicVariables.LastErrorDesc_.Trim.Length <= 0 Then Exit Sub
        AmirLibrary.Msg.Err(PublicVariables.LastErrorDesc_, "خطا")
        ' Cleared after showing, so the same error is not reported twice.
        PublicVariables.LastErrorDesc_ = ""
    End Sub

End Class
