<%@ Page AutoEventWireup="false" Inherits="servicios_equ_informehv" %>
<form id="form1" runat="server"></form>
