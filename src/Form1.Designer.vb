Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents targetComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents step1Label As System.Windows.Forms.Label
    Friend WithEvents step2Label As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents step3Label As System.Windows.Forms.Label
    Friend WithEvents donateLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents webPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents languageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents helpPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents summaryLabel As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.targetComboBox = New System.Windows.Forms.ComboBox()
        Me.step1Label = New System.Windows.Forms.Label()
        Me.step2Label = New System.Windows.Forms.Label()
        Me.step3Label = New System.Windows.Forms.Label()
        Me.donateLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.languageComboBox = New System.Windows.Forms.ComboBox()
        Me.webPictureBox = New System.Windows.Forms.PictureBox()
        Me.helpPictureBox = New System.Windows.Forms.PictureBox()
        Me.summaryLabel = New System.Windows.Forms.Label()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 431)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(464, 22)
        Me.StatusBar1.TabIndex = 9
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Width = 448
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(8, 120)
        Me.txtLog.MaxLength = 327670000
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(448, 280)
        Me.txtLog.TabIndex = 6
        Me.txtLog.Text = ""
        Me.txtLog.WordWrap = False
        '
        'targetComboBox
        '
        Me.targetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.targetComboBox.Location = New System.Drawing.Point(120, 44)
        Me.targetComboBox.Name = "targetComboBox"
        Me.targetComboBox.Size = New System.Drawing.Size(216, 21)
        Me.targetComboBox.TabIndex = 2
        '
        'step1Label
        '
        Me.step1Label.Location = New System.Drawing.Point(8, 48)
        Me.step1Label.Name = "step1Label"
        Me.step1Label.Size = New System.Drawing.Size(112, 23)
        Me.step1Label.TabIndex = 1
        Me.step1Label.Text = "Step 1. Select target:"
        '
        'step2Label
        '
        Me.step2Label.Location = New System.Drawing.Point(8, 72)
        Me.step2Label.Name = "step2Label"
        Me.step2Label.Size = New System.Drawing.Size(280, 23)
        Me.step2Label.TabIndex = 4
        Me.step2Label.Text = "Step 2. Drag-and-drop .JPG files/folders here."
        '
        'step3Label
        '
        Me.step3Label.Location = New System.Drawing.Point(8, 96)
        Me.step3Label.Name = "step3Label"
        Me.step3Label.Size = New System.Drawing.Size(392, 23)
        Me.step3Label.TabIndex = 5
        Me.step3Label.Text = "Step 3. Upload the .RESIZED.JPG files to your photo share service."
        '
        'donateLinkLabel
        '
        Me.donateLinkLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.donateLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(7, 6)
        Me.donateLinkLabel.Location = New System.Drawing.Point(220, 408)
        Me.donateLinkLabel.Name = "donateLinkLabel"
        Me.donateLinkLabel.Size = New System.Drawing.Size(216, 23)
        Me.donateLinkLabel.TabIndex = 8
        Me.donateLinkLabel.TabStop = True
        Me.donateLinkLabel.Text = "Please donate to support Renterio."
        Me.donateLinkLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.LinkArea = New System.Windows.Forms.LinkArea(6, 12)
        Me.LinkLabel2.Location = New System.Drawing.Point(8, 408)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(104, 23)
        Me.LinkLabel2.TabIndex = 7
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "©2005 Renterio"
        '
        'languageComboBox
        '
        Me.languageComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.languageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.languageComboBox.Location = New System.Drawing.Point(384, 44)
        Me.languageComboBox.Name = "languageComboBox"
        Me.languageComboBox.Size = New System.Drawing.Size(72, 21)
        Me.languageComboBox.TabIndex = 3
        '
        'webPictureBox
        '
        Me.webPictureBox.Image = CType(resources.GetObject("webPictureBox.Image"), System.Drawing.Image)
        Me.webPictureBox.Location = New System.Drawing.Point(336, 48)
        Me.webPictureBox.Name = "webPictureBox"
        Me.webPictureBox.Size = New System.Drawing.Size(16, 16)
        Me.webPictureBox.TabIndex = 16
        Me.webPictureBox.TabStop = False
        '
        'helpPictureBox
        '
        Me.helpPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.helpPictureBox.Image = CType(resources.GetObject("helpPictureBox.Image"), System.Drawing.Image)
        Me.helpPictureBox.Location = New System.Drawing.Point(440, 408)
        Me.helpPictureBox.Name = "helpPictureBox"
        Me.helpPictureBox.Size = New System.Drawing.Size(16, 16)
        Me.helpPictureBox.TabIndex = 17
        Me.helpPictureBox.TabStop = False
        '
        'summaryLabel
        '
        Me.summaryLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.summaryLabel.ForeColor = System.Drawing.Color.DarkGreen
        Me.summaryLabel.Location = New System.Drawing.Point(8, 8)
        Me.summaryLabel.Name = "summaryLabel"
        Me.summaryLabel.Size = New System.Drawing.Size(448, 32)
        Me.summaryLabel.TabIndex = 0
        Me.summaryLabel.Text = "Renterio Photo Share Resizer shrinks your photos to reduce the photo upload t" & _
        "ime."
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 453)
        Me.Controls.Add(Me.summaryLabel)
        Me.Controls.Add(Me.helpPictureBox)
        Me.Controls.Add(Me.webPictureBox)
        Me.Controls.Add(Me.languageComboBox)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.donateLinkLabel)
        Me.Controls.Add(Me.step2Label)
        Me.Controls.Add(Me.targetComboBox)
        Me.Controls.Add(Me.step1Label)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.step3Label)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Renterio Photo Share Resizer 1.00.00"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
