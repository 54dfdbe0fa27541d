' Stand-in for System.Windows.Forms.WebBrowser, whose Mono control has no engine here (Navigate does
' nothing, Navigated never fires, Document stays Nothing). It renders nothing: it reads the page
' file, shows its text plainly (tags left out, entities decoded) and lists the page's links as
' buttons below it; a click follows a link as a browser would. Navigations complete after Navigate
' returns (posted to the message loop; the latest wins) and raise Navigating (cancellable),
' Navigated, ProgressChanged (-1 once complete, as the control reports), StatusTextChanged and
' DocumentCompleted with the page's file:/// URL.
' Only the members the program uses are here.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event Navigated As WebBrowserNavigatedEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
        Public Event ProgressChanged As WebBrowserProgressChangedEventHandler
        Public Event StatusTextChanged As EventHandler

        Public Property IsWebBrowserContextMenuEnabled As Boolean = True
        Public Property ScriptErrorsSuppressed As Boolean
        Public ReadOnly Property Url As Uri
        Public ReadOnly Property Document As Page
        Public ReadOnly Property StatusText As String = ""
        Public ReadOnly Property ActiveXInstance As Object

        Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .BackColor = SystemColors.Window}
        Private ReadOnly links As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 64, .AutoScroll = True}
        Private ReadOnly poster As New WindowsFormsSynchronizationContext()
        Private pending As Uri
        Private pendingBack As Boolean
        Private ReadOnly travel As New List(Of Uri)
        Private place As Integer = -1

        Public Sub New()
            Controls.Add(view)
            Controls.Add(links)
            _ActiveXInstance = New Instance(view)
        End Sub

        ''' <summary>The page's document; only its URL is used.</summary>
        Public Class Page
            Public ReadOnly Property Url As Uri
            Friend Sub New(ByVal url As Uri)
                _Url = url
            End Sub
        End Class

        ''' <summary>The browser's ActiveX object as the zoom menus call it: ExecWB with OLECMDID_OPTICAL_ZOOM (63) and a percentage.</summary>
        Public Class Instance
            Private ReadOnly view As TextBox
            Private ReadOnly size As Single
            Friend Sub New(ByVal view As TextBox)
                Me.view = view
                size = view.Font.Size
            End Sub
            Public Sub ExecWB(ByVal cmdID As Integer, ByVal cmdexecopt As Integer, ByVal pvaIn As Object, ByVal pvaOut As Object)
                If cmdID = 63 Then view.Font = New Font(view.Font.FontFamily, size * CSng(pvaIn) / 100)
            End Sub
        End Class

        ''' <summary>Takes a file path (backslashes allowed, "?query" kept) or a URL, as the program passes them.</summary>
        Public Sub Navigate(ByVal urlString As String)
            If urlString.Contains("://") Then
                Go(New Uri(urlString), False)
            Else
                Dim i As Integer = urlString.IndexOf("?"c)
                Dim file As String = Path.GetFullPath(If(i < 0, urlString, urlString.Substring(0, i)).Replace("\"c, "/"c))
                Go(New Uri(New Uri(file).AbsoluteUri & If(i < 0, "", urlString.Substring(i))), False)
            End If
        End Sub

        Public Function GoBack() As Boolean
            If place < 1 Then Return False
            place -= 1
            Go(travel(place), True)
            Return True
        End Function

        Private Sub Go(ByVal target As Uri, ByVal back As Boolean)
            pending = target
            pendingBack = back
            poster.Post(AddressOf Complete, Nothing)
        End Sub

        Private Sub Complete(ByVal state As Object)
            Dim target As Uri = pending
            If target Is Nothing Then Return
            pending = Nothing
            Dim e As New WebBrowserNavigatingEventArgs(target, "")
            RaiseEvent Navigating(Me, e)
            If e.Cancel Then Return
            RaiseEvent ProgressChanged(Me, New WebBrowserProgressChangedEventArgs(0, 100))
            Display(target, Read(target.LocalPath))
            If Not pendingBack Then
                travel.RemoveRange(place + 1, travel.Count - place - 1)
                travel.Add(target)
                place = travel.Count - 1
            End If
            RaiseEvent Navigated(Me, New WebBrowserNavigatedEventArgs(target))
            RaiseEvent ProgressChanged(Me, New WebBrowserProgressChangedEventArgs(-1, 100))
            SetStatus("Done")
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(target))
        End Sub

        ''' <summary>Reads the page file. Like Windows, a folder or file name differing only in case is found.</summary>
        Private Shared Function Read(ByVal file As String) As String
            Dim folder As String = Path.GetDirectoryName(file)
            If Not IO.File.Exists(file) AndAlso Directory.Exists(Path.GetDirectoryName(folder)) Then
                file = (From d In Directory.GetDirectories(Path.GetDirectoryName(folder)) Where String.Equals(Path.GetFileName(d), Path.GetFileName(folder), StringComparison.OrdinalIgnoreCase)
                        From f In Directory.GetFiles(d) Where String.Equals(Path.GetFileName(f), Path.GetFileName(file), StringComparison.OrdinalIgnoreCase) Select f).FirstOrDefault()
            End If
            If file Is Nothing Then Return "The page cannot be displayed."
            Return IO.File.ReadAllText(file, Global.System.Text.Encoding.Default)
        End Function

        Private Sub Display(ByVal target As Uri, ByVal html As String)
            _Url = target
            _Document = New Page(target)
            view.Text = PlainText(html)
            links.Controls.Clear()
            Dim folder As New Uri(target.GetLeftPart(UriPartial.Path))
            For Each m As Match In Regex.Matches(html, "<a\b[^>]*?\bhref\s*=\s*(?:'([^']*)'|""([^""]*)""|([^\s>]+))[^>]*>(.*?)</a\s*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Dim href As String = Net.WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value)
                Dim i As Integer = href.IndexOf("?"c)
                Dim link As String = New Uri(folder, If(i < 0, href, href.Substring(0, i))).AbsoluteUri & If(i < 0, "", href.Substring(i))
                Dim caption As String = PlainText(m.Groups(4).Value)
                Dim b As New Button With {.Text = If(caption = "", href, caption), .Tag = link, .AutoSize = True, .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue}
                b.FlatAppearance.BorderSize = 0
                AddHandler b.Click, Sub() Navigate(link)
                AddHandler b.MouseEnter, Sub() SetStatus(link)
                links.Controls.Add(b)
            Next
        End Sub

        Private Shared Function PlainText(ByVal html As String) As String
            Dim t As String = Regex.Replace(html, "\s+", " ")
            t = Regex.Replace(t, "<(script|style|head)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "<(br|hr|/p|/tr|/div|/h\d|/table|/li)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
            t = Net.WebUtility.HtmlDecode(Regex.Replace(t, "<[^>]*>", ""))
            Return String.Join(vbCrLf, From l In t.Split(ChrW(10)) Let s = Regex.Replace(l, "\s+", " ").Trim() Where s <> "" Select s)
        End Function

        Private Sub SetStatus(ByVal text As String)
            _StatusText = text
            RaiseEvent StatusTextChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Previews the shown text, page by page, in the print preview dialog.</summary>
        Public Sub ShowPrintPreviewDialog()
            Using doc As New PrintDocument(), dlg As New PrintPreviewDialog()
                Dim rest As String = ""
                AddHandler doc.BeginPrint, Sub() rest = view.Text
                AddHandler doc.PrintPage, Sub(s As Object, e As PrintPageEventArgs)
                                              Dim chars, lines As Integer
                                              e.Graphics.MeasureString(rest, view.Font, e.MarginBounds.Size, StringFormat.GenericDefault, chars, lines)
                                              If chars = 0 Then chars = rest.Length ' nothing fits: the rest goes on this page, clipped
                                              e.Graphics.DrawString(rest.Substring(0, chars), view.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericDefault)
                                              rest = rest.Substring(chars)
                                              e.HasMorePages = rest <> ""
                                          End Sub
                dlg.Document = doc
                dlg.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
