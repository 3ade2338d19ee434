' Locates a circular zone in a 480 by 640 gray frame, marks it on screen and turns the pixels
' around it into a pass/fail mask. FindC and FindC1 search the array imed0 for the darkest area of
' size Zsize and store its centre in xc (row) and yc (column), with rc as the radius. DrawCir
' draws that circle on a copy of oImage. Gray uses xc, yc and rc to average the inner disc, the
' coating ring and the outer frame, then rewrites imed0 as a 1/0 mask and imed3 as raw gray
' values. A search run after Gray therefore sums the mask, not gray levels. F11 and Cali switch
' calibration or zoom mode and take the snapshot that feeds oImage.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    '>>>>>>  *FindC* *Gray*
    'Manual input zone size Zsize of pixels
    'The algorithm searches  the blackest circular zone of given size over the white background
    'Fine tuning of opening zone to the white background center
    Private Sub FindC()
        Dim xs, ys As Integer
        Dim I, j, LastY, StripX, StripY As Integer
        Dim k, m, n, a, StripEnd As Integer
        Dim Lum0, LumMin As Long
        Dim R1, w As Integer
        If Zsize = 0 Then Zsize = 200

        ' The strip is 5 pixels narrower than the zone. With Zsize 200, m is 195 and n is 444, so
        ' the column scan stops at j = 443 and the strip ends at column 637.
        m = Zsize - 5
        LumMin = 100000000
        n = 639 - m
        ' Pass 1 slides a full-height vertical strip across the columns in steps of 2. StripX
        ' keeps the first column of the strip with the lowest sum; a later strip only wins if its
        ' sum is strictly lower.
        For j = 1 To n Step 2
            Lum0 = 0
            StripEnd = j + m - 1
            For I = j To StripEnd
                For a = 1 To 479
                    Lum0 += imed0(a, I)
                Next
            Next
            If Lum0 < LumMin Then
                LumMin = Lum0
                StripX = j
            End If
        Next

        LumMin = 100000000
        LastY = 479 - m
        ' Pass 2 slides an m by m window down the chosen strip, with 5 columns trimmed from each
        ' side. StripY keeps its darkest top row; with Zsize 200, LastY is 284.
        For k = 1 To LastY Step 2
            Lum0 = 0
            For I = StripX + 5 To StripX + m - 5
                For j = k To k + m - 1
                    Lum0 += imed0(j, I)
                Next

            Next
            If Lum0 < LumMin Then
                LumMin = Lum0
                StripY = k
            End If
        Next

        LumMin = 100000000

        rc = Zsize / 2
        ' Pass 3 tries a 5 by 5 grid of centres around the middle of the coarse window. Each one
        ' is scored by the summed luminance on six rings of radii rc-5 to rc, and the darkest ring
        ' sum sets xc and yc.
        For j = StripY + rc - 2 To StripY + rc + 2
            For I = StripX + rc - 2 To StripX + rc + 2
                Lum0 = 0
                For w = rc - 5 To rc

                    For R1 = 1 To 180
                        ' 180 samples every 2 degrees round the whole ring. Sample points outside
                        ' the 480 x 640 frame are skipped, not clamped.
                        xs = j + Math.Round(w * Math.Sin(2 * Math.PI * R1 / 180))
                        ys = I + Math.Round(w * Math.Cos(2 * Math.PI * R1 / 180))
                        If xs < 1 Or ys < 1 Or xs >= 480 Or ys >= 640 Then Continue For
                        Lum0 += imed0(xs, ys)
                    Next
                Next
                If Lum0 < LumMin Then
                    LumMin = Lum0
                    xc = j
                    yc = I
                End If
            Next
        Next
    End Sub

    ' To find the center of the object inside a small white area(yellow)
    Private Sub FindC1()
        Dim xs As Integer
        Dim W As Integer
        Dim j As Integer
        Dim A, B, C As Integer
        Dim w1 As Long
        ' The default size here is 184, not the 200 used by FindC.
        If Zsize = 0 Then Zsize = 184
        w1 = 100000000

        ' Coarse pass: Zsize squares on a grid of 20 pixels starting at 10. With Zsize 184, column
        ' starts run 10 to 450 and row starts 10 to 290. xs keeps the best row and j the best
        ' column.
        For W = 10 To 639 - Zsize Step 20
            For A = 10 To 479 - Zsize Step 20
                Dim tv As Long = 0
                For C = W To W + Zsize - 1
                    For B = A To A + Zsize - 1
                        tv += imed0(B, C)
                    Next
                Next
                If tv < w1 Then
                    w1 = tv
                    xs = A
                    j = W
                End If
            Next
        Next
        ' Start from the coarse winner, so the fine pass keeps it when no nearby square is darker.
        Dim xs2 As Integer = xs
        Dim j2 As Integer = j
        ' Fine search of ±10 in steps of 2. w1 carries over from the coarse pass, so a candidate
        ' wins only if it is strictly darker. A square that crosses the lower or right edge is
        ' skipped, as its truncated sum would be smaller.
        For C = j - 10 To j + 10 Step 2
            For B = xs - 10 To xs + 10 Step 2
                If B + Zsize > 480 Or C + Zsize > 640 Then Continue For
                Dim tv As Long = 0
                For A = C To C + Zsize - 1
                    For W = B To B + Zsize - 1
                        If W >= 480 Or A >= 640 Then Continue For
                        tv += imed0(W, A)
                    Next
                Next
                If tv < w1 Then
                    w1 = tv
                    xs2 = B
                    j2 = C
                End If
            Next
        Next

        ' The centre is the top-left corner of the best square plus half its size, with xc as the
        ' row and yc as the column.
        rc = Zsize / 2
        xc = xs2 + rc
        yc = j2 + rc

        ErrCode = 3
    End Sub


    'Manual Measurement
    Private Sub CalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrationToolStripMenuItem.Click
        F11()
    End Sub

    ''' <summary>
    ''' Toggles one of two modes. With b640 set it toggles calibration; without it, it toggles zoom.
    ''' The zoom branch fixes the form border while Panel1 is shown.
    ''' </summary>
    Sub F11()
        If ImageExplore Then
            GroupBox1.Width = 0
            ImageExplore = False
            ' Restores a 4:3 picture from the form width. A width of 812 gives a height of 684,
            ' and the picture box becomes 598 high and 797 wide.
            Dim H As Integer = (Me.Width - 12) * 3 / 4 + 84
            Me.Height = H
            PictureBox1.Left = 3
            PictureBox1.Height = H - 86
            PictureBox1.Width = PictureBox1.Height / 3 * 4
            AxVideoCap1.Left = 3
            AxVideoCap1.ResizeControl(PictureBox1.Width, PictureBox1.Height)
            If Not b640 Then bZoom = False
        End If

        If b640 Then
            ' Entering calibration locks the image folder and video format menus, then captures
            ' and analyses a frame through Cali. Leaving calls CaliExit.
            If Not bCali Then
                SetImageFolderToolStripMenuItem.Enabled = False
                VideoFormatToolStripMenuItem.Enabled = False
                bCali = True

                Call Cali()
                PA.Visible = True
            Else
                Call CaliExit()
                PA.Visible = False
            End If
        Else
            ' Leaving zoom runs Z10C only when bZ10 is false. Entering zoom always sets bZ10 to
            ' true first.
            If bZoom Then
                If Not bZ10 Then
                    Call Z10C()
                End If
                bZoom = False
                Panel1.Visible = False
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            Else
                bZ10 = True

                bZoom = True
                Panel1.Visible = True
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            End If
        End If

    End Sub

    Private Sub Cali()

        ' The current brightness and contrast are kept in BValue and CValue before the analysis
        ' settings overwrite them.
        BValue = AxVideoCap1.Brightness.Value
        CValue = AxVideoCap1.Contrast.Value
        ' CMOS sources also get fixed sharpness, gamma and gain. Other sources only get a
        ' different brightness and contrast pair.
        If bCMOS Then
            BAnalysis = 10
            CAnalysis = 0
            AxVideoCap1.Sharpness.Value = 0
            AxVideoCap1.Gamma.Value = 200
            AxVideoCap1.Gain.Value = 48


        Else

            BAnalysis = 127
            CAnalysis = 48
        End If
        AxVideoCap1.Brightness.Value = BAnalysis
        AxVideoCap1.Contrast.Value = CAnalysis
        ' The pause and DoEvents give the capture control time to apply the new settings before
        ' the snapshot.
        sleep(100)

        System.Windows.Forms.Application.DoEvents()
        ' Two bitmaps are built from one handle. oImage stays unmarked as the source for DrawCir,
        ' and the second is shown. FromHbitmap copies the pixels, so DeleteObject can free the GDI
        ' handle afterwards.
        HDL = AxVideoCap1.SnapShot2HBITMAP
        oImage = Bitmap.FromHbitmap(HDL)
        PictureBox1.Image = Bitmap.FromHbitmap(HDL)
        DeleteObject(HDL)
        PictureBox1.Visible = True
        ToolStripStatusLabel1.Text = ""
        fileName_noPath = "Manual Zone Adjustments"
        ErrCode = 0
        System.Windows.Forms.Application.DoEvents()
        ' DrawCir draws at whatever xc and yc hold once Edge and CirLocated1 have run.
        Edge()
        CirLocated1()
        DrawCir()
    End Sub


    'Algorithem for Circular area opening
    Sub DrawCir()
        Dim p1 As New Pen(Color.Red, 1)
        Dim g As Graphics

        ' Drawing on a fresh copy of oImage means repeated calls never stack circles.
        Dim NewBmp As Bitmap = New Bitmap(oImage)

        g = Graphics.FromImage(NewBmp)
        ' Integer assignment rounds half to even, so a Zsize of 185 gives r = 92.
        Dim r As Integer = Zsize / 2
        ' The ellipse takes x from yc and y from xc, because xc is the row index and yc the column
        ' index.
        g.DrawEllipse(p1, yc - r, xc - r, 2 * r, 2 * r)
        g.Dispose() : p1.Dispose()
        AfterBmp = NewBmp
        Me.PictureBox1.Image = AfterBmp
    End Sub

    Private Sub CaptureOrFreezeToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaptureOrFreezeToolStripMenuItem.Click
        F12()
    End Sub

    Sub Gray()
        Dim Avgi, Avgc, Avgv As Integer
        Dim P As Integer
        Dim Q As Integer
        Dim JJ As Integer

        Dim L, H, R, T, B As Integer
        Dim L1, T1, Qc, M1, M2 As Integer
        Dim Tt, Tr, Rr, Rn, Ri, Rt, Rb, Rl, Rm, Rx As Integer
        Dim Lum0, Lum1, Lum2, Lum3, Lum4 As Integer
        Dim RT1, RT2, RT3, RT4, Rt5, Rt6, Rt7 As Single
        Dim RiD, ssImin, ssImax, ssCdmax As Single


        Dim NewBmp As Bitmap = New Bitmap(oImage)
        If bCali Then
            ' In calibration the radius follows the manual zone size; otherwise rc keeps its
            ' earlier value.
            rc = Zsize / 2
        End If

        RiD = Val(iCriteria(2))
        ssImin = Val(iCriteria(4))
        ssImax = Val(iCriteria(6))
        ssCdmax = Val(iCriteria(10))


        'Tight
        T = Int(rc * 9 / 125) 'row inner,top bottom 5
        T1 = Int(rc * 7 / 125) 'row inner,top bottom 5
        R = Int(rc * 12 / 125) 'col inner right left , 

        'Loose 

        L1 = Int(rc * 25 / 125) 'Usually L1 = R  1st noie Blob
        L = Int(rc * 65 / 125) 'usually L = C -L1 - a - b 

        Qc = Int(rc * 120 / 125) '2nd blob coating area
        JJ = Int(rc * 130 / 125)  ' square frame
        B = 2 * rc   'full size frame
        M1 = Int(rc * 110 / 125)
        M2 = Int(rc * 140 / 125)

        ' The radii are squared so they can be compared directly with the squared distance H,
        ' which avoids square roots.
        Tt = T * T
        Tr = T1 * T1
        Rr = R * R
        Rn = L1 * L1
        Ri = L * L ' innder ID 1/2  limit criteria 
        Rt = Qc * Qc 'Coating area Radius limit max 1/2 ID ....for square opening 
        Rb = JJ * JJ 'coating area 1/2 ID for Square opening..choose greater than T,L
        Rl = B * B 'According to coating width 
        Rm = M1 * M1
        Rx = M2 * M2

        H = 1


        Dim imageBytes As BitmapBytes = New BitmapBytes(NewBmp)

        imageBytes.LockBitmap()
        Avgi = 0
        Avgc = 0
        Avgv = 0

        Dim ti As Integer = 0
        Dim ta As Integer = 0
        Dim tc As Integer = 0

        ' First pass: average gray level of the inner disc (radius L in MMode 1, T otherwise), the
        ' coating ring out to Qc and the outer ring from JJ to B. Each region needs at least one
        ' pixel for the divisions below.
        For P = 1 To 479
            For Q = 1 To 638
                H = ((P - xc) * (P - xc)) + ((Q - yc) * (Q - yc))

                If MMode = 1 Then
                    If H < Ri Then
                        Avgi += imageBytes.MyBmpArray(P, Q)
                        ti += 1
                    End If
                    If H < Rt And H > Ri Then
                        Avgc += imageBytes.MyBmpArray(P, Q)
                        ta += 1
                    End If


                Else
                    If H < Tt Then
                        Avgi += imageBytes.MyBmpArray(P, Q)
                        ti += 1
                    End If
                    If H < Rt And H > Tt Then
                        Avgc += imageBytes.MyBmpArray(P, Q)
                        ta += 1
                    End If


                End If

                If H > Rb And H < Rl Then
                    Avgv += imageBytes.MyBmpArray(P, Q)
                    tc += 1
                End If
            Next
        Next


        Avgi = Avgi / ti
        Avgc = Avgc / ta
        Avgv = Avgv / tc
        ' Second pass: rows 1 to 478 and columns 1 to 638 keep every P±1 and Q±1 neighbour inside
        ' the array. Each pixel starts as 1 in imed0 and is set to 0 when a test fails. The exact
        ' centre, where H is 0, is never tested.
        For P = 1 To 478
            For Q = 1 To 638

                imed3(P, Q) = imageBytes.MyBmpArray(P, Q)
                imed0(P, Q) = 1
                H = ((P - xc) * (P - xc)) + ((Q - yc) * (Q - yc))

                If H > 0 Then
                    Lum0 = imageBytes.MyBmpArray(P, Q)
                    Lum1 = imageBytes.MyBmpArray(P - 1, Q)
                    Lum2 = imageBytes.MyBmpArray(P + 1, Q)
                    Lum3 = imageBytes.MyBmpArray(P, Q - 1)
                    Lum4 = imageBytes.MyBmpArray(P, Q + 1)


                    ' RT1 to RT4 are the relative differences from the four neighbours. Rt5, Rt6
                    ' and Rt7 are the differences from the coating, outer and inner averages, each
                    ' divided by the pixel's own value.
                    RT1 = Math.Abs((Lum0 - Lum1) / Lum0)
                    RT2 = Math.Abs((Lum0 - Lum2) / Lum0)
                    RT3 = Math.Abs((Lum0 - Lum3) / Lum0)
                    RT4 = Math.Abs((Lum0 - Lum4) / Lum0)

                    Rt5 = Math.Abs((Lum0 - Avgc) / Lum0)
                    Rt6 = Math.Abs((Lum0 - Avgv) / Lum0)
                    Rt7 = Math.Abs((Lum0 - Avgi) / Lum0)

                    If Not bMPO Then


                        ' Outside MPO mode, the area beyond radius B is tested only for neighbour
                        ' contrast. The outer ring is also tested against its own average.
                        If H > Rl Then
                            If RT1 > ssCdmax Or RT2 > ssCdmax Or RT3 > ssCdmax Or RT4 > ssCdmax Then
                                imed0(P, Q) = 0
                            End If
                        End If

                        If H > Rb And H < Rl Then
                            If RT1 > ssCdmax Or RT2 > ssCdmax Or RT3 > ssCdmax Or RT4 > ssCdmax Or Rt6 > ssCdmax Then


                                imed0(P, Q) = 0
                            End If
                        End If
                    End If
                    ' In MPO mode the coating limit is replaced by 0.4 times the edge criterion,
                    ' and this is reapplied at every pixel.
                    If bMPO Then ssImax = Val(iCriteria(10)) * 0.4

                    If MMode = 1 Then
                        ' The inner disc and coating count as distinct when their averages differ
                        ' by more than 10% of the inner one; for example, 120 against 100 gives
                        ' 0.167. Distinct discs are tested against their own average and
                        ' neighbours. Otherwise they are tested against the coating average.
                        If Math.Abs(Avgi - Avgc) / Avgi > 0.1 Then
                            If H < Rt And H > Ri Then
                                If bMPO Then
                                    If RT1 > ssImax Or RT2 > ssImax Or RT3 > ssImax Or RT4 > ssImax Then imed0(P, Q) = 0
                                Else
                                    If Rt5 > ssImax Then imed0(P, Q) = 0
                                End If

                            End If
                            If H < Ri Then
                                If Rt7 > 2 * ssImin Or RT1 > 0.8 * ssImin Or RT2 > 0.8 * ssImin Or RT3 > 0.8 * ssImin Or RT4 > 0.8 * ssImin Then imed0(P, Q) = 0

                            End If
                        Else
                            If H < Rt And H > Ri Then
                                If bMPO Then
                                    If RT1 > ssImax Or RT2 > ssImax Or RT3 > ssImax Or RT4 > ssImax Then imed0(P, Q) = 0
                                Else
                                    If Rt5 > ssImax Then imed0(P, Q) = 0
                                End If

                            End If
                            If H < Ri Then
                                If Rt5 > ssImin Then imed0(P, Q) = 0

                            End If
                        End If

                    Else
                        ' When the averages are distinct, the coating ring starts at R and the
                        ' inner test stops at T1, so pixels between those radii are not tested.
                        ' When they are not distinct, both regions meet at T.
                        If Math.Abs(Avgi - Avgc) / Avgi > 0.1 Then
                            If H < Rt And H > Rr Then
                                If bMPO Then
                                    If RT1 > ssImax Or RT2 > ssImax Or RT3 > ssImax Or RT4 > ssImax Then imed0(P, Q) = 0
                                Else
                                    If Rt5 > ssImax Then imed0(P, Q) = 0
                                End If

                            End If
                            If H < Tr Then
                                If Rt7 > RiD Then imed0(P, Q) = 0

                            End If
                        Else
                            If H < Rt And H > Tt Then


                                If bMPO Then

                                    If RT1 > ssImax Or RT2 > ssImax Or RT3 > ssImax Or RT4 > ssImax Then imed0(P, Q) = 0
                                Else
                                    If Rt5 > ssImax Then imed0(P, Q) = 0
                                End If


                            End If
                            If H < Tt Then
                                If Rt7 > RiD Then imed0(P, Q) = 0

                            End If
                        End If
                    End If

                End If

            Next
        Next
        NewBmp.Dispose()
    End Sub

    Private Sub form6Color()
        ' The nine criteria boxes on Form6 turn dark gray in MPO mode and white otherwise.
        If bMPO Then
            Form6.ID1.BackColor = Color.DarkGray
            Form6.ID2.BackColor = Color.DarkGray
            Form6.ID3.BackColor = Color.DarkGray
            Form6.CDS1.BackColor = Color.DarkGray
            Form6.CDD1.BackColor = Color.DarkGray
            Form6.CDD2.BackColor = Color.DarkGray
            Form6.TDS1.BackColor = Color.DarkGray
            Form6.TDD1.BackColor = Color.DarkGray
            Form6.TDD2.BackColor = Color.DarkGray
        Else
            Form6.ID1.BackColor = Color.White
            Form6.ID2.BackColor = Color.White
            Form6.ID3.BackColor = Color.White
            Form6.CDS1.BackColor = Color.White
            Form6.CDD1.BackColor = Color.White
            Form6.CDD2.BackColor = Color.White
            Form6.TDS1.BackColor = Color.White
            Form6.TDD1.BackColor = Color.White
            Form6.TDD2.BackColor = Color.White
        End If
    End Sub
End Class
