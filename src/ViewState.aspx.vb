Imports System.Web.UI.WebControls

''' <summary>
''' Lists each text entry made on this page, keeping them in the page's view state between posts.
''' </summary>
Public Class ViewState
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents Table1 As System.Web.UI.WebControls.Table
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Dim mstrUname As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The key is the current count, stored as a string, so entries get keys "0", "1", "2" and
        ' so on, in the order they were added.
        Me.ViewState.Add(Me.ViewState.Count, TextBox1.Text)
        mstrUname = Application.Item("Uname")
        mstrUname = "Wombat"
        Response.Write(mstrUname)
    End Sub

    ''' <summary>
    ''' Runs before Button1_Click, so an entry added on this post only shows on the next post.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Render the ViewState Object from the previous page
        Dim lint As Integer
        Dim TableCell1 As TableCell
        Dim TableRow1 As TableRow
        For lint = 0 To Me.ViewState.Count - 1
            TableRow1 = New TableRow()
            TableCell1 = New TableCell
            ' Entries are user-typed, so they are encoded to show as plain text.
            TableCell1.Text = Server.HtmlEncode(CStr(Me.ViewState.Item(lint)))
            TableRow1.Cells.Add(TableCell1)
            Table1.Rows.Add(TableRow1)
        Next
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Unload
        ' Application state is shared by all visitors. This runs on every request, so only a click,
        ' which sets the name, stores it.
        If Not (IsNothing(mstrUname)) Then
            Application.Item("Uname") = mstrUname
        End If
    End Sub

End Class
