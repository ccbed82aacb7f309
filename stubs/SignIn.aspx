<%@ Page Language="VB" %>
<%-- Stand-in for the hospital system's sign-in, which is not rebuilt: it puts the hospital code, user code and
     user name into the Session keys that the pages read and opens the incident report. No password, no check. --%>
<script runat="server">
    Protected Sub btnSignIn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Session("HoCode") = txtHoCode.Text
        Session("UserCode") = txtUserCode.Text
        Session("UserName") = txtUserName.Text
        Response.Redirect("NS/IncidentReport.aspx")
    End Sub
</script>
<!DOCTYPE html>
<html>
<head><title>Sign in</title></head>
<body>
    <form id="formSignIn" runat="server">
        <p>Hospital code <asp:TextBox ID="txtHoCode" runat="server" /></p>
        <p>User code <asp:TextBox ID="txtUserCode" runat="server" /></p>
        <p>User name <asp:TextBox ID="txtUserName" runat="server" /></p>
        <asp:Button ID="btnSignIn" runat="server" Text="Sign in" OnClick="btnSignIn_Click" />
    </form>
</body>
</html>
