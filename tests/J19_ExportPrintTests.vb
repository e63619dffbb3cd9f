Imports System.Drawing.Printing
Imports System.Reflection
Imports Wii_Game_Manager

Public Class J19_ExportPrintTests

    <Fact>
    Public Sub Export_all_selected_and_log_to_csv_then_clear_log()
        Ui.Run(AddressOf Export)
    End Sub

    <Fact>
    Public Sub Print_preview_of_the_list_and_of_the_selected_rows_with_separators()
        Ui.Run(AddressOf Print)
    End Sub

    Private Shared Sub Export()
        Dim dir As String = DialogSteps.Temp()
        DialogSteps.Shown()
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        DialogSteps.Game(Main.lv1, "RYYP01", "Game Two")
        Main.lv1.Items(1).Selected = True
        Main.lv4.Items.Clear()
        Main.lv4.Items.Add(New ListViewItem(New String() {"RXXE01", "Game One", "Download Flat Cover", "Success", "now"}))
        DialogSteps.OnModal(DialogSteps.FileAs(dir & "/all.csv"), DialogSteps.Press("OK"), DialogSteps.FileAs(dir & "/sel.csv"), DialogSteps.Press("OK"), DialogSteps.FileAs(dir & "/log.csv"), DialogSteps.Press("OK"))
        Main.AllToCsvToolStripMenuItem.PerformClick()
        Main.SelectedToCsvToolStripMenuItem.PerformClick()
        Main.LogFileToCSVToolStripMenuItem.PerformClick()
        Main.ClearLogToolStripMenuItem.PerformClick()
        Main.lv1.Items.Clear()
        Dim all() As String = File.ReadAllLines(dir & "/all.csv"), sel() As String = File.ReadAllLines(dir & "/sel.csv")
        Assert.Equal({"ID,Title,Size,Scrubbed Size,Type,Region,Folder,File,Notes", """RXXE01"",""Game One"",""1.00"",""0.90"","".iso"",""NTSC/U"",""/tmp/games"",""RXXE01.iso"","""""}, all.Take(2))
        Assert.Equal({3, 2}, {all.Length, sel.Length})
        Assert.StartsWith("""RYYP01"",""Game Two""", sel(1))
        Assert.Equal({"ID,Title,Action,Status,Time", """RXXE01"",""Game One"",""Download Flat Cover"",""Success"",""now"""}, File.ReadAllLines(dir & "/log.csv"))
        Assert.Contains(DialogSteps.Texts, Function(t) t.Contains("Exported Items to " & dir & "/log.csv"))
        Assert.Equal(0, Main.lv4.Items.Count)
    End Sub

    Private Shared Sub Print()
        Dim got As New List(Of String), n0 As Integer = DialogSteps.Texts.Count
        DialogSteps.Shown()
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        DialogSteps.Game(Main.lv1, "RYYP01", "Game Two")
        DialogSteps.OnModal(Preview(got), DialogSteps.Press("OK"), Preview(got))
        Main.PrintCurrentListToolStripMenuItem.PerformClick()
        Main.PrintSelectedItemsToolStripMenuItem.PerformClick()
        Main.lv1.Items(1).Selected = True
        Main.PrintSelectedItemsWithSeperatorsToolStripMenuItem.PerformClick()
        Main.lv1.Items.Clear()
        Dim hdr As String = language.langConst27.PadRight(8) & language.langConst28.PadRight(44) & language.langConst29.PadRight(15) & language.langConst30.PadRight(13)
        Dim one As String = "RXXE01".PadRight(8) & "Game One".PadRight(44) & "0.90".PadRight(15) & "NTSC/U".PadRight(13)
        Dim two As String = "RYYP01".PadRight(8) & "Game Two".PadRight(44) & "0.90".PadRight(15) & "PAL".PadRight(13)
        Assert.Equal(language.langConst33 & "|" & hdr & "|False|1|" & one & ";" & two, got(0))
        Assert.Contains(language.langConst26, DialogSteps.Texts(n0 + 1))
        Assert.EndsWith("|True|1|" & two, got(1))
    End Sub

    ''' <summary>What the preview shows: title|column header|separators|pages|printed lines; then closes it.</summary>
    Private Shared Function Preview(ByVal got As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   Dim doc As PrintDocument = DirectCast(f, PrintPreviewDialog).Document
                   Dim grid As Object = DirectCast(GetType(PrintDocument).GetField("PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(doc), [Delegate]).Target
                   Dim field As Func(Of String, Object) = Function(n) grid.GetType().GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(grid)
                   Dim pc As New PreviewPrintController
                   doc.PrintController = pc
                   doc.Print()
                   Dim rows As List(Of String()) = field("rows")
                   got.Add(doc.DocumentName & "|" & field("options").ColHdr1 & "|" & field("separators") & "|" & pc.GetPreviewPageInfo().Length & "|" & String.Join(";", rows.SelectMany(Function(r) r)))
                   f.Close()
               End Sub
    End Function

End Class

''' <summary>
''' Helpers of the tests J17–J28: the main window, list rows, a temp folder, and steps that answer the
''' modal dialogs, each step on the next dialog that comes up on top.
''' </summary>
Module DialogSteps
    Private steps As New Queue(Of Action(Of Form))
    Private prev, waiting As Form, since As Date
    Private WithEvents ticker As Timer
    ''' <summary>Caption and texts of each dialog answered.</summary>
    Public Texts As New List(Of String)

    Public Function Temp() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tc" & Guid.NewGuid().ToString("N").Substring(0, 8))).FullName
    End Function

    ''' <summary>First in every test: the main window shown, its queue running, List A empty and open; no steps left.</summary>
    Public Sub Shown()
        steps.Clear()
        prev = Nothing
        OnModal()
        If Not Main.Visible Then
            If Not File.Exists(Path.Combine(AppDir, "settings.ini")) Then OnModal(Press("OK"))
            Main.Show()
        End If
        Main.Timer1.Start()
        Main.lv1.Items.Clear()
        Main.MyTabControl1.SelectedIndex = 0
    End Sub

    ''' <summary>Closes the main window and starts a new one.</summary>
    Public Sub Restart()
        Dim form As Wii_Game_Manager.frmMain = Main
        form.Close()
        WaitFor(Function() form.IsDisposed, 10)
        Shown()
    End Sub

    ''' <summary>A List A / List B row as the program fills it (the ID's 4th letter is the region).</summary>
    Public Sub Game(ByVal lv As ListView, ByVal id As String, ByVal title As String)
        lv.Items.Add(New ListViewItem(New String() {id, title, "1.00", "0.90", ".iso", If(id(3) = "E", "NTSC/U", "PAL"), "/tmp/games", id & ".iso", "", CStr(lv.Items.Count)}))
    End Sub

    Public Function Row(ByVal item As ListViewItem) As String
        Return String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Function

    Public Sub OnModal(ByVal ParamArray acts() As Action(Of Form))
        For Each a As Action(Of Form) In acts
            steps.Enqueue(a)
        Next
        If ticker Is Nothing Then ticker = New Timer With {.Interval = 100}
        ticker.Start()
    End Sub

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso x.Modal)
        If f Is Nothing Then Return
        If steps.Count = 0 OrElse f Is prev Then
            ' A dialog no step answers (the job went wrong) is closed after 20 s: the test fails, the run goes on.
            If f IsNot waiting Then waiting = f : since = Now
            If Now > since.AddSeconds(20) Then Texts.Add("unanswered: " & f.Text) : waiting = Nothing : f.Close()
            Return
        End If
        prev = f
        AddHandler f.VisibleChanged, AddressOf Hidden
        Dim msg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Texts.Add(f.Text & ": " & If(msg IsNot Nothing, msg.GetValue(f), "") & " " & String.Join(" ", All(f).Select(Function(c) c.Text)))
        Dim act As Action(Of Form) = steps.Dequeue()
        ' Run after the tick, so that a step may open a dialog of its own.
        f.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                act(f)
                                            Catch ex As Exception
                                                Texts.Add("step failed: " & ex.ToString())
                                                f.Close()
                                            End Try
                                        End Sub))
    End Sub

    Private Sub Hidden(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler DirectCast(sender, Form).VisibleChanged, AddressOf Hidden
        If sender Is prev Then prev = Nothing
    End Sub

    Public Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    ''' <summary>Clicks the button with this text (else closes with OK / Cancel).</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   Dim b As Button = All(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = text)
                   If b IsNot Nothing Then b.PerformClick() Else f.DialogResult = If(text = "Cancel", DialogResult.Cancel, DialogResult.OK)
               End Sub
    End Function

    ''' <summary>Types text into the dialog's text box (InputBox) and clicks OK.</summary>
    Public Function Enter(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   All(f).OfType(Of TextBox).First().Text = text
                   Press("OK")(f)
               End Sub
    End Function

    ''' <summary>
    ''' Types the file name into Mono's open / save dialog and clicks Open / Save. Mono checks that the folder
    ''' it shows exists (it starts in the last one used, kept in ~/.mono), so it is shown the file's folder first.
    ''' </summary>
    Public Function FileAs(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                   Dim dlg As Object = f.GetType().GetField("owner", flags).GetValue(f)
                   Dim view As Object = GetType(FileDialog).GetField("mwfFileView", flags).GetValue(dlg)
                   view.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String), GetType(String)}).Invoke(view, {Nothing, Path.GetDirectoryName(file), GetType(FileDialog).GetProperty("CustomFilter", flags).GetValue(dlg)})
                   All(f).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   All(f).OfType(Of Button).First(Function(x) x.Text.Replace("&", "") = "Save" Or x.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function
End Module
