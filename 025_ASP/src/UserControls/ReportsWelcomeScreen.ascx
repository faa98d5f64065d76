<%@ Control Language="C#" AutoEventWireup="true" Inherits="UserControls_ReportsWelcomeScreen" %>
<div class="welcomeScreen">
    <h2>eyeShare Reports</h2>
    <p>Choose a report from the list.</p>
</div>
