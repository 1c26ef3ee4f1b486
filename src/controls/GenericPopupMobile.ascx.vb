Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

''' <summary>
''' A popup on the page that shows a title and a message (which may hold HTML) until it is closed.
''' It is shown only in the response to the request that calls ShowPopup.
''' </summary>
Public Class GenericPopupMobile
    Inherits System.Web.UI.UserControl

    Public Enum PopUpButton
        OK
    End Enum

    Public Enum PopUpIcon
        Alert
    End Enum

    Protected pnlPopup As Panel
    Protected litTitle As Literal
    Protected litMessage As Literal
    Protected btnOK As HtmlInputButton

    ''' <summary>
    ''' okText is the button's text, the button's name when empty. okUrl is where the button goes; when
    ''' it is empty the button closes the popup.
    ''' </summary>
    Public Sub ShowPopup(ByVal button As PopUpButton, ByVal icon As PopUpIcon, ByVal title As String, ByVal message As String, ByVal okText As String, ByVal okUrl As String)
        pnlPopup.CssClass = "popup " & icon.ToString().ToLower()
        litTitle.Text = HttpUtility.HtmlEncode(title)
        litMessage.Text = message
        btnOK.Value = If(String.IsNullOrEmpty(okText), button.ToString(), okText)
        If Not String.IsNullOrEmpty(okUrl) Then
            btnOK.Attributes("onclick") = "location.href='" & HttpUtility.JavaScriptStringEncode(ResolveUrl(okUrl)) & "';"
        End If
        pnlPopup.Visible = True
    End Sub

End Class
