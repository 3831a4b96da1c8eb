Public Class Main

    Private curr_ver As String
    Private gnu_ver As String
    Private update_path As String
    Private app_running_flg As Boolean
    Private SLASH As String = "\"
    Private STAR As String = "*"
    Private SOLROTIA_FOLDER As String = "c:\solrotia\"
    Private BIN_FOLDER As String = "c:\solrotia\bin\"
    Private WELMELIO_APP As String = "c:\solrotia\bin\WELMELIO APP.exe"
    Private UPDATE_FOLDER As String = "solrotia\update\"

    Private Sub delay_one_second()

        GeneralTimer.Enabled = True

        While GeneralTimer.Enabled

            Application.DoEvents()

        End While

    End Sub

    Private Sub SplashTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplashTimer.Tick
        SplashTimer.Enabled = False
        'In this sub we need to determine two things.  First we need to get the current version of the running
        'application.  Then we need to scan any and all USB drives that have removable drivers for newer 
        'code.  If we find newer code, post it to the user and ask them if they want to update now
        Dim file_cnt As Integer
        Dim file_values() As String
        Dim index As Integer
        Dim ver_index As Integer
        Dim temp_array() As String
        Dim file_name As String

        'Get the current version of the installed WELMELIO APP
        Dim myFileVersion As FileVersionInfo
        myFileVersion = FileVersionInfo.GetVersionInfo(WELMELIO_APP)
        curr_ver = myFileVersion.FileVersion()

        'Get all the drives that are installed
        Dim drives() As System.IO.DriveInfo
        'First gather together all the drives that are installed.
        drives = System.IO.DriveInfo.GetDrives()

        'Loop through the drives and look for any drive that is of type Removable and is ready.
        For index = 0 To drives.Length - 1

            'Is it removable and ready ?
            If drives(index).DriveType = System.IO.DriveType.Removable AndAlso _
                drives(index).IsReady Then

                Label2.Visible = False
                Label3.Text = "Drive " & drives(index).Name & " appears to have update information."
                Label3.Visible = True

                delay_one_second()

                'See if it has the update information
                update_path = drives(index).Name & UPDATE_FOLDER
                'See if it has what we want
                If System.IO.Directory.Exists(update_path) Then

                    'count the possible version directories
                    file_cnt = 0
                    For Each file_name In My.Computer.FileSystem.GetDirectories(update_path, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, STAR)
                        System.Windows.Forms.Application.DoEvents()

                        file_cnt = file_cnt + 1
                    Next

                    'Now having counted them set up the array to contain the file name information
                    ReDim file_values(file_cnt)
                    ver_index = 0
                    For Each file_name In My.Computer.FileSystem.GetDirectories(update_path, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, STAR)
                        System.Windows.Forms.Application.DoEvents()
                        'Gather just the last field (version) information for our array
                        temp_array = Split(file_name, SLASH)
                        file_values(ver_index) = temp_array(3)
                        ver_index = ver_index + 1
                    Next
                    'We now have an array of version information that needs to be compared to the current version
                    gnu_ver = curr_ver
                    For ver_index = 0 To file_cnt - 1
                        If New Version(file_values(ver_index)) > New Version(gnu_ver) Then
                            gnu_ver = file_values(ver_index)
                        End If
                    Next
                    'Find out if the version we found is newer (or the greatest version found)
                    If gnu_ver <> curr_ver Then
                        Label3.Visible = False
                        Label4.Text = "There appears to be a newer version (" & gnu_ver & ")"
                        Label4.Visible = True
                        Label5.Text = "Would you like to update at this point?"
                        Label5.Visible = True
                        ButtonYes.Visible = True
                        ButtonNo.Visible = True
                        Exit Sub
                    End If
                End If
            End If
        Next

        Label3.Visible = False
        Label4.Text = "There doesn't appear to be an update that is newer."
        Label4.Visible = True
        Label5.Text = "Press EXIT when ready"
        Label5.Visible = True
        ButtonExit.Visible = True

    End Sub

    Private Sub ButtonYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonYes.Click
        Dim temp_str As String
        Dim temp_array() As String
        Dim fileName As String
        Dim folderName As String
        Dim BackSlash As String = "\"
        Dim Star As String = "*"
        Dim app_running_flg As Boolean
        Dim temp_process As System.Diagnostics.Process
        Dim monitor_process() As System.Diagnostics.Process
        'So the user has decided they want to update, there are a couple of things we have to do here.
        '1)  First find out if the WELMELIO APP is currently running.  If it is running we will three things,
        '    we will post that we have to kill the currently running version of WELMELIO APP.  Kill the WELMELIO APP
        '    and monitor that it is gone.  Save the fact we found it running for later.
        '2)  Change the files
        '    a.  Create the new version folder in bin, create the new WELMELIO APP.exe in that folder and also 
        '       create any sub folders as needed and update the files there.
        '3)  Determine if we found the WELMELIO APP running, if we did start it back up, if not we will tell the user
        '   that we did the upgrade and they should restart the WELMELIO APP manually

        Label4.Visible = False
        Label5.Visible = False
        ButtonYes.Visible = False
        ButtonNo.Visible = False

        'First thing is to kill the existing WELMELIO APP (if it's running)
        update_path = update_path & gnu_ver & BackSlash
        If System.IO.File.Exists(update_path & "bin\WELMELIO APP.exe") Then
            Dim myFileVersion As FileVersionInfo
            myFileVersion = FileVersionInfo.GetVersionInfo(update_path & "bin\WELMELIO APP.exe")
            'If we found a newer WELMELIO APP.exe then check whether the current one is running
            If New Version(myFileVersion.FileVersion) > New Version(curr_ver) Then

                'Check to see if it's running
                Dim temp_procs() As System.Diagnostics.Process
                temp_procs = System.Diagnostics.Process.GetProcesses
                app_running_flg = False
                For Each temp_process In temp_procs
                    If temp_process.ProcessName = "WELMELIO APP" Then
                        Label4.Text = "Stopping current WELMELIO APP ..."
                        Label4.Visible = True
                        temp_process.Kill()
                        app_running_flg = True
                    End If
                Next
            End If

            If app_running_flg Then
                'Now watch and make sure it gets killed properly
                While app_running_flg
                    System.Windows.Forms.Application.DoEvents()
                    app_running_flg = False
                    monitor_process = System.Diagnostics.Process.GetProcesses
                    For Each temp_process In monitor_process
                        If temp_process.ProcessName = "WELMELIO APP" Then
                            app_running_flg = True
                        End If
                    Next
                End While
                delay_one_second()
                Label4.Text = "Stopping current WELMELIO APP ... Complete"
                Label4.Visible = True
                delay_one_second()
                app_running_flg = True

            End If


            'Copying the files is the easy part, we just blast them in
            Label4.Text = "Copying files ..."
            Label4.Visible = True


            'Now copy the WELMELIO APP.exe in the bin folder
            '$6 olders (On a separate drive) = C:\SOLROTIA\BIN\<version>\WELMELIO APP.exe
            '$65 Base = C:\SOLROTIA\BIN\<version>\WELMELIO APP.exe
            '$715 BASE V2 = C:\SOLROTIA\BIN\<version>\WELMELIO APP.exe
            '$825 BASE-ETH = C:\SOLROTIA\BIN\<version>\WELMELIO APP.exe

            If Not System.IO.Directory.Exists(BIN_FOLDER & curr_ver) Then
                System.IO.Directory.CreateDirectory(BIN_FOLDER & curr_ver)
            End If


            If Not System.IO.File.Exists(BIN_FOLDER & curr_ver & BackSlash & "WELMELIO APP.exe") Then
                System.IO.File.Copy(WELMELIO_APP, BIN_FOLDER & curr_ver & BackSlash & "WELMELIO APP.exe")
            End If


            'Now look through the remaining folders in the directory.  If the sub name doesn't
            'already exist (like HELP) then create the folder.  Then copy the file to the 
            'appropriate directory
            For Each file_name As String In My.Computer.FileSystem.GetDirectories(update_path, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, Star)
                System.Windows.Forms.Application.DoEvents()
                'Gather just the folder name
                temp_array = Split(file_name, BackSlash)
                folderName = temp_array(UBound(temp_array))
                'Does this path exist ?
                If Not System.IO.Directory.Exists(SOLROTIA_FOLDER & folderName) Then
                    System.IO.Directory.CreateDirectory(SOLROTIA_FOLDER & folderName)
                End If

                'Now for all the files in this directory copy them over
                For Each temp_str In My.Computer.FileSystem.GetFiles(file_name, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, Star)
                    temp_array = Split(temp_str, BackSlash)
                    'Collect the file name
                    fileName = temp_array(UBound(temp_array))
                    'If the file exists, delete it
                    If System.IO.File.Exists(SOLROTIA_FOLDER & folderName & BackSlash & fileName) Then
                        System.IO.File.Delete(SOLROTIA_FOLDER & folderName & BackSlash & fileName)
                    End If
                    'Now copy what they sent
                    System.IO.File.Copy(update_path & folderName & BackSlash & fileName, SOLROTIA_FOLDER & folderName & BackSlash & fileName)
                Next
            Next

            delay_one_second()
            Label4.Text = "Copying files ... Complete"
            Label4.Visible = True
            delay_one_second()

            If app_running_flg Then
                Label4.Text = "Starting new WELMELIO APP "
                Label4.Visible = True
                Label5.Text = "Update will exit automatically "
                Label5.Visible = True
                delay_one_second()

                System.Diagnostics.Process.Start(WELMELIO_APP)
                End
            End If

            Label4.Text = "Update complete"
            Label4.Visible = True
            Label5.Text = "Press EXIT when ready"
            Label5.Visible = True
            ButtonExit.Visible = True

        Else
            Label4.Text = "There is no WELMELIO APP.exe in " & update_path & "bin"
            Label4.Visible = True
            Label5.Text = "Press EXIT when ready"
            Label5.Visible = True
            ButtonExit.Visible = True
        End If

    End Sub

    Private Sub ButtonNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNo.Click
        End
    End Sub

    Private Sub GeneralTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralTimer.Tick
        GeneralTimer.Enabled = False
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        End
    End Sub
End Class
