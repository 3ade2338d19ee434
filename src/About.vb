''' <summary>
''' Form whose load handler reads the executing assembly's version and shows it in Label3 as a
''' four-part dotted string.
''' </summary>
Public Class About

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim xver, yver, zver, wver As String

        xver = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major.ToString
        yver = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor.ToString
        zver = Reflection.Assembly.GetExecutingAssembly.GetName.Version.MinorRevision.ToString
        wver = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build.ToString

        ' Shown as Major.Minor.Build.MinorRevision. MinorRevision is only the low 16 bits of
        ' Revision, not the whole value.
        Label3.Text = "Version: " & xver & "." & yver & "." & wver & "." & zver

    End Sub
End Class
