<%@ Application Inherits="ASP.global_asax" ClassName="Global_asax_app" %>
