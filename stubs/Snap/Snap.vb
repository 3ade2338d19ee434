' Stand-in for the probe's Snap.exe helper, which watches the probe's snapshot button and the USB
' adapter. Here the event is given on the command line: "Snap.exe 1" is a press of the snapshot
' button, "Snap.exe 2" the adapter taken out. Each is written to the setting Tele\Paras\Snap that
' Main's timer reads; with no argument the helper does nothing.
Option Strict Off
Option Explicit On

Module Snap
    Sub Main(ByVal args() As String)
        If args.Length > 0 AndAlso (args(0) = "1" Or args(0) = "2") Then
            Microsoft.VisualBasic.Interaction.SaveSetting("Tele", "Paras", "Snap", args(0))
        End If
    End Sub
End Module
