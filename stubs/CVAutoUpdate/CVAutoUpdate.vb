' Replacement for the CVAutoUpdate library, which cannot be had here. The update site publishes
' version.txt: the newest version on its first line and the installer's file name on its second.
' No update server can be had either: the environment variable CVAUTOUPDATE_SITE, when set, points
' the check at another site, such as a folder on this machine (file:///...).
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms

Namespace CVAutoUpdate

    Public Class CVAutoUpdate

        ''' <summary>
        ''' Compares the site's version with the running program's and tells the user. Returns
        ''' True when a newer installer was downloaded and started, so the program should end.
        ''' </summary>
        Public Function AutoUpdate(ByVal commandLine As String, ByVal site As String) As Boolean
            Dim title As String = "Check for Update"
            Dim other As String = Environment.GetEnvironmentVariable("CVAUTOUPDATE_SITE")
            If Not String.IsNullOrEmpty(other) Then site = other
            If Not site.EndsWith("/") Then site = site & "/"

            Dim current As Version = Assembly.GetCallingAssembly().GetName().Version
            Dim published As Version, installer As String
            Try
                Using client As New WebClient()
                    Dim lines() As String = client.DownloadString(site & "version.txt").Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    published = New Version(lines(0).Trim())
                    installer = lines(1).Trim()
                End Using
            Catch ex As Exception
                MessageBox.Show("The update site " & site & " cannot be reached:" & vbCrLf & ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try

            If published <= current Then
                MessageBox.Show("This program is up to date (version " & current.ToString() & ").", title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If MessageBox.Show("Version " & published.ToString() & " is available (this is " & current.ToString() & ")." & vbCrLf & "Do you want to download and install it now?", title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Return False
            End If

            Dim target As String = Path.Combine(Path.GetTempPath(), installer)
            Try
                Using client As New WebClient()
                    client.DownloadFile(site & installer, target)
                End Using
                ' A downloaded file comes without the execute permission that starting it needs here.
                Process.Start("chmod", "+x """ & target & """").WaitForExit()
                Process.Start(target, commandLine)
            Catch ex As Exception
                MessageBox.Show("The update could not be installed:" & vbCrLf & ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace
