Imports System.IO

Public Class UploadTests
    Private Shared Function Library() As String
        ' A new folder name under Finance for each call, so uploads from other tests to the shared
        ' server folder never meet.
        Return "Finance/" & Guid.NewGuid().ToString("N")
    End Function

    ''' <summary>Sets up the job with a connection as anna and the given settings; returns the batch's command file.</summary>
    Private Shared Function PrepareJob(location As String, other As String, Optional mapping As String = Nothing) As String
        Dim first As Form1 = StartProgram()
        ' Without a mapping, SaveJob's default is used, which maps SCANNEDBY to windows_user.
        If mapping Is Nothing Then
            SaveJob(first, "Invoices", SaveConnection(first, "anna", "anna1"), location, other)
        Else
            SaveJob(first, "Invoices", SaveConnection(first, "anna", "anna1"), location, other, mapping)
        End If
        first.Close()
        ' The batch is captured after the job is saved; the command file is returned.
        Return Capture(NewFolder())
    End Function

    Private Shared Function RunBatch(command As String) As Form1
        Dim form As Form1 = StartProgram(command)
        form.runbatchb.PerformClick()
        ' Uploading runs in the background worker upfile, so results are read only after it
        ' finishes.
        WaitFor(Function() Not form.upfile.IsBusy)
        Return form
    End Function

    Private Shared Function OnServer(serverPath As String) As String
        Return Path.Combine(ServerFolder, serverPath)
    End Function

    Private Shared Function Statuses(list As ListBox) As String()
        ' The lists hold lines besides statuses, so only "Status: " lines are compared.
        Return list.Items.Cast(Of String).Where(Function(i) i.StartsWith("Status: ")).ToArray()
    End Function

    Private Shared Sub EditIndex(command As String, edit As Action(Of XElement))
        ' The command file's third line is the index file's path; it's edited in place before the
        ' program reads the batch.
        Dim index As String = File.ReadAllLines(command)(2)
        Dim batch As XElement = XElement.Load(index)
        edit(batch)
        batch.Save(index)
    End Sub

    <Fact>
    Public Sub UploadTheBatch()
        OnUiThread(
            Sub()
                Dim logs As String = NewFolder()
                Dim folder As String = Library()
                Dim command As String = PrepareJob(folder & "/<Customer>/<InvoiceDate¬YYYY>/", "False| |False|False|True|" & logs & "|False|False")
                Dim batch As String = Path.GetDirectoryName(command)
                ' The originals are read first because delete mode removes uploaded files from the
                ' batch folder.
                Dim originals = {"invoice1.pdf", "invoice2.pdf"}.Select(Function(f) File.ReadAllBytes(Path.Combine(batch, f))).ToArray()
                Dim form As Form1
                ' invoice2, over 2 MiB, is read meanwhile by another program.
                Using reader As New FileStream(Path.Combine(batch, "invoice2.pdf"), FileMode.Open, FileAccess.Read, FileShare.Read)
                    ' The upload must succeed while another reader holds invoice2 open with
                    ' FileShare.Read.
                    form = RunBatch(command)
                End Using

                ' Two of the four documents upload; the others fail the checks shown in the error
                ' list.
                Assert.Equal({"Status: Upload Complete and Custom Property Saved", "Status: Upload Complete and Custom Property Saved"}, Statuses(form.successlist))
                Assert.Equal(originals(0), File.ReadAllBytes(OnServer(folder & "/Acme Ltd/2021/invoice1.pdf")))
                Assert.Equal(originals(1), File.ReadAllBytes(OnServer(folder & "/Bolt and Co/2021/invoice2.pdf")))
                Dim row As XElement = XElement.Load(OnServer(folder & "/Acme Ltd/2021/invoice1.pdf.properties.xml")).Descendants("propertyrow").Single()
                ' The date is stored as "2021-03-15 00:00:00", and windows_user becomes the
                ' current Environment.UserName.
                Assert.Equal({"1001", "Acme Ltd", "2021-03-15 00:00:00", Environment.UserName}, {"INVNO", "CUSTOMER", "INVDATE", "SCANNEDBY"}.Select(Function(a) row.Attribute(a).Value))

                ' "10O3" holds a letter O, so the number check fails; an empty Customer fails as
                ' required, and neither file reaches the server.
                Assert.Equal({"Status: **** InvoiceNo: 10O3  - only numbers allowed.  /// FILE NOT UPLOADED *******************",
                              "Status: **** Customer:   - Required Field.  /// FILE NOT UPLOADED *******************"}, Statuses(form.errorlist))
                Assert.False(File.Exists(OnServer(folder & "/Acme Ltd/2021/invoice3.pdf")))
                Assert.False(File.Exists(OnServer(folder & "/2022/invoice4.pdf")))

                Dim logFiles As String() = Directory.GetFiles(logs).OrderBy(Function(f) f).ToArray()
                ' Sorted by name, the error log comes before the batch's log, whose lines equal
                ' the success list.
                Assert.Equal(2, logFiles.Length)
                Assert.EndsWith("_error.txt", logFiles(0))
                Assert.StartsWith(Path.Combine(logs, "Invoices_Batch001_"), logFiles(1))
                Assert.Equal(form.successlist.Items.Cast(Of String), File.ReadAllLines(logFiles(1)))
                ' Only the two refused documents are left in the batch folder.
                Assert.Equal({"invoice3.pdf", "invoice4.pdf"}, Directory.GetFiles(batch).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
                Assert.False(form.menustrip.Visible)

                ' A saved mapping file that holds only the property set's name: the row is refused.
                command = PrepareJob(folder & "/", "False| |False|False|True|" & NewFolder() & "|False|False")
                ' Overwrites the job written by PrepareJob; the same jobsfolder serves both forms
                ' in this test, and every row is refused with the one status.
                File.WriteAllLines(GetField(form, "jobsfolder") & "Invoices/customproperty.txt", {"Invoice"})
                form = RunBatch(command)
                Assert.Equal("Status: CP: Property set not found:  /// FILE NOT UPLOADED *******************", Statuses(form.errorlist).Distinct().Single())
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveModeKeepsThePathAndSavesTheIndex()
        OnUiThread(
            Sub()
                Dim saved As String = NewFolder()
                Dim folder As String = Library()
                ' Customer is required on the server but not in this saved mapping.
                Dim command As String = PrepareJob(folder & "/<Customer>/", "True|" & saved & "|True|True|False|" & NewFolder() & "|False|False",
                                                   "INVNO%NUMBER%true%10^InvoiceNo¬CUSTOMER%CHAR%false%20^Customer¬")
                ' Move mode with the path kept and the index saved; the job folder is passed in
                ' "saved".
                Dim form As Form1 = RunBatch(command)
                ' Keeping the path recreates the library path and the customer folder under the
                ' move location.
                Dim moved As String = Path.Combine(saved, folder, "Acme Ltd")
                Assert.True(File.Exists(Path.Combine(moved, "invoice1.pdf")))
                ' The index is saved beside the moved document, named with a "~" prefix, as irdoc
                ' XML.
                Assert.StartsWith("<irdoc description=""JalreZo Document"" updateinstructions=""""><Propertysets><propertyset Name=""INVOICE""><propertyrow INVNO=""1001""", File.ReadAllText(Path.Combine(moved, "~invoice1.pdf")))
                ' The command file stays in the batch folder, while the uploaded document is moved
                ' out of it.
                Assert.True(File.Exists(command))
                Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(command), "invoice1.pdf")))
                ' The server refuses invoice4's row, so the document is deleted again.
                Assert.Equal("Status: CP: Required field missing: CUSTOMER /// FILE NOT UPLOADED *******************", Statuses(form.errorlist)(1))
                ' With an empty Customer, the location collapses to the library root, where the
                ' document is checked.
                Assert.False(File.Exists(OnServer(folder & "/invoice4.pdf")))
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoProcessFromACommandFile()
        OnUiThread(
            Sub()
                ' With errors the hidden window comes back, to show the error list.
                Dim form As Form1 = StartProgram(PrepareJob(Library() & "/<Customer>/", "False| |False|False|True|" & NewFolder() & "|True|True"))
                ' Auto-processing with hiding starts the upload at once, with the window hidden.
                Assert.False(form.Visible)
                ' Under Mono a recreated handle leaves the child windows garbled.
                Dim handle As IntPtr = form.Handle
                WaitFor(Function() Not form.upfile.IsBusy)
                ' Errors bring the window back and onto the taskbar.
                Assert.True(form.Visible And form.ShowInTaskbar)
                Assert.Equal(handle, form.Handle)
                Assert.Equal(2, Statuses(form.errorlist).Length)

                ' Without errors it closes.
                Dim command As String = PrepareJob(Library() & "/<Customer>/", "False| |False|False|True|" & NewFolder() & "|True|True")
                ' Removing the index's elements from the third on leaves only the two valid
                ' documents, so the run ends without errors and the form disposes itself.
                EditIndex(command, Sub(batch) batch.Elements().Skip(2).Remove())
                form = StartProgram(command)
                WaitFor(Function() form.IsDisposed)

                ' Without hide it runs in sight and stays.
                form = StartProgram(PrepareJob(Library() & "/<Customer>/", "False| |False|False|True|" & NewFolder() & "|True|False"))
                ' Auto-processing without hiding shows the window from the start, and it stays
                ' open after a clean run.
                Assert.True(form.Visible)
                WaitFor(Function() Not form.upfile.IsBusy)
                Assert.Equal(2, Statuses(form.successlist).Length)
                Assert.False(form.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub TemplateDateModesTypeChecksAndTheXRule()
        OnUiThread(
            Sub()
                Dim folder As String = Library()
                ' Four date parts of InvoiceDate: for 2021-03-15, YYYY, MM, NN and DD give 2021,
                ' 03, March and 15.
                Dim command As String = PrepareJob(folder & "/<InvoiceDate¬YYYY>/<InvoiceDate¬MM>/<InvoiceDate¬NN>/<InvoiceDate¬DD>/", "False| |False|False|True|" & NewFolder() & "|False|False",
                                                   "INVNO%NUMBER%TRUE%10^InvoiceNo¬CUSTOMER%CHAR%TRUE%20^Customer¬INVDATE%DATE%FALSE%8^InvoiceDate¬SCANNEDBY%CHAR%FALSE%40^Scanner¬")
                ' xfield.txt holds the location used when a document is routed by the X rule;
                ' YYYY_MM_DD in it is filled with today's date.
                File.WriteAllLines(GetField(StartProgram(), "jobsfolder") & "Invoices/xfield.txt", {folder & "/Unsorted_YYYY_MM_DD/"})
                ' invoice2 becomes an exact multiple of the chunk size the server grants (300000).
                Dim batch As String = Path.GetDirectoryName(command)
                ' 2400000 bytes is eight chunks of 300000; cycling the values through 251 makes a
                ' dropped or repeated chunk change the content.
                Dim exact As Byte() = Enumerable.Range(0, 2400000).Select(Function(i) CByte(i Mod 251)).ToArray()
                File.WriteAllBytes(Path.Combine(batch, "invoice2.pdf"), exact)
                EditIndex(command,
                    Sub(index)
                        Dim files As XElement() = index.Elements().ToArray()
                        ' An X in the Scanner field sends invoice2 to the xfield location and
                        ' leaves SCANNEDBY empty.
                        files(1).SetAttributeValue("Scanner", "X")
                        files(2).SetAttributeValue("InvoiceNo", "1003")
                        ' InvoiceNo is made valid, so only the impossible date 31/02/2021 refuses
                        ' invoice3.
                        files(2).SetAttributeValue("InvoiceDate", "31/02/2021")
                        ' 46 characters against the mapping's limit of 20.
                        files(3).SetAttributeValue("Customer", "A customer name of more than twenty characters")
                    End Sub)
                Dim form As Form1 = RunBatch(command)
                Assert.True(File.Exists(OnServer(folder & "/2021/03/March/15/invoice1.pdf")))
                Dim unsorted As String = OnServer(folder & "/Unsorted_" & Date.Today.ToString("yyyy_MM_dd") & "/invoice2.pdf")
                Assert.Equal(exact, File.ReadAllBytes(unsorted))
                Assert.Equal("", XElement.Load(unsorted & ".properties.xml").Descendants("propertyrow").Single().Attribute("SCANNEDBY").Value)
                Assert.Equal({"Status: **** InvoiceDate: 31/02/2021  - invalid Date.  /// FILE NOT UPLOADED *******************",
                              "Status: **** Customer: A customer name of more than twenty characters  - invalid String Size. Max: 20 Chars. /// FILE NOT UPLOADED *******************"}, Statuses(form.errorlist))
            End Sub)
    End Sub
End Class
