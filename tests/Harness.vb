Imports System.Drawing.Drawing2D
Imports QUARIVIO

''' <summary>
''' Starts the program's own forms as the program joins them: the default instances of Main and
''' its dialogs, the stand-in camera fed with frames drawn here, and the settings and files the
''' program reads and writes, in a fresh working folder.
''' </summary>
Friend Module Harness
    Public Const Probe As String = "USB 2861 Device"
    Public Work As String

    Public ReadOnly Property Forms() As QUARIVIO.My.MyProject.MyForms
        Get
            Return QUARIVIO.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property Main() As QUARIVIO.Main
        Get
            Return Forms.Main
        End Get
    End Property

    ''' <summary>
    ''' A fresh start of the program: no settings left from another start (unless keepSettings),
    ''' the shipped Criteria.ini and templates in a new working folder, the given devices and frame.
    ''' </summary>
    Public Sub Start(ByVal devices As String, ByVal frame As Bitmap, Optional ByVal fresh As Boolean = True)
        If Forms.Main.Visible Then Close()
        If fresh Then Harness.Fresh()
        Environment.CurrentDirectory = Work
        Environment.SetEnvironmentVariable("VIDEOCAP_DEVICES", devices)
        SetFrame(frame)
        Main.Show()
        Pump(100)
    End Sub

    ''' <summary>
    ''' A new working folder with the shipped Criteria.ini and templates, and a profile with no
    ''' settings left from another start but the images folder inside the working folder.
    ''' </summary>
    Public Sub Fresh()
        Work = Path.Combine(Path.GetTempPath(), "cv" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Work)
        For Each f In New String() {"Criteria.ini", "Template.txt", "Template.xls", "ConnectorView.exe"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(Work, f))
        Next
        For Each section In New String() {"LVIC", "Tele"}
            Try
                DeleteSetting(section)
            Catch ex As Exception
            End Try
        Next
        SaveSetting("LVIC", "PARAS", "FilePath", Images & Path.DirectorySeparatorChar)
    End Sub

    Public ReadOnly Property Images() As String
        Get
            Return Path.Combine(Work, "images")
        End Get
    End Property

    ''' <summary>
    ''' Makes the picture the stand-in camera's scene.
    ''' </summary>
    Public Sub SetFrame(ByVal frame As Bitmap)
        If frame Is Nothing Then
            Environment.SetEnvironmentVariable("VIDEOCAP_FRAME", Nothing)
        Else
            Dim name As String = Path.Combine(Work, "frame" & Guid.NewGuid().ToString("N") & ".png")
            frame.Save(name, Imaging.ImageFormat.Png)
            Environment.SetEnvironmentVariable("VIDEOCAP_FRAME", name)
        End If
    End Sub

    ''' <summary>
    ''' Closes the main window the way its close box does (settings and Criteria.ini are written).
    ''' </summary>
    Public Sub Close()
        Forms.Main.Close()
        Forms.Options = Nothing
        Forms.Form6 = Nothing
        Forms.fmCri = Nothing
        Forms.About = Nothing
        Pump(50)
    End Sub

    Public Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog (a message box or a file dialog) with the given result and
    ''' returns a list that receives its text.
    ''' </summary>
    Public Function Answer(ByVal result As DialogResult, Optional ByVal before As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       t.Stop()
                                       ' Mono's message box draws its text from a field.
                                       Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       seen.Add(f.Text & ": " & If(text Is Nothing, "", text.GetValue(f)))
                                       If before IsNot Nothing Then before(f)
                                       f.DialogResult = result
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return seen
    End Function

    ''' <summary>
    ''' A 640 x 480 end face as the probe shows it: a white ferrule, the fibre a grey disc of the
    ''' given radius at (cx, cy) with a slightly brighter core.
    ''' </summary>
    Public Function EndFace(Optional ByVal radius As Integer = 100, Optional ByVal cx As Integer = 320, Optional ByVal cy As Integer = 240) As Bitmap
        Dim b As New Bitmap(640, 480, Imaging.PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(b)
            g.SmoothingMode = SmoothingMode.None
            g.Clear(Color.FromArgb(220, 220, 220))
            g.FillEllipse(New SolidBrush(Color.FromArgb(100, 100, 100)), cx - radius, cy - radius, 2 * radius, 2 * radius)
            g.FillEllipse(New SolidBrush(Color.FromArgb(116, 116, 116)), cx - 9, cy - 9, 18, 18)
        End Using
        Return b
    End Function

    ''' <summary>
    ''' Draws a dark defect: a filled rectangle of w x h pixels whose top-left is (x, y).
    ''' </summary>
    Public Function WithSpot(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Bitmap
        Using g As Graphics = Graphics.FromImage(b)
            g.FillRectangle(New SolidBrush(Color.FromArgb(30, 30, 30)), x, y, w, h)
        End Using
        Return b
    End Function

    ''' <summary>
    ''' Ticks the Options boxes that make Capture or Freeze locate the zones and analyse defects.
    ''' </summary>
    Public Sub AnalyseOn()
        Forms.Options.CheckBoxDis.Checked = True
        Forms.Options.CheckBoxHig.Checked = True
    End Sub

    ''' <summary>
    ''' Capture or Freeze from the Tools menu, then waits for the analysis to finish.
    ''' </summary>
    Public Sub Freeze()
        Main.CaptureOrFreezeToolStripMenuItem.PerformClick()
        Pump(100)
    End Sub

    ''' <summary>
    ''' Raises a control's protected event method, e.g. OnMouseDown, as a user's action does.
    ''' </summary>
    Public Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Public Function Mouse(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ''' <summary>
    ''' Stripes across the focus window of TestFocus (columns 320-330, rows 150-300): sharp steps,
    ''' or the same steps spread over three rows.
    ''' </summary>
    Public Function Stripes(ByVal blurred As Boolean) As Bitmap
        Dim b As New Bitmap(640, 480, Imaging.PixelFormat.Format24bppRgb)
        For y As Integer = 0 To 479
            Dim v As Integer = If((y \ 8) Mod 2 = 0, 40, 220)
            If blurred Then
                Dim p As Integer = y Mod 8
                If p < 3 Then v = If((y \ 8) Mod 2 = 0, 220 - 60 * (p + 1), 40 + 60 * (p + 1))
            End If
            For x As Integer = 300 To 350
                b.SetPixel(x, y, Color.FromArgb(v, v, v))
            Next
        Next
        Return b
    End Function
End Module
