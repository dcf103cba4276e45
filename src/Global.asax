<%@ Application Language="C#" Inherits="obtetor.Global_asax" %>
