Imports System.Web.HttpContext

Partial Public Class Dashboard
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nothing runs when the page loads, so each request only reaches the two link handlers below.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Both export links send the browser to Export.aspx, so a change of target must be made in
    ''' both handlers.
    ''' </summary>
    Protected Sub lnkExportForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkExportForm.Click
        Me.Response.Redirect("Export.aspx")
    End Sub

    Protected Sub lnkExportForm_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkExportForm_1.Click
        Me.Response.Redirect("Export.aspx")
    End Sub
End Class
