''' <summary>
''' Dialog form that closes on OK and passes link text to Process.Start: the first link's text is
''' appended to a fixed support address, while the second link's text is the whole target.
''' </summary>
Public Class AboutBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' No separator or encoding is added, so the label text must already be a valid ending for
        ' this address.
        System.Diagnostics.Process.Start("http://support.example/WW/view/EN/" + LinkLabel1.Text)
    End Sub


    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start(LinkLabel2.Text)
    End Sub

End Class
