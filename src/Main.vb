Option Strict Off

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Threading
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaptureOrFreezeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcceptanceCriteriaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PA As System.Windows.Forms.Panel
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnRing As System.Windows.Forms.Button
    Friend WithEvents btnSm As System.Windows.Forms.Button
    Friend WithEvents btnLa As System.Windows.Forms.Button
    Friend WithEvents btnExit2Live As System.Windows.Forms.Button
    Friend WithEvents btnCap As System.Windows.Forms.Button
    Friend WithEvents OpenAnalysisSuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CloseAnaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLive As System.Windows.Forms.Button
    Friend WithEvents AxVideoCap1 As AxVIDEOCAPLib.AxVideoCap
    Friend WithEvents VideoFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Z30 As System.Windows.Forms.Label
    Friend WithEvents Z25 As System.Windows.Forms.Label
    Friend WithEvents Z20 As System.Windows.Forms.Label
    Friend WithEvents Z15 As System.Windows.Forms.Label
    Friend WithEvents Z12 As System.Windows.Forms.Label
    Friend WithEvents Z10 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents VideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Public fControl As Int32 'variable to control video capture 

    Public pFinish As Int32 'Integer indicating data handling is finished. 5/23/06 

    'Jun-22-2011
    Friend fileType As Int32 'indicator for image file type: if .bmp-type = 1, if .vi5-type = 0
    'Apr-12-2014 for Windows 8
    Public fileEXE As String
    Public Compress As Int32
    Public deviceName As String
    Public deviceNumber As Int32
    Public formatName As String
    Public fScreen As Boolean

    ' The following parameters are in units of charactor string, image file name, just removing file extenstion '.vi5' or '.bmp'    
    Public fileBase As String 'image file name without saving slot number
    Public fileBase0 As String '0 Apr-24-2014 embedment with slot number replaced by 0 for numbers 2-5
    Public fileBaseNumber As String 'image file name having saving slot number   
    Public fileBaseNumber0 As String 'image file name having saving slot number replaced by 0
    'Jun-22-2011
    Public filePath As String 'image file path
    Public strVideoInput As String
    Public fileName As String
    Public fileName_noPath As String
    Public fileName0 As String
    Public DIBFile As String
    Public DIBHDL As Int64
    Public DIBFileNumber As Int32 = 0
    Public formLoad As Boolean
    Public languageID As Int32
    Public InstallTime As String

    Public Const WS_BORDER As Int32 = &H800000 ' window has thin-line border
    Public Const WS_CAPTION As Int32 = &HC00000 ' window has caption
    Public Const WS_SYSMENU As Int32 = &H80000 ' window has sysmenu
    Public Const WS_CHILD As Int32 = &H40000000 ' window is child window
    Public Const WS_VISIBLE As Int32 = &H10000000 ' window is visible
    ''' <summary>
    ''' The value is zero, so ORing it in below adds no bits. An overlapped window is simply one
    ''' without WS_POPUP or WS_CHILD.
    ''' </summary>
    Public Const WS_OVERLAPPED = &H0& ' overlapped window

    'WS_OVERLAPPED 	Creates an overlapped window. 
    'An overlapped window has a title bar and a border. Same as the WS_TILED style.
    Public Const WS_MINIMIZEBOX As Int32 = &H20000 ' has minimize box
    Public Const WS_MAXIMIZEBOX As Int32 = &H10000 ' has maximize box
    Public Const WS_THICKFRAME As Int32 = &H40000 ' has thick border (for sizing)

    'WS_OVERLAPPEDWINDOW  Creates an overlapped window with the WS_OVERLAPPED, 
    'WS_CAPTION, WS_SYSMENU, WS_THICKFRAME, WS_MINIMIZEBOX and WS_MAXIMIZEBOX styles. 
    'This style is the same as the WS_TILEDWINDOW style.
    Public Const WS_OVERLAPPEDWINDOW = (WS_OVERLAPPED Or WS_CAPTION Or WS_SYSMENU Or WS_THICKFRAME Or WS_MINIMIZEBOX Or WS_MAXIMIZEBOX)

    '-------------------------------------- 
    'SetWindowPos() Constants 
    'The SWP_ flags are bits that are ORed into wFlags. SWP_NOMOVE Or SWP_NOSIZE, which is 3,
    'changes only the Z-order.
    Public Const SWP_NOMOVE = 2
    'Retains the current position (ignores X and Y parameters). 

    Public Const SWP_NOSIZE = 1
    'Retains the current size (ignores the cx and cy parameters). 

    Public Const SWP_NOZORDER = &H4 ' don't change the Z-ORDER
    ' Retains the current ordering (ignores hWndInsertAfter). 

    Public Const SWP_NOSENDCHANGING = &H400&

    ''' <summary>
    ''' These are special hWndInsertAfter values for SetWindowPos, not real window handles. -1 keeps
    ''' a window above all non-topmost windows, and -2 removes that.
    ''' </summary>
    Public Const HWND_BOTTOM = 1
    Public Const HWND_TOPMOST = -1
    Public Const HWND_NOTOPMOST = -2

    ' GetSystemMetrics() Constants
    Public Const SM_CYCAPTION = 4
    Public Const SM_CXBORDER = 5&
    Public Const SM_CYBORDER = 6&
    Public Const SM_CYMENU = 15&
    Public Const SM_CXFRAME As Int32 = 32 ' width of sizing border around the window
    Public Const SM_CYFRAME As Int32 = 33 ' height of sizing border around the window
    Public Const SM_CXEDGE As Int64 = 45 ' width of 3D border, in pixels (win2000+)
    Public Const SM_CYEDGE As Int64 = 46 ' height of 3D border, in pixels (win2000+)

    Public Const WS_EX_TRANSPARENT = &H20&
    ''' <summary>
    ''' This index makes SetWindowLong replace the window style bits, for example with WS_CHILD or
    ''' WS_VISIBLE from above.
    ''' </summary>
    Public Const GWL_STYLE = (-16)

    Public SSOption As Int32
    Public Zones As Int32
    Public Zones0 As Int32 'Jul-31-2012
    Public Calib As Int32
    Public FSave As String
    Public Zsize As Int32
    Public ErrCode As Int32, MMode As Int32, HLite As Int32, HLite0 As Int32
    Public TestLevel As Single

    '=====================================================================
    '    ----- Public function declarations -----
    'hwnd	Identifies the window to change. 
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Int32, ByVal dwNewLong As Int32) As Int32

    'SetWindowPos returns TRUE if successful, or FALSE otherwise.
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32

    ''' <summary>
    ''' DestroyWindow returns False on failure, such as when the handle is invalid or owned by
    ''' another thread.
    ''' </summary>
    Public Declare Function DestroyWindow Lib "user32" (ByVal hndw As IntPtr) As Boolean

    ''' <summary>
    ''' The argument is one of the SM_ indices above. The call returns 0 for an index it does not
    ''' know.
    ''' </summary>
    Public Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Int32) As Int32

    ''' <summary>
    ''' The ANSI entry point is used, so the string is marshalled in the system code page.
    ''' Characters outside it do not survive.
    ''' </summary>
    Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String) As Int32

    ' delete graphic object
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Int32

    'added for optimizing particle measurement
    Public bAna As Boolean 'measurement flag

    Private fResize As Boolean

    Private fWidth0, fHeight0 As Int32

    Private Width0, Height0 As Int32

    Public ImageExplore As Boolean = True

    Private NoProbe As Boolean
    Private isCancel As Boolean

    Private SaveNew As Int32

    Private myProcess As New System.Diagnostics.Process() '6/26/2009
    Private Snap As Boolean  'Dimension from Form2 '5/16/06

    'parameters added for DIB display
    Private imed(479, 639) As Byte
    Private imed0(479, 639) As Byte
    ''' <summary>
    ''' Same 480 by 640 shape as the byte buffers. Int32 elements let values go above 255 without
    ''' wrapping.
    ''' </summary>
    Public imed1(479, 639) As Int32

    Private imed2(479, 639) As Byte
    Private imed3(479, 639) As Byte

    Private ImgArray(479, 639) As Byte
    Public xc, yc As Int32
    Private rc As Int32
    Private xc0, yc0, rc0 As Int32

    Private imax As Int32 = 0

    ''' <summary>
    ''' 11 entries, indexed 0 to 10.
    ''' </summary>
    Private ErNum(10) As Int32

    Private AfterBmp As System.Drawing.Bitmap

    Private HDL As Long

    Private pCount As Int32 'number of particles identified
    Public bCount As Boolean

    ''' <summary>
    ''' The particle tables allow indices 0 to 5000, so at most 5001 particles fit. iXY holds 11
    ''' integers per particle.
    ''' </summary>
    Private iXY(5000, 10) As Int32

    Private iArea(5000) As Int64

    Public iDia(5000) As Single
    Public iWidth(5000) As Single

    ''' <summary>
    ''' 5001 particles by 6 columns, indexed 0 to 5.
    ''' </summary>
    Public iZSD(5000, 5) As Int32
    ''' <summary>
    ''' Each of the three arrays has 5 elements, indexed 0 to 4.
    ''' </summary>
    Private ASD(4), BSD(4), DSD(4) As Int32

    Private Xmin, Xmax, Ymin, Ymax As Int32

    Private oImage As Image = Nothing
    Private iP As Int32   'index for img

    Private bCapture As Boolean = False, bMove As Boolean = False
    Private sdiR As Single = 0
    Private isdiR As Int32 = 0
    Public sumFile As String 'Summary file path
    Public sFileLine As Int32
    Public Report, bSummary As Boolean

    Public bPBar As Boolean = False
    Public bBar As Boolean = False
    Public fBar As Int32
    Private pMax As Single = 0
    Private pMin As Int32 = 100000
    Private lTime As Double

    Private bMouse As Boolean = False
    Private RFName As String

    Public bMPO As Boolean = False
    Public iMPO As Int32
    Public ReportType As Int32

    Private bCap As Boolean = False
    ''' <summary>
    ''' 101 format strings, indexed 0 to 100. iFMT below names which slot is meant.
    ''' </summary>
    Public sFMT(100) As String
    Public iFMT As Int32     '1-particle image; 2-pixel image; 3-settings; 4-zone 1, 5-zone2...8-zone5, 9--calibration data, 10--MPOCount
    Public viWidth, viHeight As Int32
    Private vMove As Boolean
    Private bForm6 As Boolean = False

    Public is640 As Boolean = True
    Public CommandLine As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless the designer added non-visual components, so it must be
        ' checked before use. The base class is always disposed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
