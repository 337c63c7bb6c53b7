Imports System.Web.UI

''' <summary>
''' Collects the entry and hands it to Counter.aspx through session state.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page

    Protected WithEvents lblTitle As System.Web.UI.WebControls.Label
    Protected WithEvents lblExplain As System.Web.UI.WebControls.Label
    Protected WithEvents lblEvent As System.Web.UI.WebControls.Label
    Protected WithEvents txtEvent As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAttend3 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAttend2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAttend1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblAttendees As System.Web.UI.WebControls.Label
    Protected WithEvents lblSelectDate As System.Web.UI.WebControls.Label
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RangeValidator1 As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents RangeValidator2 As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents RangeValidator3 As System.Web.UI.WebControls.RangeValidator
    Protected WithEvents calCurrent As System.Web.UI.WebControls.Calendar
    Protected WithEvents lbtnSummarize As System.Web.UI.WebControls.LinkButton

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
    End Sub


    Private Sub lbtnSummarize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbtnSummarize.Click
        ' The validators also run on the server, so an entry they reject stays on this form.
        If Not Page.IsValid Then Exit Sub
        ' Only a leading run of filled boxes counts. Names in boxes 1 and 3 give 1, and a name
        ' only in box 2 gives 0.
        Dim attends As Integer = 0
        ' A box counts as empty only when its text is "", so a box holding only spaces counts as a
        ' name.
        If txtAttend1.Text <> "" Then
            Session("Att1") = txtAttend1.Text
            attends = 1
            If txtAttend2.Text <> "" Then
                Session("Att2") = txtAttend2.Text
                attends = 2
                If txtAttend3.Text <> "" Then
                    Session("Att3") = txtAttend3.Text
                    attends = 3
                End If
            End If
        End If
        ' Att keys are written only for counted boxes, so Count must match them. Counter reads no
        ' Att key beyond Count.
        Session("Event") = txtEvent.Text
        ' CStr formats the date with the server's current culture, and this text is what the
        ' summary shows.
        Session("Time") = CStr(calCurrent.SelectedDate)
        Session("Count") = attends
        ' Transfer runs Counter.aspx in this same request, so the values set above are already in
        ' the session when it loads.
        Server.Transfer("Counter.aspx")
    End Sub


End Class
