Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Binary_dat_to_csv_file_converter.Form1
        End Sub
    End Class
End Namespace
