<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnConvert_dat_files_to_csv_files = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSelectDatFiles = New System.Windows.Forms.Button()
        Me.txtDatFolder = New System.Windows.Forms.TextBox()
        Me.btnSelectCSVOutputFolder = New System.Windows.Forms.Button()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUPMULocation = New System.Windows.Forms.TextBox()
        Me.txtNumberOfFilesConverted = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancelFileConversion = New System.Windows.Forms.Button()
        Me.chkWriteCSVFilesToSameFolder = New System.Windows.Forms.CheckBox()
        Me.btnAddParametersToDatFiles = New System.Windows.Forms.Button()
        Me.chkDatFilesContainAdditionalParameters = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RadioButton50Hz = New System.Windows.Forms.RadioButton()
        Me.RadioButton60Hz = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxRecordingPeriodInMinutes = New System.Windows.Forms.ComboBox()
        Me.txtPercentPresentFileConverted = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCSVFileDelimiter = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBoxCSVFileDecimalMark = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnConvert_dat_files_to_csv_files
        '
        Me.btnConvert_dat_files_to_csv_files.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvert_dat_files_to_csv_files.Location = New System.Drawing.Point(11, 290)
        Me.btnConvert_dat_files_to_csv_files.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnConvert_dat_files_to_csv_files.Name = "btnConvert_dat_files_to_csv_files"
        Me.btnConvert_dat_files_to_csv_files.Size = New System.Drawing.Size(113, 39)
        Me.btnConvert_dat_files_to_csv_files.TabIndex = 10
        Me.btnConvert_dat_files_to_csv_files.Text = "Convert .dat files to .csv files"
        Me.btnConvert_dat_files_to_csv_files.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select folder containing .dat files"
        '
        'FolderBrowserDialog2
        '
        Me.FolderBrowserDialog2.Description = "Select .csv output folder"
        '
        'btnSelectDatFiles
        '
        Me.btnSelectDatFiles.Location = New System.Drawing.Point(11, 178)
        Me.btnSelectDatFiles.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnSelectDatFiles.Name = "btnSelectDatFiles"
        Me.btnSelectDatFiles.Size = New System.Drawing.Size(113, 38)
        Me.btnSelectDatFiles.TabIndex = 6
        Me.btnSelectDatFiles.Text = "Select folder containing .dat files"
        Me.btnSelectDatFiles.UseVisualStyleBackColor = True
        '
        'txtDatFolder
        '
        Me.txtDatFolder.Location = New System.Drawing.Point(136, 188)
        Me.txtDatFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtDatFolder.Name = "txtDatFolder"
        Me.txtDatFolder.Size = New System.Drawing.Size(386, 20)
        Me.txtDatFolder.TabIndex = 7
        '
        'btnSelectCSVOutputFolder
        '
        Me.btnSelectCSVOutputFolder.Location = New System.Drawing.Point(11, 245)
        Me.btnSelectCSVOutputFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnSelectCSVOutputFolder.Name = "btnSelectCSVOutputFolder"
        Me.btnSelectCSVOutputFolder.Size = New System.Drawing.Size(113, 39)
        Me.btnSelectCSVOutputFolder.TabIndex = 8
        Me.btnSelectCSVOutputFolder.Text = "Select .csv output folder"
        Me.btnSelectCSVOutputFolder.UseVisualStyleBackColor = True
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Location = New System.Drawing.Point(136, 256)
        Me.txtOutputFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.ReadOnly = True
        Me.txtOutputFolder.Size = New System.Drawing.Size(386, 20)
        Me.txtOutputFolder.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(92, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "µPMU location"
        '
        'txtUPMULocation
        '
        Me.txtUPMULocation.Location = New System.Drawing.Point(180, 22)
        Me.txtUPMULocation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtUPMULocation.MaxLength = 16
        Me.txtUPMULocation.Name = "txtUPMULocation"
        Me.txtUPMULocation.Size = New System.Drawing.Size(117, 20)
        Me.txtUPMULocation.TabIndex = 1
        Me.txtUPMULocation.Text = "QUAROVIO-Alameda"
        '
        'txtNumberOfFilesConverted
        '
        Me.txtNumberOfFilesConverted.Location = New System.Drawing.Point(180, 346)
        Me.txtNumberOfFilesConverted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtNumberOfFilesConverted.Name = "txtNumberOfFilesConverted"
        Me.txtNumberOfFilesConverted.ReadOnly = True
        Me.txtNumberOfFilesConverted.Size = New System.Drawing.Size(45, 20)
        Me.txtNumberOfFilesConverted.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 349)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Number of files converted"
        '
        'btnCancelFileConversion
        '
        Me.btnCancelFileConversion.Enabled = False
        Me.btnCancelFileConversion.Location = New System.Drawing.Point(243, 338)
        Me.btnCancelFileConversion.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnCancelFileConversion.Name = "btnCancelFileConversion"
        Me.btnCancelFileConversion.Size = New System.Drawing.Size(133, 35)
        Me.btnCancelFileConversion.TabIndex = 13
        Me.btnCancelFileConversion.Text = "Stop after converting present file"
        Me.btnCancelFileConversion.UseVisualStyleBackColor = True
        '
        'chkWriteCSVFilesToSameFolder
        '
        Me.chkWriteCSVFilesToSameFolder.AutoSize = True
        Me.chkWriteCSVFilesToSameFolder.Checked = True
        Me.chkWriteCSVFilesToSameFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWriteCSVFilesToSameFolder.Location = New System.Drawing.Point(12, 222)
        Me.chkWriteCSVFilesToSameFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkWriteCSVFilesToSameFolder.Name = "chkWriteCSVFilesToSameFolder"
        Me.chkWriteCSVFilesToSameFolder.Size = New System.Drawing.Size(237, 17)
        Me.chkWriteCSVFilesToSameFolder.TabIndex = 5
        Me.chkWriteCSVFilesToSameFolder.Text = "Write .csv file(s) to same folders as .dat file(s)"
        Me.chkWriteCSVFilesToSameFolder.UseVisualStyleBackColor = True
        '
        'btnAddParametersToDatFiles
        '
        Me.btnAddParametersToDatFiles.Location = New System.Drawing.Point(409, 403)
        Me.btnAddParametersToDatFiles.Name = "btnAddParametersToDatFiles"
        Me.btnAddParametersToDatFiles.Size = New System.Drawing.Size(113, 39)
        Me.btnAddParametersToDatFiles.TabIndex = 1
        Me.btnAddParametersToDatFiles.Text = "Add parameters to existing .dat files"
        Me.btnAddParametersToDatFiles.UseVisualStyleBackColor = True
        Me.btnAddParametersToDatFiles.Visible = False
        '
        'chkDatFilesContainAdditionalParameters
        '
        Me.chkDatFilesContainAdditionalParameters.AutoSize = True
        Me.chkDatFilesContainAdditionalParameters.Checked = True
        Me.chkDatFilesContainAdditionalParameters.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatFilesContainAdditionalParameters.Location = New System.Drawing.Point(141, 302)
        Me.chkDatFilesContainAdditionalParameters.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDatFilesContainAdditionalParameters.Name = "chkDatFilesContainAdditionalParameters"
        Me.chkDatFilesContainAdditionalParameters.Size = New System.Drawing.Size(314, 17)
        Me.chkDatFilesContainAdditionalParameters.TabIndex = 11
        Me.chkDatFilesContainAdditionalParameters.Text = ".dat files contain extended parameters (frequency and power)"
        Me.chkDatFilesContainAdditionalParameters.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 58)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "µPMU nominal frequency"
        '
        'RadioButton50Hz
        '
        Me.RadioButton50Hz.AutoSize = True
        Me.RadioButton50Hz.Location = New System.Drawing.Point(4, 5)
        Me.RadioButton50Hz.Name = "RadioButton50Hz"
        Me.RadioButton50Hz.Size = New System.Drawing.Size(53, 17)
        Me.RadioButton50Hz.TabIndex = 0
        Me.RadioButton50Hz.Text = "50 Hz"
        Me.RadioButton50Hz.UseVisualStyleBackColor = True
        '
        'RadioButton60Hz
        '
        Me.RadioButton60Hz.AutoSize = True
        Me.RadioButton60Hz.Checked = True
        Me.RadioButton60Hz.Location = New System.Drawing.Point(63, 5)
        Me.RadioButton60Hz.Name = "RadioButton60Hz"
        Me.RadioButton60Hz.Size = New System.Drawing.Size(53, 17)
        Me.RadioButton60Hz.TabIndex = 1
        Me.RadioButton60Hz.TabStop = True
        Me.RadioButton60Hz.Text = "60 Hz"
        Me.RadioButton60Hz.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButton60Hz)
        Me.Panel1.Controls.Add(Me.RadioButton50Hz)
        Me.Panel1.Location = New System.Drawing.Point(180, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(133, 28)
        Me.Panel1.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 91)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "File recording period (minutes)"
        '
        'ComboBoxRecordingPeriodInMinutes
        '
        Me.ComboBoxRecordingPeriodInMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRecordingPeriodInMinutes.FormattingEnabled = True
        Me.ComboBoxRecordingPeriodInMinutes.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "10", "12", "15"})
        Me.ComboBoxRecordingPeriodInMinutes.Location = New System.Drawing.Point(180, 88)
        Me.ComboBoxRecordingPeriodInMinutes.Name = "ComboBoxRecordingPeriodInMinutes"
        Me.ComboBoxRecordingPeriodInMinutes.Size = New System.Drawing.Size(56, 21)
        Me.ComboBoxRecordingPeriodInMinutes.TabIndex = 4
        '
        'txtPercentPresentFileConverted
        '
        Me.txtPercentPresentFileConverted.Location = New System.Drawing.Point(180, 384)
        Me.txtPercentPresentFileConverted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPercentPresentFileConverted.Name = "txtPercentPresentFileConverted"
        Me.txtPercentPresentFileConverted.ReadOnly = True
        Me.txtPercentPresentFileConverted.Size = New System.Drawing.Size(45, 20)
        Me.txtPercentPresentFileConverted.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 387)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(161, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Percent of present file converted"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(73, 120)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = ".csv field separator"
        '
        'txtCSVFileDelimiter
        '
        Me.txtCSVFileDelimiter.Location = New System.Drawing.Point(180, 117)
        Me.txtCSVFileDelimiter.Name = "txtCSVFileDelimiter"
        Me.txtCSVFileDelimiter.Size = New System.Drawing.Size(45, 20)
        Me.txtCSVFileDelimiter.TabIndex = 19
        Me.txtCSVFileDelimiter.Text = ","
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 146)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = ".csv decimal separator"
        '
        'ComboBoxCSVFileDecimalMark
        '
        Me.ComboBoxCSVFileDecimalMark.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCSVFileDecimalMark.FormattingEnabled = True
        Me.ComboBoxCSVFileDecimalMark.Items.AddRange(New Object() {"Period", "Comma"})
        Me.ComboBoxCSVFileDecimalMark.Location = New System.Drawing.Point(180, 143)
        Me.ComboBoxCSVFileDecimalMark.Name = "ComboBoxCSVFileDecimalMark"
        Me.ComboBoxCSVFileDecimalMark.Size = New System.Drawing.Size(69, 21)
        Me.ComboBoxCSVFileDecimalMark.TabIndex = 20
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 469)
        Me.Controls.Add(Me.ComboBoxCSVFileDecimalMark)
        Me.Controls.Add(Me.txtCSVFileDelimiter)
        Me.Controls.Add(Me.ComboBoxRecordingPeriodInMinutes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnAddParametersToDatFiles)
        Me.Controls.Add(Me.chkDatFilesContainAdditionalParameters)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkWriteCSVFilesToSameFolder)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUPMULocation)
        Me.Controls.Add(Me.txtOutputFolder)
        Me.Controls.Add(Me.txtDatFolder)
        Me.Controls.Add(Me.btnSelectDatFiles)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPercentPresentFileConverted)
        Me.Controls.Add(Me.txtNumberOfFilesConverted)
        Me.Controls.Add(Me.btnSelectCSVOutputFolder)
        Me.Controls.Add(Me.btnCancelFileConversion)
        Me.Controls.Add(Me.btnConvert_dat_files_to_csv_files)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.Text = "QUAROVIO µPMU File Converter v0.5"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConvert_dat_files_to_csv_files As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnSelectDatFiles As System.Windows.Forms.Button
    Friend WithEvents txtDatFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectCSVOutputFolder As System.Windows.Forms.Button
    Friend WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUPMULocation As System.Windows.Forms.TextBox
    Friend WithEvents txtNumberOfFilesConverted As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancelFileConversion As System.Windows.Forms.Button
    Friend WithEvents chkWriteCSVFilesToSameFolder As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddParametersToDatFiles As System.Windows.Forms.Button
    Friend WithEvents chkDatFilesContainAdditionalParameters As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioButton50Hz As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton60Hz As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRecordingPeriodInMinutes As System.Windows.Forms.ComboBox
    Friend WithEvents txtPercentPresentFileConverted As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCSVFileDelimiter As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCSVFileDecimalMark As System.Windows.Forms.ComboBox

End Class
