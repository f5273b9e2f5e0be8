Imports System.IO
Imports Xunit

''' <summary>
''' Starts the real Connect.exe with mono, as a user would at logon, on the stand-in file server that
''' stubs/setup lays out. Needs a display (xvfb-run) for the message box. Each test ends the tool
''' processes that it started.
''' </summary>
Public Class ConnectTests
    Implements IDisposable

    Private Const DRIVE_LINK As String = "/mnt/G:"
    Private ReadOnly m_strTools As String() = {"OutlookSignature", "MacExp", "Outlook"}
    Private ReadOnly m_ToolsBefore As List(Of Integer) = ToolIds()

    <Fact>
    Public Sub FreshLogonConnectsGAndStartsEachToolOnce()
        File.Delete(DRIVE_LINK)
        AssertEndsWithZero(StartConnect())
        Assert.Equal("/fileserver.example/Programme", Run("readlink " & DRIVE_LINK))
        For Each strTool As String In m_strTools
            Assert.Single(Process.GetProcessesByName(strTool))
        Next
    End Sub

    <Fact>
    Public Sub SecondLogonReportsDriveAlreadyAssignedAndStartsNoToolAgain()
        File.Delete(DRIVE_LINK)
        AssertEndsWithZero(StartConnect())
        Dim ToolsRunning As List(Of Integer) = ToolIds()
        Dim Connect As Process = StartConnect()
        Dim strWindow As String = Run("xdotool search --sync --name ""Netzlaufwerk verbinden""")
        Run("xdotool key --window " & strWindow & " Return")
        AssertEndsWithZero(Connect)
        Assert.Equal(ToolsRunning, ToolIds())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each intId As Integer In ToolIds().Except(m_ToolsBefore)
            Process.GetProcessById(intId).Kill()
        Next
    End Sub

    Private Function ToolIds() As List(Of Integer)
        Return m_strTools.SelectMany(AddressOf Process.GetProcessesByName).Select(Function(Tool) Tool.Id).OrderBy(Function(intId) intId).ToList()
    End Function

    Private Function StartConnect() As Process
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppContext.BaseDirectory, "Connect.exe") & """")
        Info.UseShellExecute = False
        Return Process.Start(Info)
    End Function

    Private Sub AssertEndsWithZero(ByVal Connect As Process)
        Dim blnEnded As Boolean = Connect.WaitForExit(60000)
        If Not blnEnded Then Connect.Kill()
        Assert.True(blnEnded, "Connect did not end by itself")
        Assert.Equal(0, Connect.ExitCode)
    End Sub

    ''' <summary>
    ''' Runs a command, ended after 30 seconds at the latest, and returns the first line of its output.
    ''' </summary>
    Private Function Run(ByVal strCommand As String) As String
        Dim Info As New ProcessStartInfo("timeout", "30 " & strCommand)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Using Command As Process = Process.Start(Info)
            Return Command.StandardOutput.ReadToEnd().Split(ChrW(10))(0)
        End Using
    End Function
End Class
