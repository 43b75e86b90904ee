Imports System.Xml
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub upfilea(ByVal irpath As String, localpath As String)
        'upload file to infoRouter using IMS web service method.
        Dim uploadservice As New inforouter.srv()
        uploadservice.Url = srvurl
        ' Starts as a value that is never "OK", so any path that sets nothing is listed as an
        ' error by upfile_ProgressChanged.
        cupload1 = "FF"
        Try
            If File.Exists(localpath) Then
                Dim lfi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(localpath)
                ' 2097152 bytes is 2 MiB. Anything larger goes through an upload handler in
                ' chunks, and anything up to it goes in a single call.
                If lfi.Length > 2097152 Then
                    Dim ir_obj As inforouter.srv
                    Dim crc As CRC32
                    Try
                        If File.Exists(localpath) Then
                            Dim buffer() As Byte
                            Dim uplhandler As String = ""
                            Dim chunksize As Integer = 500000
                            ir_obj = New inforouter.srv()
                            ir_obj.Url = srvurl
                            Dim elh As XmlElement = ir_obj.CreateUploadHandler(irauth, chunksize)
                            If elh.GetAttribute("success") = "true" Then
                                uplhandler = elh.GetAttribute("UploadHandler")
                                ' The server may grant a chunk size other than the 500000 asked
                                ' for. Every read and the last-chunk test use the granted size.
                                chunksize = Integer.Parse(elh.GetAttribute("ChunkSize"))
                                Dim bfs As New FileStream(localpath, FileMode.Open, FileAccess.Read)
                                Dim br As New BinaryReader(bfs)
                                Dim bytesread As Long = 0
                                Dim filelength As Long = bfs.Length
                                Dim localcrc As Long = 0
                                Dim returnedcrc As Long = 0
                                Dim chunkcrc As Integer = 0
                                crc = New CRC32()
                                Dim elu As XmlElement
                                localcrc = crc.GetCrc32(bfs)
                                ' GetCrc32 on the stream reads it to the end, so the position goes
                                ' back to 0 before chunking. Without this the first ReadBytes
                                ' returns nothing and no chunk is sent.
                                bfs.Seek(0, SeekOrigin.Begin)
                                Do
                                    buffer = br.ReadBytes(chunksize)
                                    If buffer.Length > 0 Then
                                        chunkcrc = crc.GetCrc32(buffer)
                                        bytesread += chunksize
                                        Dim tryagain As Boolean
                                        Dim errmessage As String
                                        Dim lastchunk As Boolean
' A retry resends the same buffer with the same chunk CRC. The flags are cleared so the previous
' attempt's result does not carry into this one.
retrychunk:
                                        tryagain = False
                                        errmessage = ""
                                        ' bytesread grows by chunksize, not by bytes actually
                                        ' read, so the equality only catches a file that is an
                                        ' exact multiple of chunksize. Otherwise the short final
                                        ' buffer marks the end. With chunksize 500000, a
                                        ' 1,200,000-byte file ends on a 200,000-byte chunk, and a
                                        ' 1,000,000-byte file ends when bytesread reaches
                                        ' 1,000,000.
                                        lastchunk = buffer.Length < chunksize Or filelength = bytesread
                                        If Not uplchunk(ir_obj, uplhandler, buffer, tryagain, errmessage, lastchunk, chunkcrc, returnedcrc) Then
                                            If tryagain Then
                                                If MsgBox(errmessage, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, "error") = MsgBoxResult.Retry Then
                                                    GoTo retrychunk
                                                End If
                                                Exit Do
                                            End If
                                            cupload1 = errmessage
                                            Exit Do
                                        End If
                                        If lastchunk Then
                                            ' The whole-file CRC returned with the last chunk must
                                            ' match the one computed before sending. Otherwise the
                                            ' loop stops with a checksum message.
                                            If returnedcrc <> localcrc Then
                                                cupload1 = "Server returned checksum is different than local file checksum."
                                                Exit Do
                                            End If
                                            cupload1 = "OK"
                                        End If
                                    End If
                                Loop While buffer.Length <> 0
                                br.Close()
                                bfs.Close()
                                crc = Nothing
                                br = Nothing
                                bfs = Nothing
                                ' Only an upload whose last chunk went through with a matching
                                ' checksum is committed. Otherwise cupload1 keeps the reason.
                                If cupload1 <> "OK" Then Exit Try
                                elu = uploadservice.UploadDocumentWithHandler(irauth, irpath, uplhandler)
                                If elu.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                                    cupload1 = "OK"
                                Else
                                    cupload1 = elu.GetAttribute("error")
                                End If
                            Else
                                cupload1 = elh.GetAttribute("error")
                            End If
                            elh = Nothing
                        Else
                            cupload1 = "Local file not found: " & localpath
                        End If
                    Catch ex As Exception
                        cupload1 = ex.Message
                    Finally
                        crc = Nothing
                        ir_obj = Nothing
                    End Try
                Else
                    Dim fs As System.IO.FileStream
                    Dim r As System.IO.BinaryReader
                    fs = New IO.FileStream(localpath, IO.FileMode.Open, IO.FileAccess.Read)
                    r = New IO.BinaryReader(fs)
                    Dim b() As Byte
                    b = r.ReadBytes(Convert.ToInt32(fs.Length))

                    r.Close()
                    fs.Close()
                    r = Nothing
                    fs = Nothing
                    Dim el As XmlElement = uploadservice.UploadDocument(irauth, irpath, b)
                    If el.Attributes("success").Value.ToUpperInvariant = "TRUE" Then
                        cupload1 = "OK"
                    Else
                        cupload1 = el.GetAttribute("error")
                    End If
                    el = Nothing
                End If
            Else
                cupload1 = "LOCAL FILE NOT FOUND: " & localpath
            End If
        Catch j As Exception
            cupload1 = j.Message
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sends one chunk. On success it returns True and, for the last chunk, puts the server's
    ''' whole-file CRC in ReturnedFileCRC. tryagain is set when the server asks for a resend, and
    ''' errmessage and cupload1 are set for other failures and for exceptions.
    ''' </summary>
    Public Function uplchunk(ByRef ir_obj As inforouter.srv, uplhandler As String, ByRef buffer() As Byte, ByRef tryagain As Boolean, ByRef errmessage As String,
                      lastchunk As Boolean, ByRef intcrc As Int32, ByRef ReturnedFileCRC As Integer) As Boolean
        Dim el As XmlElement = Nothing
        Try
            tryagain = False
            ' Hex writes the chunk CRC in uppercase hexadecimal without leading zeros.
            el = ir_obj.UploadFileChunk(irauth, uplhandler, buffer, Hex(intcrc).ToString, lastchunk)
            If el.GetAttribute("success") = "true" Then
                If lastchunk Then
                    ' The server's whole-file CRC arrives as hex text.
                    ReturnedFileCRC = Int32.Parse(el.GetAttribute("filehexcrc"), Globalization.NumberStyles.HexNumber)
                End If
                Return True
            Else
                If el.GetAttribute("tryagain") = "true" Then
                    tryagain = True
                Else
                    errmessage = el.GetAttribute("error")
                    cupload1 = el.GetAttribute("error")
                End If
            End If
        Catch ex As Exception
            errmessage = ex.Message
            cupload1 = ex.Message
        Finally
            el = Nothing
        End Try
        Return ReturnedFileCRC <> 0
    End Function

    ''' <summary>
    ''' Leaves "OK" in cupload1 when the folder exists, "CREATED" when it was made, or "Folder
    ''' Error: " followed by the server message. Any unsuccessful lookup leads to a create attempt.
    ''' </summary>
    Private Sub checkfolderpath(ByVal fpatha As String)
        Dim lfolderservice As New inforouter.srv()
        lfolderservice.Url = srvurl
        Dim el As XmlElement = lfolderservice.GetFolder(irauth, fpatha, False, False, False, False)
        If el.GetAttribute("success") = "true" Then
            cupload1 = "OK"
        Else
            Dim el1 As XmlElement = lfolderservice.CreateFolder(irauth, fpatha)
            If el1.GetAttribute("success") = "true" Then
                cupload1 = "CREATED"
            Else
                cupload1 = "Folder Error: " & el1.GetAttribute("error")
            End If
        End If
        lfolderservice = Nothing
        el = Nothing
    End Sub

    Private Sub upfile_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles upfile.ProgressChanged
        If cupload1 = "OK" Then
            With successlist
                .Items.Add("----------------------------------------------------------------------------------------------------------")
                .Items.Add("File: " & ccffup)
                .Items.Add("Upload to: " & ccppup)
                .Items.Add("Status: " & ssttup)
                .SelectedIndex = .Items.Count - 1
            End With
        Else
            ' Latched on the first failure. At completion it decides whether a hidden form is
            ' shown again.
            uploaderrortrue = True
            With errorlist
                .Items.Add("----------------------------------------------------------------------------------------------------------")
                .Items.Add("File: " & ccffup)
                .Items.Add("Upload to: " & ccppup)
                .Items.Add("Status: " & ssttup)
                .SelectedIndex = .Items.Count - 1
            End With
        End If
        reportprogress1 = False
    End Sub

    Private Sub upfile_RunWorkerCompleted(ByVal sender As Object,
                                      ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles upfile.RunWorkerCompleted
        Dim ctime As String = Date.Today.ToShortTimeString
        ctime = ctime.Replace(":", "")

        ' A short date may contain slashes, which would otherwise be read as folder separators.
        ' Hour and minute are not zero-padded, so 9:05 gives "95". The writers open with append
        ' False, so an existing log with the same name is overwritten.
        Dim sfilepath As String = uplogfolder & "\" & jobname.Text & "_" & batchname.Text & "_" & Date.Today.ToShortDateString.Replace("/", "") & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString _
                         & "_success.txt"
        Dim efilepath As String = uplogfolder & "\" & jobname.Text & "_" & batchname.Text & "_" & Date.Today.ToShortDateString.Replace("/", "") & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString _
                         & "_error.txt"
        Dim swtextfileout As New StreamWriter(sfilepath, False)

        ' The footer lines are added before the lists are written, so the log files end with them
        ' too.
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

        For Each Str As String In successlist.Items
            swtextfileout.WriteLine(Str)
        Next
        swtextfileout.Close()

        swtextfileout = New StreamWriter(efilepath, False)
        For Each Str As String In errorlist.Items
            swtextfileout.WriteLine(Str)
        Next
        swtextfileout.Close()

        menustrip.Visible = False
        ' When running hidden, the form reappears in the taskbar only if some upload failed, so
        ' the error list can be read. Otherwise it closes.
        If hideandclose Then
            If uploaderrortrue Then
                ShowInTaskbar = True
                Me.Show()
            Else
                Me.Close()
            End If

        End If

    End Sub
End Class
