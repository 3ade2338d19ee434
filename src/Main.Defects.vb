' Annotates an inspection image of an optical fiber end face with zone rings and colored defect
' pixels, and grades it PASS or FAIL against per-zone count limits. DrawCirs1 works on a Bitmap
' copy of oImage and draws rings sized from rc around (yc, xc). It then calls PSize at each pixel
' to number the defects, and reads back four points per defect from iXY and a zone code from iZSD.
' From these it derives a length and a width, sorts each defect into a scratch or defect class per
' zone, and tallies the shared counters ASD, BSD and DSD. The tallies drive both the pixel colors
' and the verdict. The verdict goes to the Form6 report controls when Report is set, or is drawn
' onto the image, and the finished bitmap is stored in AfterBmp and shown.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole grading pass in one call. It reads xc, yc, rc, MMode, bMPO, Report, iCriteria
    ''' and imed0. It writes imed1, imed2, iZSD, iArea, iDia, iWidth, ASD, BSD, DSD, pCount, bCount
    ''' and AfterBmp, so code that reads any of these afterwards depends on this having run first.
    ''' Array indexes are (row x, column y), while the drawing calls take the column first as the
    ''' horizontal coordinate, which is why yc comes before xc in every DrawEllipse.
    ''' </summary>
    Public Sub DrawCirs1()
        Dim EndPnt1, EndPnt2, EndPnt3, EndPnt4 As Integer
        Dim EndPnt5, EndPnt6, EndPnt7, EndPnt8, xIndex As Integer
        Dim A, B, C, Slope, ScratchWidth, ScratchLow, Ap As Single
        Dim i, x, y, defectNo, PNum As Integer
        Dim Spans() As Integer
        Dim Diameter As Single
        Dim LongPair As Integer
        ' Starts yellow but is recolored before each ring it draws, and is later replaced by a red
        ' pen for flagged pixels; the Dispose at the end of the method releases whichever pen it
        ' then holds.
        Dim usePen As New System.Drawing.Pen(System.Drawing.Color.Yellow, 1)
        ' All drawing goes onto NewImage, a copy, and never onto oImage.
        Dim area As Integer
        Dim NewImage As Bitmap = New Bitmap(oImage)

        ' gPic is disposed only after both branches have finished, so every drawing call must come
        ' before that point.
        Dim gPic As Graphics = Graphics.FromImage(NewImage)

        Dim pSradius, pCradius, pAradius, pBradius, pBradius1, pKradius As Integer
        Dim myfont As Font
        Dim font1 As Font
        Dim TextTop, LineStep As Integer

        Dim TResult As String

        ' Error codes 35 and 36 skip all measuring and drawing and set only the PF label. The
        ' unmarked copy is still stored and shown by the code after the End If, and the counters
        ' and other Form6 controls keep their values from the previous call.
        If ErrCode = 35 Or ErrCode = 36 Then
            Form6.PF.Text = "Test Failed"
            Form6.PF.ForeColor = Color.Red
        Else

            ' Ring radii are fixed fractions of rc, with rc taken as 125 units. Example: rc = 250
            ' gives 18, 50, 130, 240 and 260 pixels, and 500 for the outer blue ring. Int
            ' truncates, so rc = 100 gives 7 rather than 7.2 for the smallest ring.
            pSradius = Int(rc * 9 / 125)
            pCradius = Int(rc * 25 / 125)
            pAradius = Int(rc * 65 / 125)
            pBradius = Int(rc * 120 / 125)
            pBradius1 = Int(rc * 130 / 125)
            pKradius = 2 * rc

            If bMPO Then
                usePen.Color = Color.OrangeRed
            Else
                usePen.Color = Color.Yellow
            End If

            ' DrawEllipse takes a bounding box, so each ring starts one radius left of and above
            ' the center. Multi-mode draws one inner ring at 65 units and other modes draw two, at
            ' 9 and 25 units, matching the Zone A bounds printed on the report (0-65µm and
            ' 0-25µm).
            If MMode = 1 Then
                gPic.DrawEllipse(usePen, yc - pAradius, xc - pAradius, 2 * pAradius, 2 * pAradius)
            Else
                gPic.DrawEllipse(usePen, yc - pSradius, xc - pSradius, 2 * pSradius, 2 * pSradius)
                gPic.DrawEllipse(usePen, yc - pCradius, xc - pCradius, 2 * pCradius, 2 * pCradius)
            End If
            usePen.Color = Color.Green
            ' The two green rings at 120 and 130 units and the blue ring at twice rc are drawn
            ' whatever the mode.
            gPic.DrawEllipse(usePen, yc - pBradius, xc - pBradius, 2 * pBradius, 2 * pBradius)
            gPic.DrawEllipse(usePen, yc - pBradius1, xc - pBradius1, 2 * pBradius1, 2 * pBradius1)
            usePen.Color = Color.Blue
            gPic.DrawEllipse(usePen, yc - pKradius, xc - pKradius, 2 * pKradius, 2 * pKradius)

            'Return to original image for its defect points
            For x = 0 To 478
                For y = 0 To 638
                    ' imed2 becomes a working copy of imed0 that the pixel pass tests for zero.
                    ' imed1 is reset to 0 so that a pixel refers to a defect only if it is given a
                    ' number during the scan; rows 0 to 478 and columns 0 to 638 are covered.
                    imed2(x, y) = imed0(x, y)
                    imed1(x, y) = 0
                Next y
            Next x

            ' determine defect size
            For i = 0 To 5000
                For y = 1 To 3
                    ' Clearing all three iZSD columns for rows 0 to 5000 before the scan means a
                    ' row not written during it reads as zone 0, class 0 and unflagged, and so is
                    ' not counted in any zone tally.
                    iZSD(i, y) = 0
                Next y
            Next i

            'Mark defect with area
            xIndex = 1
            ' Visits each pixel from row 2 and column 2 onward. The bounds are reset to 500 and
            ' 700, above any row or column index, and to 0, with iP = 0, before each PSize call,
            ' so every candidate starts from the same state. xIndex is the number offered to the
            ' next defect and only advances when PSize reports an area of 1 or more, so defects
            ' are numbered 1, 2, 3... in scan order.
            For x = 2 To 479
                For y = 2 To 639
                    'Check if there is defect at X,Y
                    Xmin = 500
                    Xmax = 0
                    Ymin = 700
                    Ymax = 0
                    iP = 0
                    area = PSize(x, y, xIndex)
                    If area >= 1 Then
                        ' iArea and the later per-defect arrays all use this number; the pixel
                        ' pass reads imed1 values as the same numbers to index iDia and iZSD.
                        iArea(xIndex) = area
                        xIndex = xIndex + 1
                    End If
                Next y
            Next x
            ' pCount is the number of defects found. When it is 0 the measuring loop does not run
            ' and every tally stays 0, which gives PASS.
            pCount = xIndex - 1
            bCount = True
            'draw cirs on defect
            ReDim Spans(6)
            ' Spans uses slots 1 to 6 only. The tallies are cleared for slots 0 to 4: BSD uses all
            ' five, ASD uses 0 to 3 and DSD uses 0 to 2.
            For i = 0 To 4
                ASD(i) = 0
                BSD(i) = 0
                DSD(i) = 0
            Next i

            For xIndex = 1 To pCount
                ' iXY holds four points per defect as coordinate pairs in columns 1-2, 3-4, 5-6
                ' and 7-8. Spans gets the squared distance of each of the six pairs: 1 is P1-P2, 2
                ' is P1-P3, 3 is P1-P4, 4 is P2-P3, 5 is P2-P4 and 6 is P3-P4. Squares are
                ' compared directly, so only the longest one has its root taken.
                Spans(1) = (iXY(xIndex, 1) - iXY(xIndex, 3)) ^ 2 + (iXY(xIndex, 2) - iXY(xIndex, 4)) ^ 2
                Spans(2) = (iXY(xIndex, 1) - iXY(xIndex, 5)) ^ 2 + (iXY(xIndex, 2) - iXY(xIndex, 6)) ^ 2
                Spans(3) = (iXY(xIndex, 1) - iXY(xIndex, 7)) ^ 2 + (iXY(xIndex, 2) - iXY(xIndex, 8)) ^ 2
                Spans(4) = (iXY(xIndex, 3) - iXY(xIndex, 5)) ^ 2 + (iXY(xIndex, 4) - iXY(xIndex, 6)) ^ 2
                Spans(5) = (iXY(xIndex, 3) - iXY(xIndex, 7)) ^ 2 + (iXY(xIndex, 4) - iXY(xIndex, 8)) ^ 2
                Spans(6) = (iXY(xIndex, 5) - iXY(xIndex, 7)) ^ 2 + (iXY(xIndex, 6) - iXY(xIndex, 8)) ^ 2
                ' Only a strictly larger distance replaces Diameter. If all six distances are zero,
                ' LongPair keeps its value from the previous defect (0 for the first one), and the
                ' Select below then leaves the EndPnt values unchanged.
                Diameter = 0
                For PNum = 1 To 6
                    If Spans(PNum) > Diameter Then
                        Diameter = Spans(PNum)
                        LongPair = PNum
                    End If
                Next PNum

                Diameter = Math.Sqrt(Diameter)
                ' Converts the longest span from pixels to the diameter stored in iDia, with rc
                ' pixels taken as 125 units. Example: rc = 250 and a span of 40 px gives 40 * 125
                ' / 250 / 2 = 10.0. Values below 1 are raised to 1, so Diameter is never below 1
                ' from here on.
                Diameter = Diameter * 125 / rc / 2
                If Diameter < 1 Then Diameter = 1
                ' iDia keeps the value rounded to one decimal, while the unrounded Diameter drives
                ' the scratch and zone tests below.
                iDia(xIndex) = Format(Diameter, "0.0")


                ' Reorders the points so that EndPnt1 to EndPnt4 are the ends of the longest span
                ' and EndPnt5 to EndPnt8 are the other two points. Example: if P2-P4 is longest,
                ' LongPair is 5, the ends are P2 and P4, and P1 and P3 become EndPnt5 to EndPnt8.
                Select Case LongPair
                    Case 1
                        EndPnt1 = iXY(xIndex, 1)
                        EndPnt2 = iXY(xIndex, 2)
                        EndPnt3 = iXY(xIndex, 3)
                        EndPnt4 = iXY(xIndex, 4)
                        EndPnt5 = iXY(xIndex, 5)
                        EndPnt6 = iXY(xIndex, 6)
                        EndPnt7 = iXY(xIndex, 7)
                        EndPnt8 = iXY(xIndex, 8)
                    Case 2
                        EndPnt1 = iXY(xIndex, 1)
                        EndPnt2 = iXY(xIndex, 2)
                        EndPnt3 = iXY(xIndex, 5)
                        EndPnt4 = iXY(xIndex, 6)
                        EndPnt5 = iXY(xIndex, 3)
                        EndPnt6 = iXY(xIndex, 4)
                        EndPnt7 = iXY(xIndex, 7)
                        EndPnt8 = iXY(xIndex, 8)
                    Case 3
                        EndPnt1 = iXY(xIndex, 1)
                        EndPnt2 = iXY(xIndex, 2)
                        EndPnt3 = iXY(xIndex, 7)
                        EndPnt4 = iXY(xIndex, 8)
                        EndPnt5 = iXY(xIndex, 3)
                        EndPnt6 = iXY(xIndex, 4)
                        EndPnt7 = iXY(xIndex, 5)
                        EndPnt8 = iXY(xIndex, 6)
                    Case 4
                        EndPnt1 = iXY(xIndex, 3)
                        EndPnt2 = iXY(xIndex, 4)
                        EndPnt3 = iXY(xIndex, 5)
                        EndPnt4 = iXY(xIndex, 6)
                        EndPnt5 = iXY(xIndex, 1)
                        EndPnt6 = iXY(xIndex, 2)
                        EndPnt7 = iXY(xIndex, 7)
                        EndPnt8 = iXY(xIndex, 8)
                    Case 5
                        EndPnt1 = iXY(xIndex, 3)
                        EndPnt2 = iXY(xIndex, 4)
                        EndPnt3 = iXY(xIndex, 7)
                        EndPnt4 = iXY(xIndex, 8)
                        EndPnt5 = iXY(xIndex, 1)
                        EndPnt6 = iXY(xIndex, 2)
                        EndPnt7 = iXY(xIndex, 5)
                        EndPnt8 = iXY(xIndex, 6)
                    Case 6
                        EndPnt1 = iXY(xIndex, 5)
                        EndPnt2 = iXY(xIndex, 6)
                        EndPnt3 = iXY(xIndex, 7)
                        EndPnt4 = iXY(xIndex, 8)
                        EndPnt5 = iXY(xIndex, 1)
                        EndPnt6 = iXY(xIndex, 2)
                        EndPnt7 = iXY(xIndex, 3)
                        EndPnt8 = iXY(xIndex, 4)
                End Select

                'Find slope of Defect Scratch
                If EndPnt1 = EndPnt3 Or EndPnt2 = EndPnt4 Then
                    If EndPnt1 = EndPnt3 Then
                        A = EndPnt1
                        B = EndPnt5
                        C = EndPnt7
                    End If
                    If EndPnt2 = EndPnt4 Then
                        A = EndPnt2
                        B = EndPnt6
                        C = EndPnt8
                    End If
                    ScratchWidth = A
                    If B > ScratchWidth Then ScratchWidth = B
                    If C > ScratchWidth Then ScratchWidth = C
                    ScratchLow = A
                    If B < ScratchLow Then ScratchLow = B
                    If C < ScratchLow Then ScratchLow = C
                    ' Example: ends (10, 5) and (10, 40) with other points (12, 20) and (9, 30)
                    ' give first coordinates 10, 12 and 9, so the width is 12 - 9 = 3 pixels.
                    ScratchWidth = ScratchWidth - ScratchLow
                Else
                    ' Otherwise each of the three points gets the intercept of a line through it
                    ' with the long span's slope. The spread of the intercepts is the gap between
                    ' the outer parallel lines measured along the second axis.
                    Slope = (EndPnt2 - EndPnt4) / (EndPnt1 - EndPnt3)
                    ' Find the intercept(b) and x coordinates at the intercept
                    A = EndPnt2 - Slope * EndPnt1
                    B = EndPnt6 - Slope * EndPnt5
                    C = EndPnt8 - Slope * EndPnt7
                    ScratchWidth = A
                    If B > ScratchWidth Then ScratchWidth = B
                    If C > ScratchWidth Then ScratchWidth = C
                    ScratchLow = A
                    If B < ScratchLow Then ScratchLow = B
                    If C < ScratchLow Then ScratchLow = C

                    ' EndPnt2 - A equals Slope × EndPnt1, so EndPnt1 / Ap is 1 / √(1 + Slope²),
                    ' which turns the intercept gap into the gap at right angles. Example: ends
                    ' (10, 10) and (20, 20) give Slope 1 and A 0; points (12, 14) and (15, 13)
                    ' give B 2 and C -2, a spread of 4; Ap = √200 ≈ 14.14, so the width is 4 × 10
                    ' / 14.14 ≈ 2.83 pixels.
                    Ap = Math.Sqrt(EndPnt1 * EndPnt1 + (EndPnt2 - A) ^ 2)
                    ScratchWidth = (ScratchWidth - ScratchLow) * EndPnt1 / Ap
                End If
                'Find Width
                ScratchWidth = ScratchWidth * 125 / rc / 2
                If ScratchWidth < 1 Then ScratchWidth = 1
                iWidth(xIndex) = Format(ScratchWidth, "0.0")


                'Count the Number of scratches and defects in each zone
                ' A scratch is long and thin: more than 30 times as long as it is wide, so over
                ' 30 long, as the width is at least 1.
                If Diameter > 0 And Diameter > 4 And Diameter > 30 * ScratchWidth Then
                    ' Class 1 marks a scratch and class 2 any other defect; each measured defect
                    ' gets one of the two.
                    iZSD(xIndex, 2) = 1
                Else
                    iZSD(xIndex, 2) = 2
                End If

                ' Zone code 1 is Zone A, and every case counted here also sets the flag in column
                ' 3, which turns the pixels red below. A defect whose diameter sits at the floor
                ' of exactly 1 is neither counted nor flagged.
                If iZSD(xIndex, 1) = 1 Then
                    If iZSD(xIndex, 2) = 1 Then
                        '--------------------------------------------------------------------------
                        '   Zone A: iWidth(xIndex) <= 5 is cat1, IB1>iWidth(xIndex) >5 CAT2
                        '--------------------------------------------------------------------------
                        If ScratchWidth <= 5 Then
                            ' Narrow and wide Zone A scratches are counted apart, ASD(1) for
                            ' widths up to 5 and ASD(0) above, with the same boundary in both
                            ' fiber modes.
                            ASD(1) = ASD(1) + 1
                            iZSD(xIndex, 3) = 1
                        Else
                            ASD(0) = ASD(0) + 1
                            iZSD(xIndex, 3) = 1
                        End If
                    Else
                        ' A diameter of exactly 5 falls in ASD(2), not ASD(3).
                        If Diameter > 1 And Diameter <= 5 Then
                            ASD(2) = ASD(2) + 1
                            iZSD(xIndex, 3) = 1
                        End If
                        If Diameter > 5 Then
                            ASD(3) = ASD(3) + 1
                            iZSD(xIndex, 3) = 1
                        End If
                    End If
                End If

                ' Zone code 2 is Zone B. The scratch width boundary is 3 when MMode is 0 and 5 for
                ' any other value, with wider scratches counted in BSD(4); all Zone B scratches
                ' are flagged.
                If iZSD(xIndex, 1) = 2 Then
                    If iZSD(xIndex, 2) = 1 Then
                        '--------------------------------------------------------------------------
                        '   Zone B: iWidth(xIndex) <= 3 is cat1, IB1,  > 3 is CAT2-
                        '--------------------------------------------------------------------------
                        If MMode = 0 Then
                            If ScratchWidth <= 3 Then
                                BSD(1) = BSD(1) + 1
                                iZSD(xIndex, 3) = 1
                            Else
                                BSD(4) = BSD(4) + 1
                                iZSD(xIndex, 3) = 1
                            End If
                        Else
                            If ScratchWidth <= 5 Then
                                BSD(1) = BSD(1) + 1
                                iZSD(xIndex, 3) = 1
                            Else
                                BSD(4) = BSD(4) + 1
                                iZSD(xIndex, 3) = 1
                            End If
                        End If
                    Else ' if Defect
                        ' Defects between 1 and 2 are counted in BSD(0) but not flagged, so they
                        ' are drawn blue. A diameter of exactly 5.0 counts in BSD(2) only.
                        If Diameter > 1 And Diameter < 2 Then
                            BSD(0) = BSD(0) + 1
                        End If
                        If Diameter >= 2 And Diameter <= 5 Then
                            BSD(2) = BSD(2) + 1
                            iZSD(xIndex, 3) = 1
                        End If
                        If Diameter > 5 Then
                            BSD(3) = BSD(3) + 1
                            iZSD(xIndex, 3) = 1
                        End If
                    End If
                End If

                ' Zone code 3 counts scratches in DSD(1) and defects under 10 in DSD(0) without
                ' flagging them, so their pixels use the blue pen; only defects of 10 or more are
                ' flagged. These are the counts printed under Zone D on the report and the image.
                If iZSD(xIndex, 1) = 3 Then
                    If iZSD(xIndex, 2) = 1 Then
                        '--------------------------------------------------------------------------
                        '   Zone C
                        '--------------------------------------------------------------------------
                        DSD(1) = DSD(1) + 1
                    Else
                        If Diameter > 1 And Diameter < 10 Then
                            DSD(0) = DSD(0) + 1
                        End If
                        If Diameter >= 10 Then
                            iZSD(xIndex, 3) = 1
                            DSD(2) = DSD(2) + 1
                        End If
                    End If
                End If
            Next xIndex

            ' From here usePen is red and marks flagged defects. Blue marks defects that are
            ' counted but unflagged, and orange marks zone code 4, which none of the tallies above
            ' counts.
            usePen.Dispose()
            usePen = New Pen(Color.Red, 1)
            Dim bluePen As New Pen(Color.Blue, 1)
            Dim orangePen As New Pen(Color.Orange, 1)
            'Mark defect with area
            For x = 2 To 478
                For y = 2 To 638
                    ' imed1, reset to 0 above, gives each pixel's defect number. A pixel is
                    ' painted only where the copied image is 0 and the defect's stored diameter
                    ' exceeds 1, so defects stored as 1.0 stay unmarked. Zone codes of 5 or more
                    ' are skipped. Each mark is a one-pixel line from column y to y + 1 on row x.
                    defectNo = imed1(x, y)
                    If (imed2(x, y) = 0 And iDia(defectNo) > 1) Then
                        If iZSD(defectNo, 1) < 5 Then
                            If iZSD(defectNo, 1) = 4 Then
                                gPic.DrawLine(orangePen, y, x, y + 1, x)
                            ElseIf iZSD(defectNo, 3) = 0 Then
                                gPic.DrawLine(bluePen, y, x, y + 1, x)
                            Else
                                gPic.DrawLine(usePen, y, x, y + 1, x)
                            End If
                        End If
                    End If

                Next y
            Next x
            bluePen.Dispose() : orangePen.Dispose()
            If Report Then
                '---------------write a abstract of the test to the Form6 for report------------
                If SSOption > 1 Or bCap Then
                    Form6.lbFName.Text = RFName
                Else
                    Form6.lbFName.Text = ""
                End If
                ' xCrit holds numeric limits at the even indexes 12 to 58 of iCriteria. "No Limit"
                ' becomes 1000, so a count must exceed 1000 to fail. Text that Val cannot read
                ' becomes 0, so any count above 0 fails.
                Dim xCrit(100) As Integer
                For x = 6 To 29
                    If iCriteria(2 * x) = "No Limit" Then
                        xCrit(2 * x) = 1000
                    Else
                        xCrit(2 * x) = Val(iCriteria(2 * x))
                    End If
                Next x

                If MMode = 1 Then
                    ' A count fails when it is above its limit, so a limit of n allows n. Each
                    ' scratch and defect class is checked against the limit shown beside it on the
                    ' report. BSD(0), DSD(0) and DSD(1) never affect the result.
                    If ASD(1) > xCrit(34) Or ASD(0) > xCrit(36) Or ASD(2) > xCrit(46) Or ASD(3) > xCrit(48) Or BSD(1) > xCrit(38) Or BSD(4) > xCrit(40) Or BSD(2) > xCrit(52) Or BSD(3) > xCrit(54) Or DSD(2) > xCrit(58) Then
                        Form6.PF.Text = "FAIL"
                        Form6.PF.ForeColor = Color.Red
                    Else
                        Form6.PF.Text = "PASS"
                        Form6.PF.ForeColor = Color.Blue
                    End If
                Else
                    ' In single mode, Zone A scratches of both widths are checked against the
                    ' same limit, xCrit(12), and Zone A defects of both sizes against xCrit(22).
                    If ASD(1) > xCrit(12) Or ASD(0) > xCrit(12) Or ASD(2) > xCrit(22) Or ASD(3) > xCrit(22) Or BSD(1) > xCrit(14) Or BSD(4) > xCrit(16) Or BSD(2) > xCrit(26) Or BSD(3) > xCrit(28) Or DSD(2) > xCrit(32) Then
                        Form6.PF.Text = "FAIL"
                        Form6.PF.ForeColor = Color.Red
                    Else
                        Form6.PF.Text = "PASS"
                        Form6.PF.ForeColor = Color.Blue
                    End If
                End If
                ' Format "G" gives the general date and time pattern of the current culture.
                Form6.TTime.Text = Format(Now, "G")
                If MMode = 1 Then
                    ' The printed width boundaries follow whether MMode is 1, while the Zone B
                    ' classification above uses 3 only when MMode is 0.
                    Form6.IB1.Text = "Scratches (width ≤ 5µm)"
                    Form6.IB2.Text = "Scratches (width > 5µm)"
                    Form6.ZoneA.Text = "Zone A (0-65µm) "
                    Form6.ZoneB.Text = "Zone B (65-120µm)"
                    Form6.Mode.Text = "Fiber Type: Multi-Mode"
                Else
                    Form6.IB1.Text = "Scratches (width ≤ 3µm)"
                    Form6.IB2.Text = "Scratches (width > 3µm)"
                    Form6.ZoneA.Text = "Zone A (0-25µm) "
                    Form6.ZoneB.Text = "Zone B (25-120µm)"
                    Form6.Mode.Text = "Fiber Type: Single Mode"
                End If
                ' The limit boxes come from the same iCriteria indexes the verdict uses, except
                ' CBD1 (index 50 or 24) and CDS1 (44 or 20), whose counts BSD(0) and DSD(1) are
                ' not in the verdict. CDD1 is fixed text, so TDD1 is never highlighted.
                If MMode = 1 Then
                    Form6.CAS1.Text = iCriteria(34)
                    Form6.CAS2.Text = iCriteria(36)
                    Form6.CAD1.Text = iCriteria(46)
                    Form6.CAD2.Text = iCriteria(48)
                    Form6.CBS1.Text = iCriteria(38)
                    Form6.CBS2.Text = iCriteria(40)
                    Form6.CBD1.Text = iCriteria(50)
                    Form6.CBD2.Text = iCriteria(52)
                    Form6.CBD3.Text = iCriteria(54)
                    Form6.CDS1.Text = iCriteria(44)
                    Form6.CDD1.Text = "No Limit"
                    Form6.CDD2.Text = iCriteria(58)
                Else
                    Form6.CAS1.Text = iCriteria(12)
                    Form6.CAS2.Text = iCriteria(12)
                    Form6.CAD1.Text = iCriteria(22)
                    Form6.CAD2.Text = iCriteria(22)
                    Form6.CBS1.Text = iCriteria(14)
                    Form6.CBS2.Text = iCriteria(16)
                    Form6.CBD1.Text = iCriteria(24)
                    Form6.CBD2.Text = iCriteria(26)
                    Form6.CBD3.Text = iCriteria(28)
                    Form6.CDS1.Text = iCriteria(20)
                    Form6.CDD1.Text = "No Limit"
                    Form6.CDD2.Text = iCriteria(32)
                End If
                ' Each result box turns light pink when its limit is a number and the count
                ' exceeds it, which is the same above-the-limit rule the verdict uses. Val reads
                ' the count back from the text, and a limit that Val cannot read counts as 0.
                Form6.TAS1.Text = ASD(1)
                If Form6.CAS1.Text <> "No Limit" And Val(Form6.TAS1.Text) > Val(Form6.CAS1.Text) Then
                    Form6.TAS1.BackColor = Color.LightPink
                Else
                    Form6.TAS1.BackColor = Color.White
                End If
                Form6.TAS2.Text = ASD(0)
                If Form6.CAS2.Text <> "No Limit" And Val(Form6.TAS2.Text) > Val(Form6.CAS2.Text) Then
                    Form6.TAS2.BackColor = Color.LightPink
                Else
                    Form6.TAS2.BackColor = Color.White
                End If
                Form6.TAD1.Text = ASD(2)
                If Form6.CAD1.Text <> "No Limit" And Val(Form6.TAD1.Text) > Val(Form6.CAD1.Text) Then
                    Form6.TAD1.BackColor = Color.LightPink
                Else
                    Form6.TAD1.BackColor = Color.White
                End If
                Form6.TAD2.Text = ASD(3)
                If Form6.CAD2.Text <> "No Limit" And Val(Form6.TAD2.Text) > Val(Form6.CAD2.Text) Then
                    Form6.TAD2.BackColor = Color.LightPink
                Else
                    Form6.TAD2.BackColor = Color.White
                End If
                Form6.TBS1.Text = BSD(1)
                If Form6.CBS1.Text <> "No Limit" And Val(Form6.TBS1.Text) > Val(Form6.CBS1.Text) Then
                    Form6.TBS1.BackColor = Color.LightPink
                Else
                    Form6.TBS1.BackColor = Color.White
                End If
                Form6.TBS2.Text = BSD(4)
                If Form6.CBS2.Text <> "No Limit" And Val(Form6.TBS2.Text) > Val(Form6.CBS2.Text) Then
                    Form6.TBS2.BackColor = Color.LightPink
                Else
                    Form6.TBS2.BackColor = Color.White
                End If
                ' TBD1 shows BSD(0), the Zone B defects between 1 and 2, and is still compared
                ' with CBD1, so it can turn pink while PF reads PASS.
                Form6.TBD1.Text = BSD(0)
                If Form6.CBD1.Text <> "No Limit" And Val(Form6.TBD1.Text) > Val(Form6.CBD1.Text) Then
                    Form6.TBD1.BackColor = Color.LightPink
                Else
                    Form6.TBD1.BackColor = Color.White
                End If
                Form6.TBD2.Text = BSD(2)
                If Form6.CBD2.Text <> "No Limit" And Val(Form6.TBD2.Text) > Val(Form6.CBD2.Text) Then
                    Form6.TBD2.BackColor = Color.LightPink
                Else
                    Form6.TBD2.BackColor = Color.White
                End If
                Form6.TBD3.Text = BSD(3)
                If Form6.CBD3.Text <> "No Limit" And Val(Form6.TBD3.Text) > Val(Form6.CBD3.Text) Then
                    Form6.TBD3.BackColor = Color.LightPink
                Else
                    Form6.TBD3.BackColor = Color.White
                End If
                ' When bMPO is set, the three zone code 3 boxes are not updated and keep whatever
                ' they showed before.
                If Not bMPO Then
                    Form6.TDS1.Text = DSD(1)
                    If Form6.CDS1.Text <> "No Limit" And Val(Form6.TDS1.Text) > Val(Form6.CDS1.Text) Then
                        Form6.TDS1.BackColor = Color.LightPink
                    Else
                        Form6.TDS1.BackColor = Color.White
                    End If
                    Form6.TDD1.Text = DSD(0)
                    If Form6.CDD1.Text <> "No Limit" And Val(Form6.TDD1.Text) > Val(Form6.CDD1.Text) Then
                        Form6.TDD1.BackColor = Color.LightPink
                    Else
                        Form6.TDD1.BackColor = Color.White
                    End If
                    Form6.TDD2.Text = DSD(2)
                    If Form6.CDD2.Text <> "No Limit" And Val(Form6.TDD2.Text) > Val(Form6.CDD2.Text) Then
                        Form6.TDD2.BackColor = Color.LightPink
                    Else
                        Form6.TDD2.BackColor = Color.White
                    End If
                End If

                ' The threshold line uses index 4 for Zone A in multi-mode and index 2 otherwise;
                ' the Zone C threshold at index 8 is not included.
                Form6.Threshold.Text = "[Zone A] " + If(MMode = 1, iCriteria(4), iCriteria(2)) + " [Zone B] " + iCriteria(6) + " [Zone D] " + iCriteria(10)
            Else '----------------------------------------------------------------------------------------
                'write the test information to the test images
                Dim iFont1 As New Font("Arial Rounded MT Bold", 24)
                Dim colorBrush As New SolidBrush(System.Drawing.Color.Black)
                Dim Ft2Brush As SolidBrush = New SolidBrush(System.Drawing.Color.Red)
                Dim Ft3Brush As SolidBrush = New SolidBrush(System.Drawing.Color.Blue)
                ' The verdict is drawn in 24-point type at (530, 10), red for FAIL and blue for
                ' PASS.
                Dim cPoint As New PointF(530, 10)
                ' Uses the same limit parsing and verdict as the report branch, so both copies
                ' have to change together if a limit index changes.
                Dim xCrit(100) As Integer
                For x = 6 To 29
                    If iCriteria(2 * x) = "No Limit" Then
                        xCrit(2 * x) = 1000
                    Else
                        xCrit(2 * x) = Val(iCriteria(2 * x))
                    End If
                Next x

                If MMode = 1 Then
                    If ASD(1) > xCrit(34) Or ASD(0) > xCrit(36) Or ASD(2) > xCrit(46) Or ASD(3) > xCrit(48) Or BSD(1) > xCrit(38) Or BSD(4) > xCrit(40) Or BSD(2) > xCrit(52) Or BSD(3) > xCrit(54) Or DSD(2) > xCrit(58) Then
                        TResult = "FAIL"
                        gPic.DrawString(TResult, iFont1, Ft2Brush, cPoint)
                    Else
                        TResult = "PASS"
                        gPic.DrawString(TResult, iFont1, Ft3Brush, cPoint)
                    End If
                Else
                    If ASD(1) > xCrit(12) Or ASD(0) > xCrit(12) Or ASD(2) > xCrit(22) Or ASD(3) > xCrit(22) Or BSD(1) > xCrit(14) Or BSD(4) > xCrit(16) Or BSD(2) > xCrit(26) Or BSD(3) > xCrit(28) Or DSD(2) > xCrit(32) Then
                        TResult = "FAIL"
                        gPic.DrawString(TResult, iFont1, Ft2Brush, cPoint)
                    Else
                        TResult = "PASS"
                        gPic.DrawString(TResult, iFont1, Ft3Brush, cPoint)
                    End If
                End If

                ' Each row is placed at TextTop + n × LineStep, so row n sits at 45 + 12n: row 1
                ' is at 57 and row 32 at 429. The test time alone is placed at 40, above row 1.
                TextTop = 45
                LineStep = 12
                font1 = New Font("Tahoma", 8)
                ' myfont is the underlined Tahoma used for the Scratches and Defects sub-headings.
                myfont = New Font("Tahoma", 8, FontStyle.Underline)

                cPoint.X = 10
                cPoint.Y = 40
                TResult = "Test Time: " + Format(Now, "G")
                gPic.DrawString(TResult, font1, colorBrush, cPoint)

                ' Multi-mode lists Zone A and B limits split by width and size, single limits for
                ' Zones C and D, and all four detection thresholds, taking the Zone A threshold
                ' from index 4.
                If MMode = 1 Then
                    cPoint.Y = TextTop + LineStep
                    gPic.DrawString("Acceptance Criteria (for multi-mode fiber)", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 2 * LineStep
                    gPic.DrawString("[Zone A]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 3 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 4 * LineStep
                    TResult = "Width≤5µm: " + iCriteria(34)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 5 * LineStep
                    TResult = "Width>5µm: " + iCriteria(36)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 6 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 7 * LineStep
                    TResult = "dia≤5µm: " + iCriteria(46)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 8 * LineStep
                    TResult = "dia>5µm: " + iCriteria(48)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 9 * LineStep
                    gPic.DrawString("[Zone B]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 10 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 11 * LineStep
                    TResult = "Width≤5µm: " + iCriteria(38)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 12 * LineStep
                    TResult = "Width>5µm: " + iCriteria(40)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 13 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 14 * LineStep
                    TResult = "dia≤2µm: " + iCriteria(50)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 15 * LineStep
                    TResult = "dia 2-5µm: " + iCriteria(52)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 16 * LineStep
                    TResult = "dia>5µm: " + iCriteria(54)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 17 * LineStep
                    gPic.DrawString("[Zone C]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 18 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 19 * LineStep
                    ' The Zone C limits, indexes 42 and 56, are printed only; the multi-mode
                    ' verdict reads neither.
                    TResult = "Any Size: " + iCriteria(42)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 20 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 21 * LineStep
                    TResult = "Any Size: " + iCriteria(56)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 22 * LineStep
                    gPic.DrawString("[Zone D]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 23 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 24 * LineStep
                    TResult = "Any Size: " + iCriteria(44)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 25 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 26 * LineStep
                    TResult = "dia≥10µm: " + iCriteria(58)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    ' Row 27 is left empty to separate the thresholds from the limits; single mode
                    ' leaves row 25 empty in the same way.
                    cPoint.Y = TextTop + 28 * LineStep
                    gPic.DrawString("Detection Threshold", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 29 * LineStep
                    TResult = "Zone A: " + iCriteria(4)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 30 * LineStep
                    TResult = "Zone B: " + iCriteria(6)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 31 * LineStep
                    TResult = "Zone C: " + iCriteria(8)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 32 * LineStep
                    TResult = "Zone D: " + iCriteria(10)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                Else
                    ' Single mode prints one Zone A limit per class because the verdict checks
                    ' both widths against index 12 and both sizes against index 22. The Zone A
                    ' threshold comes from index 2.
                    cPoint.Y = TextTop + LineStep
                    gPic.DrawString("Acceptance Criteria (for single mode fiber)", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 2 * LineStep
                    gPic.DrawString("[Zone A]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 3 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 4 * LineStep
                    TResult = "Any Size: " + iCriteria(12)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 5 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 6 * LineStep
                    TResult = "Any Size: " + iCriteria(22)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 7 * LineStep
                    gPic.DrawString("[Zone B]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 8 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 9 * LineStep
                    TResult = "Width≤3µm: " + iCriteria(14)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 10 * LineStep
                    TResult = "Width>3µm: " + iCriteria(16)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 11 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 12 * LineStep
                    TResult = "dia≤2µm: " + iCriteria(24)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 13 * LineStep
                    TResult = "dia 2-5µm: " + iCriteria(26)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 14 * LineStep
                    TResult = "dia>5µm: " + iCriteria(28)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 15 * LineStep
                    gPic.DrawString("[Zone C]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 16 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 17 * LineStep
                    ' Indexes 18 and 30 here, like 20 and 24, are printed but not read by the
                    ' single-mode verdict.
                    TResult = "Any Size: " + iCriteria(18)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 18 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 19 * LineStep
                    TResult = "Any Size: " + iCriteria(30)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 20 * LineStep
                    gPic.DrawString("[Zone D]", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 21 * LineStep
                    TResult = "Scratches"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 22 * LineStep
                    TResult = "Any Size: " + iCriteria(20)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 23 * LineStep
                    TResult = "Defects"
                    gPic.DrawString(TResult, myfont, colorBrush, cPoint)
                    cPoint.Y = TextTop + 24 * LineStep
                    TResult = "dia≥10µm: " + iCriteria(32)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 26 * LineStep
                    gPic.DrawString("Detection Threshold", font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 27 * LineStep
                    TResult = "Zone A: " + iCriteria(2)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 28 * LineStep
                    TResult = "Zone B: " + iCriteria(6)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 29 * LineStep
                    TResult = "Zone C: " + iCriteria(8)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                    cPoint.Y = TextTop + 30 * LineStep
                    TResult = "Zone D: " + iCriteria(10)
                    gPic.DrawString(TResult, font1, colorBrush, cPoint)
                End If

                ' The results column at x = 520 reuses the same row positions. It prints ASD(1)
                ' and BSD(1) as the scratch counts. ASD(0) and BSD(4) take part in the verdict but
                ' are not printed, BSD(0) is not printed, and the zone code 3 counts appear under
                ' Zone D.
                cPoint.X = 520
                cPoint.Y = TextTop + LineStep
                gPic.DrawString("Test Results", font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 2 * LineStep
                TResult = "[Zone A]"
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 3 * LineStep
                TResult = "Scratches: " & ASD(1)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 4 * LineStep
                TResult = "Defects (dia≤5µm): " & ASD(2)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 5 * LineStep
                TResult = "Defects (dia>5µm): " & ASD(3)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 6 * LineStep
                TResult = "[Zone B]"
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 7 * LineStep
                TResult = "Scratches: " & BSD(1)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 8 * LineStep
                TResult = "Defects (dia 2-5µm): " & BSD(2)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 9 * LineStep
                TResult = "Defects (dia >5µm): " & BSD(3)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 10 * LineStep
                TResult = "[Zone D]"
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 11 * LineStep
                TResult = "Scratches: " & DSD(1)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                cPoint.Y = TextTop + 12 * LineStep
                TResult = "Defects (dia≥10µm): " & DSD(2)
                gPic.DrawString(TResult, font1, colorBrush, cPoint)

                ' A yyMMddHHmmss stamp of the current time is drawn at (560, 465).
                cPoint.Y = 465
                cPoint.X = 560
                TResult = Format(Now, "yyMMddHHmmss")
                gPic.DrawString(TResult, font1, colorBrush, cPoint)
                ' The fonts and brushes created in this branch are released here; the Graphics and
                ' usePen are released after both branches.
                iFont1.Dispose() : font1.Dispose() : myfont.Dispose()
                colorBrush.Dispose() : Ft2Brush.Dispose() : Ft3Brush.Dispose()

            End If
        End If
        ' usePen is disposed here on every path, including the error path where it was never
        ' replaced.
        gPic.Dispose() : usePen.Dispose()
        ' AfterBmp takes the annotated copy, which is shown in the report form's picture box when
        ' Report is set and in this form's PictureBox1 otherwise.
        AfterBmp = NewImage
        If Report Then
            Form6.PictureBox1.Image = AfterBmp
        Else
            PictureBox1.Image = AfterBmp
        End If
    End Sub

End Class
