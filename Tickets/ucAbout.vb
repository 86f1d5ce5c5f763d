''' <summary>
''' An About panel that fills its labels and key box from GD values when it loads, and opens a web
''' page when either link is clicked.
''' </summary>
Public Class ucAbout

    Private Sub ucAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The version label always gets " Beta" appended after the version text.
        lblVersion.Text = GD.Version + " Beta"
        lblProgName.Text = GD.Title
        txtKey.Text = GD.Key
    End Sub 'ucAbout_Load
    Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        System.Diagnostics.Process.Start("www.company.example")
    End Sub 'lblLink_LinkClicked

    ''' <summary>
    ''' Both link handlers pass a fixed address to Process.Start, which leaves it to the shell to
    ''' open.
    ''' </summary>
    Private Sub lnkHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        System.Diagnostics.Process.Start("http://help.example/tutorials/smstickets/")
    End Sub

End Class 'ucAbout
