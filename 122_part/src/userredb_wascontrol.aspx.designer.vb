Partial Class parrot_admin_userredb_wascontrol

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected WithEvents Repeater_table As System.Web.UI.WebControls.Repeater

End Class
