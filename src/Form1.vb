' Builds search-engine sitemaps from the files under a chosen folder, and keeps the folder, site
' and extension settings between runs in config.txt under strdir. The scanning handlers clear
' table, split TextBox3 into ss, then call file_list, whose recursive ProcessDirectory adds a
' filepath/filedate row for each file whose extension is listed. A DataView sorted by filedate
' descending then drives the writing. Each local path becomes a URL by switching backslashes to
' slashes and replacing the folder text with the site text. One handler writes sitemap.xml
' directly, one writes sitemap.csv while carrying over changefreq and priority from the previous
' CSV, and one converts that CSV to sitemap.xml; Form1_Load reads the settings back through
' gettag.
Option Strict On
Option Explicit On 
Imports System.IO

Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理をコンポーネント初期化の後に追加します。

    End Sub

#End Region
    ''' <summary>
    ''' Writes sitemap.xml with only loc and lastmod for each matching file. The input checks,
    ''' confirmation, scan and write run in that order, and every early exit also skips saving
    ''' config.txt.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim i As Integer
        If TextBox1.Text = "" Then
            MessageBox.Show("対象フォルダーを選択してから実行してください。")
            Exit Sub
        End If

        If TextBox2.Text = "http://www." Then
            MessageBox.Show("Webサイト名を入力してから実行してください。")
            Exit Sub
        End If


        ' Rows from an earlier scan are removed so this run's list holds only files found now; any
        ' error while clearing is ignored.
        Try
            '===既存のデータテーブルをクリアー　ステップ1/3 
            table.Clear()
            table.AcceptChanges()
        Catch ex As Exception

        End Try

        If MessageBox.Show("既存のsitemap.xmlを削除しますが、よろしいですか？", "選択", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
            Exit Sub
        End If

        Dim tmpfolder, tmpsite As String

        ' ss must be filled before file_list runs, because ProcessDirectory matches each file's
        ' extension against it.
        Try
            ' The folder uses forward slashes so it matches paths after the same conversion below,
            ' and a site ending in "/" loses that slash. Example: folder C:\web and file
            ' C:\web\docs\a.html give C:/web/docs/a.html, which becomes the site text followed by
            ' /docs/a.html.
            tmpfolder = Replace(TextBox1.Text, "\", "/")
            tmpsite = TextBox2.Text
            ' An empty site makes Mid start at position 0, which raises an ArgumentException; the
            ' Catch below reports it as an invalid value.
            If Mid(tmpsite, tmpsite.Length, 1) = "/" Then
                tmpsite = Mid(tmpsite, 1, tmpsite.Length - 1)
            End If

            '===配列に区切り文字ごとに格納
            ss = TextBox3.Text.Split(sc)
        Catch ex As Exception
            MessageBox.Show("正しい値が登録されていません。")
            Exit Sub

        End Try
        Try
            ' A folder that is missing or unreadable anywhere in the tree raises here and stops
            ' the run, though rows added before the failure stay in table.
            file_list(TextBox1.Text)
        Catch ex As Exception
            MessageBox.Show("ファイル取得に失敗しました。")
            Exit Sub
        End Try


        '=========================================================
        '=====データテーブルをビュー変換する
        Try
            ' i becomes the index of the last row; it feeds the progress label and, plus one, the
            ' final count. An exception in this block is swallowed, so the writing below is still
            ' attempted.
            dtView = New DataView(table)
            '===ビューをソート
            dtView.Sort = "filedate desc"
            '=====ファイル数を調べて、０の場合は終了
            i = dtView.Count - 1
            ' With no matching files the run stops here, so the existing sitemap.xml is kept even
            ' though the user agreed to replace it.
            If dtView.Count = 0 Then
                MessageBox.Show("ファイルが取得できません。")
                Exit Sub
            End If
        Catch ex As Exception

        End Try




        Try

            ' False overwrites any existing sitemap.xml. That is why the user confirms first.
            Dim objWriter As New System.IO.StreamWriter(strdir & "sitemap.xml", False, System.Text.Encoding.UTF8)
            ' Chr(&H22) is the double-quote character, used to quote the attribute values of the
            ' XML declaration and of the urlset namespace.
            objWriter.WriteLine("<?xml version=" & Chr(&H22) & "1.0" & Chr(&H22) & " encoding=" & Chr(&H22) & "UTF-8" & Chr(&H22) & "?>")
            objWriter.WriteLine("<urlset xmlns=" & Chr(&H22) & "http://www.google.com/schemas/sitemap/0.9" & Chr(&H22) & ">")


            '【書き込み】ファイルへ書き込み
            Dim k As Integer
            Dim lastdate, fileloc As String

            For k = 0 To dtView.Count - 1
                '-------------------------------------------------------------------------------
                fileloc = Replace(CStr(dtView(k).Item(0)), "\", "/")
                ' Replace swaps every occurrence of the folder text, case-sensitively, not only
                ' the leading one; a path whose letter case differs from TextBox1 keeps its local
                ' form.
                fileloc = Replace(fileloc, tmpfolder, tmpsite)

                '-------------------------------------------------------------------------------
                lastdate = Replace(CStr(dtView(k).Item(1)), "/", "-")


                ' filedate holds ToShortDateString output, so under a culture whose short date is
                ' yyyy/MM/dd the lastmod is yyyy-MM-dd; other formats only have their slashes
                ' changed.
                objWriter.WriteLine("<url>")
                ' Escape turns characters such as & or < in a file name into XML entities.
                objWriter.WriteLine("<loc>" & System.Security.SecurityElement.Escape(fileloc) & "</loc>")
                objWriter.WriteLine("<lastmod>" & lastdate & "</lastmod>")
                objWriter.WriteLine("</url>")
                ' Progress reads k/i, so the last entry shows i/i. DoEvents repaints the label and
                ' handles other input while the loop runs.
                Label5.Text = "書き出し中・・" & k.ToString & "/" & i.ToString
                Application.DoEvents()


            Next

            objWriter.WriteLine("</urlset>")

            objWriter.Close()
        Catch ex As Exception
            MessageBox.Show("ファイルの書き出しに失敗しました。")
            Exit Sub
        End Try

        Try
            ' Jumping out of the Try still runs its Finally, so dtView and table are disposed
            ' before the settings are saved at aa.
            GoTo aa
        Catch ex As Exception

        Finally
            dtView.Dispose()
            table.Dispose()
        End Try

aa:
        Try
            ' Settings are stored as tagged lines that gettag reads back at load; a failure to
            ' save is ignored.
            Dim objWriter2 As New System.IO.StreamWriter(strdir & "config.txt", False, System.Text.Encoding.Default)
            objWriter2.WriteLine("<folder>" & TextBox1.Text & "</folder>")
            objWriter2.WriteLine("<website>" & TextBox2.Text & "</website>")
            objWriter2.WriteLine("<extension>" & TextBox3.Text & "</extension>")
            objWriter2.Close()
        Catch ex As Exception

        End Try

        ' i + 1 equals the number of rows in dtView, that is, the number of url entries written.
        MessageBox.Show((i + 1).ToString & "件書き出し終了しました。" & vbCrLf & "書き出しファイル名：" & strdir & "sitemap.xml")



    End Sub

    ''' <summary>
    ''' Writes sitemap.csv for the scanned files, first loading the previous sitemap.csv so each URL
    ''' can keep its earlier changefreq and priority. The old file is read before the checks and the
    ''' confirmation, since it is overwritten afterwards.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim i As Integer

        '======================================================
        '=====既存のSITEMAPcsv情報を取得
        Dim table2 As New Data.DataTable("temp10")
        ' All four columns are strings, so values from the old file are kept exactly as written.
        Dim column As New Data.DataColumn("loc")
        column.DataType = System.Type.GetType("System.String")
        Dim column2 As New Data.DataColumn("lastmod")
        column2.DataType = System.Type.GetType("System.String")
        Dim column3 As New Data.DataColumn("changefreq")
        column3.DataType = System.Type.GetType("System.String")
        Dim column4 As New Data.DataColumn("priority")
        column4.DataType = System.Type.GetType("System.String")
        table2.Columns.Add(column)
        table2.Columns.Add(column2)
        table2.Columns.Add(column3)
        table2.Columns.Add(column4)
        Dim i2 As Integer = 0
        Dim objReader As System.IO.StreamReader = Nothing
        Try


            ' A missing file, or any line with fewer than four fields, lands in the Catch, which
            ' sets i2 to 1; then no earlier values are looked up and every URL gets the defaults,
            ' even if some rows had already loaded.
            objReader = New System.IO.StreamReader(strdir & "sitemap.csv", System.Text.Encoding.Default)

            '【読み込み】ファイルを１行ずつ読み込み、mydatだテーブルに保存
            Do While objReader.Peek() >= 0


                Dim line As String = objReader.ReadLine()
                Dim fields() As String
                ' Lines written below are joined with commas, so reading one back relies on sc
                ' splitting at commas.
                fields = line.Split(sc)

                ' The header row is recognised by its first field and skipped.
                If fields(0) <> "loc" Then


                    Dim r As DataRow = table2.NewRow
                    r.Item("loc") = fields(0)
                    r.Item("lastmod") = fields(1)
                    r.Item("changefreq") = fields(2)
                    r.Item("priority") = fields(3)
                    table2.Rows.Add(r)
                    table2.AcceptChanges()
                End If

            Loop
            objReader.Close()

        Catch ex As Exception
            i2 = 1
            If Not objReader Is Nothing Then objReader.Close()
        End Try
        ' The loc sort is the key that Find searches further down.
        Dim dtView2 As New DataView(table2)
        '===ビューをソート
        dtView2.Sort = "loc"

        If TextBox1.Text = "" Then
            MessageBox.Show("対象フォルダーを選択してから実行してください。")
            Exit Sub
        End If

        If TextBox2.Text = "http://www." Then
            MessageBox.Show("Webサイト名を入力してから実行してください。")
            Exit Sub
        End If

        If MessageBox.Show("既存のsitemap.csvを削除しますが、よろしいですか？", "選択", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
            Exit Sub
        End If
        Try
            '===既存のデータテーブルをクリアー　ステップ1/2 
            table.Clear()
            table.AcceptChanges()
        Catch ex As Exception

        End Try

        Dim folder, site As String


        Dim changefreq, priority As String

        Try
            folder = Replace(TextBox1.Text, "\", "/")
            site = TextBox2.Text
            If Mid(site, site.Length, 1) = "/" Then
                site = Mid(site, 1, site.Length - 1)
            End If

            '===配列に区切り文字ごとに格納
            ss = TextBox3.Text.Split(sc)
        Catch ex As Exception
            MessageBox.Show("正しい値が登録されていません。")
            Exit Sub

        End Try
        Try
            file_list(TextBox1.Text)
        Catch ex As Exception
            MessageBox.Show("ファイル取得に失敗しました。")
            Exit Sub
        End Try

        '=========================================================
        '=====データテーブルをビュー変換する
        Try
            dtView = New DataView(table)
            '===ビューをソート
            dtView.Sort = "filedate desc"
            '=====ファイル数を調べて、０の場合は終了
            i = dtView.Count - 1
            If dtView.Count = 0 Then
                MessageBox.Show("ファイルが取得できません。")
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        Try

            ' Default encoding matches the reader in MenuItem3_Click and in MenuItem4_Click, so
            ' the CSV is read back in the same code page.
            Dim objWriter As New System.IO.StreamWriter(strdir & "sitemap.csv", False, System.Text.Encoding.Default)
            objWriter.WriteLine("loc" & "," & "lastmod" & "," & "changefreq" & "," & "priority")

            '【書き込み】ファイルへ書き込み
            Dim k As Integer
            Dim lastdate, fileloc As String
            Dim pp As Integer
            For k = 0 To dtView.Count - 1
                fileloc = Replace(CStr(dtView(k).Item(0)), "\", "/")
                fileloc = Replace(fileloc, folder, site)
                lastdate = Replace(CStr(dtView(k).Item(1)), "/", "-")


                If i2 = 0 Then
                    ' Find searches the "loc" sort key set on dtView2 and needs an exact match with
                    ' the mapped URL. A page not found gets "monthly" and "0.5".
                    pp = dtView2.Find(fileloc)
                    If pp >= 0 Then
                        changefreq = CStr(dtView2(pp).Item(2))
                        priority = CStr(dtView2(pp).Item(3))
                    Else
                        changefreq = "monthly"
                        priority = "0.5"
                    End If
                Else
                    changefreq = "monthly"
                    priority = "0.5"
                End If
                ' Fields are joined with commas and no quoting, in the order of the header.
                objWriter.WriteLine(fileloc & "," & lastdate & "," & changefreq & "," & priority)

                Label5.Text = "書き出し中・・" & k.ToString & "/" & i.ToString
                Application.DoEvents()


            Next

            objWriter.Close()

        Catch ex As Exception
            MessageBox.Show("ファイルの書き出しに失敗しました。")
            Exit Sub
        End Try
        Try
            ' As in MenuItem2_Click, the Finally runs on the jump and disposes both views and both
            ' tables before the settings are saved.
            GoTo aa
        Catch ex As Exception

        Finally
            dtView2.Dispose()
            table2.Dispose()
            dtView.Dispose()
            table.Dispose()
        End Try

aa:
        Try
            Dim objWriter2 As New System.IO.StreamWriter(strdir & "config.txt", False, System.Text.Encoding.Default)
            objWriter2.WriteLine("<folder>" & TextBox1.Text & "</folder>")
            objWriter2.WriteLine("<website>" & TextBox2.Text & "</website>")
            objWriter2.WriteLine("<extension>" & TextBox3.Text & "</extension>")
            objWriter2.Close()
        Catch ex As Exception

        End Try

        MessageBox.Show((i + 1).ToString & "件書き出し終了しました。" & vbCrLf & "書き出しファイル名：" & strdir & "sitemap.csv")


    End Sub


    ''' <summary>
    ''' Converts sitemap.csv into sitemap.xml with all four elements, without scanning the folder. i
    ''' counts only the data rows written, so the header line is left out of the total.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim i As Integer
        If TextBox1.Text = "" Then
            MessageBox.Show("対象フォルダーを選択してから実行してください。")
            Exit Sub
        End If

        If TextBox2.Text = "http://www." Then
            MessageBox.Show("Webサイト名を入力してから実行してください。")
            Exit Sub
        End If

        If MessageBox.Show("既存のsitemap.xmlを削除しますが、よろしいですか？", "選択", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
            Exit Sub
        End If
        Try
            '===既存のデータテーブルをクリアー　ステップ1/3 
            table.Clear()
            table.AcceptChanges()
        Catch ex As Exception

        End Try

        Dim tmpfolder, tmpsite As String

        Try
            tmpfolder = Replace(TextBox1.Text, "\", "/")
            tmpsite = TextBox2.Text
            If Mid(tmpsite, tmpsite.Length, 1) = "/" Then
                tmpsite = Mid(tmpsite, 1, tmpsite.Length - 1)
            End If

            '===配列に区切り文字ごとに格納
            ss = TextBox3.Text.Split(sc)
        Catch ex As Exception
            MessageBox.Show("正しい値が登録されていません。")
            Exit Sub

        End Try


        '=========================================================


        Dim objWriter As System.IO.StreamWriter = Nothing
        Dim objReader As System.IO.StreamReader = Nothing
        Try

            ' The XML file is opened before the CSV, so a missing sitemap.csv still replaces
            ' sitemap.xml with its two opening lines before the Catch closes it.
            objWriter = New System.IO.StreamWriter(strdir & "sitemap.xml", False, System.Text.Encoding.UTF8)
            objWriter.WriteLine("<?xml version=" & Chr(&H22) & "1.0" & Chr(&H22) & " encoding=" & Chr(&H22) & "UTF-8" & Chr(&H22) & "?>")
            objWriter.WriteLine("<urlset xmlns=" & Chr(&H22) & "http://www.google.com/schemas/sitemap/0.9" & Chr(&H22) & ">")


            '【書き込み】ファイルへ書き込み
            objReader = New System.IO.StreamReader(strdir & "sitemap.csv", System.Text.Encoding.Default)
            Do While objReader.Peek() >= 0


                Dim line As String = objReader.ReadLine()
                Dim fields() As String
                fields = line.Split(sc)
                Dim lastmod As String
                ' fields(1) is read before the header test, so a blank line or one with a single
                ' field raises IndexOutOfRangeException and ends the conversion through the Catch.
                ' A lastmod of yyyy/MM/dd is written as yyyy-MM-dd.
                lastmod = Replace(fields(1), "/", "-")
                If fields(0) <> "loc" Then


                    objWriter.WriteLine("<url>")
                    ' Each value is escaped, so & or < coming from the CSV becomes an entity.
                    objWriter.WriteLine("<loc>" & System.Security.SecurityElement.Escape(fields(0)) & "</loc>")
                    objWriter.WriteLine("<lastmod>" & System.Security.SecurityElement.Escape(lastmod) & "</lastmod>")
                    objWriter.WriteLine("<changefreq>" & System.Security.SecurityElement.Escape(fields(2)) & "</changefreq>")
                    objWriter.WriteLine("<priority>" & System.Security.SecurityElement.Escape(fields(3)) & "</priority>")
                    objWriter.WriteLine("</url>")
                    i = i + 1
                End If
                ' The label is updated for the header line too, showing its first field.
                Label5.Text = "書き出し中・・" & fields(0)
                Application.DoEvents()


            Loop

            objReader.Close()

            objWriter.WriteLine("</urlset>")

            objWriter.Close()
        Catch ex As Exception
            ' Both streams are closed so the files are released; sitemap.xml keeps whatever lines
            ' were written before the error, with no closing urlset.
            If Not objReader Is Nothing Then objReader.Close()
            If Not objWriter Is Nothing Then objWriter.Close()
            MessageBox.Show("sitemap.xml書き出しエラーです")
            Exit Sub
        End Try

        Try
            Dim objWriter2 As New System.IO.StreamWriter(strdir & "config.txt", False, System.Text.Encoding.Default)
            objWriter2.WriteLine("<folder>" & TextBox1.Text & "</folder>")
            objWriter2.WriteLine("<website>" & TextBox2.Text & "</website>")
            objWriter2.WriteLine("<extension>" & TextBox3.Text & "</extension>")
            objWriter2.Close()
        Catch ex As Exception

        End Try
        MessageBox.Show(i.ToString & "件書き出し終了しました。" & vbCrLf & "書き出しファイル名：" & strdir & "sitemap.xml")


    End Sub


    ''' <summary>
    ''' Also handles LinkLabel1, opening the help page through the shell; if that fails, the message
    ''' tells the user to open the address in a browser.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click, LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.sitetool.example/")
        Catch ex As Exception
            MessageBox.Show("ブラウザーでhttp://www.sitetool.example/を開いてください", "オンラインヘルプ")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a folder picker rooted at the desktop with new-folder creation turned off, and returns
    ''' the chosen path.
    ''' </summary>
    Public Function getfolder() As String
        Dim tmpstr As String
        Dim fd As New FolderBrowserDialog
        fd.Description = "フォルダを指定してください。"
        fd.RootFolder = Environment.SpecialFolder.Desktop
        fd.SelectedPath = "C:\Visual Studio Projects\"
        fd.ShowNewFolderButton = False
        If fd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tmpstr = fd.SelectedPath
        Else
            ' A cancelled dialog returns Nothing, which leaves TextBox1 empty so the check for an
            ' empty folder blocks a run.
            Exit Function
        End If


        getfolder = tmpstr
    End Function


    ''' <summary>
    ''' The path is not checked here; a missing folder fails in GetFileSystemInfos and the exception
    ''' reaches the caller.
    ''' </summary>
    Public Sub file_list(ByVal strdirin As String)
        Dim di As New System.IO.DirectoryInfo(strdirin)
        ProcessDirectory(di)

    End Sub

    '-------------------------------------------------------------
    '【関数】　ファイル一覧取得
    '引数　　：dir＝ディレクトリー
    '-------------------------------------------------------------
    Public Sub ProcessDirectory(ByVal dir As DirectoryInfo)

        ' Files and subfolders come back together; each subfolder is scanned fully before the next
        ' entry, so one unreadable subfolder aborts the whole scan.
        Dim files As FileSystemInfo() = dir.GetFileSystemInfos

        For Each file As FileSystemInfo In files
            If file.GetType() Is GetType(DirectoryInfo) Then
                ProcessDirectory(CType(file, DirectoryInfo))

            ElseIf file.GetType() Is GetType(FileInfo) Then
                Dim filepath, filedate As String
                filepath = file.FullName
                ' Only the date part of the last write time is kept, formatted by the current
                ' culture.
                filedate = file.LastWriteTime.ToShortDateString
                Dim flg As Integer = 0
                Dim ii As Integer
                ' Example: with ss holding html and htm, a.htm matches the second entry and a.php
                ' matches none; a file with no extension has an empty Extension and never matches.
                For ii = 0 To ss.Length - 1
                    ' The file's own extension must equal "." plus a listed extension, ignoring case.
                    If StrComp(file.Extension, "." & ss(ii), CompareMethod.Text) = 0 Then
                        flg = 1
                        Exit For
                    End If
                Next
                If flg > 0 Then
                    Dim r As DataRow = table.NewRow
                    r.Item("filepath") = filepath
                    r.Item("filedate") = filedate
                    table.Rows.Add(r)
                    ' AcceptChanges after each row keeps every row Unchanged, and DoEvents lets
                    ' the label show each path as it is read.
                    table.AcceptChanges()
                    Label5.Text = "読み込み中・・" & filepath
                    Application.DoEvents()
                End If
            End If
        Next
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox1.Text = getfolder()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '=======configテキストを読み込み

        Try
            ' When config.txt is missing, the text boxes keep their current text; any read error
            ' is ignored.
            If IO.File.Exists(strdir & "config.txt") Then
                Dim objReader As System.IO.StreamReader

                objReader = New System.IO.StreamReader(strdir & "config.txt", System.Text.Encoding.Default)
                Dim strread As String
                strread = objReader.ReadToEnd
                objReader.Close()
                ' An absent or damaged tag can yield "ERR" or a wrong slice of the file, which
                ' then appears in the box.
                TextBox1.Text = gettag(strread, "folder")
                TextBox2.Text = gettag(strread, "website")
                TextBox3.Text = gettag(strread, "extension")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the text between the first &lt;strword&gt; and the first &lt;/strword&gt; in
    ''' strtemp.
    ''' </summary>
    Public Function gettag(ByVal strtemp As String, ByVal strword As String) As String
        Try
            Dim intpoint1, intpoint2 As Integer
            Dim tmpword1, tmpword2 As String

            tmpword1 = "<" & strword & ">"
            tmpword2 = "</" & strword & ">"

            ' InStr is 1-based and returns 0 when the tag is absent; the text-mode search ignores
            ' case and finds the first occurrence.
            intpoint1 = InStr(1, strtemp, tmpword1, CompareMethod.Text)
            intpoint2 = InStr(1, strtemp, tmpword2, CompareMethod.Text)
            ' For "<folder>C:\web</folder>", intpoint1 = 1, the value starts at 1 + 8 = 9,
            ' intpoint2 = 15 and the length is 15 - 1 - 8 = 6, giving C:\web. A missing closing
            ' tag makes intpoint2 0 and the length negative, so Mid raises and "ERR" is returned.
            gettag = Mid(strtemp, intpoint1 + tmpword1.Length, intpoint2 - intpoint1 - tmpword1.Length)
        Catch ex As Exception
            gettag = "ERR"
        End Try


    End Function

End Class
