<%@ Page Title="Start" MasterPageFile="~/masterpage.master" %>
<asp:Content ContentPlaceHolderID="head" runat="server"><meta name="description" content="Start page" /></asp:Content>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server"><p>First content</p></asp:Content>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder2" runat="server"><p>Second content</p></asp:Content>
