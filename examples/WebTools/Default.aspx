<%@ Page %>
<%-- Example site for WelmeRo.Tools.WebTools.MapToRawUrl: the relative and the absolute URL of a file
     under this site. It needs WelmeRo.dll in its bin folder (see the README). --%>
<html>
<body>
<p id="relative"><%= WelmeRo.Tools.WebTools.MapToRawUrl(Server.MapPath("~/images/logo.gif")) %></p>
<p id="absolute"><%= WelmeRo.Tools.WebTools.MapToRawUrl(Server.MapPath("~/images/logo.gif"), false) %></p>
</body>
</html>
