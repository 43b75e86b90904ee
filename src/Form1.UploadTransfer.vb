' Uploads local files to the server's web service and records each outcome for the form's result
' lists and log files. uploadfile sends files up to 2 MiB in one call and larger ones in
' CRC-checked chunks through an upload handler, which it commits only after the last chunk comes
' back with a matching whole-file checksum. uploadchunk sends one chunk, and checkfolderpath finds
' or creates the destination folder. All three report through the shared uploadstatus string. The
' upfile progress handler reads that string to file each result as a success or an error, and the
' completion handler writes both lists to log files.
Imports System.Xml
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose. Finalizer calls skip
            ' them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub uploadfile(ByVal irpath As String, localpath As String)
        'upload file to infoRouter using IMS web service method.
        Dim uploadservice As New inforouter.srv()
        uploadservice.Url = srvurl
        ' "FF" is the starting value, so any path that never assigns a status leaves something
        ' other than "OK". For example, cancelling a retry prompt ends the loop with "FF", and the
        ' file is not committed.
        uploadstatus = "FF"
        Try
            If File.Exists(localpath) Then
                Dim fileinfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(localpath)
                ' 2097152 bytes is 2 MiB. Larger files take the chunked path, and files of exactly
                ' 2097152 bytes or less are sent whole in a single UploadDocument call.
                If fileinfo.Length > 2097152 Then
                    Dim chunkservice As inforouter.srv
                    Dim crc As CRC32
                    Try
                        If File.Exists(localpath) Then
                            Dim buffer() As Byte
                            Dim uplhandler As String = ""
                            Dim chunksize As Integer = 500000
                            chunkservice = New inforouter.srv()
                            chunkservice.Url = srvurl
                            ' Asks for 500000-byte chunks, but the handler reply decides the real
                            ' size.
                            Dim handlerresult As XmlElement = chunkservice.CreateUploadHandler(irauth, chunksize)
                            If handlerresult.GetAttribute("success") = "true" Then
                                uplhandler = handlerresult.GetAttribute("UploadHandler")
                                ' Chunks are cut at the server's ChunkSize, so every later size
                                ' test uses the server's figure, not the requested one.
                                chunksize = Integer.Parse(handlerresult.GetAttribute("ChunkSize"))
                                Dim bfs As New FileStream(localpath, FileMode.Open, FileAccess.Read)
                                Dim br As New BinaryReader(bfs)
                                Dim bytesread As Long = 0
                                Dim filelength As Long = bfs.Length
                                Dim localcrc As Long = 0
                                Dim returnedcrc As Long = 0
                                Dim chunkcrc As Integer = 0
                                crc = New CRC32()
                                Dim commitresult As XmlElement
                                ' The whole-file CRC is worked out before any chunk is sent so it
                                ' can be compared with the checksum the server returns after the
                                ' last chunk.
                                localcrc = crc.GetCrc32(bfs)
                                ' Rewinds so chunk reading starts at byte 0, whatever position the
                                ' whole-file CRC pass left.
                                bfs.Seek(0, SeekOrigin.Begin)
                                Do
                                    buffer = br.ReadBytes(chunksize)
                                    If buffer.Length > 0 Then
                                        ' Each chunk carries its own CRC, which uploadchunk sends
                                        ' as hex so the server can check that piece.
                                        chunkcrc = crc.GetCrc32(buffer)
                                        bytesread += chunksize
                                        Dim tryagain As Boolean
                                        Dim errmessage As String
                                        Dim lastchunk As Boolean
retrychunk:
                                        tryagain = False
                                        errmessage = ""
                                        ' A chunk is the last one if it is short or if the running
                                        ' count reaches the file length. With 500000-byte chunks,
                                        ' a 1,200,000-byte file ends on a 200,000-byte chunk. A
                                        ' 1,000,000-byte file ends on its second full chunk
                                        ' because bytesread then equals filelength. The next
                                        ' ReadBytes returns an empty array, which ends the loop.
                                        lastchunk = buffer.Length < chunksize Or filelength = bytesread
                                        If Not uploadchunk(chunkservice, uplhandler, buffer, tryagain, errmessage, lastchunk, chunkcrc, returnedcrc) Then
                                            If tryagain Then
                                                ' A resend request from the server lets the user
                                                ' retry the same buffer. The jump goes back to
                                                ' retrychunk, which resets the flags and resends
                                                ' without reading further. Cancel leaves
                                                ' uploadstatus unchanged.
                                                If MsgBox(errmessage, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, "error") = MsgBoxResult.Retry Then
                                                    GoTo retrychunk
                                                End If
                                                Exit Do
                                            End If
                                            ' For other failures, uploadchunk has already filled
                                            ' errmessage from the server error or the exception.
                                            uploadstatus = errmessage
                                            Exit Do
                                        End If
                                        If lastchunk Then
                                            ' Even when every chunk succeeds, the upload is
                                            ' treated as failed unless the server's whole-file CRC
                                            ' equals the local one.
                                            If returnedcrc <> localcrc Then
                                                uploadstatus = "Server returned checksum is different than local file checksum."
                                                Exit Do
                                            End If
                                            uploadstatus = "OK"
                                        End If
                                    End If
                                Loop While buffer.Length <> 0
                                ' The reader and stream are closed before the commit call, so the
                                ' file is not held open while the server builds the document.
                                br.Close()
                                bfs.Close()
                                crc = Nothing
                                br = Nothing
                                bfs = Nothing
                                ' Only an upload whose last chunk went through with a matching
                                ' checksum is committed. Otherwise uploadstatus keeps the reason.
                                If uploadstatus <> "OK" Then Exit Try
                                ' Commits through uploadservice rather than chunkservice. The
                                ' handler string ties the commit to the chunks sent above.
                                commitresult = uploadservice.UploadDocumentWithHandler(irauth, irpath, uplhandler)
                                ' This check is case-insensitive, while the other success checks
                                ' compare with lowercase "true" exactly. A missing success
                                ' attribute throws, and the outer Catch turns that into the status
                                ' text.
                                If commitresult.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                                    uploadstatus = "OK"
                                Else
                                    uploadstatus = commitresult.GetAttribute("error")
                                End If
                            Else
                                ' CreateUploadHandler failed, so no chunk was sent and the
                                ' server's error becomes the status.
                                uploadstatus = handlerresult.GetAttribute("error")
                            End If
                            handlerresult = Nothing
                        Else
                            uploadstatus = "Local file not found: " & localpath
                        End If
                    Catch ex As Exception
                        ' An exception anywhere in the chunked path, including while opening or
                        ' reading the file, ends up as the status message.
                        uploadstatus = ex.Message
                    Finally
                        crc = Nothing
                        chunkservice = Nothing
                    End Try
                Else
                    Dim fs As System.IO.FileStream
                    Dim reader As System.IO.BinaryReader
                    fs = New IO.FileStream(localpath, IO.FileMode.Open, IO.FileAccess.Read)
                    reader = New IO.BinaryReader(fs)
                    Dim filecontent() As Byte
                    ' The length fits an Int32 here because this branch only handles files of 2
                    ' MiB or less.
                    filecontent = reader.ReadBytes(Convert.ToInt32(fs.Length))

                    reader.Close()
                    fs.Close()
                    reader = Nothing
                    fs = Nothing
                    Dim el As XmlElement = uploadservice.UploadDocument(irauth, irpath, filecontent)
                    If el.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                        uploadstatus = "OK"
                    Else
                        uploadstatus = el.GetAttribute("error")
                    End If
                    el = Nothing
                End If
            Else
                ' Upper-case wording tells this missing-file message apart from the one in the
                ' chunked branch.
                uploadstatus = "LOCAL FILE NOT FOUND: " & localpath
            End If
        Catch ex As Exception
            uploadstatus = ex.Message
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sends one chunk. On success it returns True and, for the last chunk, puts the server's
    ''' whole-file CRC in ReturnedFileCRC. tryagain is set when the server asks for a resend, and
    ''' errmessage and uploadstatus are set for other failures and for exceptions.
    ''' </summary>
    Public Function uploadchunk(ByRef chunkservice As inforouter.srv, uplhandler As String, ByRef buffer() As Byte, ByRef tryagain As Boolean, ByRef errmessage As String,
                      lastchunk As Boolean, ByRef chunkcrc As Int32, ByRef ReturnedFileCRC As Integer) As Boolean
        Dim el As XmlElement = Nothing
        Try
            ' Cleared on every call, so a value left over from an earlier attempt cannot cause a
            ' retry prompt.
            tryagain = False
            el = chunkservice.UploadFileChunk(irauth, uplhandler, buffer, Hex(chunkcrc), lastchunk)
            If el.GetAttribute("success") = "true" Then
                If lastchunk Then
                    ' Only the last chunk's reply carries the whole-file CRC, which is parsed from
                    ' hex.
                    ReturnedFileCRC = Int32.Parse(el.GetAttribute("filehexcrc"), Globalization.NumberStyles.HexNumber)
                End If
                Return True
            Else
                ' A resend request sets only tryagain. errmessage and uploadstatus stay as the
                ' caller left them.
                If el.GetAttribute("tryagain") = "true" Then
                    tryagain = True
                Else
                    errmessage = el.GetAttribute("error")
                    uploadstatus = el.GetAttribute("error")
                End If
            End If
        Catch ex As Exception
            errmessage = ex.Message
            uploadstatus = ex.Message
        Finally
            el = Nothing
        End Try
        ' Reached only after a failure or an exception. The result is True only if ReturnedFileCRC
        ' is already nonzero. In uploadfile it stays 0 until the last chunk succeeds, so failures
        ' come back as False there.
        Return ReturnedFileCRC <> 0
    End Function

    ''' <summary>
    ''' Leaves "OK" in uploadstatus when the folder exists, "CREATED" when it was made, or "Folder
    ''' Error: " followed by the server message. Any unsuccessful lookup leads to a create attempt.
    ''' </summary>
    Private Sub checkfolderpath(ByVal folderpath As String)
        Dim folderservice As New inforouter.srv()
        folderservice.Url = srvurl
        ' Any reply without success="true" is treated as "folder missing", not as an error to
        ' report.
        Dim el As XmlElement = folderservice.GetFolder(irauth, folderpath, False, False, False, False)
        If el.GetAttribute("success") = "true" Then
            uploadstatus = "OK"
        Else
            ' A create failure is reported with the "Folder Error: " prefix so it differs from
            ' upload messages.
            Dim createresult As XmlElement = folderservice.CreateFolder(irauth, folderpath)
            If createresult.GetAttribute("success") = "true" Then
                uploadstatus = "CREATED"
            Else
                uploadstatus = "Folder Error: " & createresult.GetAttribute("error")
            End If
        End If
        folderservice = Nothing
        el = Nothing
    End Sub

    Private Sub upfile_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles upfile.ProgressChanged
        ' The result is filed by uploadstatus, while the line shown is uploadmessage. Both are
        ' expected to be set before progress is reported.
        If uploadstatus = "OK" Then
            With successlist
                .Items.Add("----------------------------------------------------------------------------------------------------------")
                .Items.Add("File: " & uploadlocalfile)
                .Items.Add("Upload to: " & uploaddestination)
                .Items.Add("Status: " & uploadmessage)
                .SelectedIndex = .Items.Count - 1
            End With
        Else
            ' Set on the first failure and never cleared here. The completion handler reads it to
            ' decide whether the form stays open.
            uploadfailed = True
            With errorlist
                .Items.Add("----------------------------------------------------------------------------------------------------------")
                .Items.Add("File: " & uploadlocalfile)
                .Items.Add("Upload to: " & uploaddestination)
                .Items.Add("Status: " & uploadmessage)
                .SelectedIndex = .Items.Count - 1
            End With
        End If
        ' Cleared only after the entry is added to a list.
        reportingprogress = False
    End Sub

    Private Sub upfile_RunWorkerCompleted(ByVal sender As Object,
                                      ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles upfile.RunWorkerCompleted

        ' A short date may contain slashes, which would otherwise be read as folder separators.
        ' Hour and minute are not zero-padded, so 9:05 gives "95". The writers open with append
        ' False, so an existing log with the same name is overwritten.
        Dim successlogpath As String = uplogfolder & "\" & jobname.Text & "_" & batchname.Text & "_" & Date.Today.ToShortDateString.Replace("/", "") & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString _
                         & "_success.txt"
        ' Built from the same parts as the success log name, so the two logs of one run differ
        ' only in their suffix.
        Dim errorlogpath As String = uplogfolder & "\" & jobname.Text & "_" & batchname.Text & "_" & Date.Today.ToShortDateString.Replace("/", "") & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString _
                         & "_error.txt"
        Dim logwriter As New StreamWriter(successlogpath, False)

        ' The closing banner is added before the lists are written, so both log files end with it.
        With successlist
            .Items.Add("----------------------------------------------------------------------------------------------------------")
            .Items.Add("    ")
            .Items.Add("    ")
            .Items.Add("********** Upload Files Finished **********")
            .Items.Add("    ")
            .Items.Add("    ")
            .SelectedIndex = .Items.Count - 1
        End With
        With errorlist
            .Items.Add("----------------------------------------------------------------------------------------------------------")
            .Items.Add("    ")
            .Items.Add("    ")
            .Items.Add("********** Upload Files Finished **********")
            .Items.Add("    ")
            .Items.Add("    ")
            .SelectedIndex = .Items.Count - 1
        End With

        ' Writes every list line, including separators and blank padding lines, in display order.
        For Each logline As String In successlist.Items
            logwriter.WriteLine(logline)
        Next
        logwriter.Close()

        logwriter = New StreamWriter(errorlogpath, False)
        For Each logline As String In errorlist.Items
            logwriter.WriteLine(logline)
        Next
        logwriter.Close()

        menustrip.Visible = False
        ' In hide-and-close mode, a run with any failure brings the form back into view and the
        ' taskbar so the errors can be read. A clean run just closes the form.
        If hideandclose Then
            If uploadfailed Then
                ShowInTaskbar = True
                Me.Show()
            Else
                Me.Close()
            End If

        End If

    End Sub
End Class
