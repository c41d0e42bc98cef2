<%@ Page Title="Register" Language="VB" MasterPageFile="~/Site.Master" AutoEventWireup="false" CodeBehind="WebForm1.aspx.vb" Inherits="WebApplication5.WebForm1" %>
<%@ Register Assembly="stubs" Namespace="Infragistics.Web.UI.EditorControls" TagPrefix="ig" %>
<asp:Content ContentPlaceHolderID="MainContent" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Label ID="Label1" runat="server" Visible="false" /><br />
    Nick: <ig:WebTextEditor ID="WebTextEditor1" runat="server" /><br />
    Password: <ig:WebTextEditor ID="WebTextEditor2" runat="server" TextMode="Password" /><br />
    Confirm password: <ig:WebTextEditor ID="WebTextEditor3" runat="server" TextMode="Password" /><br />
    <asp:Button ID="Button1" runat="server" Text="Register" />
</asp:Content>
