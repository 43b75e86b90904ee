' Manages a job's custom-property field mapping and its post-upload options, and uploads the files
' listed in an XML document in the background. The mapping and settings handlers write
' customproperty.txt and other.txt in the job folder. startuploadfiles reads those files and
' location.txt into form-level fields, then starts the upfile worker, which reads those fields.
' For each file element the worker builds a destination folder from the location template, checks
' and escapes the mapped values into a propertyset XML row, uploads the file, and adds the row
' through an inforouter.srv instance. Each file ends by setting reportingprogress and reporting
' progress, and the worker waits for that flag to clear before the next file.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled first, so the same click cannot fire again while the mapping is rewritten;
    ''' checkoption at the end runs after the new state is saved.
    ''' </summary>
    Private Sub assignfield_Click(sender As Object, e As EventArgs) Handles assignfield.Click
        assignfield.Enabled = False
        Dim fieldnode As TreeNode = cpfields.SelectedNode
        Dim fieldcaption As String = returntag(fieldnode.Text, 0, "-")
        ' The display text is rebuilt from the caption part plus the chosen field, so choosing
        ' again replaces the earlier choice instead of appending to it.
        fieldnode.Text = fieldcaption & " - " & cpflist.Text

        Dim fielddefinition As String = returntag(fieldnode.Tag, 0, "^")
        ' Each node's Tag holds the property definition and the chosen index field joined by "^".
        ' The upload worker later reads the two halves at indexes 0 and 1.
        fieldnode.Tag = fielddefinition & "^" & cpflist.Text

        Dim jobfolderpath As String = jobsfolder & currentjobname & "\"
        ' The whole file is rewritten on every assignment, with four lines in order: caption, all
        ' mapping tags, cpdomain text, and cpselec.Tag. startuploadfiles relies on that line
        ' order.
        Dim mappingwriter As StreamWriter = New StreamWriter(jobfolderpath & "customproperty.txt", False)
        mappingwriter.WriteLine(cpselec.Text)

        Dim mappingline As String = ""
        For Each child As TreeNode In cpfields.Nodes
            ' Every tag is followed by "¬", so the line ends with a trailing separator. This gives
            ' an empty last entry when split, which the reader skips.
            mappingline = mappingline + child.Tag + "¬"
        Next
        mappingwriter.WriteLine(mappingline)
        mappingwriter.WriteLine(cpdomain.Text)
        mappingwriter.WriteLine(cpselec.Tag)
        mappingwriter.Close()
        currentcp = jobfolderpath & "customproperty.txt"
        custompropertyb.ToolTipText = cpselec.Text

        ' Records the cpdomain text that the mapping was saved with.
        cpdomain.Tag = cpdomain.Text

        checkoption()
    End Sub

    Private Sub clearsettings()
        ' Defaults to restore before loading: keep the folder path and save the index file both
        ' on, every other option off, and both paths empty.
        movefiles.Checked = False
        savelocation.Text = ""
        selectfolder.SelectedPath = ""
        movepanel.Visible = False
        keeppath.Checked = True
        saveindex.Checked = True
        deletefiles.Checked = False
        loglocation.Text = ""
        autoprocess.Checked = False
        hideprocess.Checked = False
    End Sub

    Private Sub loadoptions()
        ' Clearing first means the controls start from defaults even when no options file has been
        ' saved for the job.
        clearsettings()
        ' A currentother of "NO" marks a job with no saved options file. The Else branch then
        ' defaults to deleting files after upload.
        If currentother <> "NO" Then
            ' Reads the eight lines in the order savesettings writes them. Each string such as
            ' "True" is converted implicitly when it is assigned to a Checked property.
            Dim optionsreader As StreamReader = New StreamReader(currentother)
            Dim movv As String = optionsreader.ReadLine
            Dim saveloc As String = optionsreader.ReadLine
            Dim keepfp As String = optionsreader.ReadLine
            Dim saveindexr As String = optionsreader.ReadLine
            Dim deleter As String = optionsreader.ReadLine
            Dim blogloc As String = optionsreader.ReadLine
            Dim autoproc As String = optionsreader.ReadLine
            Dim hideproc As String = optionsreader.ReadLine
            optionsreader.Close()

            ' Setting these boxes can fire the CheckedChanged handlers below, which also toggle
            ' movepanel. The panel's final visibility follows whichever handler runs last.
            movefiles.Checked = movv
            savelocation.Text = saveloc
            keeppath.Checked = keepfp
            saveindex.Checked = saveindexr
            deletefiles.Checked = deleter
            loglocation.Text = blogloc
            autoprocess.Checked = autoproc
            hideprocess.Checked = hideproc

            ' Marks the options step as done, as savesettings does.
            othersetb.Tag = "OK"
        Else
            deletefiles.Checked = True
        End If

        With otherpanel
            .BringToFront()
            .Dock = DockStyle.Fill
            .Visible = True
        End With
    End Sub

    Private Sub movefiles_CheckedChanged(sender As Object, e As EventArgs) Handles movefiles.CheckedChanged
        Try
            movepanel.Visible = movefiles.Checked
        Catch ex As Exception

        End Try
    End Sub

    Private Sub folderfind_Click(sender As Object, e As EventArgs) Handles folderfind.Click
        savelocation.Text = selectfolderall()
    End Sub

    Private Sub loglfolder_Click(sender As Object, e As EventArgs) Handles loglfolder.Click
        loglocation.Text = selectfolderall()
    End Sub

    Private Function selectfolderall() As String
        ' Clearing the path first means a cancelled dialog returns an empty string. savesettings
        ' then rejects that empty string.
        selectfolder.SelectedPath = ""

        selectfolder.ShowDialog()
        Return selectfolder.SelectedPath
    End Function

    Private Sub deletefiles_CheckedChanged(sender As Object, e As EventArgs) Handles deletefiles.CheckedChanged
        Try
            ' Deleting and moving are alternatives, so the move settings panel is hidden while
            ' delete is checked.
            If deletefiles.Checked = True Then
                movepanel.Visible = False
            Else
                movepanel.Visible = True

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub autoprocess_CheckedChanged(sender As Object, e As EventArgs) Handles autoprocess.CheckedChanged
        Try
            ' Hiding is only offered together with auto-processing. Unchecking auto also clears
            ' hide, so these controls never leave hide checked without auto.
            If autoprocess.Checked = True Then
                hideprocess.Enabled = True
            Else
                hideprocess.Enabled = False
                hideprocess.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub savesettings_Click(sender As Object, e As EventArgs) Handles savesettings.Click
        ' The move location is checked only when moving is on, but a log folder that exists is
        ' always required.
        If movefiles.Checked = True And savelocation.Text = "" Then
            MsgBox("Please select/add a location to move the file(s) to.")
            Exit Sub
        End If

        If movefiles.Checked = True And My.Computer.FileSystem.DirectoryExists(savelocation.Text) = False Then
            MsgBox("Invalid Folder as a location to move the file(s) to. Please change/select another.")
            Exit Sub
        End If

        If loglocation.Text = "" Then
            MsgBox("Please select/add a location for the log files.")
            Exit Sub
        End If

        If My.Computer.FileSystem.DirectoryExists(loglocation.Text) = False Then
            MsgBox("Invalid Folder as a location for the log files. Please change/select another.")
            Exit Sub
        End If

        Dim othersetwrite As StreamWriter = New StreamWriter(jobsfolder & currentjobname & "\other.txt", False)
        With othersetwrite
            ' With delete checked, the move, keep-path and save-index lines are written as False
            ' and the location as a single space, whatever the panel shows. startuploadfiles then
            ' treats the job as delete-after-upload.
            If deletefiles.Checked = True Then
                .WriteLine("False")
                .WriteLine(" ")
                .WriteLine("False")
                .WriteLine("False")
                .WriteLine(deletefiles.Checked)
                .WriteLine(loglocation.Text)
                .WriteLine(autoprocess.Checked)
                .WriteLine(hideprocess.Checked)
            Else
                .WriteLine(movefiles.Checked)
                .WriteLine(savelocation.Text)
                .WriteLine(keeppath.Checked)
                .WriteLine(saveindex.Checked)
                .WriteLine(deletefiles.Checked)
                .WriteLine(loglocation.Text)
                .WriteLine(autoprocess.Checked)
                .WriteLine(hideprocess.Checked)
            End If

            .Close()
        End With

        ' Points currentother at the file just written, so a later loadoptions reads it back.
        currentother = jobsfolder & currentjobname & "\other.txt"
        othersetb.Tag = "OK"
        checkoption()
        MsgBox("Settings Saved")

    End Sub

    ''' <summary>
    ''' Makes a folder or file name safe for the upload path. Example: "R&amp;D (old)" becomes
    ''' "RandD (old)" and then "RandD old". "/" and "." are not removed, so folder separators and
    ''' file extensions survive.
    ''' </summary>
    Private Function convertstringpath(ByVal pathtext As String) As String
        ' "&amp;" is replaced before "&" so it becomes "and" rather than "andamp;".
        pathtext = pathtext.Replace("&amp;", "and")

        pathtext = pathtext.Replace("&", "and")
        pathtext = pathtext.Replace("""", "")
        pathtext = pathtext.Replace("!", "")
        pathtext = pathtext.Replace("`", "")


        pathtext = pathtext.Replace("|", "")
        ' Backslashes are dropped, so only "/" can separate folders in the destination.
        pathtext = pathtext.Replace("\", "")
        pathtext = pathtext.Replace("£", "")
        pathtext = pathtext.Replace("%", "")
        pathtext = pathtext.Replace("^", "")
        pathtext = pathtext.Replace("*", "")
        pathtext = pathtext.Replace("(", "")
        pathtext = pathtext.Replace(")", "")
        pathtext = pathtext.Replace("=", "")
        pathtext = pathtext.Replace("+", "")
        pathtext = pathtext.Replace("?", "")
        pathtext = pathtext.Replace("{", "")
        pathtext = pathtext.Replace("}", "")
        pathtext = pathtext.Replace("[", "")
        pathtext = pathtext.Replace("]", "")
        pathtext = pathtext.Replace("@", "")
        pathtext = pathtext.Replace("#", "")
        pathtext = pathtext.Replace("~", "")
        pathtext = pathtext.Replace(":", "")
        pathtext = pathtext.Replace(";", "")
        pathtext = pathtext.Replace(",", "")

        Return pathtext
    End Function

    Private Sub startuploadfiles()
        ' irauth is reset before validticket runs. The worker passes irauth to every service call.
        irauth = "NO"
        validticket()
        uploadfailed = False
        ' Hides the job setup buttons for the rest of the run.
        connectionb.Visible = False
        locationb.Visible = False
        custompropertyb.Visible = False
        othersetb.Visible = False
        runbatchb.Visible = False
        sbar2.Text = "Uploading File(s)... Please Wait"
        successlist.Items.Clear()
        errorlist.Items.Clear()

        With errorlist
            ' Both lists start with a header line and a blank line. Selecting the last item
            ' scrolls to it.
            .Items.Add("********** Upload Files Started **********")
            .Items.Add("    ")
            .SelectedIndex = .Items.Count - 1
        End With
        With successlist
            .Items.Add("********** Upload Files Started **********")
            .Items.Add("    ")
            .SelectedIndex = .Items.Count - 1
        End With
        sbar2.Visible = True
        With uploadfilespanel
            .BringToFront()
            .Dock = DockStyle.Fill
            .Visible = True
        End With

        ' Fresh controls each run, so mappings from an earlier run do not carry over.
        ' propertymappings is used only as a list of nodes, each with the column name as its text
        ' and the full mapping entry as its tag.
        affields = New ListBox
        propertymappings = New TreeView

        Dim customprpath As String = jobsfolder & currentjobname & "\customproperty.txt"
        Dim mappingreader As StreamReader = New StreamReader(customprpath)
        ' The first and third lines, the property set's caption and the library, are skipped.
        mappingreader.ReadLine()
        Dim mappingline As String = mappingreader.ReadLine

        mappingreader.ReadLine()
        ' The fourth line names the property set. It is upper-cased for the Name attribute of the
        ' row XML.
        uploadpropertyset = UCase(mappingreader.ReadLine())
        mappingreader.Close()

        ' Empty pieces, including the one after the trailing "¬", are ignored.
        Dim mappingentries As String() = Split(mappingline, "¬")
        For Each mappingentry As String In mappingentries
            If mappingentry <> "" Then
                Dim columnname As String = returntag(mappingentry, 0, "%")
                Dim mappingnode As TreeNode = propertymappings.Nodes.Add(columnname)
                mappingnode.Tag = mappingentry
            End If
        Next
        Dim locationpath As String = jobsfolder & currentjobname & "\location.txt"
        Dim locationreader As StreamReader = New StreamReader(locationpath)
        ' Only the first line is used. It is the folder template that the worker expands for each
        ' file.
        uploadlocation = locationreader.ReadLine()
        locationreader.Close()

        Dim optionsreader As StreamReader = New StreamReader(jobsfolder & currentjobname & "\other.txt")
        Dim moveflag As String = optionsreader.ReadLine
        upsavefiles = optionsreader.ReadLine
        If moveflag = "False" Then
            upsavefiles = "False"
        End If
        upkeeppath = optionsreader.ReadLine
        upsaveindex = optionsreader.ReadLine
        optionsreader.ReadLine()
        uplogfolder = optionsreader.ReadLine
        optionsreader.Close()

        ' xfieldpath first names a file. If the file exists, its first line replaces it as an
        ' alternative destination folder. Otherwise "NO" turns the "x" override off in the worker.
        If My.Computer.FileSystem.FileExists(xfieldpath) = True Then
            Dim xfieldreader As StreamReader = New StreamReader(xfieldpath)
            xfieldpath = xfieldreader.ReadLine
            xfieldreader.Close()

            ' The placeholder becomes today's date with zero-padded month and day. A day of 7
            ' gives "07", for example "..._03_07".
            If xfieldpath.Contains("YYYY_MM_DD") Then
                Dim currentday As Integer = Date.Today.Day
                Dim daytext As String = currentday.ToString
                If currentday < 10 Then
                    daytext = "0" & currentday.ToString
                End If
                Dim currentmonth As Integer = Date.Today.Month
                Dim monthtext As String = currentmonth.ToString
                If currentmonth < 10 Then
                    monthtext = "0" & currentmonth.ToString
                End If
                xfieldpath = xfieldpath.Replace("YYYY_MM_DD", Date.Today.Year.ToString & "_" & monthtext & "_" & daytext)

            End If
        Else
            xfieldpath = "NO"
        End If

        ' Started last, because DoWork reads all the fields set above.
        upfile.RunWorkerAsync()

    End Sub

    Private Function convertString(xmltext As String) As String
        ' "&" is escaped first. Otherwise the "&" inside entities added by the later replacements
        ' would be escaped again.
        xmltext = xmltext.Replace("&", "&amp;")
        xmltext = xmltext.Replace("'", "&apos;")
        xmltext = xmltext.Replace("<", "&lt;")
        xmltext = xmltext.Replace(">", "&gt;")
        xmltext = xmltext.Replace("""", "&quot;")
        xmltext = xmltext.Replace("£", "&#163;")
        xmltext = xmltext.Replace("°", "&#x00B0;")
        Return xmltext
    End Function

    Private Sub upfile_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles upfile.DoWork
        Dim dox As Xml.XmlDocument = New Xml.XmlDocument
        ' Each "file" element carries Path and File attributes, plus the attributes named by the
        ' location tags and the mapped index fields.
        dox.Load(XMLtoprocess)
        uploadmessage = ""
        For Each el As Xml.XmlElement In dox.GetElementsByTagName("file")

            ' The worker spins here while reportingprogress is True. Each file sets it True just
            ' before ReportProgress, so the next file starts only once something clears the flag.
            Do Until reportingprogress = False
            Loop

            'Check if files exist and sort field paths
            uploadcount += 1
            Dim localfile As String = el.GetAttribute("Path")
            Dim filename As String = el.GetAttribute("File")
            Dim destinationfolder As String = ""
            Dim fieldtag As String = ""
            Dim infieldtag As Boolean = False

            ' Expands the template: text outside <...> is copied, and each tag is replaced by that
            ' attribute of the file element. A tag written as <Name¬MODE> formats a date with mode
            ' YYYY, MM, DD or NN (month name). Example: "Clients/<Region>/<Received¬YYYY>" with
            ' Region="North" gives "Clients/North/" followed by the year.
            For Each c As Char In uploadlocation
                If c = "<" Then
                    infieldtag = True
                    fieldtag = ""
                ElseIf c = ">" Then
                    infieldtag = False
                End If
                If infieldtag = True Then
                    If c <> "<" Then
                        fieldtag &= c
                    End If
                Else
                    If c = ">" Then
                        'we have tag
                        Dim datemode As String = "NO"
                        ' Text after "¬" is the date mode; text before it is the attribute name.
                        If fieldtag.Contains("¬") Then
                            datemode = fieldtag.Split("¬")(1)
                            fieldtag = fieldtag.Split("¬")(0)
                        End If
                        Dim fieldvalue As String = el.GetAttribute(fieldtag)
                        If datemode <> "NO" Then
                            Dim datevalue As Date = Nothing
                            ' If the value cannot convert to a date, the mode is dropped and the
                            ' value emptied, so that segment is left out.
                            Try
                                datevalue = fieldvalue
                            Catch ex As Exception
                                datemode = "NO"
                                fieldvalue = ""
                            End Try

                            If datemode = "YYYY" Then
                                fieldvalue = datevalue.Year.ToString
                            End If
                            If datemode = "MM" Then
                                Dim monthtext As String = datevalue.Month.ToString
                                If datevalue.Month < 10 Then
                                    monthtext = "0" & datevalue.Month.ToString
                                End If
                                fieldvalue = monthtext

                            End If
                            If datemode = "NN" Then
                                fieldvalue = MonthName(datevalue.Month)

                            End If
                            If datemode = "DD" Then
                                Dim daytext As String = datevalue.Day.ToString
                                If datevalue.Day < 10 Then
                                    daytext = "0" & datevalue.Day.ToString
                                End If
                                fieldvalue = daytext
                            End If

                        End If
                        ' An empty or missing attribute adds nothing. Its separators remain and
                        ' lose their padding spaces below.
                        If fieldvalue <> "" Then
                            destinationfolder &= fieldvalue
                        End If
                    Else
                        destinationfolder &= c
                    End If
                End If
            Next

            ' Removes single spaces next to "/", so that a segment like "North / 2020" is joined
            ' without them.
            destinationfolder = destinationfolder.Replace(" /", "/")
            destinationfolder = destinationfolder.Replace("/ ", "/")

            ' A trailing "/" is needed because the file name is appended straight after the
            ' folder.
            If destinationfolder.EndsWith("/") = False Then
                destinationfolder &= "/"

            End If
            destinationfolder = convertstringpath(destinationfolder)

            uploadlocalfile = localfile
            uploaddestination = destinationfolder

            ' "AA" is a placeholder until the checks and folder check below set a real status.
            ' Validation failures set "NO".
            uploadstatus = "AA"

            Dim propertyrowxml As String = "<Propertysets><propertyset Name=" & Chr(34) & uploadpropertyset & Chr(34) & "><propertyrow"

            ' Each mapping tag is "definition^indexfield", and the definition is split on "%" into
            ' column name, data type, required flag and maximum length.
            For Each mappingnode As TreeNode In propertymappings.Nodes
                Dim fielddefinition As String = returntag(mappingnode.Tag, 0, "^")
                Dim requiredflag As String = returntag(fielddefinition, 2, "%")
                Dim columnname As String = returntag(fielddefinition, 0, "%")
                Dim datatype As String = returntag(fielddefinition, 1, "%")

                Dim maxlength As Integer = returntag(fielddefinition, 3, "%")

                Dim indexfieldname As String = returntag(mappingnode.Tag, 1, "^")
                Dim skipproperty As Boolean = False
                Dim fieldvalue As String = el.GetAttribute(indexfieldname)
                ' The special field name windows_user takes the current Windows user name instead
                ' of a file attribute.
                If indexfieldname = "windows_user" Then
                    fieldvalue = Environment.UserName
                End If
                ' An empty attribute skips a property that is not required, so it is left out of the
                ' row. A required one goes on to the checks below and fails.
                If fieldvalue = "" And requiredflag.ToLower <> "true" Then
                    skipproperty = True
                End If
                If skipproperty = False Then
                    If xfieldpath = "NO" Then

                    Else
                        ' When an override path is loaded, a value of "x" in any mapped field
                        ' empties that value and sends the file to the override folder instead of
                        ' the template folder.
                        If fieldvalue.ToLower = "x" Then
                            fieldvalue = ""
                            destinationfolder = xfieldpath
                            uploaddestination = destinationfolder
                        End If
                    End If
                    Dim nofail As Boolean = True
                    If datatype = "NUMBER" Then
                        ' An empty value has no characters and passes. A sign or decimal point
                        ' fails.
                        For i As Integer = 0 To fieldvalue.Length - 1
                            If Char.IsDigit(fieldvalue(i)) = False Then
                                nofail = False
                                Exit For
                            End If
                        Next
                        If nofail = False Then
                            uploadstatus = "NO"
                            uploadmessage = "**** " & indexfieldname & ": " & fieldvalue & "  - only numbers allowed.  /// FILE NOT UPLOADED *******************"
                        End If
                    End If
                    If datatype = "DATE" Then
                        nofail = checkdate(fieldvalue)
                        If nofail = False Then
                            uploadstatus = "NO"
                            uploadmessage = "**** " & indexfieldname & ": " & fieldvalue & "  - invalid Date.  /// FILE NOT UPLOADED *******************"
                        Else
                            ' The date is turned into its short date string and rebuilt from the
                            ' "/" parts. With a day/month/year pattern, dd/MM/yyyy becomes
                            ' "yyyy-MM-dd 00:00:00".
                            fieldvalue = CDate(fieldvalue).ToShortDateString
                            Dim dateparts As String() = fieldvalue.Split("/")
                            fieldvalue = dateparts(2) & "-" & dateparts(1) & "-" & dateparts(0) & " 00:00:00"

                        End If
                    End If
                    If datatype = "CHAR" Then
                        ' The length is checked before escaping, so the escaped text written to
                        ' the row can be longer than the maximum.
                        If fieldvalue.Length > maxlength Then
                            nofail = False
                            uploadstatus = "NO"
                            uploadmessage = "**** " & indexfieldname & ": " & fieldvalue & "  - invalid String Size. Max: " & maxlength.ToString & " Chars. /// FILE NOT UPLOADED *******************"
                        Else
                            fieldvalue = convertString(fieldvalue)
                        End If
                    End If

                    ' Runs after the type checks, so a value emptied by the "x" override still
                    ' fails here when the field is required.
                    If requiredflag.ToLower = "true" And fieldvalue = "" And nofail = True Then
                        nofail = False
                        uploadstatus = "NO"
                        uploadmessage = "**** " & indexfieldname & ": " & fieldvalue & "  - Required Field.  /// FILE NOT UPLOADED *******************"

                    End If

                    ' The first failing property ends the loop. uploadstatus is then "NO", and the
                    ' partial row is never sent.
                    If nofail = False Then
                        Exit For

                    End If
                    ' Values are already escaped or formatted, so they go straight into the
                    ' attribute quotes.
                    propertyrowxml &= " " & columnname & "=" & Chr(34) & fieldvalue & Chr(34)
                End If

            Next
            propertyrowxml &= " /></propertyset></Propertysets>"

            ' Skipped after a failed check, so uploadstatus stays "NO" and uploadmessage keeps the
            ' check's text.
            If uploadstatus <> "NO" Then checkfolderpath(destinationfolder)

            ' A status of "CREATED" after the folder check is treated the same as "OK".
            If uploadstatus = "CREATED" Then
                uploadstatus = "OK"
            End If
            If uploadstatus = "OK" Then
                filename = convertstringpath(filename)

                ' The cleaned file name is appended to the folder. The status is checked again
                ' afterwards because uploadfile can change it.
                uploadfile(destinationfolder & filename, localfile)
                If uploadstatus = "OK" Then
                    Dim serv As inforouter.srv = New inforouter.srv
                    serv.Url = srvurl

                    Dim rowresult As Xml.XmlNode = serv.AddPropertySetRow(irauth, destinationfolder & filename, propertyrowxml)

                    ' The row is accepted only when the returned node's "success" attribute is
                    ' "TRUE", in any case.
                    If rowresult.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                        uploadstatus = "OK"
                        uploadmessage = "Upload Complete and Custom Property Saved"
                        ' "False" means delete: the local file, KCPcommand and XMLtoprocess are
                        ' all removed, and a failed delete is ignored.
                        If upsavefiles = "False" Then
                            Try
                                My.Computer.FileSystem.DeleteFile(localfile)
                                My.Computer.FileSystem.DeleteFile(KCPcommand)
                                My.Computer.FileSystem.DeleteFile(XMLtoprocess)
                            Catch ex As Exception

                            End Try
                        Else
                            Try
                                Dim indexfolder As String = upsavefiles & "\"
                                ' With keep-path, the file is moved into a copy of its destination
                                ' folder under the save folder, and the index file goes there too.
                                ' Otherwise both go straight into the save folder.
                                If upkeeppath = "True" Then
                                    Dim keptfolder As String = upsavefiles & "\" & destinationfolder

                                    Try
                                        My.Computer.FileSystem.CreateDirectory(keptfolder)
                                        My.Computer.FileSystem.MoveFile(localfile, keptfolder & filename, True)
                                    Catch ex As Exception

                                    End Try
                                    indexfolder = keptfolder
                                Else
                                    Try
                                        My.Computer.FileSystem.MoveFile(localfile, upsavefiles & "\" & filename, True)
                                    Catch ex As Exception

                                    End Try

                                End If
                                If upsaveindex = "True" Then
                                    ' The index file wraps the same property row in an irdoc
                                    ' element and is named "~" followed by the file name.
                                    propertyrowxml = "<irdoc description=" & Chr(34) & "JalreZo Document" & Chr(34) & " updateinstructions=" & Chr(34) & Chr(34) & ">" & propertyrowxml & "</irdoc>"

                                    Dim indexwriter As StreamWriter = New StreamWriter(indexfolder & "~" & filename, False)
                                    indexwriter.WriteLine(propertyrowxml)
                                    indexwriter.Close()

                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        ' Set just before reporting, so the wait at the top of the loop holds the
                        ' next file until the flag is cleared.
                        reportingprogress = True
                        upfile.ReportProgress(uploadcount)
                    Else
                        'delete document
                        serv.DeleteDocument(irauth, destinationfolder & filename)
                        ' The status becomes "CP: " plus the returned error attribute, and the
                        ' message adds the not-uploaded suffix.
                        uploadstatus = "CP: " & rowresult.Attributes("error").Value
                        uploadmessage = uploadstatus & " /// FILE NOT UPLOADED *******************"
                        reportingprogress = True
                        upfile.ReportProgress(uploadcount)
                    End If
                Else
                    uploadmessage = uploadstatus & " /// FILE NOT UPLOADED *******************"
                    reportingprogress = True
                    upfile.ReportProgress(uploadcount)
                End If

            Else
                ' When the status is "NO", uploadmessage already holds the validation message, so
                ' it is not overwritten.
                If uploadstatus <> "NO" Then uploadmessage = uploadstatus & " /// FILE NOT UPLOADED *******************"
                reportingprogress = True
                upfile.ReportProgress(uploadcount)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the text converts to a date that the picker accepts.
    ''' </summary>
    Private Function checkdate(datetext As String) As Boolean
        Dim dateisvalid As Boolean = True
        Dim datepicker As New DateTimePicker
        ' Dots are changed to "/" so that a form like dd.MM.yyyy converts too.
        If datetext.Contains(".") Then
            datetext = datetext.Replace(".", "/")
        End If
        ' The picker is first set to a sentinel date. A failed conversion, or a date outside the
        ' picker's allowed range, leaves the sentinel in place, and the comparison below then
        ' returns False. Text that converts to exactly the sentinel also returns False.
        datepicker.Value = CDate("01/01/1910")
        Try
            datepicker.Value = CDate(datetext)

        Catch ex As Exception

        End Try
        If DateTime.Compare(datepicker.Value, CDate("01/01/1910")) = 0 Then
            dateisvalid = False
        End If
        Return dateisvalid
    End Function
End Class
