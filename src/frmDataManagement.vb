''' <summary>
''' Converts a CSV of readings, one reading per line, into a table with one row per timestamp and
''' one column per channel, and writes it to a second CSV chosen by the user. The convert button
''' drives the flow. First, GetChannelName reads the source file into Elements and collects the
''' distinct channel keys in Channels. Next, ConvertAll or ConvertRange turns Elements into
''' timestamp, channel and reading triples in Values. Finally, the button handler pivots those
''' triples into the rich text box and saves it. Elements, Channels and Values are form-level lists
''' shared by these steps, so GetChannelName must run before either convert method.
''' </summary>
Public Class frmDataManagement
    Dim AppDir As String = System.AppDomain.CurrentDomain.BaseDirectory
    Dim DataDir = AppDir + "Data"
    Dim FromFilePath As String = ""
    Dim ToFilePath As String = ""
    ''' <summary>
    ''' Taken once when the form is created and reused by GetChannelName on every run; FileClose
    ''' there releases it so the next run can open it again.
    ''' </summary>
    Dim FileNum As Integer = FreeFile()

    ''' <summary>
    ''' Each item is a String array of timestamp, channel key and reading, kept in source-file
    ''' order.
    ''' </summary>
    Dim Values As New ArrayList
    ''' <summary>
    ''' Distinct channel keys in the order they are first met; this order fixes the output column
    ''' order.
    ''' </summary>
    Dim Channels As New ArrayList
    ''' <summary>
    ''' Split fields of every data line kept by GetChannelName, reread by ConvertAll and
    ''' ConvertRange.
    ''' </summary>
    Dim Elements As New ArrayList

    Private Sub frmDataManagement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default custom range covers the last seven days, ending now.
        datFrom.Value = Now.AddDays(-7)
        datTo.Value = Now
    End Sub

    ''' <summary>
    ''' Wired to both the text box click and the button; only a confirmed dialog changes ToFilePath,
    ''' so cancelling keeps the earlier choice.
    ''' </summary>
    Private Sub FileTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileTo.MouseClick, btnFileTo.Click
        Dim FileToDiag As New SaveFileDialog
        With FileToDiag
            .Reset()
            .InitialDirectory = DataDir
            .Title = "Save to"
            .Filter = "Comma Separated Values File (*.CSV)|*.CSV"
            .OverwritePrompt = True
        End With
        If FileToDiag.ShowDialog() = DialogResult.OK Then
            ToFilePath = FileToDiag.FileName
            txtFileTo.Text = ToFilePath
        End If
    End Sub

    Private Sub FileFrom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileFrom.Click, txtFileFrom.MouseClick
        Dim FileFromDiag As New OpenFileDialog
        With FileFromDiag
            .InitialDirectory = DataDir
            .Title = "Select from"
            .Filter = "Comma Separated Values File (*.csv)|*.csv"
        End With
        If FileFromDiag.ShowDialog() = DialogResult.OK Then
            FromFilePath = FileFromDiag.FileName
            txtFileFrom.Text = FromFilePath
        End If
    End Sub

    Private Sub FileConversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileConversion.Click
        Dim SlotIndex As Integer = 0
        Dim Txt As String = ""
        Dim SpaceIndex As Integer = 0

        If txtFileFrom.Text = "" Then
            MessageBox.Show("Please select import data file.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFileFrom.Select()
            Exit Sub
        End If
        If txtFileTo.Text = "" Then
            MessageBox.Show("Please select export data file", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFileTo.Select()
            Exit Sub
        End If

        If rdoDateCustom.Checked = True Then
            ' The range is checked only in custom mode, and equal From and To values pass.
            If datTo.Value < datFrom.Value Then
                MessageBox.Show("Please check your date range.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        Try
            ' Dir returns an empty string when the file does not exist; a delete that fails, for
            ' example because another program holds the file open, stops the run before any
            ' reading starts.
            If Dir(ToFilePath) <> "" Then
                My.Computer.FileSystem.DeleteFile(ToFilePath)
            End If
        Catch ex As Exception
            MessageBox.Show("Please close the import / export data file.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        box.Text = ""
        Values.Clear()
        Channels.Clear()

        ' The form is disabled with a wait cursor for the run, and each exit path below re-enables
        ' it and resets the cursor.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Data Management ( Running )"

        Try
            GetChannelName()
            If rdoDateAll.Checked = True Then
                ConvertAll()
            Else
                ConvertRange()
            End If
            If Channels.Count > 0 And Values.Count > 0 Then
                ' VB array bounds are inclusive, so this has Channels.Count + 2 slots: date, time,
                ' then one per channel in Channels order.
                Dim OutputRow(Channels.Count + 1) As String
                For Each Item In Channels
                    Txt += Item + ","
                Next
                ' Txt ends with a comma, which Substring removes.
                box.AppendText("Date,Time," + Txt.Substring(0, Txt.Length - 1) + vbCrLf)


                ' Each triple fills one channel slot of the current row, and a row is written when
                ' the timestamp changes. With Channels {A, B} and triples (D T1, A, 5), (D T1, B,
                ' 7), (D T2, A, 6), the loop writes D,T1,5,7 on reaching T2, and the final flush
                ' writes D,T2,6, with an empty cell for B.
                For LoopV = 0 To Values.Count - 1
                    SlotIndex = 0
                    ' Rejoining date and time with a space rebuilds the original timestamp, since
                    ' it was split at its first space; the OutputRow(0) test keeps the first
                    ' triple from writing an empty row.
                    If Values(LoopV)(0) <> OutputRow(0) + " " + OutputRow(1) And Values(LoopV)(0) <> "" And OutputRow(0) <> "" Then
                        Txt = ""
                        While SlotIndex < OutputRow.Count
                            Txt = Txt + OutputRow(SlotIndex) + ","
                            SlotIndex = SlotIndex + 1
                        End While
                        box.AppendText(Txt.Substring(0, Txt.Length - 1) + vbCrLf)
                        ' Cleared slots become Nothing, which concatenates as an empty string, so
                        ' channels with no reading in the next row stay empty.
                        Array.Clear(OutputRow, 0, Channels.Count + 2)
                    End If

                    If Values(LoopV)(0) <> "" Then
                        Try
                            ' A timestamp with no space gives SpaceIndex -1, Substring throws, and
                            ' the whole triple is skipped.
                            SpaceIndex = Values(LoopV)(0).ToString().IndexOf(" ")
                            OutputRow(0) = Values(LoopV)(0).ToString().Substring(0, SpaceIndex)
                            OutputRow(1) = Values(LoopV)(0).ToString().Substring(SpaceIndex + 1)
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If

                    Try
                        ' The column is the channel's Channels index shifted past the date and
                        ' time slots; a later reading for the same channel and timestamp
                        ' overwrites the earlier one.
                        OutputRow(Channels.IndexOf(Values(LoopV)(1)) + 2) = Values(LoopV)(2)
                    Catch ex As Exception
                        OutputRow(Channels.IndexOf(Values(LoopV)(1)) + 2) = "-"
                    End Try
                Next

                ' Writes the last row, which the loop never writes itself; a row never filled has
                ' Nothing in slot 0, which VB treats as equal to an empty string.
                If OutputRow(0) <> "" Then
                    Txt = ""
                    SlotIndex = 0
                    While SlotIndex < Channels.Count + 2
                        Txt = Txt + OutputRow(SlotIndex) + ","
                        SlotIndex = SlotIndex + 1
                    End While
                    box.AppendText(Txt.Substring(0, Txt.Length - 1) + vbCrLf)
                End If
            Else
                Me.Enabled = True
                Me.Cursor = Cursors.Arrow
                Me.Text = "Data Management ( Warning )"
                MessageBox.Show("No data found within this date range.", "Warning Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Saves as plain text, so the file holds exactly the appended CSV lines.
            box.SaveFile(ToFilePath, RichTextBoxStreamType.PlainText)
            Me.Enabled = True
            Me.Cursor = Cursors.Arrow
            Me.Text = "Data Management ( Complete )"
            MessageBox.Show("Data conversion complete.", "Message", MessageBoxButtons.OK, MessageBoxIcon.None)
        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Arrow
            Me.Text = "Data Management ( Error occurred )"
            MessageBox.Show("Error occurred. Please contact DaldeRen Monitoring Systems.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The pickers are used only in custom mode, so they are locked while all dates are chosen.
    ''' </summary>
    Private Sub rdoDateAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDateAll.CheckedChanged
        datFrom.Enabled = False
        datTo.Enabled = False
    End Sub

    Private Sub rdoDateCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDateCustom.CheckedChanged
        datFrom.Enabled = True
        datTo.Enabled = True
    End Sub

    ''' <summary>
    ''' A channel key is field 2, joined to field 4 by an underscore when a fifth field exists and
    ''' is non-empty. For example, the line T,5,Temp,x,Probe1 gives Temp_Probe1, while T,5,Temp
    ''' gives Temp.
    ''' </summary>
    Private Sub GetChannelName()
        Dim ChannelKey As String = ""
        Dim LineText As String = ""
        Dim Line() As String

        Try
            Elements.Clear()
            FileOpen(FileNum, FromFilePath, OpenMode.Input)
            While Not EOF(FileNum)
                LineText = LineInput(FileNum)
                If LineText.Length > 0 Then
                    Line = Split(LineText, ",")
                    If Line.Length > 0 Then
                        ' Lines whose first field is "date" in any letter case are header lines
                        ' and are skipped.
                        If Line(0).ToLower <> "date" Then
                            ' A line with fewer than three fields throws on Line(2), so it is
                            ' neither kept nor counted as a channel.
                            Try
                                If Line.Length > 4 Then
                                    ChannelKey = IIf(Line(4) <> "", Line(2) + "_" + Line(4), Line(2))
                                Else
                                    ChannelKey = Line(2)
                                End If
                                Elements.Add(Line)
                            Catch ex As Exception
                                Continue While
                            End Try

                            If Channels.Contains(ChannelKey) = False Then
                                Channels.Add(ChannelKey)
                            End If
                        End If
                    End If
                End If
            End While
            FileClose(FileNum)
        Catch ex As Exception
            ' The file number is closed on both paths, and the error is rethrown so the button
            ' handler reports it.
            FileClose(FileNum)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one triple per kept line with no date filter; a blank first field means the line
    ''' shares the timestamp of the nearest earlier line that had one, and lines before any
    ''' timestamp get an empty timestamp.
    ''' </summary>
    Private Sub ConvertAll()
        Dim Name As String = ""
        Dim LastTime As String = ""

        Try
            Values.Clear()

            For Loop1 = 0 To Elements.Count - 1
                If Elements(Loop1)(0) <> LastTime And Elements(Loop1)(0) <> "" Then
                    LastTime = Elements(Loop1)(0)
                End If
                Try
                    If Elements(Loop1).Length > 4 Then
                        Name = IIf(Elements(Loop1)(4) <> "", Elements(Loop1)(2) & "_" & Elements(Loop1)(4), Elements(Loop1)(2))
                    Else
                        Name = Elements(Loop1)(2)
                    End If
                    ' Field 1 is the reading.
                    Values.Add(New String() {LastTime, Name, Elements(Loop1)(1)})
                Catch ex As Exception
                    Continue For
                End Try
            Next
        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Arrow
            Me.Text = "Data Management ( Error occurred )"
            MessageBox.Show("Error occurred. Please contact DaldeRen Monitoring Systems.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same triples as ConvertAll, but only for timestamps whose calendar date lies
    ''' within the pickers' range, both ends included. InRange remembers whether the last
    ''' timestamped line was in range, so following lines with a blank first field inherit that
    ''' decision.
    ''' </summary>
    Private Sub ConvertRange()
        Dim Name As String = ""
        Dim LastTime As String = ""
        Dim InRange As Boolean = False
        Dim MyDate As DateTime

        Try
            Values.Clear()

            For Loop1 = 0 To Elements.Count - 1
                If Elements(Loop1)(0) <> LastTime And Elements(Loop1)(0) <> "" Then
                    LastTime = Elements(Loop1)(0)
                End If
                Try
                    ' A blank-timestamp line while out of range falls to the Else branch, which
                    ' retests the unchanged LastTime and so leaves the line excluded.
                    If Elements(Loop1)(0) = "" And InRange = True Then
                        If Elements(Loop1).Length > 4 Then
                            Name = IIf(Elements(Loop1)(4) <> "", Elements(Loop1)(2) & "_" & Elements(Loop1)(4), Elements(Loop1)(2))
                        Else
                            Name = Elements(Loop1)(2)
                        End If
                        Values.Add(New String() {LastTime, Name, Elements(Loop1)(1)})
                    Else
                        ' IndexOf must be above zero, so a timestamp with no space, or an empty
                        ' LastTime before any timestamp is seen, neither adds a triple nor changes
                        ' InRange.
                        If LastTime.IndexOf(" ") > 0 Then
                            ' Only the text before the first space is compared, so the time of day
                            ' (and any AM/PM after it) is ignored.
                            MyDate = CDate(LastTime.Substring(0, LastTime.IndexOf(" ")))
                            ' ToShortDateString drops the time of day, and the strings are
                            ' converted back to dates for the comparison, so each bound is
                            ' midnight of its picker's day. A reading late on the To day still
                            ' passes because MyDate also holds only the date part.
                            If MyDate >= datFrom.Value.ToShortDateString And MyDate <= datTo.Value.ToShortDateString Then
                                InRange = True
                                If Elements(Loop1).Length > 4 Then
                                    Name = IIf(Elements(Loop1)(4) <> "", Elements(Loop1)(2) & "_" & Elements(Loop1)(4), Elements(Loop1)(2))
                                Else
                                    Name = Elements(Loop1)(2)
                                End If
                                Values.Add(New String() {LastTime, Name, Elements(Loop1)(1)})
                            Else
                                InRange = False
                            End If
                        End If

                    End If
                Catch ex As Exception
                    Continue For
                End Try
            Next
        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Arrow
            Me.Text = "Data Management ( Error occurred )"
            MessageBox.Show("Error occurred. Please contact DaldeRen Monitoring Systems.", "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
