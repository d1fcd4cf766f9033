Partial Public Class _Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Clicking log in only sends the browser on to Dashboard.aspx.
    ''' </summary>
    Protected Sub cmdLogIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogIn.Click
        Me.Response.Redirect("Dashboard.aspx")
    End Sub
End Class
