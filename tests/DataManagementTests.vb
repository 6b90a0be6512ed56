''' <summary>Each test drives a new frmDataManagement, shown as the program shows it.</summary>
Public Class DataManagementTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh form per test, since xUnit builds a new instance of this class for each test.
    ''' </summary>
    Private ReadOnly Form As New frmDataManagement
    ''' <summary>
    ''' Sits in its own new temporary folder, so the file exists only once a conversion in this test
    ''' writes it.
    ''' </summary>
    Private ReadOnly Output As String = Path.Combine(NewFolder(), "out.csv")

    Public Sub New()
        Form.Show()
        ' Lets the shown form process its pending messages before a test starts clicking.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
    End Sub

    ''' <summary>Browses for both files, runs the conversion and returns the caption of the message it ends with.</summary>
    Private Function Convert(input As String) As String
        ' Input is chosen before output, and the caption returned is that of the box the
        ' conversion opens.
        Click(Form.btnFileFrom, Choose(input, "Open"))
        Click(Form.btnFileTo, Choose(Output, "Save"))
        Return Click(Form.btnFileConversion)
    End Function

    <Fact>
    Sub StartsWithAllDatesAndTheLastWeekAsCustomRange()
        Assert.True(Form.rdoDateAll.Checked)
        Assert.False(Form.datFrom.Enabled)
        Assert.False(Form.datTo.Enabled)
        ' The custom range defaults to the seven days ending today, compared by date only.
        Assert.Equal(Today.AddDays(-7), Form.datFrom.Value.Date)
        Assert.Equal(Today, Form.datTo.Value.Date)
    End Sub

    <Fact>
    Sub ImportBrowseShowsTheChosenFileAndCancelKeepsTheBox()
        Dim input = NewFile("Date,Value,Channel,Unit,Suffix")
        ' Cancelling still returns the dialog caption but leaves the text box empty.
        Assert.Equal("Select from", Click(Form.btnFileFrom, Choose(input, "Cancel")))
        Assert.Equal("", Form.txtFileFrom.Text)
        Click(Form.btnFileFrom, Choose(input, "Open"))
        Assert.Equal(input, Form.txtFileFrom.Text)
    End Sub

    <Fact>
    Sub ExportBrowseShowsTheChosenFile()
        Assert.Equal("Save to", Click(Form.btnFileTo, Choose(Output, "Save")))
        Assert.Equal(Output, Form.txtFileTo.Text)
    End Sub

    <Fact>
    Sub ConvertsAllDatesToOneRowPerTimestamp()
        ' A row with an empty date holds another reading for the timestamp of the row above it.
        Dim input = NewFile("Date,Value,Channel,Unit,Suffix",
                            "2026-12-01 10:00:00,1.5,Temp,C,",
                            ",40,Hum,%,",
                            "2026-12-02 10:05:00,1.6,Temp,C,",
                            ",41,Hum,%,")
        Assert.Equal("Message", Convert(input))
        Assert.Equal("Data Management ( Complete )", Form.Text)
        ' Date and time get separate columns, and channels become columns in the order first seen.
        Assert.Equal({"Date,Time,Temp,Hum", "2026-12-01,10:00:00,1.5,40", "2026-12-02,10:05:00,1.6,41"}, File.ReadAllLines(Output))
    End Sub

    <Fact>
    Sub ConvertsOnlyTheCustomRangeWithBothDaysIncluded()
        Dim input = NewFile("Date,Value,Channel,Unit,Suffix",
                            "2026-12-01 23:59:00,1,Temp,C,",
                            "2026-12-02 00:00:00,2,Temp,C,",
                            ",20,Hum,%,",
                            "2026-12-03 23:59:00,3,Temp,C,",
                            "2026-12-04 00:00:00,4,Temp,C,",
                            ",40,Hum,%,")
        Form.rdoDateCustom.PerformClick()
        Assert.True(Form.datFrom.Enabled)
        Assert.True(Form.datTo.Enabled)
        Form.datFrom.Value = #12/3/2026#
        Form.datTo.Value = #12/2/2026#
        ' A From date later than To is expected to fail with no output file.
        Assert.Equal("Error Message", Convert(input))
        Assert.False(File.Exists(Output))

        ' Picker times are ignored: 00:00 on the 2nd through 23:59 on the 3rd is kept, so 1, 4 and
        ' the 40 after 4 drop out, and the row for 3 has an empty Hum cell.
        Form.datFrom.Value = #12/2/2026 8:00:00 AM#
        Form.datTo.Value = #12/3/2026 8:00:00 AM#
        Assert.Equal("Message", Click(Form.btnFileConversion))
        Assert.Equal({"Date,Time,Temp,Hum", "2026-12-02,00:00:00,2,20", "2026-12-03,23:59:00,3,"}, File.ReadAllLines(Output))
        ' A headerless file keeps its first line as data and its date and time text unchanged; the
        ' paths already in the boxes are reused.
        File.WriteAllLines(input, {"12/3/2026 11:59:00 PM,5,Temp,C,"})
        Assert.Equal("Message", Click(Form.btnFileConversion))
        Assert.Equal({"Date,Time,Temp", "12/3/2026,11:59:00 PM,5"}, File.ReadAllLines(Output))
    End Sub

    <Fact>
    Sub RefusesMissingFilesAndWarnsWhenNoReadingIsInRange()
        ' Focus starts on the button so the asserts can tell it moved to the empty path box.
        Form.btnFileConversion.Select()
        Assert.Equal("Error Message", Click(Form.btnFileConversion))
        Assert.Same(Form.txtFileFrom, Form.ActiveControl)

        Click(Form.btnFileFrom, Choose(NewFile("Date,Value,Channel,Unit,Suffix", "2026-12-01 10:00:00,1,Temp,C,"), "Open"))
        Form.btnFileConversion.Select()
        Assert.Equal("Error Message", Click(Form.btnFileConversion))
        Assert.Same(Form.txtFileTo, Form.ActiveControl)

        Click(Form.btnFileTo, Choose(Output, "Save"))
        Form.rdoDateCustom.PerformClick()
        Form.datFrom.Value = #11/1/2026#
        Form.datTo.Value = #11/2/2026#
        ' A November range holds none of the December readings.
        Assert.Equal("Warning Message", Click(Form.btnFileConversion))
        Assert.Equal("Data Management ( Warning )", Form.Text)
        Assert.False(File.Exists(Output))
    End Sub

    <Fact>
    Sub SkipsTheHeaderInAnyCaseAndKeysChannelsByNameAndSuffix()
        ' A header in capitals is still skipped; a suffix is joined to the channel name with an
        ' underscore, and a line without a suffix field is read too.
        Dim input = NewFile("DATE,VALUE,CHANNEL,UNIT,SUFFIX",
                            "2026-12-01 10:00:00,1,Temp,C,In",
                            "2026-12-01 10:00:00,2,Temp,C,",
                            "2026-12-01 10:00:00,3,Hum,%")
        Convert(input)
        Assert.Equal({"Date,Time,Temp_In,Temp,Hum", "2026-12-01,10:00:00,1,2,3"}, File.ReadAllLines(Output))
    End Sub

    <Fact>
    Sub WritesEmptyCellsForMissingReadingsAndOnlyTheLastRunsRows()
        Convert(NewFile("Date,Value,Channel,Unit,Suffix", "2026-12-01 10:00:00,1,Old,C,"))
        Click(Form.btnFileFrom, Choose(NewFile("Date,Value,Channel,Unit,Suffix",
                                               "2026-12-02 10:00:00,1,Temp,C,",
                                               ",2,Hum,%,",
                                               "2026-12-02 11:00:00,3,Temp,C,"), "Open"))
        ' Converts again onto the same output file, which is expected to hold only this run's
        ' rows, with no Old column.
        Click(Form.btnFileConversion)
        Assert.Equal({"Date,Time,Temp,Hum", "2026-12-02,10:00:00,1,2", "2026-12-02,11:00:00,3,"}, File.ReadAllLines(Output))
    End Sub
End Class
