''' <summary>
''' Lets the user keep a list of six-character IDs, each paired with a title, and saves it as "ID =
''' title" lines in custom_titles.txt in the application's startup folder. On load the file fills
''' ListView1. The text boxes and Button1 add a new row or update the rows with the same ID.
''' Clicking a row copies it back into the boxes for editing. Button3 rewrites the whole file from
''' the list and returns OK, while Button2 cancels without writing.
''' </summary>
Public Class Custom_Titles

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter is swallowed here, and focus only moves on to the title box once the ID is exactly
        ' six characters.
        If e.KeyData = Keys.Enter Then
            e.Handled = True
            If Len(TextBox1.Text) = 6 Then
                TextBox2.Select()
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Extra characters beyond six are cut and beep. The text is then uppercased and filtered,
        ' and the caret is put back at the end because assigning Text resets it.
        If Len(TextBox1.Text) > 6 Then
            TextBox1.Text = Microsoft.VisualBasic.Left(TextBox1.Text, 6)
            System.Media.SystemSounds.Beep.Play()
        End If
        'make sure a-z's are CAPITALIZED
        TextBox1.Text = UCase(TextBox1.Text)
        TextBox1.Text = Remove_Garbage_Chars3(TextBox1.Text)
        TextBox1.SelectionStart = Len(TextBox1.Text)
    End Sub

    Private Sub Custom_Titles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CenterToParent()
        TextBox1.Text = Nothing
        TextBox2.Text = Nothing
        ListView1.Items.Clear()
        If IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "custom_titles.txt") Then
            Dim FirstString As String
            Dim SecondString As String
            Dim filein As String = Handle_Backslash(Application.StartupPath, 1) & "custom_titles.txt"
            Dim fileReader As New System.IO.StreamReader(filein)
            Dim InputLine As String
            InputLine = ""
            FirstString = ""
            SecondString = ""

            ' Only lines containing " = " are kept, so blank lines such as those Button3 writes
            ' between entries are skipped.
            Do While fileReader.Peek() <> -1 'we are NOT at the end of the file yet
                InputLine = fileReader.ReadLine() + ControlChars.NewLine
                If InStr(InputLine, " = ") > 0 Then 'found an item to keep
                    FirstString = Microsoft.VisualBasic.Left(InputLine, 6)
                    ' Drops the first nine characters, the six-character ID plus " = ". For
                    ' "ABC123 = Hello" plus the appended newline, the second column gets
                    ' everything after "ABC123 = ".
                    SecondString = Microsoft.VisualBasic.Right(InputLine, Len(InputLine) - 9)
                    ' A line whose first six characters read "titles" in any letter case is not
                    ' loaded as an entry.
                    If LCase(FirstString) <> "titles" Then
                        ListView1.Items.Add(New ListViewItem(New String() {FirstString, SecondString}))
                    End If
                End If
            Loop
            fileReader.Close()
        End If
        TextBox1.Select()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Len(TextBox1.Text) <> 6 Then
            MsgBox(language.langconst73, MsgBoxStyle.OkOnly, language.langConst02)
            Return
        End If
        If Len(TextBox2.Text) < 1 Then
            MsgBox(language.langconst74, MsgBoxStyle.OkOnly, language.langConst02)
            Return
        End If
        Dim found As Integer = 0

        ' Every row with a matching ID gets the new title, so duplicates already in the list are
        ' all updated. A new row is added only when none matched.
        For Each itm As ListViewItem In ListView1.Items
            If itm.SubItems(0).Text = TextBox1.Text Then
                itm.SubItems(1).Text = Remove_Garbage_Chars(TextBox2.Text)
                found = 1
            End If
        Next
        If found = 0 Then 'id wasn't found add it
            ListView1.Items.Add(New ListViewItem(New String() {TextBox1.Text, Remove_Garbage_Chars(TextBox2.Text)}))
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Select()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim fileName As String = Handle_Backslash(Application.StartupPath, 1) & "custom_titles.txt"
        ' The StreamWriter overwrites any existing file, so rows deleted from the list disappear
        ' from disk on save.
        Dim objWriter As New System.IO.StreamWriter(fileName)
        Dim InputLine As String
        For Each itm As ListViewItem In ListView1.Items
            ' Each entry already ends in a newline, and Write adds another, so entries are
            ' separated by blank lines.
            InputLine = itm.SubItems.Item(0).Text + " = " + itm.SubItems.Item(1).Text + ControlChars.NewLine
            InputLine = Remove_Garbage_Chars2(InputLine)
            objWriter.Write(InputLine + ControlChars.NewLine)
        Next
        objWriter.Close()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DeleteThisValueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteThisValueToolStripMenuItem.Click
        Dim Item As ListViewItem
        For Each Item In ListView1.SelectedItems
            Item.Remove()
        Next
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyData = Keys.Enter Then
            If Len(TextBox1.Text) = 6 And Len(TextBox2.Text) > 0 Then
                ' Reuses the Add handler with Nothing arguments, under the same checks that
                ' Button1_Click makes before it adds.
                Button1_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Len(TextBox2.Text) > 50 Then
            TextBox2.Text = Microsoft.VisualBasic.Left(TextBox2.Text, 50)
            System.Media.SystemSounds.Beep.Play()
        End If
        TextBox2.SelectionStart = Len(TextBox2.Text)
    End Sub
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cms.Show(MousePosition)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Copying the ID into TextBox1 runs its TextChanged normalisation, and a later Button1
            ' click updates this row rather than adding one.
            TextBox1.Text = ListView1.SelectedItems(0).SubItems(0).Text
            TextBox2.Text = ListView1.SelectedItems(0).SubItems(1).Text

        End If
    End Sub

End Class
