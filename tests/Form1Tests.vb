Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

' Each test drives Form1 as Sub Main does, with strdir at a temporary folder. A timer on the
' test's thread answers every dialog that the job opens and records what it said.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, so no files are shared
    ''' between tests, and Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly siteDir As String = Path.Combine(dir, "site")
    Private ReadOnly frm As Form1
    ''' <summary>
    ''' Holds one "title:text" entry per answered dialog, in the order the timer found them; tests
    ''' check either its last entry or the whole list.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)
    ''' <summary>
    ''' Every dialog the timer answers gets this result, so a test changes it before clicking, as
    ''' the folder-dialog test does with Cancel.
    ''' </summary>
    Private reply As DialogResult = DialogResult.Yes
    Private ReadOnly nl As String = Environment.NewLine

    Public Sub New()
        ' Runs the form under ja-JP whatever the machine's culture, so culture-dependent
        ' formatting inside the job is the same on every run.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
        Directory.CreateDirectory(dir)
        ' The shared folder and table are reset before the form is built, so nothing left by the
        ' previous test's run carries over.
        sitemap.main.strdir = dir & "/"
        sitemap.main.table = New DataTable("temp")
        sitemap.main.table.Columns.Add("filepath", GetType(String))
        sitemap.main.table.Columns.Add("filedate", GetType(String))
        ' The form's Load handling only runs on Show, which is why StartFillsFieldsFromConfig can
        ' write config.txt after this line and before showing the form.
        frm = New Form1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        Directory.Delete(dir, True)
    End Sub

    Private Function Box(name As String) As TextBox
        ' Looks only at top-level controls; an unknown name gives Nothing, and the caller's .Text
        ' then throws.
        Return CType(frm.Controls(name), TextBox)
    End Function

    Private Sub Click(menu As Integer, item As Integer)
        ' Indexes are zero-based into the main menu; the tests use (0,0) for XML from the folder,
        ' (1,0) for CSV, (1,1) for XML from the CSV and (2,0) for help.
        Answering(Sub() frm.Menu.MenuItems(menu).MenuItems(item).PerformClick())
    End Sub

    Private Sub Answering(job As Action)
        ' A WinForms timer ticks through this thread's message loop, and a modal dialog opened by
        ' job pumps that loop, so Answer runs every 100 ms while job is still blocked.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
        job()
        timer.Stop()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        ' OpenForms is copied first because setting DialogResult closes a dialog and would change
        ' the collection during the loop.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            ' A dialog already answered but not yet closed still has a result, so it is not logged
            ' twice on a later tick.
            If Not TypeOf f Is Form1 AndAlso f.DialogResult = DialogResult.None Then
                ' Mono's message box form keeps its text in this field.
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                ' A dialog without that field is logged as its title and a bare colon.
                shown.Add(f.Text & ":" & If(text Is Nothing, "", CStr(text.GetValue(f))))
                f.DialogResult = reply
            End If
        Next
    End Sub

    Private Sub MakeSite()
        Directory.CreateDirectory(Path.Combine(siteDir, "sub"))
        ' The write date steps one day per index: index.html is day 0, q&a.htm +1, doc.pdf +2 and
        ' note.txt +3, but note.txt is outside the extension list, so doc.pdf is the newest listed
        ' file.
        Dim files = {"index.html", "sub/q&a.htm", "doc.pdf", "note.txt"}
        For n = 0 To files.Length - 1
            Dim f = Path.Combine(siteDir, files(n))
            File.WriteAllText(f, "x")
            File.SetLastWriteTime(f, New DateTime(2026, 3, 10 + n))
        Next
        ' The fields are set after Show so that the Load step cannot overwrite them.
        frm.Show()
        Box("TextBox1").Text = siteDir
        Box("TextBox2").Text = "http://www.example.com/"
        Box("TextBox3").Text = "html,htm,pdf"
    End Sub

    Private Function Written(name As String) As String
        Return File.ReadAllText(Path.Combine(dir, name))
    End Function

    <Fact>
    Public Sub StartFillsFieldsFromConfig()
        File.WriteAllText(Path.Combine(dir, "config.txt"), "<folder>/www</folder>" & nl & "<website>http://a.example</website>")
        frm.Show()
        Assert.Equal("/www", Box("TextBox1").Text)
        Assert.Equal("http://a.example", Box("TextBox2").Text)
        ' The config has no extension entry, and the field shows ERR instead of staying empty.
        Assert.Equal("ERR", Box("TextBox3").Text)
    End Sub

    <Fact>
    Public Sub CancelledFolderDialogEmptiesFolderField()
        frm.Show()
        Box("TextBox1").Text = "/www"
        reply = DialogResult.Cancel
        Answering(Sub() CType(frm.Controls("Button1"), Button).PerformClick())
        Assert.Equal("", Box("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub XmlListsListedFilesNewestFirst()
        MakeSite()
        Click(0, 0)
        ' Newest first gives doc.pdf (+2), then q&a.htm (+1), then index.html (0); the ampersand
        ' is escaped only in XML, while the CSV keeps it raw.
        Assert.Equal("<?xml version=""1.0"" encoding=""UTF-8""?>" & nl &
                     "<urlset xmlns=""http://www.google.com/schemas/sitemap/0.9"">" & nl &
                     "<url>" & nl & "<loc>http://www.example.com/doc.pdf</loc>" & nl & "<lastmod>2026-03-12</lastmod>" & nl & "</url>" & nl &
                     "<url>" & nl & "<loc>http://www.example.com/sub/q&amp;a.htm</loc>" & nl & "<lastmod>2026-03-11</lastmod>" & nl & "</url>" & nl &
                     "<url>" & nl & "<loc>http://www.example.com/index.html</loc>" & nl & "<lastmod>2026-03-10</lastmod>" & nl & "</url>" & nl &
                     "</urlset>" & nl, Written("sitemap.xml"))
        Assert.Equal("<folder>" & siteDir & "</folder>" & nl & "<website>http://www.example.com/</website>" & nl &
                     "<extension>html,htm,pdf</extension>" & nl, Written("config.txt"))
        ' The count is 3, not 4, because note.txt is skipped.
        Assert.StartsWith(":3件書き出し終了しました。", shown.Last())
    End Sub

    <Fact>
    Public Sub XmlNeedsFolder()
        MakeSite()
        Box("TextBox1").Text = ""
        Click(0, 0)
        Assert.Equal({":対象フォルダーを選択してから実行してください。"}, shown)
        ' GetFiles is not recursive, so the site files do not count; an empty result means not
        ' even config.txt was written.
        Assert.Empty(Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub CsvKeepsEarlierFrequencyAndPriority()
        MakeSite()
        Click(1, 0)
        Dim first = "loc,lastmod,changefreq,priority" & nl &
                    "http://www.example.com/doc.pdf,2026-03-12,monthly,0.5" & nl &
                    "http://www.example.com/sub/q&a.htm,2026-03-11,monthly,0.5" & nl &
                    "http://www.example.com/index.html,2026-03-10,monthly,0.5" & nl
        Assert.Equal(first, Written("sitemap.csv"))
        Assert.StartsWith(":3件書き出し終了しました。", shown.Last())
        ' Pages missing from the earlier file get the defaults, not the row before them.
        File.WriteAllText(Path.Combine(dir, "sitemap.csv"), "loc,lastmod,changefreq,priority" & nl &
                          "http://www.example.com/sub/q&a.htm,2026-03-11,daily,1.0" & nl)
        Click(1, 0)
        ' Only the row found in the earlier file takes its values; the other two rows keep monthly
        ' and 0.5.
        Assert.Equal(first.Replace("q&a.htm,2026-03-11,monthly,0.5", "q&a.htm,2026-03-11,daily,1.0"), Written("sitemap.csv"))
    End Sub

    <Fact>
    Public Sub CsvRewritesAfterShortLineAndReportsFailedWrite()
        MakeSite()
        ' The earlier row holds only a loc, and the job still rewrites it with the file date and
        ' the defaults.
        File.WriteAllText(Path.Combine(dir, "sitemap.csv"), "loc,lastmod,changefreq,priority" & nl & "http://www.example.com/index.html" & nl)
        Click(1, 0)
        Assert.Contains("http://www.example.com/index.html,2026-03-10,monthly,0.5" & nl, Written("sitemap.csv"))
        ' The exclusive lock makes the write fail, and the job reports this in a dialog instead of
        ' throwing.
        Using File.Open(Path.Combine(dir, "sitemap.csv"), FileMode.Open, FileAccess.Read, FileShare.None)
            Click(1, 0)
        End Using
        Assert.Equal(":ファイルの書き出しに失敗しました。", shown.Last())
    End Sub

    <Fact>
    Public Sub XmlFromCsvCarriesFrequencyAndPriority()
        MakeSite()
        File.WriteAllText(Path.Combine(dir, "sitemap.csv"), "loc,lastmod,changefreq,priority" & nl &
                          "http://www.example.com/q&a.htm,2026/01/02,weekly,0.8" & nl)
        Click(1, 1)
        Assert.Contains("<url>" & nl & "<loc>http://www.example.com/q&amp;a.htm</loc>" & nl & "<lastmod>2026-01-02</lastmod>" & nl &
                        "<changefreq>weekly</changefreq>" & nl & "<priority>0.8</priority>" & nl & "</url>" & nl & "</urlset>", Written("sitemap.xml"))
        Assert.StartsWith(":1件書き出し終了しました。", shown.Last())
    End Sub

    <Fact>
    Public Sub HelpShowsAddress()
        frm.Show()
        Click(2, 0)
        Assert.Equal({"オンラインヘルプ:ブラウザーでhttp://www.sitetool.example/を開いてください"}, shown)
    End Sub
End Class
