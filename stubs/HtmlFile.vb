' Stand-in for the "htmlfile" COM class (MSHTML), which Notifications.Html2Text creates with
' CreateObject to turn a piece of HTML into its plain text; no such class is registered here.
' CreateObject finds this class by its ProgId. Only what Html2Text uses: Open, Write, body.innerText.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ProgId("htmlfile"), ComVisible(True)>
Public Class HtmlFile
    Public ReadOnly Property body As New HtmlBody

    Public Sub Open()
    End Sub

    Public Sub Write(ByVal html As String)
        body.innerText = Net.WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")).Trim()
    End Sub

    Public Class HtmlBody
        Public Property innerText As String = ""
    End Class
End Class
