Imports System.Web.UI

''' <summary>
''' Shows the summary from session keys that WebForm1 sets before transferring here.
''' </summary>
Public Class Counter
    Inherits System.Web.UI.Page

    Protected WithEvents lblTitle As System.Web.UI.WebControls.Label
    Protected WithEvents lbtnNew As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblSummary As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

    '''<summary>
    '''This call is required by the Web Form Designer.
    '''Do not modify the following routine with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Count decides how many Att keys are read, so keys left from an earlier, longer entry are
        ' ignored. A missing Count converts to 0, and values above 3 leave the label unchanged.
        Select Case CInt(Session("Count"))
            Case 0
                ' Every session value here was typed by the user, so each is HTML-encoded before
                ' it goes into the label.
                lblSummary.Text = "On " & Server.HtmlEncode(CStr(Session("Time"))) & " you are scheduled at the " & Server.HtmlEncode(CStr(Session("Event"))) & "."
            Case 1
                lblSummary.Text = "On " & Server.HtmlEncode(CStr(Session("Time"))) & " you are scheduled at the " & Server.HtmlEncode(CStr(Session("Event"))) & " and will be joined by " & Server.HtmlEncode(CStr(Session("Att1"))) & "."
            Case 2
                lblSummary.Text = "On " & Server.HtmlEncode(CStr(Session("Time"))) & " you are scheduled at the " & Server.HtmlEncode(CStr(Session("Event"))) & " and will be joined by " & Server.HtmlEncode(CStr(Session("Att1"))) & " and " & Server.HtmlEncode(CStr(Session("Att2"))) & "."
            Case 3
                ' With three names this reads "... and will be joined by A, B, and C."
                lblSummary.Text = "On " & Server.HtmlEncode(CStr(Session("Time"))) & " you are scheduled at the " & Server.HtmlEncode(CStr(Session("Event"))) & " and will be joined by " & Server.HtmlEncode(CStr(Session("Att1"))) & ", " & Server.HtmlEncode(CStr(Session("Att2"))) & ", and " & Server.HtmlEncode(CStr(Session("Att3"))) & "."
        End Select
    End Sub

    Private Sub lbtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbtnNew.Click
        ' Transfer runs DateEntry.aspx within this request, so the browser address still shows
        ' Counter.aspx.
        Server.Transfer("DateEntry.aspx")
    End Sub
End Class
