''' <summary>New information: a browser on the address that FormMain's link shows.</summary>
Public Class FormWeb

    Private Sub FormWeb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If English Then Me.Text = "New Information"
        WebBrowser1.Navigate(My.Forms.FormMain.LinkLabel1.Text)
    End Sub
End Class
