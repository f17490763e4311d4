' About dialog: on load it fills product, company and contact branding through Set_Brands and
' shows the running assembly version. One button fetches a version string from the URL in
' My.Settings.NewVersionUrl, compares it with the local version and writes a status message. Other
' handlers close the form or open the vendor site in the browser.
Imports SR_Common.Common.Common

Public Class About

#Region "Events"

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Set_Brands()

        ' Version.ToString gives all four parts, for example 1.2.0.0.
        LabelVersion.Text = System.String.Format(My.Application.Info.Version.ToString())

    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' A failure to start the browser is ignored, so the dialog stays open without an error.
        Try
            System.Diagnostics.Process.Start("http://new.vendor-site.example")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnLastVerionsFromWeb_Click(sender As System.Object, e As System.EventArgs) Handles btnLastVerionsFromWeb.Click
        Dim Ret = ""
        Dim Proggram_version As String, Proggram_version_Internet As String
        ' Clearing the label first keeps a status from an earlier click from lingering.
        lblUpdateInfo.Text = ""

        Proggram_version = My.Application.Info.Version.ToString
        Proggram_version_Internet = GetDataFromInternet(My.Settings.NewVersionUrl)
        lblLastVersionFromWeb.Text = Proggram_version_Internet
        ' An empty or whitespace reply is treated as a failed fetch and is not compared.
        If (Proggram_version_Internet.Trim = "") Then
            lblUpdateInfo.Text = "نرم افزار قادر به بازیابی آخرین نسخه از اینترنت نمی باشد"
        Else
            ' Both strings are trimmed so stray whitespace in the fetched text does not affect the
            ' comparison.
            If (CompareVersion_IsGreaterThan(Proggram_version.Trim, Proggram_version_Internet.Trim)) Then
                lblUpdateInfo.Text = "نرم افزار نیاز به بروز رسانی دارد"
            Else
                lblUpdateInfo.Text = "نرم افزار بروز می باشد"
            End If
        End If
       
    End Sub

#End Region

#Region "Methods"

    Public Sub Set_Brands()
        ' Any error while setting the branding is swallowed, so the form still opens with its
        ' designer defaults.
        Try

            ReflectionImage1.Image = My.Resources.logoFendebex
            LabelProductName.Text = "نرم افزار حسابداری فروشگاهی نمونه"
            LabelCompanyName.Text = "شرکت نمونه"


            Dim TMPString As String = ""
            TMPString = "تولید نرم افزارهای یکپارچه سازمانی ERP" + vbCrLf
            TMPString += vbCrLf
            TMPString += "تماس : " + vbCrLf
            TMPString += "http://www.forum.vendor-site.example " + vbCrLf
            TMPString += vbCrLf
            TMPString += "info@vendor-site.example"
            txtDiscription.Text = TMPString


        Catch ex As Exception

        End Try
    End Sub

#End Region


End Class
