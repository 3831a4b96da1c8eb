Option Strict On
Option Explicit On 

Public Class Main
    Private WELMELIO_APP As String = "c:\solrotia\bin\WELMELIO APP.exe"

    ''' <summary>
    ''' GeneralTimer ticks after 1000 ms and its handler disables it; DoEvents keeps the window
    ''' painted and lets that tick arrive.
    ''' </summary>
    Private Sub delay_one_second()
        GeneralTimer.Enabled = True
        While GeneralTimer.Enabled
            Application.DoEvents()
        End While
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim RunningProcesses As System.Diagnostics.Process()

        Dim ProcessFound As Boolean 'used as process control flag

        Dim aProcess As System.Diagnostics.Process

        ' Stop this timer first, since the DoEvents calls below would otherwise let this handler
        ' run again.
        Timer1.Enabled = False

        RunningProcesses = System.Diagnostics.Process.GetProcesses

        'First check if a WELMELIO program is running; if so, kill every one
        'and wait until they have exited
        ProcessFound = False
        For Each aProcess In RunningProcesses
            If aProcess.ProcessName = "WELMELIO APP" Then
                aProcess.Kill()
                ProcessFound = True
            End If
        Next
        If ProcessFound Then
            ' Kill returns before the process is gone, so poll until no process named WELMELIO APP
            ' remains.
            Do While ProcessFound 'waiting loop
                System.Windows.Forms.Application.DoEvents()
                ProcessFound = False
                RunningProcesses = System.Diagnostics.Process.GetProcesses
                For Each aProcess In RunningProcesses
                    If aProcess.ProcessName = "WELMELIO APP" Then
                        ProcessFound = True
                    End If
                Next
            Loop 'waiting loop
            delay_one_second()
        End If

        System.Diagnostics.Process.Start(WELMELIO_APP)
        ProcessFound = False

        ' ProcessFound stays False here, so only End leaves this loop.
        Do 'Shut down loop
            System.Windows.Forms.Application.DoEvents()
            RunningProcesses = System.Diagnostics.Process.GetProcesses
            For Each aProcess In RunningProcesses
                If aProcess.ProcessName = "WELMELIO APP" Then
                    'waits and quits
                    delay_one_second()
                    ' Ten one-second delays give about ten seconds before End stops this helper.
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    delay_one_second()
                    End
                End If
            Next
            delay_one_second()
        Loop Until ProcessFound 'end shut down loop
    End Sub

    Private Sub GeneralTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralTimer.Tick
        GeneralTimer.Enabled = False
    End Sub
End Class
