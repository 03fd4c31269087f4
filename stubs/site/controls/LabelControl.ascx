<%@ Control Language="vb" AutoEventWireup="false" Inherits="DotNetNuke.UI.UserControls.LabelControl" %>
<%-- Stand-in for DotNetNuke: dnn:label. Renders <label> with "<id>.Text" from the containing module
     control's resource file and "<id>.Help" as tooltip (code: DotNetNuke.UI.UserControls.LabelControl). --%>
