' Stand-in for OpenNETCF.Desktop.Communication's RAPI, the ActiveSync link to a Pocket PC.
' The device is not rebuilt: it is a folder on this machine, named by the environment
' variable RAPI_DEVICE_FOLDER. A device path such as "\Program Files\x.exe" names the
' file of that path below the folder, and its programs run on this machine.
Imports System.IO

Namespace OpenNETCF.Desktop.Communication

    Public Class RAPI

        Private ReadOnly deviceFolder As String = Environment.GetEnvironmentVariable("RAPI_DEVICE_FOLDER")
        Private isConnected As Boolean = False

        Public Sub Connect(ByVal waitForInit As Boolean, ByVal timeoutSeconds As Integer)
            isConnected = deviceFolder <> "" AndAlso Directory.Exists(deviceFolder)
        End Sub

        Public ReadOnly Property Connected() As Boolean
            Get
                Return isConnected
            End Get
        End Property

        Public Function DeviceFileExists(ByVal remoteFileName As String) As Boolean
            Return isConnected AndAlso File.Exists(LocalPath(remoteFileName))
        End Function

        Public Sub CreateProcess(ByVal applicationName As String, ByVal commandLine As String)
            Dim program As String = LocalPath(applicationName)
            Dim info As New ProcessStartInfo(program, commandLine)
            info.UseShellExecute = False
            info.WorkingDirectory = Path.GetDirectoryName(program)
            Process.Start(info)
        End Sub

        Private Function LocalPath(ByVal remoteFileName As String) As String
            Return Path.Combine(deviceFolder, remoteFileName.TrimStart("\"c).Replace("\"c, Path.DirectorySeparatorChar))
        End Function

    End Class

End Namespace
