Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub assignfield_Click(sender As Object, e As EventArgs) Handles assignfield.Click
        assignfield.Enabled = False
        Dim crnode As TreeNode = cpfields.SelectedNode
        ' The node text is "label - property" and the tag is "definition^property". Only the part
        ' before the first separator is kept.
        Dim vlt1 As String = returntag(crnode.Text, 0, "-")
        crnode.Text = vlt1 & " - " & cpflist.Text

        Dim vlt11 As String = returntag(crnode.Tag, 0, "^")
        crnode.Tag = vlt11 & "^" & cpflist.Text

        ' jobsfolder must end with a path separator.
        Dim xpat As String = jobsfolder & currentjobname & "\"
        ' The whole file is rewritten from all nodes on every assignment.
        Dim cpf As StreamWriter = New StreamWriter(xpat & "customproperty.txt", False)
        cpf.WriteLine(cpselec.Text)

        Dim ssstt As String = ""
        For Each child As TreeNode In cpfields.Nodes
            ssstt = ssstt + child.Tag + "¬"
        Next
        cpf.WriteLine(ssstt)
        cpf.WriteLine(cpdomain.Text)
        cpf.WriteLine(cpselec.Tag)
        cpf.Close()
        currentcp = xpat & "customproperty.txt"
        custompropertyb.ToolTipText = cpselec.Text

        cpdomain.Tag = cpdomain.Text

        checkoption()
    End Sub

    Private Sub clearsettings()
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
        clearsettings()
        ' "NO" means the job has no other.txt. New jobs then default to deleting files.
        If currentother <> "NO" Then
            Dim optionbuff As StreamReader = New StreamReader(currentother)
            Dim movv As String = optionbuff.ReadLine
            Dim saveloc As String = optionbuff.ReadLine
            Dim keepfp As String = optionbuff.ReadLine
            Dim saveindexr As String = optionbuff.ReadLine
            Dim deleter As String = optionbuff.ReadLine
            Dim blogloc As String = optionbuff.ReadLine
            Dim autoproc As String = optionbuff.ReadLine
            Dim hideproc As String = optionbuff.ReadLine
            optionbuff.Close()

            ' The stored "True"/"False" text converts implicitly. Any other content in these lines
            ' throws.
            movefiles.Checked = movv
            savelocation.Text = saveloc
            keeppath.Checked = keepfp
            saveindex.Checked = saveindexr
            deletefiles.Checked = deleter
            loglocation.Text = blogloc
            autoprocess.Checked = autoproc
            hideprocess.Checked = hideproc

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
        Dim selfolder As String = ""
        ' Clearing first makes a cancelled dialog return "".
        selectfolder.SelectedPath = ""

        selectfolder.ShowDialog()
        selfolder = selectfolder.SelectedPath
        Return selfolder
    End Function

    Private Sub deletefiles_CheckedChanged(sender As Object, e As EventArgs) Handles deletefiles.CheckedChanged
        Try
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
            If autoprocess.Checked = True Then
                hideprocess.Enabled = True
            Else
                hideprocess.Enabled = False
                ' Hide only applies with auto process on, so it is cleared when auto process is
                ' turned off.
                hideprocess.Checked = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub savesettings_Click(sender As Object, e As EventArgs) Handles savesettings.Click
        ' Validation runs before the file is opened, so other.txt is only rewritten with existing
        ' folders.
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

        ' In delete mode, fixed placeholders are written so that readers see move, keep path and
        ' save index as False.
        Dim othersetwrite As StreamWriter = New StreamWriter(jobsfolder & currentjobname & "\other.txt", False)
        With othersetwrite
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

        currentother = jobsfolder & currentjobname & "\other.txt"
        othersetb.Tag = "OK"
        checkoption()
        MsgBox("Settings Saved")

    End Sub

    Private Function convertstringpath(ByVal aa445 As String) As String
        ' "&amp;" is replaced before "&" so it becomes "and" rather than "andamp;".
        aa445 = aa445.Replace("&amp;", "and")

        aa445 = aa445.Replace("&", "and")
        aa445 = aa445.Replace("""", "")
        aa445 = aa445.Replace("!", "")
        aa445 = aa445.Replace("`", "")
        aa445 = aa445.Replace("`", "")

        aa445 = aa445.Replace("|", "")
        aa445 = aa445.Replace("\", "")
        aa445 = aa445.Replace("£", "")
        aa445 = aa445.Replace("%", "")
        aa445 = aa445.Replace("^", "")
        aa445 = aa445.Replace("*", "")
        aa445 = aa445.Replace("(", "")
        aa445 = aa445.Replace(")", "")
        aa445 = aa445.Replace("=", "")
        aa445 = aa445.Replace("+", "")
        aa445 = aa445.Replace("?", "")
        aa445 = aa445.Replace("{", "")
        aa445 = aa445.Replace("}", "")
        aa445 = aa445.Replace("[", "")
        aa445 = aa445.Replace("]", "")
        aa445 = aa445.Replace("@", "")
        aa445 = aa445.Replace("#", "")
        aa445 = aa445.Replace("~", "")
        aa445 = aa445.Replace(":", "")
        aa445 = aa445.Replace(";", "")
        aa445 = aa445.Replace(",", "")

        Return aa445
    End Function

    Private Sub startuploadfiless()
        ' Reset before validticket so the previous run's ticket is not reused.
        irauth = "NO"
        validticket()
        uploaderrortrue = False
        connectionb.Visible = False
        locationb.Visible = False
        custompropertyb.Visible = False
        othersetb.Visible = False
        runbatchb.Visible = False
        sbar2.Text = "Uploading File(s)... Please Wait"
        successlist.Items.Clear()
        errorlist.Items.Clear()

        With errorlist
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

        affields = New ListBox
        cpsett = New TreeView

        Dim customprpath As String = jobsfolder & currentjobname & "\customproperty.txt"
        Dim custompp As StreamReader = New StreamReader(customprpath)
        uppropname = custompp.ReadLine
        Dim custompp1 As String = custompp.ReadLine

        uppropname = custompp.ReadLine()
        uppropname = custompp.ReadLine()
        uppropname = UCase(uppropname)
        custompp.Close()

        ' A trailing ¬ leaves an empty last entry, which is skipped here.
        Dim arfields As String() = Split(custompp1, "¬")
        For Each arfi As String In arfields
            If arfi <> "" Then
                Dim vlt1 As String = returntag(arfi, 0, "%")
                Dim prron As TreeNode = cpsett.Nodes.Add(vlt1)
                prron.Tag = arfi
            End If
        Next
        Dim locationpath As String = jobsfolder & currentjobname & "\location.txt"
        Dim locationbuff As StreamReader = New StreamReader(locationpath)
        irpp111a = locationbuff.ReadLine()
        locationbuff.Close()

        Dim otherbuff As StreamReader = New StreamReader(jobsfolder & currentjobname & "\other.txt")
        ' other.txt has eight lines, in the order written by savesettings_Click. A move flag of
        ' "False" forces upsavefiles to "False", which means delete.
        custompp1 = otherbuff.ReadLine
        upsavefiles = otherbuff.ReadLine
        If custompp1 = "False" Then
            upsavefiles = "False"
        End If
        upkeeppath = otherbuff.ReadLine
        upsaveindex = otherbuff.ReadLine
        ' This first read discards the delete flag. The second read gets the log folder.
        uplogfolder = otherbuff.ReadLine
        uplogfolder = otherbuff.ReadLine
        otherbuff.Close()

        ' Before this point xfieldpath is the path of a file, and its first line becomes the path.
        ' "NO" turns the "x" rule off.
        If My.Computer.FileSystem.FileExists(xfieldpath) = True Then
            Dim xfield As StreamReader = New StreamReader(xfieldpath)
            xfieldpath = xfield.ReadLine
            xfield.Close()

            ' Today's date is zero-padded, so month 3 day 5 gives "<year>_03_05".
            If xfieldpath.Contains("YYYY_MM_DD") Then
                Dim blotoo As Integer = Date.Today.Day
                Dim blootoo As String = blotoo.ToString
                If blotoo < 10 Then
                    blootoo = "0" & blotoo.ToString
                End If
                Dim blotoo1 As Integer = Date.Today.Month
                Dim blootoo1 As String = blotoo1.ToString
                If blotoo1 < 10 Then
                    blootoo1 = "0" & blotoo1.ToString
                End If
                xfieldpath = xfieldpath.Replace("YYYY_MM_DD", Date.Today.Year.ToString & "_" & blootoo1 & "_" & blootoo)

            End If
        Else
            xfieldpath = "NO"
        End If

        upfile.RunWorkerAsync()

    End Sub

    Private Function convertString(test As String) As String
        ' "&" is escaped first so the entities added after it are not escaped twice.
        test = test.Replace("&", "&amp;")
        test = test.Replace("'", "&apos;")
        test = test.Replace("<", "&lt;")
        test = test.Replace(">", "&gt;")
        test = test.Replace("""", "&quot;")
        test = test.Replace("£", "&#163;")
        test = test.Replace("°", "&#x00B0;")
        Return test
    End Function

    Private Sub upfile_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles upfile.DoWork
        Dim dox As Xml.XmlDocument = New Xml.XmlDocument
        dox.Load(XMLtoprocess)
        ssttup = ""
        For Each el As Xml.XmlElement In dox.GetElementsByTagName("file")

            ' The worker spins here while reportprogress1 is True. Each file sets it True just
            ' before ReportProgress, so the next file starts only once something clears the flag.
            Do Until reportprogress1 = False
                Dim blt1 As String = ""
            Loop

            'Check if files exist and sort field paths
            cctotall += 1
            Dim currentcp1 As String = el.GetAttribute("Path")
            Dim currentfilenameup As String = el.GetAttribute("File")
            Dim currentffield As String = ""
            Dim ifieldtag As String = ""
            Dim writebuffield As Boolean = False
            Dim ssvtt As Integer = 0

            ' Builds the destination folder from the location template. Text between < and > names
            ' an attribute of the file element, and everything else is copied literally. An
            ' optional "¬MODE" suffix reformats a date attribute. For example
            ' "<Client>/<Scanned¬YYYY>/" with Client="Acme" and Scanned="2021-03-15" gives
            ' "Acme/2021/".
            For Each is123 As Char In irpp111a
                ssvtt += 1
                If is123 = "<" Then
                    writebuffield = True
                    ifieldtag = ""
                ElseIf is123 = ">" Then
                    writebuffield = False
                End If
                If writebuffield = True Then
                    If is123 <> "<" Then
                        ifieldtag &= is123
                    End If
                Else
                    If is123 = ">" Then
                        'we have tag
                        Dim modeeee As String = "NO"
                        If ifieldtag.Contains("¬") Then
                            modeeee = ifieldtag.Split("¬")(1)
                            ifieldtag = ifieldtag.Split("¬")(0)
                        End If
                        Dim gotatt As String = el.GetAttribute(ifieldtag)
                        If modeeee <> "NO" Then
                            Dim dd9 As Date = Nothing
                            Try
                                ' If the attribute does not convert to a date, the tag contributes
                                ' nothing, so that path segment comes out empty.
                                dd9 = gotatt
                            Catch ex As Exception
                                modeeee = "NO"
                                gotatt = ""
                            End Try

                            If modeeee = "YYYY" Then
                                gotatt = dd9.Year.ToString
                            End If
                            If modeeee = "MM" Then
                                Dim blotoo1 As String = dd9.Month.ToString
                                If dd9.Month < 10 Then
                                    blotoo1 = "0" & dd9.Month.ToString
                                End If
                                gotatt = blotoo1

                            End If
                            If modeeee = "NN" Then
                                Dim blotoo1 As Integer = dd9.Month
                                ' The month name comes from the current culture.
                                Dim blootoo1 As String = MonthName(blotoo1)
                                gotatt = blootoo1

                            End If
                            If modeeee = "DD" Then
                                Dim blotoo1 As String = dd9.Day.ToString
                                If dd9.Day < 10 Then
                                    blotoo1 = "0" & dd9.Day.ToString
                                End If
                                gotatt = blotoo1
                            End If

                        End If
                        If gotatt <> "" Then
                            currentffield &= gotatt
                        End If
                    Else
                        currentffield &= is123
                    End If
                End If
            Next

            ' Spaces next to slashes are removed so folder names do not start or end with a space.
            currentffield = currentffield.Replace(" /", "/")
            currentffield = currentffield.Replace("/ ", "/")

            If currentffield.EndsWith("/") = False Then
                currentffield &= "/"

            End If
            ' This strips backslashes but leaves "/", so folder levels in the template must be
            ' written with "/".
            currentffield = convertstringpath(currentffield)

            ccffup = currentcp1
            ccppup = currentffield

            ' This is reset for every file so an earlier file's "OK" cannot carry over. Only "OK"
            ' or "CREATED" after checkfolderpath leads to an upload.
            cupload1 = "AA"

            Dim updposs As String = "<Propertysets><propertyset Name=" & Chr(34) & uppropname & Chr(34) & "><propertyrow"

            For Each nodeout As TreeNode In cpsett.Nodes
                ' The tag is "definition^indexfield". The definition's %-segments are 0 the
                ' property column name, 1 the type (NUMBER, DATE or CHAR), 2 the required flag and
                ' 3 the maximum length. Segment 3 must convert to an integer.
                Dim blotoof0a As String = returntag(nodeout.Tag, 0, "^")
                Dim blotoof1b As String = returntag(blotoof0a, 2, "%")
                Dim blotoof1d1 As String = returntag(blotoof0a, 0, "%")
                Dim blotoof1x As String = returntag(blotoof0a, 1, "%")

                Dim blotoof1a1 As Integer = returntag(blotoof0a, 3, "%")

                Dim blotoof1a2 As String = returntag(nodeout.Tag, 1, "^")
                Dim valield As Boolean = False
                Dim gotatt As String = el.GetAttribute(blotoof1a2)
                ' "windows_user" is not read from the index. It takes the logged-on user's name.
                If blotoof1a2 = "windows_user" Then
                    gotatt = Environment.UserName
                End If
                ' An empty attribute skips a property that is not required, so it is left out of the
                ' row. A required one goes on to the checks below and fails.
                If gotatt = "" And blotoof1b.ToLower <> "true" Then
                    valield = True
                End If
                If valield = False Then
                    If xfieldpath = "NO" Then

                    Else
                        ' A value of "x" in any case blanks the property and swaps the whole
                        ' destination folder for the xfield path. That path is used exactly as
                        ' read, without the character stripping or trailing slash applied above.
                        If gotatt.ToLower = "x" Then
                            gotatt = ""
                            currentffield = xfieldpath
                            ccppup = currentffield
                        End If
                    End If
                    Dim nofail As Boolean = True
                    If blotoof1x = "NUMBER" Then
                        ' Only digits pass, so "-" or "." fails. An empty value passes.
                        For jkg As Integer = 0 To gotatt.Length - 1
                            If Char.IsDigit(gotatt(jkg)) = False Then
                                nofail = False
                                Exit For
                            End If
                        Next
                        If nofail = False Then
                            cupload1 = "NO"
                            ssttup = "**** " & blotoof1a2 & ": " & gotatt & "  - only numbers allowed.  /// FILE NOT UPLOADED *******************"
                        End If
                    End If
                    If blotoof1x = "DATE" Then
                        nofail = checkdate(gotatt)
                        If nofail = False Then
                            cupload1 = "NO"
                            ssttup = "**** " & blotoof1a2 & ": " & gotatt & "  - invalid Date.  /// FILE NOT UPLOADED *******************"
                        Else
                            ' This assumes the culture's short date uses "/" and day/month/year
                            ' order. "15/03/2021" becomes "2021-03-15 00:00:00".
                            gotatt = CDate(gotatt).ToShortDateString
                            Dim bbl1 As String() = gotatt.Split("/")
                            gotatt = bbl1(2) & "-" & bbl1(1) & "-" & bbl1(0) & " 00:00:00"

                        End If
                    End If
                    If blotoof1x = "CHAR" Then
                        ' The length limit is checked before escaping, so escaping can make the
                        ' stored text longer than the limit.
                        If gotatt.Length > blotoof1a1 Then
                            nofail = False
                            cupload1 = "NO"
                            ssttup = "**** " & blotoof1a2 & ": " & gotatt & "  - invalid String Size. Max: " & blotoof1a1.ToString & " Chars. /// FILE NOT UPLOADED *******************"
                        Else
                            gotatt = convertString(gotatt)
                        End If
                    End If

                    If blotoof1b.ToLower = "true" And gotatt = "" And nofail = True Then
                        nofail = False
                        cupload1 = "NO"
                        ssttup = "**** " & blotoof1a2 & ": " & gotatt & "  - Required Field.  /// FILE NOT UPLOADED *******************"

                    End If

                    ' The first failing property ends the loop. cupload1 is then "NO", and the
                    ' partial row is never sent by the shown code.
                    If nofail = False Then
                        Exit For

                    End If
                    updposs &= " " & blotoof1d1 & "=" & Chr(34) & gotatt & Chr(34) & ""
                End If

            Next
            updposs &= " />" & "</propertyset></Propertysets>"

            If cupload1 <> "NO" Then checkfolderpath(currentffield)

            If cupload1 = "CREATED" Then
                cupload1 = "OK"
            End If

            Dim bvv As String = "NO"
            Try
                bvv = el.GetAttribute("pagecount")
            Catch ex As Exception

            End Try
            If cupload1 = "OK" Then
                currentfilenameup = convertstringpath(currentfilenameup)

                upfilea(currentffield & currentfilenameup, currentcp1)
                If cupload1 = "OK" Then
                    Dim serv As inforouter.srv = New inforouter.srv
                    serv.Url = srvurl

                    Dim fstr As Xml.XmlNode = serv.AddPropertySetRow(irauth, currentffield & currentfilenameup, updposs)

                    ' If the property row is rejected, the just-uploaded document is deleted below
                    ' so it does not stay without its properties.
                    If fstr.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                        cupload1 = "OK"
                        ssttup = "Upload Complete and Custom Property Saved"
                        If upsavefiles = "False" Then
                            Try
                                My.Computer.FileSystem.DeleteFile(currentcp1)
                                My.Computer.FileSystem.DeleteFile(KCPcommand)
                                ' dox was loaded in full before the loop, so deleting the XML file
                                ' here does not stop the remaining files.
                                My.Computer.FileSystem.DeleteFile(XMLtoprocess)
                            Catch ex As Exception

                            End Try
                        Else
                            Try
                                ' The index file goes beside the moved file, named "~" plus the
                                ' file name. With keep path on, that folder is the save folder
                                ' plus the destination path.
                                Dim hhw As String = upsavefiles & "\"
                                If upkeeppath = "True" Then
                                    Dim altc1 As String = upsavefiles & "\" & currentffield

                                    Try
                                        My.Computer.FileSystem.CreateDirectory(altc1)
                                        My.Computer.FileSystem.MoveFile(currentcp1, altc1 & currentfilenameup, True)
                                    Catch ex As Exception

                                    End Try
                                    hhw = altc1
                                Else
                                    Try
                                        My.Computer.FileSystem.MoveFile(currentcp1, upsavefiles & "\" & currentfilenameup, True)
                                    Catch ex As Exception

                                    End Try

                                End If
                                If upsaveindex = "True" Then
                                    updposs = "<irdoc description=" & Chr(34) & "JalreZo Document" & Chr(34) & " updateinstructions=" & Chr(34) & Chr(34) & ">" & updposs & "</irdoc>"

                                    Dim indexf As StreamWriter = New StreamWriter(hhw & "~" & currentfilenameup, False)
                                    indexf.WriteLine(updposs)
                                    indexf.Close()

                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        reportprogress1 = True
                        upfile.ReportProgress(cctotall)
                    Else
                        'delete document
                        serv.DeleteDocument(irauth, currentffield & currentfilenameup)
                        cupload1 = "CP: " & fstr.Attributes("error").Value.ToString
                        ssttup = cupload1 & " /// FILE NOT UPLOADED *******************"
                        reportprogress1 = True
                        upfile.ReportProgress(cctotall)
                    End If
                Else
                    ssttup = cupload1 & " /// FILE NOT UPLOADED *******************"
                    reportprogress1 = True
                    upfile.ReportProgress(cctotall)
                End If

            Else
                If cupload1 <> "NO" Then ssttup = cupload1 & " /// FILE NOT UPLOADED *******************"
                reportprogress1 = True
                upfile.ReportProgress(cctotall)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 01/01/1910 is a sentinel. If the text does not convert, or the picker rejects it as out of
    ''' its range, the value stays at the sentinel and the date counts as invalid. A real input of
    ''' 01/01/1910 is also reported as invalid.
    ''' </summary>
    Private Function checkdate(dobt As String) As Boolean
        Dim cdatet As Boolean = True
        Dim dtpvalent As New DateTimePicker
        ' Dots are read as date separators, so "15.03.2021" is handled like "15/03/2021".
        If dobt.Contains(".") Then
            dobt = dobt.Replace(".", "/")
        End If
        dtpvalent.Value = CDate("01/01/1910")
        Dim fileDate As String = dobt
        Try
            dtpvalent.Value = CDate(fileDate)

        Catch ex As Exception

        End Try
        If DateTime.Compare(dtpvalent.Value, CDate("01/01/1910")) = 0 Then
            cdatet = False
        End If
        Return cdatet
    End Function
End Class
