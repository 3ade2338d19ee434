' Stand-in for the VideoCap ActiveX capture control (AxVIDEOCAPLib.AxVideoCap) and its type library
' (VIDEOCAPLib). No capture device can be had here: the devices are the names in the environment
' variable VIDEOCAP_DEVICES (separated by ";"), and the camera's picture is the image file named by
' VIDEOCAP_FRAME (a black 640 x 480 frame when unset), read afresh on Start and on each snapshot.
Option Strict Off
Option Explicit On

Imports System.Collections
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace VIDEOCAPLib

    Public Class Device
        Public Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' One camera setting (brightness, contrast ...) with its range.
    ''' </summary>
    Public Class CameraProperty
        Public Min As Integer = 0
        Public Max As Integer = 255
        Public Value As Integer

        Public Sub New(ByVal value As Integer)
            Me.Value = value
        End Sub
    End Class

    Public Class VideoFormats
        Private ReadOnly owner As AxVIDEOCAPLib.AxVideoCap

        Public Sub New(ByVal owner As AxVIDEOCAPLib.AxVideoCap)
            Me.owner = owner
        End Sub

        ''' <summary>
        ''' Every format delivers the frame, so each has the frame's width.
        ''' </summary>
        Public Function FindVideoFormatWidth(ByVal index As Integer) As Integer
            Return owner.ReadFrame().Width
        End Function
    End Class

    Public Class VideoInputs
        Implements IEnumerable

        Private ReadOnly names() As String = {"Video Composite", "Video SVideo"}

        Public ReadOnly Property Count() As Integer
            Get
                Return names.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As String
            Get
                Return names(index)
            End Get
        End Property

        ''' <summary>
        ''' The index of the named input, -1 when the camera has none of that name.
        ''' </summary>
        Public Function FindVideoInput(ByVal name As String) As Integer
            Return Array.IndexOf(names, name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return names.GetEnumerator()
        End Function
    End Class
End Namespace

Namespace AxVIDEOCAPLib

    Public Class AxVideoCap
        Inherits Control
        Implements ISupportInitialize

        Public Event ClickEvent As EventHandler

        Public OcxState As AxHost.State
        Public LicenseKey As String
        Public ShowDateTime As Boolean
        Public FrameRate As Integer
        Public VideoFormat As Integer
        Public VideoInput As Short
        Public Device As Integer
        Public ReadOnly VideoFormats As VIDEOCAPLib.VideoFormats
        Public ReadOnly VideoInputs As New VIDEOCAPLib.VideoInputs()
        Public Brightness As New VIDEOCAPLib.CameraProperty(128)
        Public Contrast As New VIDEOCAPLib.CameraProperty(64)
        Public Hue As New VIDEOCAPLib.CameraProperty(128)
        Public Saturation As New VIDEOCAPLib.CameraProperty(64)
        Public Sharpness As New VIDEOCAPLib.CameraProperty(0)
        Public Gamma As New VIDEOCAPLib.CameraProperty(100)
        Public Gain As New VIDEOCAPLib.CameraProperty(0)

        Private frame As Bitmap
        Private started As Boolean

        Public Sub New()
            VideoFormats = New VIDEOCAPLib.VideoFormats(Me)
            BackColor = Color.Black
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public ReadOnly Property Devices() As IEnumerable
            Get
                Dim list As New ArrayList()
                Dim names As String = Environment.GetEnvironmentVariable("VIDEOCAP_DEVICES")
                If Not String.IsNullOrEmpty(names) Then
                    For Each s As String In names.Split(";"c)
                        If s <> "" Then list.Add(New VIDEOCAPLib.Device(s))
                    Next
                End If
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Reads the camera's picture afresh from the file named by VIDEOCAP_FRAME.
        ''' </summary>
        Friend Function ReadFrame() As Bitmap
            Dim path As String = Environment.GetEnvironmentVariable("VIDEOCAP_FRAME")
            Dim bmp As Bitmap
            If String.IsNullOrEmpty(path) Then
                bmp = New Bitmap(640, 480)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.Black)
                End Using
            Else
                Using fileImage As Image = Image.FromFile(path)
                    bmp = New Bitmap(fileImage)
                End Using
            End If
            If frame IsNot Nothing Then frame.Dispose()
            frame = bmp
            Invalidate()
            Return bmp
        End Function

        Public Function Start() As Integer
            ReadFrame()
            started = True
            Return 1
        End Function

        ''' <summary>
        ''' The current frame at its own size as an HBITMAP, which the caller frees with
        ''' DeleteObject; 0 before the video is started.
        ''' </summary>
        Public Function SnapShot2HBITMAP() As Long
            If Not started Then Return 0
            Return ReadFrame().GetHbitmap().ToInt64()
        End Function

        Public Sub ResizeControl(ByVal width As Integer, ByVal height As Integer)
            Size = New Size(width, height)
        End Sub

        Public Sub ShowVideoFormatPropertyPage()
            Using page As New PropertyPage("Video Format")
                Dim picture As Bitmap = ReadFrame()
                For k As Integer = 0 To 19
                    page.Choices.Items.Add("Format " & k & " (" & picture.Width & " x " & picture.Height & ")")
                Next
                page.Choices.SelectedIndex = VideoFormat
                If page.ShowDialog(Me) = DialogResult.OK Then VideoFormat = page.Choices.SelectedIndex
            End Using
        End Sub

        Public Sub ShowVideoCapturePropertyPage()
            Using page As New PropertyPage("Video Capture")
                For Each name As String In VideoInputs
                    page.Choices.Items.Add(name)
                Next
                page.Choices.SelectedIndex = VideoInput
                If page.ShowDialog(Me) = DialogResult.OK Then VideoInput = CShort(page.Choices.SelectedIndex)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If started And frame IsNot Nothing Then e.Graphics.DrawImage(frame, ClientRectangle)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' The small dialog of the two property pages: one list to choose from, OK and Cancel.
    ''' </summary>
    Friend Class PropertyPage
        Inherits Form

        Public ReadOnly Choices As New ComboBox()

        Public Sub New(ByVal title As String)
            Text = title
            FormBorderStyle = FormBorderStyle.FixedDialog
            ClientSize = New Size(260, 80)
            Choices.DropDownStyle = ComboBoxStyle.DropDownList
            Choices.SetBounds(10, 10, 240, 21)
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            ok.SetBounds(90, 45, 75, 23)
            cancel.SetBounds(175, 45, 75, 23)
            Controls.AddRange(New Control() {Choices, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub
    End Class
End Namespace
