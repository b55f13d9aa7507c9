''' <summary>
''' Fills the about box with the DBSync version and a fixed edition label when it loads, and opens
''' the website label's own text when the link is clicked.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDBSyncVersion.Text = DBSyncVersion
        lblTrialVersion.Text = "免费版"
    End Sub

    Private Sub LinkLabelWebSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelWebSite.LinkClicked
        Try
            ' The label's text is used as the target, so changing that text changes what opens;
            ' any exception from starting it is caught and ignored.
            Diagnostics.Process.Start(LinkLabelWebSite.Text)
        Catch ex As Exception

        End Try
    End Sub
End Class
