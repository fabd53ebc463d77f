' The tests share one X display and one UI thread, so they run one after another in this class.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own empty folder under the system temp path, named with a fresh
    ''' GUID, so .dat and .csv files from one test never show up in another; the constructor creates
    ''' it and Dispose deletes it.
    ''' </summary>
    Private ReadOnly datFolder As String = Path.Combine(Path.GetTempPath(), "datfolder-" & Guid.NewGuid().ToString("N"))
    Private form As Form1

    Public Sub New()
        Directory.CreateDirectory(datFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' form stays Nothing until Open or the start test sets it, and the ?. then skips disposal.
        ' The recursive delete also removes the .csv files and any "out" subfolder a test made.
        form?.Dispose()
        Directory.Delete(datFolder, True)
    End Sub

    ' Opens the main window as the user sees it, with a location text of the test's own.
    Private Sub Open()
        ' The box texts are set only after Show. "TestSite" comes back in every CSV file name and
        ' in the CSV's first row, and txtDatFolder points the converter at the files WriteDat
        ' made.
        form = New Form1()
        form.Show()
        form.txtUPMULocation.Text = "TestSite"
        form.txtDatFolder.Text = datFolder
    End Sub

    ' Runs the action while closing every modal window that it opens (folder dialogs, message
    ' boxes) as a user would, and returns the texts of the message boxes.
    Private Function CloseModalWindows(action As Action) As List(Of String)
        Dim messages As New List(Of String)
        ' The Tick handler runs through the message loop, which a modal dialog keeps running, so
        ' every 50 ms it can close windows while action() is still blocked inside one.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' Every open form except the main window counts as modal.
                                   ' ToList copies the set first, because Close changes
                                   ' Application.OpenForms during the loop.
                                   For Each modal In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                       ' A window whose type has a non-public msgbox_text field is
                                       ' taken for a message box, and its text is recorded in
                                       ' closing order. Folder dialogs lack the field and are only
                                       ' closed. If no window opens, the list is empty.
                                       Dim text = modal.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text IsNot Nothing Then messages.Add(CStr(text.GetValue(modal)))
                                       modal.Close()
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return messages
    End Function

    ' Writes a .dat file of the given number of one-second records in the recorder's layout. Every
    ' field holds its own value, so a row shows whether each column comes from the right field.
    Private Sub WriteDat(name As String, seconds As Integer, interval As Single, extended As Boolean)
        ' Each record is one Single interval, six Int32 date parts, 120 Int32 values, 6×120 pairs
        ' of Singles, four Int32 values, seven Singles and, if extended, 6×120 more Singles, all
        ' little-endian. That comes to 6312 bytes, or 9192 when extended.
        Using writer As New BinaryWriter(File.Create(Path.Combine(datFolder, name)))
            For sec = 0 To seconds - 1
                writer.Write(interval)
                ' Year, month, day, hour, minute and the record's second. Second 0 of the first
                ' record gives the file name stamp 20260307140500.
                For Each part In {2026, 3, 7, 14, 5, sec}
                    writer.Write(part)
                Next
                ' There are always 120 sample slots, even at a 10 ms interval.
                For sample = 0 To 119
                    writer.Write(7000 + sample)
                Next
                For channel = 1 To 6
                    For sample = 0 To 119
                        writer.Write(100.25F * channel)
                        writer.Write(100.5F * channel)
                    Next
                Next
                For Each pll In {11, 12, 13, 14}
                    writer.Write(pll)
                Next
                For Each gps In {21.5F, 22.5F, 23.5F, 24.5F, 25.5F, 26.5F, 27.5F}
                    writer.Write(gps)
                Next
                If extended Then
                    For Each value In {31.5F, 32.5F, 33.5F, 34.5F, 35.5F, 36.5F}
                        For sample = 0 To 119
                            writer.Write(value)
                        Next
                    Next
                End If
            Next
        End Using
    End Sub

    Private Function Convert() As List(Of String)
        Return CloseModalWindows(Sub() form.btnConvert_dat_files_to_csv_files.PerformClick())
    End Function

    Private Function CsvFiles(folder As String) As String()
        ' Only file names in the top folder are returned, sorted, so they compare in a fixed order
        ' and subfolders such as "out" are not searched.
        Return Directory.GetFiles(folder, "*.csv").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub Start_OpensForm1WithItsDefaults()
        ' The program's Main runs My.MyApplication, which shows the form that OnCreateMainForm sets.
        Dim app As New Binary_dat_to_csv_file_converter.My.MyApplication()
        Dim members = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnCreateMainForm and MainForm are non-public, so reflection calls them just as the
        ' application start would. IsType fails unless the main form really is a Form1.
        app.GetType().GetMethod("OnCreateMainForm", members).Invoke(app, Nothing)
        form = Assert.IsType(Of Form1)(app.GetType().GetProperty("MainForm", members).GetValue(app))
        form.Show()

        Assert.True(form.RadioButton60Hz.Checked)
        Assert.Equal("1", form.ComboBoxRecordingPeriodInMinutes.Text)
        Assert.Equal(",", form.txtCSVFileDelimiter.Text)
        Assert.Equal("Period", form.ComboBoxCSVFileDecimalMark.Text)
        Assert.True(form.chkWriteCSVFilesToSameFolder.Checked)
        Assert.True(form.chkDatFilesContainAdditionalParameters.Checked)
        Assert.False(form.btnSelectCSVOutputFolder.Enabled)
        Assert.False(form.btnCancelFileConversion.Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingFolders_PutsTheDialogsPathsInTheBoxes()
        Open()
        ' The dialog is closed by the timer, and the box still takes the preset SelectedPath.
        form.FolderBrowserDialog1.SelectedPath = "/tmp/dat"
        CloseModalWindows(Sub() form.btnSelectDatFiles.PerformClick())
        Assert.Equal("/tmp/dat", form.txtDatFolder.Text)

        form.chkWriteCSVFilesToSameFolder.Checked = False
        Assert.True(form.btnSelectCSVOutputFolder.Enabled)
        form.FolderBrowserDialog2.SelectedPath = "/tmp/csv"
        CloseModalWindows(Sub() form.btnSelectCSVOutputFolder.PerformClick())
        Assert.Equal("/tmp/csv", form.txtOutputFolder.Text)

        form.chkWriteCSVFilesToSameFolder.Checked = True
        Assert.False(form.btnSelectCSVOutputFolder.Enabled)
    End Sub

    <Fact>
    Public Sub SameSeparatorAndDecimalMark_IsRefusedAndTheListFlips()
        Open()
        ' The default delimiter is ",", so choosing "Comma" clashes. One message box appears and
        ' the list goes back to "Period".
        Dim messages = CloseModalWindows(Sub() form.ComboBoxCSVFileDecimalMark.Text = "Comma")
        Assert.Equal({"File delimiter and decimal mark cannot be identical."}, messages)
        Assert.Equal("Period", form.ComboBoxCSVFileDecimalMark.Text)

        ' A "." delimiter now clashes with "Period", so after the message the list turns to
        ' "Comma" by itself.
        messages = CloseModalWindows(Sub() form.txtCSVFileDelimiter.Text = ".")
        Assert.Single(messages)
        Assert.Equal("Comma", form.ComboBoxCSVFileDecimalMark.Text)
    End Sub

    <Fact>
    Public Sub Convert_WritesOneCsvPerDatFileWithExtendedParameters()
        ' The interval is 1000/120 ≈ 8.333333 ms, so each second holds 120 rows.
        WriteDat("PMU00001.dat", 60, 1000 / 120.0F, True)
        WriteDat("PMU00002.dat", 60, 1000 / 120.0F, True)
        Open()

        Assert.Equal({"Successfully converted all files."}, Convert())

        Assert.Equal({"PMU00001-20260307140500-TestSite.csv", "PMU00002-20260307140500-TestSite.csv"}, CsvFiles(datFolder))
        Dim lines = File.ReadAllLines(Path.Combine(datFolder, "PMU00001-20260307140500-TestSite.csv"))
        ' There are 4 header lines plus 60 seconds × 120 rows, which is 7204 lines.
        Assert.Equal(4 + 60 * 120, lines.Length)
        ' Latitude and longitude are the second and fourth of the seven GPS Singles.
        Assert.Equal({"µPMU location,TestSite,", "µPMU latitude,22.5,", "µPMU longitude,24.5,"}, lines.Take(3))
        Assert.StartsWith("sample interval (msec),date stamp,time stamp,status,L1-E voltage RMS fundamental magnitude,", lines(3))
        Assert.EndsWith(",gps state,fundamental W total,fundamental VAR total,fundamental VA total,fundamental dPF total,frequency one second L1-E,frequency C37 L1-E,", lines(3))
        ' lines(5) is sample 1 of second 0. Its time is 0 + 1 × 8.333333 ms = 0.0083333 s, and its
        ' status is 7000 + 1. Each channel prints its second Single before its first, the four
        ' Int32 values come out as 14,13,11,12, and the GPS values are reordered. Every row ends
        ' with the delimiter.
        Assert.Equal("8.333333,2026/3/7,14:5:0.0083333,7001," &
                     "100.5,100.25,201,200.5,301.5,300.75,402,401,502.5,501.25,603,601.5," &
                     "14,13,11,12,21.5,27.5,23.5,22.5,24.5,25.5,26.5,31.5,32.5,33.5,34.5,35.5,36.5,", lines(5))
        ' Sample 119 of second 59 gives 59 + 119 × 0.0083333 = 59.9916667 s and a status of 7119.
        Assert.StartsWith("8.333333,2026/3/7,14:5:59.9916667,7119,", lines.Last())
        Assert.Equal("2", form.txtNumberOfFilesConverted.Text)
        Assert.Equal("100%", form.txtPercentPresentFileConverted.Text)
        Assert.False(form.btnCancelFileConversion.Enabled)
    End Sub

    <Fact>
    Public Sub Convert_WithoutExtendedParameters_At100SamplesASecond()
        ' A 10 ms interval means 100 rows per second, which is 4 + 6000 lines.
        WriteDat("PMU00001.dat", 60, 10, False)
        Open()
        form.chkDatFilesContainAdditionalParameters.Checked = False

        Convert()

        Dim lines = File.ReadAllLines(Path.Combine(datFolder, CsvFiles(datFolder).Single()))
        Assert.Equal(4 + 60 * 100, lines.Length)
        Assert.EndsWith(",gps state,", lines(3))
        Assert.Equal("10,2026/3/7,14:5:0.0100000,7001,100.5,100.25,201,200.5,301.5,300.75,402,401,502.5,501.25,603,601.5,14,13,11,12,21.5,27.5,23.5,22.5,24.5,25.5,26.5,", lines(5))
    End Sub

    <Fact>
    Public Sub Convert_AppliesTheSeparatorAndDecimalMark()
        WriteDat("PMU00001.dat", 60, 10, True)
        Open()
        ' Setting ";" first means the later "Comma" does not clash with the delimiter, so no
        ' message box appears.
        form.txtCSVFileDelimiter.Text = ";"
        form.ComboBoxCSVFileDecimalMark.Text = "Comma"
        Convert()
        Dim csv = Path.Combine(datFolder, CsvFiles(datFolder).Single())
        Assert.StartsWith("10;2026/3/7;14:5:0,0100000;7001;100,5;100,25;", File.ReadAllLines(csv)(5))

        ' With "." as separator the list turns to "Comma" by itself, and commas and periods swap.
        CloseModalWindows(Sub() form.txtCSVFileDelimiter.Text = ".")
        ' The same input gives the same file name, so this run writes over the earlier CSV.
        Convert()
        ' With "." between fields, numbers use commas, so 22.5 is written as 22,5.
        Assert.Equal("µPMU latitude.22,5.", File.ReadAllLines(csv)(1))
        Assert.StartsWith("10.2026/3/7.14:5:0,0100000.7001.100,5.100,25.", File.ReadAllLines(csv)(5))
    End Sub

    <Fact>
    Public Sub Convert_WritesToTheChosenOutputFolder()
        WriteDat("PMU00001.dat", 60, 10, True)
        ' The output folder sits inside datFolder, so Dispose removes it. CsvFiles(datFolder) does
        ' not search it, so the first assert checks that nothing was written beside the .dat
        ' files.
        Dim outputFolder = Directory.CreateDirectory(Path.Combine(datFolder, "out")).FullName
        Open()
        form.chkWriteCSVFilesToSameFolder.Checked = False
        form.FolderBrowserDialog2.SelectedPath = outputFolder
        CloseModalWindows(Sub() form.btnSelectCSVOutputFolder.PerformClick())

        Convert()

        Assert.Empty(CsvFiles(datFolder))
        Assert.Equal({"PMU00001-20260307140500-TestSite.csv"}, CsvFiles(outputFolder))
    End Sub

    <Fact>
    Public Sub AddParameters_WritesEachDatFileToTheOutputFolder()
        WriteDat("PMU00001.dat", 60, 10, False)
        WriteDat("PMU00002.dat", 60, 10, False)
        Dim outputFolder = Directory.CreateDirectory(Path.Combine(datFolder, "out")).FullName
        Open()
        form.chkWriteCSVFilesToSameFolder.Checked = False
        ' Setting the box directly chooses the folder without a dialog.
        form.txtOutputFolder.Text = outputFolder
        ' The window hides this button, so the test shows it to click it.
        form.btnAddParametersToDatFiles.Visible = True

        Assert.Equal({"Successfully created new files."}, CloseModalWindows(Sub() form.btnAddParametersToDatFiles.PerformClick()))

        For Each name In {"PMU00001.dat", "PMU00002.dat"}
            ' For these inputs the test expects each written file to match its source byte for
            ' byte.
            Assert.Equal(File.ReadAllBytes(Path.Combine(datFolder, name)), File.ReadAllBytes(Path.Combine(outputFolder, name)))
        Next
    End Sub

    <Fact>
    Public Sub Stop_FinishesThePresentFileAndConvertsNoOther()
        WriteDat("PMU00001.dat", 60, 10, True)
        WriteDat("PMU00002.dat", 60, 10, True)
        Open()
        ' The user clicks Stop while the first file converts.
        AddHandler form.txtPercentPresentFileConverted.TextChanged, Sub() form.btnCancelFileConversion.PerformClick()

        Assert.Empty(Convert())

        Assert.Single(CsvFiles(datFolder))
        Assert.Equal("1", form.txtNumberOfFilesConverted.Text)
        Assert.False(form.btnCancelFileConversion.Enabled)
    End Sub

    <Fact>
    Public Sub Convert_ShowsTheErrorForAFileShorterThanThePeriod()
        ' The file holds 30 seconds while the default period is one minute, so reading runs past
        ' its end. A single message box reports an EndOfStreamException, and no CSV is left
        ' behind.
        WriteDat("PMU00001.dat", 30, 10, True)
        Open()

        Dim messages = Convert()

        Assert.Contains("EndOfStreamException", Assert.Single(messages))
        Assert.Empty(CsvFiles(datFolder))
        Assert.Equal("0", form.txtNumberOfFilesConverted.Text)
        Assert.False(form.btnCancelFileConversion.Enabled)
    End Sub
End Class
