' Stand-in for the "htmlfile" COM class (MSHTML's HTML document), which Mono cannot create; Mono's
' CreateObject finds this class by its name. Only what Notifications.Html2Text uses: Open, Write and
' body.innerText (the written page's text, tags left out, entities decoded).
Imports System.Text.RegularExpressions

Namespace Global

    Public Class htmlfile
        Private html As String = ""

        Public Sub Open()
            html = ""
        End Sub

        Public Sub Write(ByVal text As String)
            html &= text
        End Sub

        Public ReadOnly Property body As htmlfile
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property innerText As String
            Get
                Return Net.WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")).Trim()
            End Get
        End Property
    End Class

End Namespace
