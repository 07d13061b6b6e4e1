' Update All through Form1 with zips that the test makes and hands over as file:// URLs.
Public Class UpdateAllTests

    ''' <summary>
    ''' Each test gets its own instance of this class, because xUnit creates a new instance per
    ''' test. Each instance has a fresh folder under the temp path, named with a dashless GUID ("N"
    ''' format). That keeps one test's zips and extracted addons apart from another's.
    ''' </summary>
    Private ReadOnly work As String = IO.Path.Combine(IO.Path.GetTempPath(), "addonupdater-test-" & Guid.NewGuid().ToString("N"))

    ' Writes a zip of name/content pairs and gives back its URL.
    Private Function MakeZip(ByVal name As String, ByVal ParamArray entries() As String) As String
        ' Creates the work folder on demand, since MakeZip is often the first thing to touch it.
        IO.Directory.CreateDirectory(work)
        Dim path As String = IO.Path.Combine(work, name)
        Using zip As New ZipOutputStream(IO.File.Create(path))
            ' entries alternates name and content, so the loop steps by 2. For example,
            ' ("Alpha/Alpha.lua", "print(""alpha"")") becomes one entry. Callers must pass an even
            ' count.
            For i As Integer = 0 To entries.Length - 1 Step 2
                zip.PutNextEntry(New ZipEntry(entries(i)))
                Dim data As Byte() = Text.Encoding.UTF8.GetBytes(entries(i + 1))
                zip.Write(data, 0, data.Length)
            Next
        End Using
        Return New Uri(path).AbsoluteUri
    End Function

    <Fact>
    Public Sub UpdateAllExtractsEveryAddonAndLeavesExactlyTheNewBytes()
        Dim addons As String = IO.Path.Combine(work, "AddOns")
        ' Points the addon folder setting at this test's folder before Form1 is created, so
        ' extraction lands under work.
        Global.WoWAddonUpdater.My.MySettings.Default("theWoWaddonpath") = addons
        Dim alpha As String = MakeZip("alpha.zip", "Alpha/Alpha.lua", "print(""alpha"")")
        IO.File.WriteAllLines("addonlist.txt", {alpha, MakeZip("beta.zip", "Beta/libs/Lib.lua", "lib")})
        Using form As New Form1
            form.Show()
            form.BTNupdate.PerformClick()
            ' Two list lines give the count 2 in the status text.
            Assert.Equal("finished updating 2 addons", form.ToolStripStatusLabel2.Text)
            Assert.Equal("print(""alpha"")", IO.File.ReadAllText(IO.Path.Combine(addons, "Alpha", "Alpha.lua")))
            Assert.Equal("lib", IO.File.ReadAllText(IO.Path.Combine(addons, "Beta", "libs", "Lib.lua")))

            ' Rewrites the same zip with new content and clicks again. This checks that a second
            ' run replaces the old file, leaving only the new bytes.
            MakeZip("alpha.zip", "Alpha/Alpha.lua", "-- v2")
            form.BTNupdate.PerformClick()
            Assert.Equal("-- v2", IO.File.ReadAllText(IO.Path.Combine(addons, "Alpha", "Alpha.lua")))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateAllStopsAtAFileThatIsNoZipAndTheNextRunStartsClean()
        Global.WoWAddonUpdater.My.MySettings.Default("theWoWaddonpath") = IO.Path.Combine(work, "AddOns")
        IO.Directory.CreateDirectory(work)
        ' HTML saved under a .zip name stands in for an error page. The update must report failure
        ' and name this URL.
        IO.File.WriteAllText(IO.Path.Combine(work, "page.zip"), "<html>not found</html>")
        Dim page As String = New Uri(IO.Path.Combine(work, "page.zip")).AbsoluteUri
        IO.File.WriteAllLines("addonlist.txt", {page})
        Using form As New Form1
            form.Show()
            form.BTNupdate.PerformClick()
            Assert.StartsWith("failed updating " & page, form.ToolStripStatusLabel2.Text)

            ' On the second run, a valid zip sits at the same URL. It must succeed with count 1,
            ' showing that the failed run left nothing behind.
            MakeZip("page.zip", "Alpha/Alpha.lua", "alpha")
            form.BTNupdate.PerformClick()
            Assert.Equal("finished updating 1 addons", form.ToolStripStatusLabel2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateAllWithAnEmptyListAsksForAddons()
        IO.File.WriteAllText("addonlist.txt", "")
        Using form As New Form1
            form.Show()
            form.BTNupdate.PerformClick()
            Assert.Equal("add some addons!", form.ToolStripStatusLabel2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractArchiveSkipsEntriesOutsideTheFolder()
        Dim target As String = IO.Path.Combine(work, "AddOns")
        ' The first entry's name climbs out of the target with "..". ExtractArchive must skip it
        ' but still write the normal Gamma entry.
        MakeZip("evil.zip", "../outside.txt", "evil", "Gamma/Gamma.lua", "gamma")
        Using form As New Form1
            form.ExtractArchive(IO.Path.Combine(work, "evil.zip"), target)
        End Using
        ' The escaping entry would land in work, one level above AddOns.
        Assert.False(IO.File.Exists(IO.Path.Combine(work, "outside.txt")))
        Assert.Equal("gamma", IO.File.ReadAllText(IO.Path.Combine(target, "Gamma", "Gamma.lua")))
    End Sub
End Class
