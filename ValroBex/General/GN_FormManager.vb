Imports SR_Common

Namespace General
    ''' <summary>
    ''' Opens new FrmNewWhDoc windows preset to a pair of document types. Every call creates a fresh
    ''' instance, so repeated clicks open separate windows.
    ''' </summary>
    Public Class GN_FormManager
        Public Shared Sub FrmNewWhDoc_Kharid_Show()
            ' Create a New Instance Of Form
            Dim FrmNewWhDoc_ As New FrmNewWhDoc
            ' Do stuff before the form is Opened
            With FrmNewWhDoc_
                ' The menu entry fixes both document types, and the second-type combo box is
                ' hidden before the window appears.
                .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.WhReceipt
                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.WhReceipt_BuyFromCustomer
                .cboFix_WhDocType2_ID.Visible = False
            End With

            ' Only these two view modes show the window; for any other value the form is created
            ' but never shown.
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.BoundToMainFormOwner
                    ' Show Form and Put Owner
                    With FrmNewWhDoc_
                        ' With this setting off, the window is shown without an owner, so it is
                        ' not kept above the main window or minimized with it.
                        If My.Settings.IsFormOwnerActive Then
                            ' My.Forms.FrmMain is the default instance, created on first access if
                            ' none exists.
                            .Owner = My.Forms.FrmMain
                        End If
                        .Show()
                        ' Focus only takes effect once the form is visible, so it must follow
                        ' Show.
                        .Focus()
                    End With
                Case Enums.AppFormsViewMode.AllFormsMdiChild
                    ' Show Form and Put Mdi Parent
                    With FrmNewWhDoc_
                        ' The parent is set before Show so the window first appears inside the
                        ' main window rather than as a separate one.
                        .MdiParent = My.Forms.FrmMain
                        .Show()
                        .Focus()
                    End With
            End Select
        End Sub

        Public Shared Sub FrmNewWhDoc_Forosh_Show()
            ' Create a New Instance Of Form
            Dim FrmNewWhDoc_ As New FrmNewWhDoc
            ' Do stuff before the form is Opened
            With FrmNewWhDoc_
                .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.WhHavale
                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.WhHavale_SaleToCustomer
                .cboFix_WhDocType2_ID.Visible = False
            End With
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.BoundToMainFormOwner
                    ' Show Form and Put Owner
                    With FrmNewWhDoc_
                        If My.Settings.IsFormOwnerActive Then
                            .Owner = My.Forms.FrmMain
                        End If
                        .Show()
                        .Focus()
                    End With
                Case Enums.AppFormsViewMode.AllFormsMdiChild
                    ' Show Form and Put Mdi Parent
                    With FrmNewWhDoc_
                        .MdiParent = My.Forms.FrmMain
                        .Show()
                        .Focus()
                    End With
            End Select
        End Sub

        Public Shared Sub FrmNewWhDoc_BarghastAzKharid_Show()
            ' Create a New Instance Of Form
            Dim FrmNewWhDoc_ As New FrmNewWhDoc
            ' Do stuff before the form is Opened
            With FrmNewWhDoc_
                .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.WhHavale
                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.WhHavale_BarForKharid
                .cboFix_WhDocType2_ID.Visible = False
            End With
            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.BoundToMainFormOwner
                    ' Show Form and Put Owner
                    With FrmNewWhDoc_
                        If My.Settings.IsFormOwnerActive Then
                            .Owner = My.Forms.FrmMain
                        End If
                        .Show()
                        .Focus()
                    End With
                Case Enums.AppFormsViewMode.AllFormsMdiChild
                    ' Show Form and Put Mdi Parent
                    With FrmNewWhDoc_
                        .MdiParent = My.Forms.FrmMain
                        .Show()
                        .Focus()
                    End With
            End Select
        End Sub

        Public Shared Sub FrmNewWhDoc_BarghastAzForosh_Show()
            ' Create a New Instance Of Form
            Dim FrmNewWhDoc_ As New FrmNewWhDoc
            ' Do stuff before the form is Opened
            With FrmNewWhDoc_
                .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.WhReceipt
                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.WhReceipt_BarForForosh
                .cboFix_WhDocType2_ID.Visible = False
            End With

            Select Case My.Settings.AppFormsViewMode
                Case Enums.AppFormsViewMode.BoundToMainFormOwner
                    ' Show Form and Put Owner
                    With FrmNewWhDoc_
                        If My.Settings.IsFormOwnerActive Then
                            .Owner = My.Forms.FrmMain
                        End If
                        .Show()
                        .Focus()
                    End With
                Case Enums.AppFormsViewMode.AllFormsMdiChild
                    ' Show Form and Put Mdi Parent
                    With FrmNewWhDoc_
                        .MdiParent = My.Forms.FrmMain
                        .Show()
                        .Focus()
                    End With
            End Select
        End Sub
    End Class
End Namespace
