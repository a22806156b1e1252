Imports System.Web

Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' The name comes from the address, so it is encoded before it is written.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Put user code to initialize the page here
        Response.Write(Server.HtmlEncode(Request.QueryString("UName")))
        If Not (IsPostBack) Then
            ' This checks what the browser type supports, not whether the user accepts cookies.
            If (Request.Browser.Cookies = True) Then
                Dim vHCookie As HttpCookie
                vHCookie = New HttpCookie("UPrefs")
                vHCookie.Value = "English"
                Response.Cookies.Add(vHCookie)
            End If
        End If

        ' The session copy is made only on the first request, so postbacks keep the earlier value.
        If Not (IsPostBack) Then
            If (Request.Browser.Cookies = True) Then
                ' The cookie may be absent, so check it before reading Value.
                If Not (IsNothing(Request.Cookies("UPrefs"))) Then
                    Session("Lang") = Request.Cookies("UPrefs").Value
                End If
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Response.Redirect("QueryStringNCookie.aspx?UName=Wombat")
    End Sub
End Class
