''' <summary>
''' Converts binary µPMU recordings (.dat files) in a chosen folder into delimited text files, and
''' can also rewrite each recording to an output folder. Each run handler reads one file at a time
''' through file number 1 into upmu_complete_output, one element per recorded second. The convert
''' handler then builds one text row per sample, while the rewrite handler writes the same fields
''' back out through file number 2. binaryFileRecordingPeriodInSeconds and the additional-parameters
''' checkbox must be set before ReDim_upmu_complete_output is called, because both decide what gets
''' allocated. The enabled state of the Stop button marks a run in progress, and
''' ContinueFileConversion carries a Stop request into the file loop.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Set to False by the Stop button and checked before each file, so a stop takes effect between
    ''' files. Both run handlers reset it to True in Finally.
    ''' </summary>
    Dim ContinueFileConversion As Boolean = True
    ''' <summary>
    ''' Number of one-second records per file. The convert handler takes it from the minutes combo
    ''' box; the rewrite handler derives it from the file size.
    ''' </summary>
    Dim binaryFileRecordingPeriodInSeconds As Integer
    ''' <summary>
    ''' One element per recorded second. It is reallocated by ReDim_upmu_complete_output for every
    ''' file, so it only holds the file currently being processed.
    ''' </summary>
    Dim upmu_complete_output() As upmu_one_second_output
    ''' <summary>
    ''' Rows written per second of data. The convert handler replaces the radio-button value with
    ''' one computed from each file's sample interval.
    ''' </summary>
    Dim numSamplesPerSecond As Integer

    ''' <summary>
    ''' Read by FileGet as six consecutive Integers in declaration order, 24 bytes in all. The file
    ''' name and each row's date and time come from these fields.
    ''' </summary>
    Private Structure upmu_timestamp
        Dim year As Integer
        Dim month As Integer
        Dim day As Integer
        Dim hour As Integer
        Dim min As Integer
        Dim sec As Integer
    End Structure

    ''' <summary>
    ''' Phase comes before magnitude in the file, so this order must stay as declared. The text rows
    ''' print magnitude first and then phase.
    ''' </summary>
    Private Structure upmu_vector
        Dim phase_in_degrees As Single
        Dim fundamental_magnitude_volts As Single
    End Structure

    ''' <summary>
    ''' Fields are read one by one in the order sample interval, timestamp, status, then L1, L2, L3
    ''' and C1, C2, C3. The file layout follows that sequence.
    ''' </summary>
    Private Structure upmu_one_second_set
        Dim sample_interval_in_milliseconds As Single
        Dim timestamp As upmu_timestamp
        Dim status() As Integer
        Dim l1_e_vector_space() As upmu_vector
        Dim l2_e_vector_space() As upmu_vector
        Dim l3_e_vector_space() As upmu_vector
        Dim c1_e_vector_space() As upmu_vector
        Dim c2_e_vector_space() As upmu_vector
        Dim c3_e_vector_space() As upmu_vector
    End Structure

    ''' <summary>
    ''' Four Integers, 16 bytes per second. The text columns list Center_Frq_Offset, Curr_Err,
    ''' Ppl_State, Pps_Prd, which is not declaration order.
    ''' </summary>
    Private Structure upmu_debug_info_pll
        Dim Ppl_State As Integer
        Dim Pps_Prd As Integer
        Dim Curr_Err As Integer
        Dim Center_Frq_Offset As Integer
    End Structure

    ''' <summary>
    ''' Seven Singles, 28 bytes per second. The rows print Alt, HasFix, Hdop, Lat, Lon, Satellites,
    ''' State, which differs from the read order.
    ''' </summary>
    Private Structure upmu_debug_info_gps
        Dim Alt As Single
        Dim Lat As Single
        Dim Hdop As Single
        Dim Lon As Single
        Dim Satellites As Single
        Dim State As Single
        Dim HasFix As Single
    End Structure

    ''' <summary>
    ''' Six Single arrays of 120 entries each, read after the GPS block only when the
    ''' additional-parameters checkbox is ticked.
    ''' </summary>
    Private Structure upmu_one_second_expansion_set_one
        Dim fundamental_watts_total() As Single
        Dim fundamental_var_total() As Single
        Dim fundamental_va_total() As Single
        Dim fundamental_dpf_total() As Single
        Dim frequency_l1_e_one_second() As Single
        Dim frequency_l1_e_c37() As Single
    End Structure

    ''' <summary>
    ''' Groups everything read for one second. Only data's arrays and expansion_set_one's arrays
    ''' need allocating before a read.
    ''' </summary>
    Private Structure upmu_one_second_output
        Dim data As upmu_one_second_set
        Dim debug_info_pll As upmu_debug_info_pll
        Dim debug_info_gps As upmu_debug_info_gps
        Dim expansion_set_one As upmu_one_second_expansion_set_one
    End Structure

    ''' <summary>
    ''' ReDim without Preserve drops the previous file's values. The outer array gets indices 0
    ''' through the second count, and inner arrays are allocated for indices 0 through count minus
    ''' 1, each with 120 entries (0 to 119). FileGet fills a whole array, so each array read takes
    ''' 120 entries from the file.
    ''' </summary>
    Private Sub ReDim_upmu_complete_output()
        ReDim upmu_complete_output(binaryFileRecordingPeriodInSeconds)
        For i = 0 To binaryFileRecordingPeriodInSeconds - 1
            ReDim upmu_complete_output(i).data.status(119)
            ReDim upmu_complete_output(i).data.l1_e_vector_space(119)
            ReDim upmu_complete_output(i).data.l2_e_vector_space(119)
            ReDim upmu_complete_output(i).data.l3_e_vector_space(119)
            ReDim upmu_complete_output(i).data.c1_e_vector_space(119)
            ReDim upmu_complete_output(i).data.c2_e_vector_space(119)
            ReDim upmu_complete_output(i).data.c3_e_vector_space(119)
            ' When unticked, the expansion arrays stay Nothing. The read and row-building code
            ' test the same checkbox, so they never touch those arrays.
            If chkDatFilesContainAdditionalParameters.Checked Then
                ReDim upmu_complete_output(i).expansion_set_one.fundamental_watts_total(119)
                ReDim upmu_complete_output(i).expansion_set_one.fundamental_var_total(119)
                ReDim upmu_complete_output(i).expansion_set_one.fundamental_va_total(119)
                ReDim upmu_complete_output(i).expansion_set_one.fundamental_dpf_total(119)
                ReDim upmu_complete_output(i).expansion_set_one.frequency_l1_e_one_second(119)
                ReDim upmu_complete_output(i).expansion_set_one.frequency_l1_e_c37(119)
            End If
        Next
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Picking index 0 ensures SelectedItem in the convert handler is never empty and the
        ' decimal-mark combo starts with a value.
        ComboBoxRecordingPeriodInMinutes.SelectedIndex = 0
        ComboBoxCSVFileDecimalMark.SelectedIndex = 0
    End Sub

    Private Sub btnSelectDatFiles_Click(sender As Object, e As EventArgs) Handles btnSelectDatFiles.Click
        ' The dialog's result is not checked, so the text box takes whatever SelectedPath holds
        ' after the dialog closes.
        FolderBrowserDialog1.ShowDialog()
        txtDatFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub btnSelectCSVOutputFolder_Click(sender As Object, e As EventArgs) Handles btnSelectCSVOutputFolder.Click
        FolderBrowserDialog2.ShowDialog()
        txtOutputFolder.Text = FolderBrowserDialog2.SelectedPath
    End Sub

    ''' <summary>
    ''' For each .dat file, this reads every second, then builds a header and one row per sample,
    ''' swaps in the chosen delimiter and decimal mark, and writes the file.
    ''' </summary>
    Private Sub btnConvert_dat_files_to_csv_files_Click(sender As Object, e As EventArgs) Handles btnConvert_dat_files_to_csv_files.Click
        ' The Stop button is enabled only while a run goes on. DoEvents lets a second click in,
        ' and its run would reuse the shared records and file numbers.
        If btnCancelFileConversion.Enabled Then Exit Sub
        ' Only the top level of the chosen folder is searched.
        Dim dat_files = My.Computer.FileSystem.GetFiles(txtDatFolder.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.dat")
        Dim csv_file_name As String = ""
        Dim csv_file_header As String = ""

        'Ensure a decimal is a period
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        'The number of samples per second differs between 50Hz QUAROVIO-Alameda PMU (100 samples per second)
        'and 60Hz QUAROVIO-Alameda PMU (120 samples per second)
        If RadioButton50Hz.Checked Then numSamplesPerSecond = 100
        If RadioButton60Hz.Checked Then numSamplesPerSecond = 120

        ' Copies the input folder over the output folder, which is why the browse button is
        ' disabled while this box is ticked.
        If chkWriteCSVFilesToSameFolder.Checked Then txtOutputFolder.Text = txtDatFolder.Text

        ' Enabling Stop here also blocks a second run through the guard at the top of both run
        ' handlers until Finally disables it again.
        ContinueFileConversion = True
        btnCancelFileConversion.Enabled = True
        btnCancelFileConversion.Focus()
        txtNumberOfFilesConverted.Text = "0"

        Try
            'Write the file name based on the data in the .dat file
            For Each i In dat_files
                ' Exit Sub inside Try still runs Finally, so a stop disables Stop and resets the
                ' flag but skips the success message.
                If ContinueFileConversion = False Then Exit Sub
                ' SelectedItem is multiplied late-bound, so a numeric item such as 10 gives 600
                ' seconds. It is read again for each file.
                binaryFileRecordingPeriodInSeconds = ComboBoxRecordingPeriodInMinutes.SelectedItem * 60
                ' Must follow the line above, because the array size depends on the new second
                ' count.
                ReDim_upmu_complete_output()

                'Open the binary file and read the data into the structure variable upmu_complete_output
                FileOpen(1, i, OpenMode.Binary)
                For sec = 0 To (binaryFileRecordingPeriodInSeconds - 1)
                    ' The read order must match the file's byte order exactly. Any change here
                    ' shifts every later field.
                    FileGet(1, upmu_complete_output(sec).data.sample_interval_in_milliseconds)
                    FileGet(1, upmu_complete_output(sec).data.timestamp)
                    FileGet(1, upmu_complete_output(sec).data.status)
                    FileGet(1, upmu_complete_output(sec).data.l1_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.l2_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.l3_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c1_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c2_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c3_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).debug_info_pll)
                    FileGet(1, upmu_complete_output(sec).debug_info_gps)
                    If chkDatFilesContainAdditionalParameters.Checked Then
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.fundamental_watts_total)
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.fundamental_var_total)
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.fundamental_va_total)
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.fundamental_dpf_total)
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.frequency_l1_e_one_second)
                        FileGet(1, upmu_complete_output(sec).expansion_set_one.frequency_l1_e_c37)
                    End If
                Next
                ' The file is closed before the rows are built, so the Catch only has to close
                ' number 1 if the read itself fails.
                FileClose(1)

                'Create the csv_file_name
                csv_file_name = Mid(i, InStrRev(i, IO.Path.DirectorySeparatorChar) + 1, 8) & "-" & upmu_complete_output(0).data.timestamp.year & Format(upmu_complete_output(0).data.timestamp.month, "D2") & Format(upmu_complete_output(0).data.timestamp.day, "D2") & Format(upmu_complete_output(0).data.timestamp.hour, "D2") & Format(upmu_complete_output(0).data.timestamp.min, "D2") & Format(upmu_complete_output(0).data.timestamp.sec, "D2") & "-" & txtUPMULocation.Text & ".csv"
                ' Three key-value lines with comma separators. These commas later go through the
                ' same delimiter replacement as the data.
                csv_file_header = "µPMU location," & txtUPMULocation.Text & "," & vbCrLf & "µPMU latitude," & upmu_complete_output(0).debug_info_gps.Lat & "," & vbCrLf & "µPMU longitude," & upmu_complete_output(0).debug_info_gps.Lon & "," & vbCrLf
                ' The column order here must match the concatenation order in the row loop below.
                csv_file_header = csv_file_header & "sample interval (msec),date stamp,time stamp,status,L1-E voltage RMS fundamental magnitude,L1-E voltage fundamental angle,L2-E voltage RMS fundamental magnitude,L2-E voltage fundamental angle,L3-E voltage RMS fundamental magnitude,L3-E voltage fundamental angle,L1 current RMS fundamental magnitude,L1 current fundamental angle,L2 current RMS fundamental magnitude,L2 current fundamental angle,L3 current RMS fundamental magnitude,L3 current fundamental angle,center frequency offset,disciplined vs GPS pps difference,ppl state,pps prd,gps alt,gps hasfix,gps hdop,gps lat,gps lon,gps satellites,gps state,"
                If chkDatFilesContainAdditionalParameters.Checked = True Then
                    csv_file_header = csv_file_header & "fundamental W total,fundamental VAR total,fundamental VA total,fundamental dPF total,frequency one second L1-E,frequency C37 L1-E,"
                End If
                csv_file_header = csv_file_header & vbCrLf
                'Calculate the number of samples per second in the PMU .dat files to set the time between samples
                numSamplesPerSecond = 1000 / upmu_complete_output(0).data.sample_interval_in_milliseconds
                ' For example, an interval of 8.333333 ms gives 120.0000048, which is stored as
                ' 120, so timeIncrement is about 0.0083333 s. An interval of 10 ms gives 100 and
                ' 0.01 s.
                Dim timeIncrement = 1 / numSamplesPerSecond

                ' One slot per row. At 120 samples and 600 seconds that is 72000 rows, indices 0
                ' to 71999.
                Dim csv_file_data(numSamplesPerSecond * binaryFileRecordingPeriodInSeconds - 1) As String
                Dim timestamp As Double
                Dim csvRowIndex As Integer
                ' DoEvents lets the Stop click and the percentage display be processed during the
                ' row loop.
                For sec = 0 To (binaryFileRecordingPeriodInSeconds - 1)
                    ' For example, with 600 seconds, second 299 shows 299 / 599 * 100 = 49.9,
                    ' which CInt rounds to 50%.
                    txtPercentPresentFileConverted.Text = CInt(sec / (binaryFileRecordingPeriodInSeconds - 1) * 100) & "%"
                    My.Application.DoEvents()
                    ' Only the whole second comes from the file, and each sample adds
                    ' sample / numSamplesPerSecond. At 120 per second, sample 30 of second
                    ' 12 prints "12.2500000".
                    timestamp = upmu_complete_output(sec).data.timestamp.sec
                    For sample = 0 To (numSamplesPerSecond - 1)
                        ' Rows run second by second. With 120 samples, second 2 sample 5 lands at
                        ' 2 * 120 + 5 = 245.
                        csvRowIndex = sec * numSamplesPerSecond + sample
                        ' The date is printed unpadded as year/month/day, and the time as
                        ' hour:minute:seconds with seven decimals. At 100 samples per second,
                        ' sample 7 of second 59 shows "59.0700000". Commas here are placeholders
                        ' for the delimiter chosen later.
                        csv_file_data(csvRowIndex) =
                            upmu_complete_output(sec).data.sample_interval_in_milliseconds & "," &
                            upmu_complete_output(sec).data.timestamp.year & "/" &
                            upmu_complete_output(sec).data.timestamp.month & "/" &
                            upmu_complete_output(sec).data.timestamp.day & "," &
                            upmu_complete_output(sec).data.timestamp.hour & ":" &
                            upmu_complete_output(sec).data.timestamp.min & ":" &
                            Format(Math.Round((timestamp + (sample * timeIncrement)), 7), "F7") & "," &
                            upmu_complete_output(sec).data.status(sample) & "," &
                            upmu_complete_output(sec).data.l1_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.l1_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).data.l2_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.l2_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).data.l3_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.l3_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).data.c1_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.c1_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).data.c2_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.c2_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).data.c3_e_vector_space(sample).fundamental_magnitude_volts & "," &
                            upmu_complete_output(sec).data.c3_e_vector_space(sample).phase_in_degrees & "," &
                            upmu_complete_output(sec).debug_info_pll.Center_Frq_Offset & "," &
                            upmu_complete_output(sec).debug_info_pll.Curr_Err & "," &
                            upmu_complete_output(sec).debug_info_pll.Ppl_State & "," &
                            upmu_complete_output(sec).debug_info_pll.Pps_Prd & "," &
                            upmu_complete_output(sec).debug_info_gps.Alt & "," &
                            upmu_complete_output(sec).debug_info_gps.HasFix & "," &
                            upmu_complete_output(sec).debug_info_gps.Hdop & "," &
                            upmu_complete_output(sec).debug_info_gps.Lat & "," &
                            upmu_complete_output(sec).debug_info_gps.Lon & "," &
                            upmu_complete_output(sec).debug_info_gps.Satellites & "," &
                            upmu_complete_output(sec).debug_info_gps.State & ","
                        ' Six more columns, matching the extra header names added when the same
                        ' checkbox is ticked.
                        If chkDatFilesContainAdditionalParameters.Checked Then
                            csv_file_data(csvRowIndex) = csv_file_data(csvRowIndex) & upmu_complete_output(sec).expansion_set_one.fundamental_watts_total(sample) & "," & upmu_complete_output(sec).expansion_set_one.fundamental_var_total(sample) & "," & upmu_complete_output(sec).expansion_set_one.fundamental_va_total(sample) & "," & upmu_complete_output(sec).expansion_set_one.fundamental_dpf_total(sample) & "," & upmu_complete_output(sec).expansion_set_one.frequency_l1_e_one_second(sample) & "," & upmu_complete_output(sec).expansion_set_one.frequency_l1_e_c37(sample) & ","
                        End If
                        ' Every row, including the last, ends with a line break.
                        csv_file_data(csvRowIndex) = csv_file_data(csvRowIndex) & vbCrLf
                    Next
                Next

                ' Joining the rows first lets each replacement below run once over the whole text.
                Dim csv_file_data_new_string As String = String.Concat(csv_file_data)

                ' With a period delimiter, commas are parked as "#", periods become decimal
                ' commas, then "#" becomes the period delimiter. For example, "12.5,3.25" becomes
                ' "12.5#3.25", then "12,5#3,25", then "12,5.3,25".
                If txtCSVFileDelimiter.Text = "." Then
                    csv_file_header = csv_file_header.Replace(",", "#")
                    csv_file_data_new_string = csv_file_data_new_string.Replace(",", "#")
                    csv_file_header = csv_file_header.Replace(".", ",")
                    csv_file_data_new_string = csv_file_data_new_string.Replace(".", ",")
                    csv_file_header = csv_file_header.Replace("#", ".")
                    csv_file_data_new_string = csv_file_data_new_string.Replace("#", ".")
                Else
                    ' The delimiter is replaced before decimal commas are introduced. In the
                    ' opposite order, the new decimal commas would also become delimiters.
                    csv_file_header = csv_file_header.Replace(",", txtCSVFileDelimiter.Text)
                    csv_file_data_new_string = csv_file_data_new_string.Replace(",", txtCSVFileDelimiter.Text)

                    ' For example, with ";" and Comma, "12.5,3.25" becomes "12.5;3.25" and then
                    ' "12,5;3,25".
                    If ComboBoxCSVFileDecimalMark.Text = "Comma" Then
                        csv_file_header = csv_file_header.Replace(".", ",")
                        csv_file_data_new_string = csv_file_data_new_string.Replace(".", ",")
                    End If
                End If

                ' Passing False overwrites any file of the same name rather than appending to it.
                My.Computer.FileSystem.WriteAllText(txtOutputFolder.Text & "\" & csv_file_name, csv_file_header & csv_file_data_new_string, False)
                ' The counter is parsed back from the text box each time, so it counts files
                ' written in this run.
                txtNumberOfFilesConverted.Text = CInt(txtNumberOfFilesConverted.Text) + 1
                My.Application.DoEvents()
            Next

            MsgBox("Successfully converted all files.")
        Catch ex As Exception
            ' After the message, the close below and the Finally block still run.
            MsgBox(ex.ToString)
            'Close FileOpen
            FileClose(1)
            Exit Sub
        Finally
            ' Runs on success, stop and error alike, ending the run state set before the loop.
            btnCancelFileConversion.Enabled = False
            ContinueFileConversion = True
        End Try
    End Sub

    Private Sub btnCancelFileConversion_Click(sender As Object, e As EventArgs) Handles btnCancelFileConversion.Click
        ' Only sets the flag; the current file finishes before the loop sees it.
        ContinueFileConversion = False
    End Sub

    ''' <summary>
    ''' Reads each file with the basic layout only and writes the same fields to a file of the same
    ''' name in the output folder.
    ''' </summary>
    Private Sub btnAddParametersToDatFiles_Click(sender As Object, e As EventArgs) Handles btnAddParametersToDatFiles.Click
        ' The Stop button is enabled only while a run goes on. DoEvents lets a second click in,
        ' and its run would reuse the shared records and file numbers.
        If btnCancelFileConversion.Enabled Then Exit Sub
        Dim dat_files = My.Computer.FileSystem.GetFiles(txtDatFolder.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.dat")

        If chkWriteCSVFilesToSameFolder.Checked Then txtOutputFolder.Text = txtDatFolder.Text

        ContinueFileConversion = True
        btnCancelFileConversion.Enabled = True
        btnCancelFileConversion.Focus()
        txtNumberOfFilesConverted.Text = "0"

        Try
            For Each i In dat_files
                If ContinueFileConversion = False Then Exit Sub
                Dim fileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(i)

                ' Ticking the box makes ReDim_upmu_complete_output allocate the expansion arrays.
                ' The box stays ticked after the run, so a later conversion reads the extra
                ' fields.
                If chkDatFilesContainAdditionalParameters.Checked = False Then
                    chkDatFilesContainAdditionalParameters.Checked = True
                End If

                'The current .dat file is assumed to be without additional parameters, so the file size would be
                'reported as follows:
                binaryFileRecordingPeriodInSeconds = fileInfo.Length / (4 + 24 + 480 + 5760 + 16 + 28)
                ReDim_upmu_complete_output()

                'Open the binary file and read the data into the structure variable upmu_complete_output
                FileOpen(1, i, OpenMode.Binary)
                For sec = 0 To (binaryFileRecordingPeriodInSeconds - 1)
                    FileGet(1, upmu_complete_output(sec).data.sample_interval_in_milliseconds)
                    FileGet(1, upmu_complete_output(sec).data.timestamp)
                    FileGet(1, upmu_complete_output(sec).data.status)
                    FileGet(1, upmu_complete_output(sec).data.l1_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.l2_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.l3_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c1_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c2_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).data.c3_e_vector_space)
                    FileGet(1, upmu_complete_output(sec).debug_info_pll)
                    FileGet(1, upmu_complete_output(sec).debug_info_gps)
                Next
                ' The source is read fully and closed before the delete below. This keeps the
                ' same-folder case working, where the output path equals the input path.
                FileClose(1)

                ' Each file is written under its own name to the output folder. Binary mode does
                ' not truncate, so an older file of that name is deleted first.
                Dim recreated_file_name = txtOutputFolder.Text & "\" & IO.Path.GetFileName(i)
                ' File.Delete does not fail when no such file exists.
                IO.File.Delete(recreated_file_name)
                FileOpen(2, recreated_file_name, OpenMode.Binary)
                'writes to the hard disk
                For sec = 0 To (binaryFileRecordingPeriodInSeconds - 1)
                    ' Writes the fields in the same order they were read, so the output keeps the
                    ' input's byte layout.
                    FilePut(2, upmu_complete_output(sec).data.sample_interval_in_milliseconds)
                    FilePut(2, upmu_complete_output(sec).data.timestamp)
                    FilePut(2, upmu_complete_output(sec).data.status)
                    FilePut(2, upmu_complete_output(sec).data.l1_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).data.l2_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).data.l3_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).data.c1_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).data.c2_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).data.c3_e_vector_space)
                    FilePut(2, upmu_complete_output(sec).debug_info_pll)
                    FilePut(2, upmu_complete_output(sec).debug_info_gps)
                    For vector = 0 To (numSamplesPerSecond - 1)
                    Next vector
                Next sec
                FileClose(2)

                txtNumberOfFilesConverted.Text = CInt(txtNumberOfFilesConverted.Text) + 1
                My.Application.DoEvents()
            Next

            MsgBox("Successfully created new files.")
        Catch ex As Exception
            MsgBox(ex.ToString)
            'Close FileOpen
            FileClose(1)
            FileClose(2)
            Exit Sub
        Finally
            btnCancelFileConversion.Enabled = False
            ContinueFileConversion = True
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the browse button unusable while the output folder is being taken from the input
    ''' folder.
    ''' </summary>
    Private Sub chkWriteCSVFilesToSameFolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkWriteCSVFilesToSameFolder.CheckedChanged
        If chkWriteCSVFilesToSameFolder.Checked = True Then
            btnSelectCSVOutputFolder.Enabled = False
        Else
            btnSelectCSVOutputFolder.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both controls, so any change that makes the delimiter and decimal mark equal is
    ''' caught. The mark is then switched to the other option.
    ''' </summary>
    Private Sub txtCSVFileDelimiter_TextChanged(sender As Object, e As EventArgs) Handles txtCSVFileDelimiter.TextChanged, ComboBoxCSVFileDecimalMark.SelectedIndexChanged
        If txtCSVFileDelimiter.Text = "," AndAlso ComboBoxCSVFileDecimalMark.Text = "Comma" Then
            MsgBox("File delimiter and decimal mark cannot be identical.")
            ComboBoxCSVFileDecimalMark.Text = "Period"
            Exit Sub
        End If

        If txtCSVFileDelimiter.Text = "." AndAlso ComboBoxCSVFileDecimalMark.Text = "Period" Then
            MsgBox("File delimiter and decimal mark cannot be identical.")
            ComboBoxCSVFileDecimalMark.Text = "Comma"
            Exit Sub
        End If
    End Sub

End Class
