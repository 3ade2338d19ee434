Imports QUARIVIO.GLB
Imports QUARIVIO.UtilMod
Imports QUARIVIO.cLogging
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Sub InitOption1()
        Dim Indx As Integer

        ' Any runtime error jumps to L0, which shows it, so later steps, including Start, are
        ' skipped.
        On Error GoTo L0

        Indx = 0


        deviceNumber = Indx

        Options.lbVideoDevice.Text = ""
        deviceName = "Missing"
        Dim dv As VIDEOCAPLib.Device

        ' Indx counts every device, matched or not, so deviceNumber is the position in Devices.
        ' When several devices match, the last one wins.
        For Each dv In AxVideoCap1.Devices
            ' Strings.Left returns the whole name when it is shorter than the prefix, so short
            ' names compare without error. The "Camera" prefix also covers "Camera Obralia 200".
            If Strings.Left(dv.Name, 6) = "USB 28" Or dv.Name = "USB Video Adapter Video Capture" _
                Or Strings.Left(dv.Name, 5) = "Venus" Or Strings.Left(dv.Name, 7) = "Vimicro" Or Strings.Left(dv.Name, 6) = "Camera" _
                Or Strings.Left(dv.Name, 6) = "WDM 28" Then
                deviceName = dv.Name
                Options.lbVideoDevice.Text = deviceName
                deviceNumber = Indx
            End If
            Indx = Indx + 1
        Next
        ' With no supported device, no device or format is set and video is never started.
        If deviceName = "Missing" Then Exit Sub

        AxVideoCap1.Device = deviceNumber
        AxVideoCap1.LicenseKey = "<VIDEOCAP-LICENSE-KEY>"
        AxVideoCap1.ShowDateTime = False

        Me.GroupBox1.Width = 0
        ImageExplore = False
        ' Any matched device other than the three adapter names takes the CMOS path with b640 set.
        If deviceName <> "USB Video Adapter Video Capture" And _
            Strings.Left(deviceName, 6) <> "USB 28" And _
              Strings.Left(deviceName, 6) <> "WDM 28" Then
            bCMOS = True
            b640 = True
            ImageExplore = False : Me.GroupBox1.Width = 0
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            If deviceName = "Camera Obralia 200" Then
                AxVideoCap1.FrameRate = 30
                formatNumber = 0
                bUVC = False
            Else
                If Strings.Left(deviceName, 7) = "Vimicro" Then
                    ' deviceName is replaced by a fixed label here, while lbVideoDevice keeps the
                    ' name the device reported.
                    deviceName = "Vimicro UVC"
                    formatNumber = 12
                    MSUVC = False
                Else
                    deviceName = "MS UVC"
                    formatNumber = 16 : MSUVC = True
                End If
                bUVC = True
            End If
            AxVideoCap1.VideoFormat = formatNumber : b800 = False

        Else
            If deviceName = "USB Video Adapter Video Capture" Then
                usb11 = True
                b640 = False : formatNumber = 9
                formatName = AxVideoCap1.VideoFormat
            Else
                If Strings.Left(deviceName, 6) = "WDM 28" Then
                    b640 = True : formatNumber = 1
                Else
                    If Strings.Left(deviceName, 6) = "USB 28" Then
                        formatNumber = 4 : b640 = True
                    End If
                End If
            End If
            AxVideoCap1.VideoFormat = formatNumber

        End If
        ' Start runs only after the device, license key and video format are set.
        AxVideoCap1.Start()

L0:
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ConnectorView")
    End Sub

End Class
