Imports System.IO

''' <summary>What GesFine asks of the operating system: platform, versions, processes and the screen.</summary>
Public Class ComSystem

    Public Function IsRunningOnMono() As Boolean
        Return Type.GetType("Mono.Runtime") IsNot Nothing
    End Function

    Public Function IsRunningOnUnix() As Boolean
        Dim p As Integer = CInt(Environment.OSVersion.Platform)
        Return p = 4 OrElse p = 6 OrElse p = 128
    End Function

    Public Function VersionOS() As String
        Return Environment.OSVersion.VersionString
    End Function

    Public Function VersionFrameWork() As String
        Return Environment.Version.ToString
    End Function

    ''' <summary>The working area of the primary screen (its place and size).</summary>
    Public Function TailleEcran() As Rectangle
        Return Screen.PrimaryScreen.WorkingArea
    End Function

    ''' <summary>True when a process runs whose name is stProcess (with or without its .exe).</summary>
    Public Function ExistProcess(ByVal stProcess As String) As Boolean
        Return Get_Processes(stProcess).Count > 0
    End Function

    ''' <summary>Starts stFile with stArguments in stWorkingDirectory (the file's folder when empty).</summary>
    Public Function RunProcess(ByVal stFile As String, ByVal stArguments As String, ByVal stWorkingDirectory As String) As Boolean
        Try
            Dim oInfo As New ProcessStartInfo(stFile, stArguments)
            If stWorkingDirectory <> String.Empty Then
                oInfo.WorkingDirectory = stWorkingDirectory
            ElseIf Path.GetDirectoryName(stFile) <> String.Empty Then
                oInfo.WorkingDirectory = Path.GetDirectoryName(stFile)
            End If
            If IsRunningOnMono() AndAlso stFile.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                oInfo.Arguments = """" & stFile & """ " & stArguments
                oInfo.FileName = "mono"
            End If
            oInfo.UseShellExecute = False
            Return Process.Start(oInfo) IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Ends every process named stProcess (with or without its .exe), except this one.</summary>
    Public Function KillProcess(ByVal stProcess As String) As Boolean
        Dim bKilled As Boolean = False
        For Each oProcess As Process In Get_Processes(stProcess)
            If oProcess.Id <> Process.GetCurrentProcess.Id Then
                oProcess.Kill()
                bKilled = True
            End If
        Next
        Return bKilled
    End Function

    Private Function Get_Processes(ByVal stProcess As String) As List(Of Process)
        Dim stName As String = Path.GetFileNameWithoutExtension(stProcess)
        Dim oList As New List(Of Process)(Process.GetProcessesByName(stName))
        If IsRunningOnMono() Then
            ' Under Mono a .exe runs as "mono"; its command line names the file.
            For Each oProcess As Process In Process.GetProcessesByName("mono")
                Try
                    Dim stCmd As String = File.ReadAllText("/proc/" & oProcess.Id & "/cmdline").Replace(ControlChars.NullChar, " "c)
                    If stCmd.IndexOf(stName & ".exe", StringComparison.OrdinalIgnoreCase) >= 0 Then oList.Add(oProcess)
                Catch ex As Exception
                End Try
            Next
        End If
        Return oList
    End Function

End Class
