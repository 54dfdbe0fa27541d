' Holds the state the viewer shares: connections to an Access database beside the executable,
' public ADODB recordsets, page settings, a note-image counter and registry helpers. The module
' constructor runs before any member is first used. It either passes a "/u=path" argument to
' msiexec and ends the process, or sets the ADODB connection string. replaceNote rewrites note
' image references to numbered files and advances notecnt, and deleteTempFiles removes generated
' HTML pages.
Imports System.Data.OleDb
Module MdlMain

    Public gsUserName As String
    Public gsCompanyName As String
    Public glPageSize As Integer
    ''' <summary>
    ''' conn always puts a backslash before the file name, while cn gets its string from the
    ''' constructor.
    ''' </summary>
    Public conn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\mVAt.mdb;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Jet OLEDB:Compact Without Replica Repair=True")
    Public cn As New ADODB.Connection()
    Public Const NOteCode As String = "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
    Public Const gcAppName As String = "RenbeVan MVAT Viewer"
    Public glpagename As String
    Public CommFlag As Boolean

    Public rsScheduleA As ADODB.Recordset
    Public rsScheduleB As ADODB.Recordset
    Public rsScheduleC As ADODB.Recordset
    Public rsScheduleD As ADODB.Recordset
    Public rsScheduleE As ADODB.Recordset
    Public rsAlphabetical As ADODB.Recordset
    Public rsActs As ADODB.Recordset
    Public rsRules As ADODB.Recordset
    Public rsForms As ADODB.Recordset
    Public rsFormsNoti As ADODB.Recordset
    Public rsFormsPT As ADODB.Recordset
    Public rsDDQs As ADODB.Recordset
    Public rsInternalCirculars As ADODB.Recordset
    Public rsNotifications As ADODB.Recordset
    Public rsCirculars As ADODB.Recordset
    Public rsPrintableList As ADODB.Recordset
    Public rsMegaSearch As ADODB.Recordset
    Public rsAlphaSearch As ADODB.Recordset
    Public mbRecord As Boolean
    Public ViewHistory As New Collection
    ''' <summary>
    ''' Sorts on pid as a number through val, then on gid and id.
    ''' </summary>
    Public Const OrderByField As String = "val(pid),gid,id"
    ''' <summary>
    ''' Counts note images renamed by replaceNote; nothing here resets it, so numbering carries on
    ''' across calls.
    ''' </summary>
    Public notecnt As Long
    Public Enum Exec
        OLECMDID_OPTICAL_ZOOM = 63
    End Enum
    Public Enum ExecOpt
        OLECMDEXECOPT_DODEFAULT = 0
        OLECMDEXECOPT_PROMPTUSER = 1
        OLECMDEXECOPT_DONTPROMPTUSER = 2
        OLECMDEXECOPT_SHOWHELP = 3
    End Enum

    Sub New()
        Dim arg As String
        Dim args() As String = Environment.GetCommandLineArgs()
        Dim strConn As String, msiPath As String, sysPath As String
        Dim psi As ProcessStartInfo
        For Each arg In args
            ' The first "/u=path" argument runs "msiexec /i path" and ends the process, so cn
            ' never gets a connection string in that case.
            If arg.Split("="c)(0).ToLower() = "/u" Then
                msiPath = arg.Split("="c)(1)
                sysPath = Environment.GetFolderPath(Environment.SpecialFolder.System)
                psi = New ProcessStartInfo(sysPath & "\msiexec.exe", "/i """ & msiPath & """")
                Process.Start(psi)
                Application.Exit()
                End
            End If
        Next
        ' A startup path of length 3 is a drive root such as "C:\", which already ends in a
        ' backslash, so none is added; replaceNote and deleteTempFiles use the same test.
        If Application.StartupPath.Length = 3 Then
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "mVAt.mdb;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Jet OLEDB:Compact Without Replica Repair=True"
        Else
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\mVAt.mdb;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Jet OLEDB:Compact Without Replica Repair=True"
        End If
        cn.ConnectionString = strConn
    End Sub

    Public Function replaceNote(ByVal str As String) As String

        Dim position As Integer, rStr As String, output As String = ""
        position = 1
        ' Apostrophes are held as "^$" during the scan and restored at the return; prefixing ""
        ' turns Nothing into an empty string.
        rStr = Replace("" & str, "'", "^$")
        Do While True
            ' Each pass copies text through the character after the next "note.jpg", renames that
            ' image to the next number and goes on past it. Example: with notecnt 4 and two
            ' images, they become stored/5.jpg and stored/6.jpg, and notecnt ends at 6.
            If InStr(1, rStr, "<IMG ") Then
                If Application.StartupPath.Length = 3 Then
                    output = output & (Replace(Mid(rStr, 1, InStr(1, rStr, "note.jpg") + 8), "note.jpg", Application.StartupPath & "stored/" & (notecnt + 1) & ".jpg"))
                Else
                    output = output & (Replace(Mid(rStr, 1, InStr(1, rStr, "note.jpg") + 8), "note.jpg", Application.StartupPath & "/stored/" & (notecnt + 1) & ".jpg"))
                End If
                rStr = Mid(rStr, InStr(1, rStr, "note.jpg") + 9)
                notecnt = notecnt + 1
            Else
                Exit Do

            End If
        Loop
        output = output & (rStr)
        Return Replace(output, "^$", "'")

    End Function

    Public Function GetFromReg(ByVal sKey As String, Optional ByVal DefaultValue As String = "", Optional ByVal bBlank As Boolean = False) As String
        GetFromReg = GetSetting(ViewerVAT.MdlMain.gcAppName, "Settings", sKey)
        ' An empty value with a default, and bBlank False, stores and returns the default. An
        ' empty value with no default, and bBlank True, writes an empty entry. Any other case
        ' returns what was read.
        If GetFromReg = "" And DefaultValue <> "" And Not bBlank Then
            SaveToReg(sKey, DefaultValue)
            GetFromReg = DefaultValue
        ElseIf GetFromReg = "" And DefaultValue = "" And bBlank Then
            SaveToReg(sKey, "")
            GetFromReg = ""
        End If
    End Function

    Public Sub SaveToReg(ByVal sKey As String, ByVal sValue As String)
        SaveSetting(ViewerVAT.MdlMain.gcAppName, "Settings", sKey, sValue)
    End Sub

    Public Sub deleteTempFiles()
        ' Kill raises an error when no file matches, and this lets the loop go on to the next
        ' pattern.
        On Error Resume Next
        Dim fname As String
        ' One pattern per digit deletes the .html files whose names start with 0 through 9.
        For i As Integer = 0 To 9
            If Application.StartupPath.Length = 3 Then
                fname = Application.StartupPath & "html\" & i & "*.html"
            Else
                fname = Application.StartupPath & "\html\" & i & "*.html"
            End If
            Kill(fname)
        Next
    End Sub

End Module
