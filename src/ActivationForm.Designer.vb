Partial Class ActivationForm
    Inherits System.Windows.Forms.Form

    ' Dispose method inherited from Form
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Private panelTopStripe As System.Windows.Forms.Panel
    Private panelTopBgr As System.Windows.Forms.Panel
    Private panelLicGroup As System.Windows.Forms.Panel
    Private lblLicInfo As System.Windows.Forms.Label
    Private txtMachineCode As System.Windows.Forms.TextBox
    Private panelLicInfoBg As System.Windows.Forms.Panel
    Private lblmachinecodes As System.Windows.Forms.Label
    Private btnProceed As System.Windows.Forms.Button
    Private radioTrial As System.Windows.Forms.RadioButton
    Private radioPurchaseKey As System.Windows.Forms.RadioButton
    Private lblPurchaseKey As System.Windows.Forms.Label
    Private panelKeyInput As System.Windows.Forms.Panel
    Private lblKeyInfo As System.Windows.Forms.Label
    Private txtKey As System.Windows.Forms.TextBox
    Private btnReturn As System.Windows.Forms.Button
    Private lblPleaseWait As System.Windows.Forms.Label
    Private timerUnlockProc As System.Windows.Forms.Timer
    '
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationForm))
        Me.panelTopStripe = New System.Windows.Forms.Panel()
        Me.panelTopBgr = New System.Windows.Forms.Panel()
        Me.lblLicInfo = New System.Windows.Forms.Label()
        Me.panelLicGroup = New System.Windows.Forms.Panel()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.panelKeyInput = New System.Windows.Forms.Panel()
        Me.lblKeyInfo = New System.Windows.Forms.Label()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.btnProceed = New System.Windows.Forms.Button()
        Me.radioTrial = New System.Windows.Forms.RadioButton()
        Me.radioPurchaseKey = New System.Windows.Forms.RadioButton()
        Me.panelLicInfoBg = New System.Windows.Forms.Panel()
        Me.lblPurchaseKey = New System.Windows.Forms.Label()
        Me.lblmachinecodes = New System.Windows.Forms.Label()
        Me.txtMachineCode = New System.Windows.Forms.TextBox()
        Me.lblPleaseWait = New System.Windows.Forms.Label()
        Me.timerUnlockProc = New System.Windows.Forms.Timer(Me.components)
        Me.panelTopBgr.SuspendLayout()
        Me.panelLicGroup.SuspendLayout()
        Me.panelKeyInput.SuspendLayout()
        Me.panelLicInfoBg.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTopStripe
        '
        Me.panelTopStripe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTopStripe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelTopStripe.Location = New System.Drawing.Point(0, 39)
        Me.panelTopStripe.Name = "panelTopStripe"
        Me.panelTopStripe.Size = New System.Drawing.Size(510, 4)
        Me.panelTopStripe.TabIndex = 0
        '
        'panelTopBgr
        '
        Me.panelTopBgr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelTopBgr.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panelTopBgr.Controls.Add(Me.lblLicInfo)
        Me.panelTopBgr.Location = New System.Drawing.Point(0, -2)
        Me.panelTopBgr.Name = "panelTopBgr"
        Me.panelTopBgr.Size = New System.Drawing.Size(509, 41)
        Me.panelTopBgr.TabIndex = 1
        '
        'lblLicInfo
        '
        Me.lblLicInfo.AutoSize = True
        Me.lblLicInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicInfo.Location = New System.Drawing.Point(13, 9)
        Me.lblLicInfo.Name = "lblLicInfo"
        Me.lblLicInfo.Size = New System.Drawing.Size(287, 24)
        Me.lblLicInfo.TabIndex = 0
        Me.lblLicInfo.Text = "Software License Information"
        '
        'panelLicGroup
        '
        Me.panelLicGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelLicGroup.Controls.Add(Me.btnReturn)
        Me.panelLicGroup.Controls.Add(Me.panelKeyInput)
        Me.panelLicGroup.Controls.Add(Me.btnProceed)
        Me.panelLicGroup.Controls.Add(Me.radioTrial)
        Me.panelLicGroup.Controls.Add(Me.radioPurchaseKey)
        Me.panelLicGroup.Controls.Add(Me.panelLicInfoBg)
        Me.panelLicGroup.Location = New System.Drawing.Point(118, 93)
        Me.panelLicGroup.Name = "panelLicGroup"
        Me.panelLicGroup.Size = New System.Drawing.Size(313, 192)
        Me.panelLicGroup.TabIndex = 3
        '
        'btnReturn
        '
        Me.btnReturn.Location = New System.Drawing.Point(3, 164)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(75, 23)
        Me.btnReturn.TabIndex = 5
        Me.btnReturn.Text = "Cancel"
        Me.btnReturn.UseVisualStyleBackColor = True
        AddHandler Me.btnReturn.Click, AddressOf Me.btnReturn_Click
        '
        'panelKeyInput
        '
        Me.panelKeyInput.Controls.Add(Me.lblKeyInfo)
        Me.panelKeyInput.Controls.Add(Me.txtKey)
        Me.panelKeyInput.Location = New System.Drawing.Point(10, 34)
        Me.panelKeyInput.Name = "panelKeyInput"
        Me.panelKeyInput.Size = New System.Drawing.Size(298, 124)
        Me.panelKeyInput.TabIndex = 4
        '
        'lblKeyInfo
        '
        Me.lblKeyInfo.Location = New System.Drawing.Point(18, 7)
        Me.lblKeyInfo.Name = "lblKeyInfo"
        Me.lblKeyInfo.Size = New System.Drawing.Size(258, 32)
        Me.lblKeyInfo.TabIndex = 1
        Me.lblKeyInfo.Text = "Please enter your unlock key that appeared on your software purchase confirmation" & _
            " below to proceed."
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(21, 42)
        Me.txtKey.Multiline = True
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(255, 67)
        Me.txtKey.TabIndex = 0
        '
        'btnProceed
        '
        Me.btnProceed.Location = New System.Drawing.Point(233, 164)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(75, 23)
        Me.btnProceed.TabIndex = 3
        Me.btnProceed.Text = "Next"
        Me.btnProceed.UseVisualStyleBackColor = True
        AddHandler Me.btnProceed.Click, AddressOf Me.btnProceed_Click
        '
        'radioTrial
        '
        Me.radioTrial.AutoSize = True
        Me.radioTrial.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioTrial.Location = New System.Drawing.Point(92, 93)
        Me.radioTrial.Name = "radioTrial"
        Me.radioTrial.Size = New System.Drawing.Size(126, 28)
        Me.radioTrial.TabIndex = 2
        Me.radioTrial.TabStop = True
        Me.radioTrial.Text = "Evaluation"
        Me.radioTrial.UseVisualStyleBackColor = True
        '
        'radioPurchaseKey
        '
        Me.radioPurchaseKey.AutoSize = True
        Me.radioPurchaseKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioPurchaseKey.Location = New System.Drawing.Point(92, 69)
        Me.radioPurchaseKey.Name = "radioPurchaseKey"
        Me.radioPurchaseKey.Size = New System.Drawing.Size(64, 28)
        Me.radioPurchaseKey.TabIndex = 1
        Me.radioPurchaseKey.TabStop = True
        Me.radioPurchaseKey.Text = "Key"
        Me.radioPurchaseKey.UseVisualStyleBackColor = True
        '
        'panelLicInfoBg
        '
        Me.panelLicInfoBg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelLicInfoBg.BackColor = System.Drawing.SystemColors.Control
        Me.panelLicInfoBg.Controls.Add(Me.lblPurchaseKey)
        Me.panelLicInfoBg.Controls.Add(Me.lblmachinecodes)
        Me.panelLicInfoBg.Location = New System.Drawing.Point(0, 0)
        Me.panelLicInfoBg.Name = "panelLicInfoBg"
        Me.panelLicInfoBg.Size = New System.Drawing.Size(313, 27)
        Me.panelLicInfoBg.TabIndex = 0
        '
        'lblPurchaseKey
        '
        Me.lblPurchaseKey.AutoSize = True
        Me.lblPurchaseKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchaseKey.Location = New System.Drawing.Point(3, 4)
        Me.lblPurchaseKey.Name = "lblPurchaseKey"
        Me.lblPurchaseKey.Size = New System.Drawing.Size(170, 20)
        Me.lblPurchaseKey.TabIndex = 1
        Me.lblPurchaseKey.Text = "Software Unlock Key"
        '
        'lblmachinecodes
        '
        Me.lblmachinecodes.AutoSize = True
        Me.lblmachinecodes.Location = New System.Drawing.Point(7, 7)
        Me.lblmachinecodes.Name = "lblmachinecodes"
        Me.lblmachinecodes.Size = New System.Drawing.Size(0, 13)
        Me.lblmachinecodes.TabIndex = 0
        '
        'txtMachineCode
        '
        Me.txtMachineCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMachineCode.Location = New System.Drawing.Point(1, 42)
        Me.txtMachineCode.Name = "txtMachineCode"
        Me.txtMachineCode.Size = New System.Drawing.Size(226, 13)
        Me.txtMachineCode.TabIndex = 3
        Me.txtMachineCode.TabStop = False
        Me.txtMachineCode.Visible = False
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.AutoSize = True
        Me.lblPleaseWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPleaseWait.Location = New System.Drawing.Point(201, 162)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(104, 20)
        Me.lblPleaseWait.TabIndex = 4
        Me.lblPleaseWait.Text = "Please wait..."
        '
        'timerUnlockProc
        '
        Me.timerUnlockProc.Enabled = True
        AddHandler Me.timerUnlockProc.Tick, AddressOf Me.timerEnd
        '
        'ActivationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(507, 344)
        Me.Controls.Add(Me.txtMachineCode)
        Me.Controls.Add(Me.panelLicGroup)
        Me.Controls.Add(Me.panelTopBgr)
        Me.Controls.Add(Me.panelTopStripe)
        Me.Controls.Add(Me.lblPleaseWait)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "License"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Information"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        AddHandler MyBase.Load, AddressOf Me.ActivationForm_Load
        Me.panelTopBgr.ResumeLayout(False)
        Me.panelTopBgr.PerformLayout()
        Me.panelLicGroup.ResumeLayout(False)
        Me.panelLicGroup.PerformLayout()
        Me.panelKeyInput.ResumeLayout(False)
        Me.panelKeyInput.PerformLayout()
        Me.panelLicInfoBg.ResumeLayout(False)
        Me.panelLicInfoBg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
