Imports System.IO

Public Class SettingsScreensTests
    ''' <summary>Starts with a batch of the job and connects as the user on the connection screen.</summary>
    Private Shared Function StartAs(user As String, password As String) As Form1
        ' Each call captures a new batch, so every form has the "Invoices" job; the result of the
        ' connection test isn't checked here.
        Dim form As Form1 = StartProgram(Capture(NewFolder()))
        form.connectionb.PerformClick()
        form.addconnection.PerformClick()
        form.irurl.Text = ServerUrl
        form.uname.Text = user
        form.upass.Text = password
        form.connectb.PerformClick()
        Return form
    End Function

    Private Shared Sub OpenLocation(form As Form1)
        ' Libraries load in the background, so the tests wait for getlibraries before reading
        ' libraryfolders.
        form.locationb.PerformClick()
        WaitFor(Function() Not form.getlibraries.IsBusy)
    End Sub

    Private Shared Sub OpenCustomProperty(form As Form1)
        form.custompropertyb.PerformClick()
        ' Same wait for the custom-property screen's background load in loadcpp.
        WaitFor(Function() Not form.loadcpp.IsBusy)
    End Sub

    Private Shared Function JobFile(form As Form1, name As String) As String()
        Return File.ReadAllLines(GetField(form, "jobsfolder") & "Invoices/" & name)
    End Function

    <Fact>
    Public Sub LibrariesAsEachUserMaySeeThem()
        OnUiThread(
            Sub()
                ' Each tuple holds a user's credentials and the expected library names, joined by
                ' spaces in sorted order; carl sees none, so a single "No Libraries Found" node
                ' shows.
                For Each seen In {({"sysadmin", "admin"}, "Finance HR"), ({"anna", "anna1"}, "Finance"), ({"ben", "ben1"}, "Finance"), ({"carl", "carl1"}, "No Libraries Found")}
                    Dim form As Form1 = StartAs(seen.Item1(0), seen.Item1(1))
                    OpenLocation(form)
                    Assert.Equal(seen.Item2, String.Join(" ", form.libraryfolders.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t)))
                    Assert.True(form.locationpanel.Visible)
                    ' Closed before the next user, so only one main form is open at a time.
                    form.Close()
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub LocationFromFoldersFieldsAndATypedPath()
        OnUiThread(
            Sub()
                ' A server-side subfolder made before start-up, so the Finance library has a
                ' "2021" child.
                Directory.CreateDirectory(Path.Combine(ServerFolder, "Finance", "2021"))
                Dim form As Form1 = StartAs("anna", "anna1")
                OpenLocation(form)
                ' The available fields are the batch's fields, in the same order as fields.txt.
                Assert.Equal({"pagecount", "Customer", "InvoiceNo", "InvoiceDate"}, form.availablefields.Items.Cast(Of String))
                form.libraryfolders.SelectedNode = form.libraryfolders.Nodes(0)
                Dim year As TreeNode = form.libraryfolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "2021")
                ' Tags hold server paths joined with "/".
                Assert.Equal("Finance/2021", year.Tag)
                form.libraryfolders.SelectedNode = year
                form.availablefields.SelectedItem = "Customer"
                ' Adding a field appends "<Field>/" to the selected folder's path and writes
                ' location.txt right away: "Finance/2021" plus Customer gives
                ' "Finance/2021/<Customer>/".
                form.autoadd.PerformClick()
                Assert.Equal("Finance/2021/<Customer>/", form.samplepath.Text)
                Assert.Equal("Finance/2021/<Customer>/", JobFile(form, "location.txt")(0))
                Assert.Equal(Drawing.Color.PaleGreen, form.locationb.BackColor)
                form.pathfields.SelectedItem = "Customer"
                ' Removing the field drops its segment from the path and returns it to the
                ' available list.
                form.autodel.PerformClick()
                Assert.Equal("Finance/2021/", JobFile(form, "location.txt")(0))
                Assert.Contains("Customer", form.availablefields.Items.Cast(Of String))

                ' A typed path is saved as typed; a date field carries its format after the ¬
                ' inside the brackets.
                form.samplepath.Text = "Finance/<InvoiceDate¬YYYY>/<Customer>/"
                Assert.Equal("Finance/<InvoiceDate¬YYYY>/<Customer>/", JobFile(form, "location.txt")(0))
                OpenLocation(form)
                ' Reopening the screen parses the saved path back into its fields, keeping each
                ' format suffix with its field.
                Assert.Equal({"InvoiceDate¬YYYY", "Customer"}, form.pathfields.Items.Cast(Of String))
                ' Clearing the path deletes location.txt rather than saving an empty line.
                form.samplepath.Text = ""
                Assert.False(File.Exists(GetField(form, "jobsfolder") & "Invoices/location.txt"))
                Assert.Equal(Drawing.Color.MistyRose, form.locationb.BackColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub CustomPropertyMapping()
        OnUiThread(
            Sub()
                Dim form As Form1 = StartAs("anna", "anna1")
                ' Typing the path saves a location for the job before the custom-property screen
                ' opens.
                form.samplepath.Text = "Finance/<Customer>/"
                OpenCustomProperty(form)
                Assert.Equal("Finance", form.cpdomain.Text)
                Assert.Equal({"Invoice"}, form.cpselec.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                ' The server's property set lists four properties, each shown "- NA" until mapped;
                ' windows_user is offered after the batch's fields.
                Assert.Equal({"Invoice Number - NA", "Invoice Date - NA", "Customer - NA", "Scanned By - NA"}, form.cpfields.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                Assert.Equal("windows_user", form.cpflist.Items(form.cpflist.Items.Count - 1))
                form.cpfields.SelectedNode = form.cpfields.Nodes(0)
                form.cpflist.SelectedItem = "InvoiceNo"
                ' Assigning becomes possible once both a property node and a field are selected.
                Assert.True(form.assignfield.Enabled)
                form.assignfield.PerformClick()
                Assert.Equal("Invoice Number - InvoiceNo", form.cpfields.Nodes(0).Text)
                Dim saved As String() = JobFile(form, "customproperty.txt")
                Assert.Equal({"Invoice", "Finance", "INVOICE"}, {saved(0), saved(2), saved(3)})
                ' Mapping entries are separated by ¬, each holding a server property's
                ' description, then ^ and the batch field; an unmapped property is written as
                ' NO100NO.
                Assert.StartsWith("INVNO%NUMBER%true%10^InvoiceNo¬INVDATE%DATE%false%8^NO100NO¬", saved(1))
                Assert.Equal(Drawing.Color.PaleGreen, form.custompropertyb.BackColor)

                OpenCustomProperty(form)
                Assert.Equal("Invoice Number - InvoiceNo", form.cpfields.Nodes(0).Text)
                ' Reopening reads the mapping back, and unmapped properties stay "- NA".
                Assert.Equal("Customer - NA", form.cpfields.Nodes(2).Text)

                ' A saved file that holds only the property set's name lists its fields unmapped.
                File.WriteAllLines(GetField(form, "jobsfolder") & "Invoices/customproperty.txt", {"Invoice"})
                form.Close()
                ' After restart the job's connection is preselected, so the custom-property screen
                ' can load from the server.
                form = StartProgram(Capture(NewFolder()))
                Assert.NotNull(form.conlist.SelectedNode)
                OpenCustomProperty(form)
                Assert.Equal("Invoice Number - NA", form.cpfields.Nodes(0).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OtherSettingsSavedAndLoaded()
        OnUiThread(
            Sub()
                Dim logs As String = NewFolder()
                Dim form As Form1 = StartAs("anna", "anna1")
                form.othersetb.PerformClick()
                ' Deleting the files is the default mode.
                Assert.True(form.deletefiles.Checked)
                ' Choosing move mode shows the panel for the move location.
                form.movefiles.Checked = True
                Assert.True(form.movepanel.Visible)
                ' Each of the four saves below is refused with a message box, which the UI loop's
                ' timer reads into Messages and closes; the messages are compared in order, and
                ' nothing is written.
                form.savelocation.Text = ""
                form.loglocation.Text = logs
                form.savesettings.PerformClick()
                form.savelocation.Text = "/no/such/folder"
                form.savesettings.PerformClick()
                form.savelocation.Text = NewFolder()
                form.loglocation.Text = ""
                form.savesettings.PerformClick()
                form.loglocation.Text = "/no/such/folder"
                form.savesettings.PerformClick()
                Assert.Equal({"Please select/add a location to move the file(s) to.",
                              "Invalid Folder as a location to move the file(s) to. Please change/select another.",
                              "Please select/add a location for the log files.",
                              "Invalid Folder as a location for the log files. Please change/select another."}, Messages)
                Assert.False(File.Exists(GetField(form, "jobsfolder") & "Invoices/other.txt"))

                form.loglocation.Text = logs
                form.saveindex.Checked = True
                form.autoprocess.Checked = True
                form.hideprocess.Checked = True
                form.savesettings.PerformClick()
                ' other.txt holds eight lines in the order these values show, here with move mode
                ' on and delete off.
                Assert.Equal({"True", form.savelocation.Text, "True", "True", "False", logs, "True", "True"}, JobFile(form, "other.txt"))
                Assert.Equal(Drawing.Color.PaleGreen, form.othersetb.BackColor)
                ' Turning auto-processing off also clears hiding the window.
                form.autoprocess.Checked = False
                Assert.False(form.hideprocess.Checked)
                form.deletefiles.Checked = True
                ' Reopening the screen reloads other.txt, dropping the unsaved changes made just
                ' above.
                form.othersetb.PerformClick()
                Assert.True(form.movefiles.Checked And form.keeppath.Checked And form.saveindex.Checked And form.hideprocess.Checked)

                form.deletefiles.Checked = True
                Assert.False(form.movepanel.Visible)
                form.savesettings.PerformClick()
                ' In delete mode the move location is saved as " " and the flags before delete are
                ' saved False, while the log folder and the last two flags keep their values.
                Assert.Equal({"False", " ", "False", "False", "True", logs, "True", "True"}, JobFile(form, "other.txt"))
            End Sub)
    End Sub
End Class
