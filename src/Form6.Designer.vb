<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbFName = New System.Windows.Forms.Label
        Me.Threshold = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Mode = New System.Windows.Forms.Label
        Me.TDD2 = New System.Windows.Forms.Label
        Me.TDD1 = New System.Windows.Forms.Label
        Me.TDS1 = New System.Windows.Forms.Label
        Me.TBD3 = New System.Windows.Forms.Label
        Me.TBD2 = New System.Windows.Forms.Label
        Me.TBD1 = New System.Windows.Forms.Label
        Me.TBS2 = New System.Windows.Forms.Label
        Me.TBS1 = New System.Windows.Forms.Label
        Me.TAD2 = New System.Windows.Forms.Label
        Me.TAD1 = New System.Windows.Forms.Label
        Me.TAS2 = New System.Windows.Forms.Label
        Me.CDD2 = New System.Windows.Forms.Label
        Me.CDD1 = New System.Windows.Forms.Label
        Me.CDS1 = New System.Windows.Forms.Label
        Me.CBD3 = New System.Windows.Forms.Label
        Me.CBD2 = New System.Windows.Forms.Label
        Me.CBD1 = New System.Windows.Forms.Label
        Me.CBS2 = New System.Windows.Forms.Label
        Me.CBS1 = New System.Windows.Forms.Label
        Me.CAD2 = New System.Windows.Forms.Label
        Me.CAD1 = New System.Windows.Forms.Label
        Me.CAS2 = New System.Windows.Forms.Label
        Me.TAS1 = New System.Windows.Forms.Label
        Me.CAS1 = New System.Windows.Forms.Label
        Me.ID3 = New System.Windows.Forms.Label
        Me.ID2 = New System.Windows.Forms.Label
        Me.ID1 = New System.Windows.Forms.Label
        Me.ZoneD = New System.Windows.Forms.Label
        Me.IB5 = New System.Windows.Forms.Label
        Me.IB4 = New System.Windows.Forms.Label
        Me.IB3 = New System.Windows.Forms.Label
        Me.IB2 = New System.Windows.Forms.Label
        Me.IB1 = New System.Windows.Forms.Label
        Me.ZoneB = New System.Windows.Forms.Label
        Me.IA4 = New System.Windows.Forms.Label
        Me.IA3 = New System.Windows.Forms.Label
        Me.IA2 = New System.Windows.Forms.Label
        Me.IA1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ZoneA = New System.Windows.Forms.Label
        Me.TTime = New System.Windows.Forms.Label
        Me.PF = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Status = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.TELE0001
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(640, 480)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lbFName)
        Me.Panel1.Controls.Add(Me.Threshold)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Mode)
        Me.Panel1.Controls.Add(Me.TDD2)
        Me.Panel1.Controls.Add(Me.TDD1)
        Me.Panel1.Controls.Add(Me.TDS1)
        Me.Panel1.Controls.Add(Me.TBD3)
        Me.Panel1.Controls.Add(Me.TBD2)
        Me.Panel1.Controls.Add(Me.TBD1)
        Me.Panel1.Controls.Add(Me.TBS2)
        Me.Panel1.Controls.Add(Me.TBS1)
        Me.Panel1.Controls.Add(Me.TAD2)
        Me.Panel1.Controls.Add(Me.TAD1)
        Me.Panel1.Controls.Add(Me.TAS2)
        Me.Panel1.Controls.Add(Me.CDD2)
        Me.Panel1.Controls.Add(Me.CDD1)
        Me.Panel1.Controls.Add(Me.CDS1)
        Me.Panel1.Controls.Add(Me.CBD3)
        Me.Panel1.Controls.Add(Me.CBD2)
        Me.Panel1.Controls.Add(Me.CBD1)
        Me.Panel1.Controls.Add(Me.CBS2)
        Me.Panel1.Controls.Add(Me.CBS1)
        Me.Panel1.Controls.Add(Me.CAD2)
        Me.Panel1.Controls.Add(Me.CAD1)
        Me.Panel1.Controls.Add(Me.CAS2)
        Me.Panel1.Controls.Add(Me.TAS1)
        Me.Panel1.Controls.Add(Me.CAS1)
        Me.Panel1.Controls.Add(Me.ID3)
        Me.Panel1.Controls.Add(Me.ID2)
        Me.Panel1.Controls.Add(Me.ID1)
        Me.Panel1.Controls.Add(Me.ZoneD)
        Me.Panel1.Controls.Add(Me.IB5)
        Me.Panel1.Controls.Add(Me.IB4)
        Me.Panel1.Controls.Add(Me.IB3)
        Me.Panel1.Controls.Add(Me.IB2)
        Me.Panel1.Controls.Add(Me.IB1)
        Me.Panel1.Controls.Add(Me.ZoneB)
        Me.Panel1.Controls.Add(Me.IA4)
        Me.Panel1.Controls.Add(Me.IA3)
        Me.Panel1.Controls.Add(Me.IA2)
        Me.Panel1.Controls.Add(Me.IA1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ZoneA)
        Me.Panel1.Controls.Add(Me.TTime)
        Me.Panel1.Controls.Add(Me.PF)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(640, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(237, 480)
        Me.Panel1.TabIndex = 46
        '
        'lbFName
        '
        Me.lbFName.Location = New System.Drawing.Point(77, 1)
        Me.lbFName.Name = "lbFName"
        Me.lbFName.Size = New System.Drawing.Size(156, 18)
        Me.lbFName.TabIndex = 94
        Me.lbFName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Threshold
        '
        Me.Threshold.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Threshold.Location = New System.Drawing.Point(1, 465)
        Me.Threshold.Name = "Threshold"
        Me.Threshold.Size = New System.Drawing.Size(229, 13)
        Me.Threshold.TabIndex = 93
        Me.Threshold.Text = "[Zone A] 0.2 [Zone B] 0.2 [Zone D] 0.2"
        Me.Threshold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 452)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(229, 13)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Detection Threshold: "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Mode
        '
        Me.Mode.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mode.Location = New System.Drawing.Point(3, 424)
        Me.Mode.Name = "Mode"
        Me.Mode.Size = New System.Drawing.Size(133, 16)
        Me.Mode.TabIndex = 91
        Me.Mode.Text = "Fiber Type: Single Mode "
        Me.Mode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TDD2
        '
        Me.TDD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TDD2.Location = New System.Drawing.Point(186, 403)
        Me.TDD2.Name = "TDD2"
        Me.TDD2.Size = New System.Drawing.Size(47, 21)
        Me.TDD2.TabIndex = 90
        Me.TDD2.Text = "0"
        Me.TDD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDD1
        '
        Me.TDD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TDD1.Location = New System.Drawing.Point(186, 382)
        Me.TDD1.Name = "TDD1"
        Me.TDD1.Size = New System.Drawing.Size(47, 21)
        Me.TDD1.TabIndex = 89
        Me.TDD1.Text = "0"
        Me.TDD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TDS1
        '
        Me.TDS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TDS1.Location = New System.Drawing.Point(186, 361)
        Me.TDS1.Name = "TDS1"
        Me.TDS1.Size = New System.Drawing.Size(47, 21)
        Me.TDS1.TabIndex = 88
        Me.TDS1.Text = "0"
        Me.TDS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBD3
        '
        Me.TBD3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBD3.Location = New System.Drawing.Point(186, 319)
        Me.TBD3.Name = "TBD3"
        Me.TBD3.Size = New System.Drawing.Size(47, 21)
        Me.TBD3.TabIndex = 87
        Me.TBD3.Text = "0"
        Me.TBD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBD2
        '
        Me.TBD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBD2.Location = New System.Drawing.Point(186, 298)
        Me.TBD2.Name = "TBD2"
        Me.TBD2.Size = New System.Drawing.Size(47, 21)
        Me.TBD2.TabIndex = 86
        Me.TBD2.Text = "0"
        Me.TBD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBD1
        '
        Me.TBD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBD1.Location = New System.Drawing.Point(186, 277)
        Me.TBD1.Name = "TBD1"
        Me.TBD1.Size = New System.Drawing.Size(47, 21)
        Me.TBD1.TabIndex = 85
        Me.TBD1.Text = "0"
        Me.TBD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBS2
        '
        Me.TBS2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBS2.Location = New System.Drawing.Point(186, 256)
        Me.TBS2.Name = "TBS2"
        Me.TBS2.Size = New System.Drawing.Size(47, 21)
        Me.TBS2.TabIndex = 84
        Me.TBS2.Text = "0"
        Me.TBS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBS1
        '
        Me.TBS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TBS1.Location = New System.Drawing.Point(186, 235)
        Me.TBS1.Name = "TBS1"
        Me.TBS1.Size = New System.Drawing.Size(47, 21)
        Me.TBS1.TabIndex = 83
        Me.TBS1.Text = "0"
        Me.TBS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAD2
        '
        Me.TAD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TAD2.Location = New System.Drawing.Point(186, 193)
        Me.TAD2.Name = "TAD2"
        Me.TAD2.Size = New System.Drawing.Size(47, 21)
        Me.TAD2.TabIndex = 82
        Me.TAD2.Text = "0"
        Me.TAD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAD1
        '
        Me.TAD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TAD1.Location = New System.Drawing.Point(186, 172)
        Me.TAD1.Name = "TAD1"
        Me.TAD1.Size = New System.Drawing.Size(47, 21)
        Me.TAD1.TabIndex = 81
        Me.TAD1.Text = "0"
        Me.TAD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAS2
        '
        Me.TAS2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TAS2.Location = New System.Drawing.Point(186, 151)
        Me.TAS2.Name = "TAS2"
        Me.TAS2.Size = New System.Drawing.Size(47, 21)
        Me.TAS2.TabIndex = 80
        Me.TAS2.Text = "0"
        Me.TAS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CDD2
        '
        Me.CDD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CDD2.Location = New System.Drawing.Point(135, 403)
        Me.CDD2.Name = "CDD2"
        Me.CDD2.Size = New System.Drawing.Size(53, 21)
        Me.CDD2.TabIndex = 79
        Me.CDD2.Text = "0"
        Me.CDD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CDD1
        '
        Me.CDD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CDD1.Location = New System.Drawing.Point(135, 382)
        Me.CDD1.Name = "CDD1"
        Me.CDD1.Size = New System.Drawing.Size(53, 21)
        Me.CDD1.TabIndex = 78
        Me.CDD1.Text = "No Limit"
        Me.CDD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CDS1
        '
        Me.CDS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CDS1.Location = New System.Drawing.Point(135, 361)
        Me.CDS1.Name = "CDS1"
        Me.CDS1.Size = New System.Drawing.Size(53, 21)
        Me.CDS1.TabIndex = 77
        Me.CDS1.Text = "No Limit"
        Me.CDS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBD3
        '
        Me.CBD3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CBD3.Location = New System.Drawing.Point(135, 319)
        Me.CBD3.Name = "CBD3"
        Me.CBD3.Size = New System.Drawing.Size(53, 21)
        Me.CBD3.TabIndex = 76
        Me.CBD3.Text = "0"
        Me.CBD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBD2
        '
        Me.CBD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CBD2.Location = New System.Drawing.Point(135, 298)
        Me.CBD2.Name = "CBD2"
        Me.CBD2.Size = New System.Drawing.Size(53, 21)
        Me.CBD2.TabIndex = 75
        Me.CBD2.Text = "5"
        Me.CBD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBD1
        '
        Me.CBD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CBD1.Location = New System.Drawing.Point(135, 277)
        Me.CBD1.Name = "CBD1"
        Me.CBD1.Size = New System.Drawing.Size(53, 21)
        Me.CBD1.TabIndex = 74
        Me.CBD1.Text = "No Limit"
        Me.CBD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBS2
        '
        Me.CBS2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CBS2.Location = New System.Drawing.Point(135, 256)
        Me.CBS2.Name = "CBS2"
        Me.CBS2.Size = New System.Drawing.Size(53, 21)
        Me.CBS2.TabIndex = 73
        Me.CBS2.Text = "0"
        Me.CBS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBS1
        '
        Me.CBS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CBS1.Location = New System.Drawing.Point(135, 235)
        Me.CBS1.Name = "CBS1"
        Me.CBS1.Size = New System.Drawing.Size(53, 21)
        Me.CBS1.TabIndex = 72
        Me.CBS1.Text = "No Limit"
        Me.CBS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAD2
        '
        Me.CAD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAD2.Location = New System.Drawing.Point(135, 193)
        Me.CAD2.Name = "CAD2"
        Me.CAD2.Size = New System.Drawing.Size(53, 21)
        Me.CAD2.TabIndex = 71
        Me.CAD2.Text = "0"
        Me.CAD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAD1
        '
        Me.CAD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAD1.Location = New System.Drawing.Point(135, 172)
        Me.CAD1.Name = "CAD1"
        Me.CAD1.Size = New System.Drawing.Size(53, 21)
        Me.CAD1.TabIndex = 70
        Me.CAD1.Text = "0"
        Me.CAD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAS2
        '
        Me.CAS2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAS2.Location = New System.Drawing.Point(135, 151)
        Me.CAS2.Name = "CAS2"
        Me.CAS2.Size = New System.Drawing.Size(53, 21)
        Me.CAS2.TabIndex = 69
        Me.CAS2.Text = "0"
        Me.CAS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAS1
        '
        Me.TAS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TAS1.Location = New System.Drawing.Point(186, 130)
        Me.TAS1.Name = "TAS1"
        Me.TAS1.Size = New System.Drawing.Size(47, 21)
        Me.TAS1.TabIndex = 68
        Me.TAS1.Text = "0"
        Me.TAS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAS1
        '
        Me.CAS1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAS1.Location = New System.Drawing.Point(135, 130)
        Me.CAS1.Name = "CAS1"
        Me.CAS1.Size = New System.Drawing.Size(53, 21)
        Me.CAS1.TabIndex = 67
        Me.CAS1.Text = "0"
        Me.CAS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ID3
        '
        Me.ID3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ID3.Location = New System.Drawing.Point(3, 403)
        Me.ID3.Name = "ID3"
        Me.ID3.Size = New System.Drawing.Size(133, 21)
        Me.ID3.TabIndex = 66
        Me.ID3.Text = "Defects (dia ≥ 10µm)"
        Me.ID3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ID2
        '
        Me.ID2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ID2.Location = New System.Drawing.Point(3, 382)
        Me.ID2.Name = "ID2"
        Me.ID2.Size = New System.Drawing.Size(133, 21)
        Me.ID2.TabIndex = 65
        Me.ID2.Text = "Defects (dia < 10µm)"
        Me.ID2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ID1
        '
        Me.ID1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ID1.Location = New System.Drawing.Point(3, 361)
        Me.ID1.Name = "ID1"
        Me.ID1.Size = New System.Drawing.Size(133, 21)
        Me.ID1.TabIndex = 64
        Me.ID1.Text = "Scratches (Any)"
        Me.ID1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZoneD
        '
        Me.ZoneD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoneD.Location = New System.Drawing.Point(3, 340)
        Me.ZoneD.Name = "ZoneD"
        Me.ZoneD.Size = New System.Drawing.Size(230, 21)
        Me.ZoneD.TabIndex = 63
        Me.ZoneD.Text = "Zone D (130-250µm)"
        Me.ZoneD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IB5
        '
        Me.IB5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IB5.Location = New System.Drawing.Point(3, 319)
        Me.IB5.Name = "IB5"
        Me.IB5.Size = New System.Drawing.Size(133, 21)
        Me.IB5.TabIndex = 62
        Me.IB5.Text = "Defects (dia > 5µm)"
        Me.IB5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IB4
        '
        Me.IB4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IB4.Location = New System.Drawing.Point(3, 298)
        Me.IB4.Name = "IB4"
        Me.IB4.Size = New System.Drawing.Size(133, 21)
        Me.IB4.TabIndex = 61
        Me.IB4.Text = "Defects (dia 2 - 5µm)"
        Me.IB4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IB3
        '
        Me.IB3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IB3.Location = New System.Drawing.Point(3, 277)
        Me.IB3.Name = "IB3"
        Me.IB3.Size = New System.Drawing.Size(133, 21)
        Me.IB3.TabIndex = 60
        Me.IB3.Text = "Defects (dia < 2µm)"
        Me.IB3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IB2
        '
        Me.IB2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IB2.Location = New System.Drawing.Point(3, 256)
        Me.IB2.Name = "IB2"
        Me.IB2.Size = New System.Drawing.Size(133, 21)
        Me.IB2.TabIndex = 59
        Me.IB2.Text = "Scratches (width > 3µm)"
        Me.IB2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IB1
        '
        Me.IB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IB1.Location = New System.Drawing.Point(3, 235)
        Me.IB1.Name = "IB1"
        Me.IB1.Size = New System.Drawing.Size(133, 21)
        Me.IB1.TabIndex = 58
        Me.IB1.Text = "Scratches (width ≤ 3µm)"
        Me.IB1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZoneB
        '
        Me.ZoneB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoneB.Location = New System.Drawing.Point(3, 214)
        Me.ZoneB.Name = "ZoneB"
        Me.ZoneB.Size = New System.Drawing.Size(230, 21)
        Me.ZoneB.TabIndex = 57
        Me.ZoneB.Text = "Zone B (25-120µm)"
        Me.ZoneB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IA4
        '
        Me.IA4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IA4.Location = New System.Drawing.Point(3, 193)
        Me.IA4.Name = "IA4"
        Me.IA4.Size = New System.Drawing.Size(133, 21)
        Me.IA4.TabIndex = 56
        Me.IA4.Text = "Defects (dia > 5µm)"
        Me.IA4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IA3
        '
        Me.IA3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IA3.Location = New System.Drawing.Point(3, 172)
        Me.IA3.Name = "IA3"
        Me.IA3.Size = New System.Drawing.Size(133, 21)
        Me.IA3.TabIndex = 55
        Me.IA3.Text = "Defects (dia ≤ 5µm)"
        Me.IA3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IA2
        '
        Me.IA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IA2.Location = New System.Drawing.Point(3, 151)
        Me.IA2.Name = "IA2"
        Me.IA2.Size = New System.Drawing.Size(133, 21)
        Me.IA2.TabIndex = 54
        Me.IA2.Text = "Scratches (width > 5µm)"
        Me.IA2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IA1
        '
        Me.IA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IA1.Location = New System.Drawing.Point(3, 130)
        Me.IA1.Name = "IA1"
        Me.IA1.Size = New System.Drawing.Size(133, 21)
        Me.IA1.TabIndex = 53
        Me.IA1.Text = "Scratches (width ≤ 5µm)"
        Me.IA1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(186, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 33)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Test Results"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(135, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 33)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Criteria"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(3, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 33)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Items"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ZoneA
        '
        Me.ZoneA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoneA.Location = New System.Drawing.Point(3, 109)
        Me.ZoneA.Name = "ZoneA"
        Me.ZoneA.Size = New System.Drawing.Size(230, 21)
        Me.ZoneA.TabIndex = 49
        Me.ZoneA.Text = "Zone A (0-25µm) "
        Me.ZoneA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TTime
        '
        Me.TTime.Location = New System.Drawing.Point(60, 59)
        Me.TTime.Name = "TTime"
        Me.TTime.Size = New System.Drawing.Size(173, 13)
        Me.TTime.TabIndex = 48
        Me.TTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PF
        '
        Me.PF.Font = New System.Drawing.Font("Arial Rounded MT Bold", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PF.Location = New System.Drawing.Point(2, 16)
        Me.PF.Name = "PF"
        Me.PF.Size = New System.Drawing.Size(230, 36)
        Me.PF.TabIndex = 47
        Me.PF.Text = "PASS"
        Me.PF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 21)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Test Time:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Status
        '
        Me.Status.AutoSize = True
        Me.Status.BackColor = System.Drawing.Color.Silver
        Me.Status.Location = New System.Drawing.Point(12, 452)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(0, 13)
        Me.Status.TabIndex = 47
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(879, 480)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form6"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Analysis Report"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TDD2 As System.Windows.Forms.Label
    Friend WithEvents TDD1 As System.Windows.Forms.Label
    Friend WithEvents TDS1 As System.Windows.Forms.Label
    Friend WithEvents TBD3 As System.Windows.Forms.Label
    Friend WithEvents TBD2 As System.Windows.Forms.Label
    Friend WithEvents TBD1 As System.Windows.Forms.Label
    Friend WithEvents TBS2 As System.Windows.Forms.Label
    Friend WithEvents TBS1 As System.Windows.Forms.Label
    Friend WithEvents TAD2 As System.Windows.Forms.Label
    Friend WithEvents TAD1 As System.Windows.Forms.Label
    Friend WithEvents TAS2 As System.Windows.Forms.Label
    Friend WithEvents CDD2 As System.Windows.Forms.Label
    Friend WithEvents CDD1 As System.Windows.Forms.Label
    Friend WithEvents CDS1 As System.Windows.Forms.Label
    Friend WithEvents CBD3 As System.Windows.Forms.Label
    Friend WithEvents CBD2 As System.Windows.Forms.Label
    Friend WithEvents CBD1 As System.Windows.Forms.Label
    Friend WithEvents CBS2 As System.Windows.Forms.Label
    Friend WithEvents CBS1 As System.Windows.Forms.Label
    Friend WithEvents CAD2 As System.Windows.Forms.Label
    Friend WithEvents CAD1 As System.Windows.Forms.Label
    Friend WithEvents CAS2 As System.Windows.Forms.Label
    Friend WithEvents TAS1 As System.Windows.Forms.Label
    Friend WithEvents CAS1 As System.Windows.Forms.Label
    Friend WithEvents ID3 As System.Windows.Forms.Label
    Friend WithEvents ID2 As System.Windows.Forms.Label
    Friend WithEvents ID1 As System.Windows.Forms.Label
    Friend WithEvents ZoneD As System.Windows.Forms.Label
    Friend WithEvents IB5 As System.Windows.Forms.Label
    Friend WithEvents IB4 As System.Windows.Forms.Label
    Friend WithEvents IB3 As System.Windows.Forms.Label
    Friend WithEvents IB2 As System.Windows.Forms.Label
    Friend WithEvents IB1 As System.Windows.Forms.Label
    Friend WithEvents ZoneB As System.Windows.Forms.Label
    Friend WithEvents IA4 As System.Windows.Forms.Label
    Friend WithEvents IA3 As System.Windows.Forms.Label
    Friend WithEvents IA2 As System.Windows.Forms.Label
    Friend WithEvents IA1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ZoneA As System.Windows.Forms.Label
    Friend WithEvents TTime As System.Windows.Forms.Label
    Friend WithEvents PF As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Mode As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Threshold As System.Windows.Forms.Label
    Friend WithEvents Status As System.Windows.Forms.Label
    Friend WithEvents lbFName As System.Windows.Forms.Label
End Class
