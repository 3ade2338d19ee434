Option Strict Off
Option Explicit On

''' <summary>
''' Values shared by Main, its partial files and the dialogs: device flags, the picture size and
''' zoom offsets, the camera settings kept around an analysis and the acceptance criteria.
''' </summary>
Public Module GLB
    Public bCali, b640, bZoom, bZ10, bCMOS, bUVC, MSUVC, usb11, b800 As Boolean
    Public pWidth, pHeight, vLeft, vTop As Integer
    Public BValue, CValue, BAnalysis, CAnalysis As Integer
    Public formatNumber As Integer

    ''' <summary>
    ''' The 59 lines of Criteria.ini: iCriteria as read or edited, iCD the defaults of FillDefault.
    ''' </summary>
    Public iCriteria(58) As String
    Public iCD(58) As String
End Module
