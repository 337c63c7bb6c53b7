<%@ Page AutoEventWireup="false" Inherits="DateManager.WebForm1" %>
<html>
<head><title>Date Manager</title></head>
<body>
<form runat="server">
<p><asp:Label id="lblTitle" runat="server" Text="Date Manager" Font-Bold="True" /></p>
<p><asp:Label id="lblExplain" runat="server" Text="Enter an event, up to three attendees and pick a date." /></p>
<p><asp:Label id="lblEvent" runat="server" Text="Event:" />
<asp:TextBox id="txtEvent" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="txtEvent" ErrorMessage="Enter an event." /></p>
<p><asp:Label id="lblAttendees" runat="server" Text="Attendees:" /><br />
<asp:TextBox id="txtAttend1" runat="server" />
<asp:RangeValidator id="RangeValidator1" runat="server" ControlToValidate="txtAttend1" Type="String" MinimumValue="A" MaximumValue="zzz" ErrorMessage="A name begins with a letter." /><br />
<asp:TextBox id="txtAttend2" runat="server" />
<asp:RangeValidator id="RangeValidator2" runat="server" ControlToValidate="txtAttend2" Type="String" MinimumValue="A" MaximumValue="zzz" ErrorMessage="A name begins with a letter." /><br />
<asp:TextBox id="txtAttend3" runat="server" />
<asp:RangeValidator id="RangeValidator3" runat="server" ControlToValidate="txtAttend3" Type="String" MinimumValue="A" MaximumValue="zzz" ErrorMessage="A name begins with a letter." /></p>
<p><asp:Label id="lblSelectDate" runat="server" Text="Date:" /></p>
<asp:Calendar id="calCurrent" runat="server" />
<p><asp:LinkButton id="lbtnSummarize" runat="server" Text="Summarize" /></p>
</form>
</body>
</html>
