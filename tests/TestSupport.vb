Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: a fresh database, the program's own windows, and answers to its dialogs.</summary>
Friend Module TestSupport

    Public ReadOnly Property Folder As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Removes the database, so the next connection builds it anew from mVAt.sql.</summary>
    Public Sub FreshDatabase()
        File.Delete(Path.Combine(Folder, "mVAt.mdb"))
    End Sub

    ''' <summary>Runs SQL on the program's database, through the Jet stand-in the program uses.</summary>
    Public Function Query(ByVal sql As String) As DataTable
        Using cn As Mono.Data.Sqlite.SqliteConnection = OleDb.JetSqlite.Open(My.MySettings.Default.con), cmd = OleDb.JetSqlite.Command(sql, cn, Nothing), r = cmd.ExecuteReader()
            Return OleDb.JetSqlite.Load(r, New DataTable())
        End Using
    End Function

    Public Sub Execute(ByVal sql As String)
        Using cn As Mono.Data.Sqlite.SqliteConnection = OleDb.JetSqlite.Open(My.MySettings.Default.con), cmd = OleDb.JetSqlite.Command(sql, cn, Nothing)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The main window, opened as the start opens it once the licence check has passed.</summary>
    Public Function OpenMain() As frmMainMDI
        Dim main As frmMainMDI = My.MyProject.Forms.frmMainMDI
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>The page's text as the page window shows it.</summary>
    Public Function Shown(ByVal browser As Control) As String
        Return browser.Controls.OfType(Of TextBox)().Single().Text
    End Function

    Public Function Shown(ByVal page As frmhtml) As String
        Return Shown(page.WebBrowser)
    End Function

    ''' <summary>The page's links, as the page window lists them.</summary>
    Public Function Links(ByVal browser As Control) As IEnumerable(Of Button)
        Return browser.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)()
    End Function

    Public Function Links(ByVal page As frmhtml) As IEnumerable(Of Button)
        Return Links(page.WebBrowser)
    End Function

    ''' <summary>Clicks the page's link with this text, as a user does, and lets the page load.</summary>
    Public Sub Follow(ByVal page As frmhtml, ByVal text As String)
        Links(page).First(Function(b) b.Text.Trim() = text).PerformClick()
        Pump()
    End Sub

    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Answers the message boxes and closes the other dialogs that open while the action runs, and
    ''' returns their texts. They are modal, so a timer on the same thread closes them.
    ''' </summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        WhileTicking(Sub()
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                             If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                                 texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                 f.DialogResult = answer
                             ElseIf f.Modal Then
                                 texts.Add(f.GetType().Name)
                                 f.DialogResult = DialogResult.Cancel
                             End If
                         Next
                     End Sub, action)
        Return texts
    End Function

    ''' <summary>Runs the action while a timer on the same thread calls tick: the dialogs the action opens are modal.</summary>
    Public Sub WhileTicking(ByVal tick As Action, ByVal action As Action)
        Dim t As New Timer() With {.Interval = 50}
        AddHandler t.Tick, Sub() tick()
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

End Module

''' <summary>
''' A test run in the page window: the main window opened as the start opens it, and afterwards the
''' page window closed, the main window hidden and the lists back on one page.
''' </summary>
Public MustInherit Class PageWindowTest
    Implements IDisposable

    Protected ReadOnly main As frmMainMDI = OpenMain()
    Protected ReadOnly page As frmhtml = My.MyProject.Forms.frmhtml

    Public Sub Dispose() Implements IDisposable.Dispose
        MdlMain.glPageSize = 0
        page.Close()
        main.Hide()
    End Sub

End Class
