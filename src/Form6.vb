''' <summary>
''' Paints the current file name onto PictureBox1 and, while Main.HLite is 1, shows the diameter,
''' width and zone of the defect under the mouse pointer in the Status label. Mouse positions are
''' scaled to 640×480 image coordinates and looked up in Main.imed1 to get a defect number, which
''' then indexes Main.iZSD, Main.iDia and Main.iWidth.
''' </summary>
Public Class Form6
    Dim MSG As String
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim fontspec As New Font("Arial", 16)
        Dim brushspec As New SolidBrush(Color.OrangeRed)
        Dim pt As New PointF
        pt.X = 10
        pt.Y = 10
        e.Graphics.DrawString(Main.fileName_noPath, fontspec, brushspec, pt)
        ' A new font and brush are made and released on every repaint.
        fontspec.Dispose() : brushspec.Dispose()
    End Sub


    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If Main.HLite = 1 Then
            Dim defectNo As Integer, zoneName As String
            Dim factor As Single
            Dim X1, Y1 As Single
            ' With a 320-pixel-wide box the factor is 2, so mouse X 100 maps to 200; Y uses the
            ' same width-based factor.
            factor = 640 / PictureBox1.Width
            X1 = e.X * factor
            Y1 = e.Y * factor

            If Main.bCount And X1 < 640 And Y1 < 480 And X1 > 0 And Y1 > 0 Then
                ' imed1 is indexed row (Y) first, then column (X); a value of 0 means no defect,
                ' which hides and clears Status.
                defectNo = Main.imed1(Math.Round(Y1, 0), Math.Round(X1, 0))
                If defectNo > 0 Then
                    If Main.iZSD(defectNo, 1) = 1 Then
                        zoneName = "A"
                    ElseIf Main.iZSD(defectNo, 1) = 2 Then
                        zoneName = "B"
                    ElseIf Main.iZSD(defectNo, 1) = 3 Then
                        zoneName = "D"
                    ElseIf Main.iZSD(defectNo, 1) = 4 Then
                        zoneName = "Outside Test Zones"
                    Else
                        zoneName = "C"
                    End If

                    MSG = "Diameter=" & Main.iDia(defectNo) & "µm Width=" & Main.iWidth(defectNo) & "µm Zone=" & zoneName
                    Status.Visible = True
                    Status.Text = MSG
                Else
                    Status.Visible = False
                    Status.Text = ""
                End If
            End If
        End If
    End Sub


    Private Sub Form6_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub Form6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Parenting Status to the picture box lets its transparent background show the image
        ' beneath.
        Status.Parent = PictureBox1
        Status.BackColor = Color.Transparent

    End Sub

End Class
