''' <summary>
''' Keeps a list of add-on download URLs in addonlist.txt, which is resolved against the current
''' working directory, and shows them in a list box. On request it downloads each add-on and unpacks
''' it into the folder held in My.Settings.theWoWaddonpath. Load fills the list box from the file,
''' add appends to both the list box and the file, and delete rewrites the whole file from the list
''' box, so both keep the same order. Update goes through the list in order, downloading each URL to
''' one shared current.zip in the application folder and then calling ExtractArchive, which checks
''' every entry with IsInsideFolder before writing it.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ToolTip1.SetToolTip(BTNdelete, "stop updating the selected item")


        If System.IO.File.Exists("addonlist.txt") Then
            Dim f As New System.IO.StreamReader("addonlist.txt")
            Dim Line As String = ""
            Dim Lines As New ArrayList
            ' Every line becomes an item, blank lines included, and reading stops when ReadLine
            ' returns Nothing at end of file.
            Do
                Line = f.ReadLine()
                If Line IsNot Nothing Then
                    Lines.Add(Line)
                End If
            Loop While Line IsNot Nothing
            f.Close()
            f.Dispose()
            For Each Line In Lines
                Me.LISTBOX.Items.Add(Line)
            Next
        Else
            System.IO.File.Create("addonlist.txt").Close()
        End If
    End Sub

    Private Sub BTNaddnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNaddnew.Click
        If Me.TXTnewurl.Text = "" Then
            MsgBox("please enter a url")
        Else
            Me.LISTBOX.Items.Add(Me.TXTnewurl.Text)
            ' The URL is written with a line ending so the file holds one URL per line, which is
            ' the form Load reads back. Only empty text is refused; spaces alone get through.
            My.Computer.FileSystem.WriteAllText("addonlist.txt", Me.TXTnewurl.Text + vbNewLine, True)
            Me.TXTnewurl.Text = ""
        End If
    End Sub

    Private Sub BTNupdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNupdate.Click
        If LISTBOX.Items.Count = 0 Then
            Me.ToolStripStatusLabel2.Text = "add some addons!"
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer = 0
        With Me.ToolStripProgressBar1
            .Minimum = 1
            ' Each add-on takes two steps, one before its download and one before its extraction.
            ' With 3 add-ons the range is 1 to 6, and the value goes 2, 3, 4, 5, 6, then stays at
            ' 6 because PerformStep does not go past Maximum.
            .Maximum = Me.LISTBOX.Items.Count * 2
            .Value = 1
            .Step = 1
            .Visible = True
            While i < Me.LISTBOX.Items.Count
                Me.ToolStripStatusLabel2.Text = "downloading " & LISTBOX.Items.Item(i)
                .PerformStep()
                ' The loop runs on the UI thread, so the form is only repainted when Refresh is
                ' called before each blocking download.
                Me.Refresh()

                Try
                    My.Computer.Network.DownloadFile(LISTBOX.Items.Item(i), IO.Path.Combine(My.Application.Info.DirectoryPath, "current.zip"))
                    Me.ToolStripStatusLabel2.Text = "extracting " & LISTBOX.Items.Item(i)
                    .PerformStep()
                    Me.Refresh()
                    ExtractArchive(IO.Path.Combine(My.Application.Info.DirectoryPath, "current.zip"), My.Settings.theWoWaddonpath)
                    ' i advances only after a successful extraction, so the finished message
                    ' reports the number of add-ons actually updated.
                    i += 1
                Catch ex As Exception
                    ' A failed download or extraction stops the run and says so.
                    Me.ToolStripStatusLabel2.Text = "failed updating " & LISTBOX.Items.Item(i) & ": " & ex.Message
                    Cursor.Current = Cursors.Default
                    Exit Sub
                Finally
                    ' The shared temp archive is removed after each add-on, also after a failure, so
                    ' the next download starts without it.
                    IO.File.Delete(IO.Path.Combine(My.Application.Info.DirectoryPath, "current.zip"))
                End Try
            End While
        End With
        Me.ToolStripStatusLabel2.Text = "finished updating " & i & " addons"
        Me.Refresh()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BTNdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNdelete.Click
        If Not Me.LISTBOX.SelectedIndex < 0 Then
            Dim i As Integer
            Me.LISTBOX.Items.RemoveAt(Me.LISTBOX.SelectedIndex)
            ' The file is rebuilt from the list box rather than edited line by line, so the
            ' removed URL is dropped and the order of the rest is kept.
            IO.File.Delete("addonlist.txt")
            Dim f As New System.IO.StreamWriter("addonlist.txt")
            For i = 0 To Me.LISTBOX.Items.Count - 1 Step 1
                f.WriteLine(Me.LISTBOX.Items.Item(i))
            Next
            f.Close()
            f.Dispose()
        End If
    End Sub

    Public Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim outputStream As System.IO.FileStream
        Dim theEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry
        Dim inputStream As ICSharpCode.SharpZipLib.Zip.ZipInputStream

        ' The zip file is opened before the Try, so a file that cannot be opened raises its error
        ' straight to the caller.
        inputStream = New ICSharpCode.SharpZipLib.Zip.ZipInputStream(New System.IO.FileStream(zipFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read))

        Try
            theEntry = inputStream.GetNextEntry

            System.IO.Directory.CreateDirectory(ExtractDir)

            Do While Not theEntry Is Nothing
                ' Each entry is joined to ExtractDir with a backslash, and an entry is skipped
                ' when the resolved path falls outside that folder.
                If Not IsInsideFolder(ExtractDir, ExtractDir & "\" & theEntry.Name) Then
                    ' entries that would land outside the target folder are skipped
                ElseIf theEntry.IsDirectory Then
                    System.IO.Directory.CreateDirectory(ExtractDir & "\" & theEntry.Name)
                Else
                    If Not System.IO.Directory.Exists(ExtractDir & "\" & System.IO.Path.GetDirectoryName(theEntry.Name)) Then
                        System.IO.Directory.CreateDirectory(ExtractDir & "\" & System.IO.Path.GetDirectoryName(theEntry.Name))
                    End If

                    outputStream = New System.IO.FileStream(ExtractDir & "\" & theEntry.Name, System.IO.FileMode.Create, System.IO.FileAccess.Write)


                    Dim size As Integer
                    ' The buffer has 4097 elements, but each read asks for at most 4096 bytes.
                    Dim data(4096) As Byte
                    size = inputStream.Read(data, 0, 4096)

                    Do While size > 0
                        outputStream.Write(data, 0, size)
                        size = inputStream.Read(data, 0, 4096)
                    Loop

                    outputStream.Close()
                End If

                ' A read error on the next entry is passed on to the caller, and files already
                ' written stay in place.
                theEntry = inputStream.GetNextEntry

            Loop
        Finally
            If Not inputStream Is Nothing Then
                inputStream.Close()
            End If

            ' This close is needed only when an error happens partway through writing a file,
            ' because on the normal path each file is already closed after its copy loop.
            If Not outputStream Is Nothing Then
                outputStream.Close()
            End If
        End Try
    End Sub

    Private Function IsInsideFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        Dim sep As String = System.IO.Path.DirectorySeparatorChar.ToString()
        Try
            Dim root As String = System.IO.Path.GetFullPath(baseDir)
            If Not root.EndsWith(sep) Then
                root &= sep
            End If
            Dim full As String = System.IO.Path.GetFullPath(target)
            ' Adding the separator to the target lets the folder itself count as inside, while a
            ' sibling folder does not. For example, with root C:\AddOns\, the target C:\AddOnsX
            ' becomes C:\AddOnsX\, which does not match. The comparison ignores case.
            Return (full & sep).StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any path that GetFullPath rejects is treated as outside the folder.
            Return False
        End Try
    End Function
End Class
