<%@ Control Language="C#" Inherits="ASP.toolbars_navigation_ascx" ClassName="NavigationToolbar" %>
