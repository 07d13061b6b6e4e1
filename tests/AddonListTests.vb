<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The three list jobs through Form1, shown as the program shows it, clicking its real buttons.
Public Class AddonListTests

    ''' <summary>
    ''' Writes the given lines to addonlist.txt in the working directory, then creates and shows
    ''' Form1. The list is only checked after Show. Every test shares this one relative file, and
    ''' the assembly attribute turns off parallel test runs.
    ''' </summary>
    Private Shared Function OpenForm(ByVal ParamArray lines() As String) As Form1
        IO.File.WriteAllLines("addonlist.txt", lines)
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartListsEveryLineOfTheFile()
        Using form = OpenForm("http://a/1.zip", "http://b/2.zip")
            Assert.Equal({"http://a/1.zip", "http://b/2.zip"}, form.LISTBOX.Items.Cast(Of String)())
            Assert.Equal("stop updating the selected item", form.ToolTip1.GetToolTip(form.BTNdelete))
        End Using
    End Sub

    <Fact>
    Public Sub StartCreatesAMissingListEmpty()
        ' File.Delete does not throw when the file is already absent. So this test always starts
        ' without a list and checks that the form creates an empty one instead of failing.
        IO.File.Delete("addonlist.txt")
        Using form As New Form1
            form.Show()
            Assert.Empty(form.LISTBOX.Items)
            Assert.Equal("", IO.File.ReadAllText("addonlist.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub AddUrlAppendsALineAndEmptiesTheBox()
        Using form = OpenForm("http://a/1.zip")
            form.TXTnewurl.Text = "http://b/2.zip"
            form.BTNaddnew.PerformClick()
            Assert.Equal({"http://a/1.zip", "http://b/2.zip"}, form.LISTBOX.Items.Cast(Of String)())
            Assert.Equal({"http://a/1.zip", "http://b/2.zip"}, IO.File.ReadAllLines("addonlist.txt"))
            ' After a successful add, the text box must be cleared.
            Assert.Equal("", form.TXTnewurl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedUrlAndRewritesTheFileInOrder()
        Using form = OpenForm("http://a/1.zip", "http://b/2.zip", "http://c/3.zip")
            ' Index 1 is the middle URL. The list and the file must keep the first and third URLs
            ' in their original order.
            form.LISTBOX.SelectedIndex = 1
            form.BTNdelete.PerformClick()
            Assert.Equal({"http://a/1.zip", "http://c/3.zip"}, form.LISTBOX.Items.Cast(Of String)())
            Assert.Equal({"http://a/1.zip", "http://c/3.zip"}, IO.File.ReadAllLines("addonlist.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteWithNothingSelectedChangesNothing()
        Using form = OpenForm("http://a/1.zip", "http://b/2.zip")
            ' SelectedIndex -1 clears the selection. The click must then leave both the list and
            ' the file untouched.
            form.LISTBOX.SelectedIndex = -1
            form.BTNdelete.PerformClick()
            Assert.Equal(2, form.LISTBOX.Items.Count)
            Assert.Equal({"http://a/1.zip", "http://b/2.zip"}, IO.File.ReadAllLines("addonlist.txt"))
        End Using
    End Sub
End Class
