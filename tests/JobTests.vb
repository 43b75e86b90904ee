Imports System.IO

Public Class JobTests
    ''' <summary>
    ''' Uses a throwaway form only to reach its jobsfolder, connectionsfolder and wrapper, writes a
    ''' connection for anna and the "Invoices" job's settings with location
    ''' "Finance/&lt;Customer&gt;/", and returns the connection folder for comparison with the
    ''' selected node's Tag.
    ''' </summary>
    Private Shared Function SavedJob(job As String) As String
        Dim first As Form1 = StartProgram()
        Dim connection As String = SaveConnection(first, "anna", "anna1")
        SaveJob(first, job, connection, "Finance/<Customer>/")
        first.Close()
        Return connection
    End Function

    ''' <summary>
    ''' The expected values come from the files SaveJob writes: "Invoice" is the first line of
    ''' customproperty.txt and "Finance" its third, and loading all four files turns every settings
    ''' button green.
    ''' </summary>
    Private Shared Sub AssertSettingsOnTheMenu(form As Form1, connection As String)
        For Each button As ToolStripButton In {form.connectionb, form.locationb, form.custompropertyb, form.othersetb}
            Assert.Equal(Drawing.Color.PaleGreen, button.BackColor)
            Assert.True(button.Enabled)
        Next
        Assert.Equal(connection, form.conlist.SelectedNode.Tag)
        Assert.Equal("Finance", form.cpdomain.Tag)
        Assert.Equal("Invoice", form.custompropertyb.ToolTipText)
    End Sub

    <Fact>
    Public Sub StartWithACommandFile()
        OnUiThread(
            Sub()
                Dim connection As String = SavedJob("Invoices")
                Dim form As Form1 = StartProgram(Capture(NewFolder()))
                ' The command file supplies the job, batch and file count, so the job list is
                ' hidden.
                Assert.Equal({"Invoices", "Batch001", "4"}, {form.jobname.Text, form.batchname.Text, form.filecount.Text})
                Assert.False(form.joblist.Visible)
                ' Start-up writes the job's fields.txt: pagecount followed by the batch's fields
                ' in this order.
                Assert.Equal({"pagecount", "Customer", "InvoiceNo", "InvoiceDate"}, File.ReadAllLines(GetField(form, "jobsfolder") & "Invoices/fields.txt"))
                AssertSettingsOnTheMenu(form, connection)
                ' Running is offered here, with a batch, but not after a job is chosen by hand.
                Assert.True(form.runbatchb.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartWithoutOneAndChooseAJob()
        OnUiThread(
            Sub()
                Dim connection As String = SavedJob("Invoices")
                Dim form As Form1 = StartProgram()
                ' A job folder with no settings files, listed only after the restart that follows.
                Directory.CreateDirectory(GetField(form, "jobsfolder") & "Unset")
                form.Close()
                form = StartProgram()
                Assert.False(form.jobname.Visible Or form.batchname.Visible Or form.filecount.Visible)
                Assert.False(form.connectionb.Enabled)
                ' The menu's order isn't asserted, so the items are sorted by text.
                Dim jobs As ToolStripItem() = form.joblist.DropDownItems.Cast(Of ToolStripItem).OrderBy(Function(i) i.Text).ToArray()
                Assert.Equal({"Invoices", "Unset"}, jobs.Select(Function(i) i.Text))
                jobs(0).PerformClick()
                ' Choosing a job loads its settings in the background, so the checks must wait for
                ' loadpsettings.
                WaitFor(Function() Not form.loadpsettings.IsBusy)
                Assert.Equal("Invoices", form.joblist.Text)
                AssertSettingsOnTheMenu(form, connection)
                Assert.False(form.runbatchb.Enabled)

                ' Switching to the empty job moves the check mark and turns its unsaved settings
                ' MistyRose; the location stays locked because no connection is set.
                jobs(1).PerformClick()
                WaitFor(Function() Not form.loadpsettings.IsBusy)
                Assert.False(CType(jobs(0), ToolStripMenuItem).Checked)
                Assert.True(CType(jobs(1), ToolStripMenuItem).Checked)
                Assert.Equal(Drawing.Color.MistyRose, form.connectionb.BackColor)
                Assert.Equal(Drawing.Color.MistyRose, form.othersetb.BackColor)
                Assert.True(form.connectionb.Enabled)
                Assert.False(form.locationb.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ACommandFileThatDoesNotExistShowsTheJobList()
        OnUiThread(
            Sub()
                SavedJob("Invoices")
                ' A command file that doesn't exist is treated like none at all: the one saved job
                ' is listed and running is not offered.
                Dim form As Form1 = StartProgram(Path.Combine(NewFolder(), "missing.cmd"))
                Assert.False(form.jobname.Visible)
                Assert.Equal(1, form.joblist.DropDownItems.Count)
                Assert.False(form.runbatchb.Enabled)
            End Sub)
    End Sub
End Class
