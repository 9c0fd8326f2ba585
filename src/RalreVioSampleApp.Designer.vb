<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RalreVioSampleApp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
 Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RalreVioSampleApp))
  Me.lblMessage = New System.Windows.Forms.Label
  Me.lstOutput = New System.Windows.Forms.ListBox
  Me.grpScannerInfo = New System.Windows.Forms.GroupBox
  Me.lblSdk = New System.Windows.Forms.Label
  Me.lblDeviceIdVal = New System.Windows.Forms.Label
  Me.lblFw = New System.Windows.Forms.Label
  Me.lblHw = New System.Windows.Forms.Label
  Me.CkDeviceId = New System.Windows.Forms.CheckBox
  Me.lblSdkVer = New System.Windows.Forms.Label
  Me.btnGetInfo = New System.Windows.Forms.Button
  Me.lblDeviceId = New System.Windows.Forms.Label
  Me.lblHwVer = New System.Windows.Forms.Label
  Me.lblFwVer = New System.Windows.Forms.Label
  Me.grpUserId = New System.Windows.Forms.GroupBox
  Me.btnUserId = New System.Windows.Forms.Button
  Me.editUserId = New System.Windows.Forms.TextBox
  Me.btnInitScanner = New System.Windows.Forms.Button
  Me.btnClearList = New System.Windows.Forms.Button
  Me.btnGetCount = New System.Windows.Forms.Button
  Me.btnClear = New System.Windows.Forms.Button
  Me.btnDownload = New System.Windows.Forms.Button
  Me.grpConnection = New System.Windows.Forms.GroupBox
  Me.lstConnection = New System.Windows.Forms.ListBox
  Me.btnActivate = New System.Windows.Forms.Button
  Me.btnFind = New System.Windows.Forms.Button
  Me.btnRemove = New System.Windows.Forms.Button
  Me.grpSave = New System.Windows.Forms.GroupBox
  Me.btnSave = New System.Windows.Forms.Button
  Me.editFilename = New System.Windows.Forms.TextBox
  Me.lblDate = New System.Windows.Forms.Label
  Me.lblTime = New System.Windows.Forms.Label
  Me.cboDate = New System.Windows.Forms.ComboBox
  Me.cboTime = New System.Windows.Forms.ComboBox
  Me.grpDownload = New System.Windows.Forms.GroupBox
  Me.radManual = New System.Windows.Forms.RadioButton
  Me.radAuto = New System.Windows.Forms.RadioButton
  Me.btnOk = New System.Windows.Forms.Button
  Me.BtnCancel = New System.Windows.Forms.Button
  Me.grpScannerInfo.SuspendLayout()
  Me.grpUserId.SuspendLayout()
  Me.grpConnection.SuspendLayout()
  Me.grpSave.SuspendLayout()
  Me.grpDownload.SuspendLayout()
  Me.SuspendLayout()
  '
  'lblMessage
  '
  Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
  Me.lblMessage.Location = New System.Drawing.Point(6, 123)
  Me.lblMessage.Name = "lblMessage"
  Me.lblMessage.Size = New System.Drawing.Size(304, 24)
  Me.lblMessage.TabIndex = 100
  Me.lblMessage.Text = "lblMessage"
  Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
  '
  'lstOutput
  '
  Me.lstOutput.Location = New System.Drawing.Point(6, 156)
  Me.lstOutput.Name = "lstOutput"
  Me.lstOutput.Size = New System.Drawing.Size(304, 186)
  Me.lstOutput.TabIndex = 94
  '
  'grpScannerInfo
  '
  Me.grpScannerInfo.Controls.Add(Me.lblSdk)
  Me.grpScannerInfo.Controls.Add(Me.lblDeviceIdVal)
  Me.grpScannerInfo.Controls.Add(Me.lblFw)
  Me.grpScannerInfo.Controls.Add(Me.lblHw)
  Me.grpScannerInfo.Controls.Add(Me.CkDeviceId)
  Me.grpScannerInfo.Controls.Add(Me.lblSdkVer)
  Me.grpScannerInfo.Controls.Add(Me.btnGetInfo)
  Me.grpScannerInfo.Controls.Add(Me.lblDeviceId)
  Me.grpScannerInfo.Controls.Add(Me.lblHwVer)
  Me.grpScannerInfo.Controls.Add(Me.lblFwVer)
  Me.grpScannerInfo.Location = New System.Drawing.Point(474, 61)
  Me.grpScannerInfo.Name = "grpScannerInfo"
  Me.grpScannerInfo.Size = New System.Drawing.Size(148, 164)
  Me.grpScannerInfo.TabIndex = 99
  Me.grpScannerInfo.TabStop = False
  Me.grpScannerInfo.Text = "Scanner Info"
  '
  'lblSdk
  '
  Me.lblSdk.Location = New System.Drawing.Point(68, 89)
  Me.lblSdk.Name = "lblSdk"
  Me.lblSdk.Size = New System.Drawing.Size(71, 16)
  Me.lblSdk.TabIndex = 88
  Me.lblSdk.Text = "lblSdk"
  '
  'lblDeviceIdVal
  '
  Me.lblDeviceIdVal.Location = New System.Drawing.Point(68, 67)
  Me.lblDeviceIdVal.Name = "lblDeviceIdVal"
  Me.lblDeviceIdVal.Size = New System.Drawing.Size(76, 19)
  Me.lblDeviceIdVal.TabIndex = 87
  Me.lblDeviceIdVal.Text = "lblDeviceIdVal"
  '
  'lblFw
  '
  Me.lblFw.Location = New System.Drawing.Point(68, 46)
  Me.lblFw.Name = "lblFw"
  Me.lblFw.Size = New System.Drawing.Size(71, 16)
  Me.lblFw.TabIndex = 86
  Me.lblFw.Text = "lblFw"
  '
  'lblHw
  '
  Me.lblHw.Location = New System.Drawing.Point(68, 24)
  Me.lblHw.Name = "lblHw"
  Me.lblHw.Size = New System.Drawing.Size(71, 19)
  Me.lblHw.TabIndex = 85
  Me.lblHw.Text = "lblHw"
  '
  'CkDeviceId
  '
  Me.CkDeviceId.Location = New System.Drawing.Point(11, 113)
  Me.CkDeviceId.Name = "CkDeviceId"
  Me.CkDeviceId.Size = New System.Drawing.Size(112, 16)
  Me.CkDeviceId.TabIndex = 25
  Me.CkDeviceId.Text = "Device ID w/data"
  '
  'lblSdkVer
  '
  Me.lblSdkVer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
  Me.lblSdkVer.Location = New System.Drawing.Point(5, 87)
  Me.lblSdkVer.Name = "lblSdkVer"
  Me.lblSdkVer.Size = New System.Drawing.Size(50, 16)
  Me.lblSdkVer.TabIndex = 83
  Me.lblSdkVer.Text = "SDK Ver"
  Me.lblSdkVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'btnGetInfo
  '
  Me.btnGetInfo.Location = New System.Drawing.Point(34, 135)
  Me.btnGetInfo.Name = "btnGetInfo"
  Me.btnGetInfo.Size = New System.Drawing.Size(72, 24)
  Me.btnGetInfo.TabIndex = 24
  Me.btnGetInfo.Text = "Get Info"
  '
  'lblDeviceId
  '
  Me.lblDeviceId.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
  Me.lblDeviceId.Location = New System.Drawing.Point(5, 62)
  Me.lblDeviceId.Name = "lblDeviceId"
  Me.lblDeviceId.Size = New System.Drawing.Size(57, 22)
  Me.lblDeviceId.TabIndex = 80
  Me.lblDeviceId.Text = "Device ID"
  Me.lblDeviceId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'lblHwVer
  '
  Me.lblHwVer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
  Me.lblHwVer.Location = New System.Drawing.Point(6, 19)
  Me.lblHwVer.Name = "lblHwVer"
  Me.lblHwVer.Size = New System.Drawing.Size(50, 22)
  Me.lblHwVer.TabIndex = 76
  Me.lblHwVer.Text = "H/W Ver"
  Me.lblHwVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'lblFwVer
  '
  Me.lblFwVer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
  Me.lblFwVer.Location = New System.Drawing.Point(3, 44)
  Me.lblFwVer.Name = "lblFwVer"
  Me.lblFwVer.Size = New System.Drawing.Size(51, 16)
  Me.lblFwVer.TabIndex = 77
  Me.lblFwVer.Text = "F/W Ver"
  Me.lblFwVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'grpUserId
  '
  Me.grpUserId.Controls.Add(Me.btnUserId)
  Me.grpUserId.Controls.Add(Me.editUserId)
  Me.grpUserId.Location = New System.Drawing.Point(648, 217)
  Me.grpUserId.Name = "grpUserId"
  Me.grpUserId.Size = New System.Drawing.Size(129, 98)
  Me.grpUserId.TabIndex = 101
  Me.grpUserId.TabStop = False
  Me.grpUserId.Text = "User ID"
  '
  'btnUserId
  '
  Me.btnUserId.Location = New System.Drawing.Point(20, 56)
  Me.btnUserId.Name = "btnUserId"
  Me.btnUserId.Size = New System.Drawing.Size(84, 24)
  Me.btnUserId.TabIndex = 26
  Me.btnUserId.Text = "Set"
  '
  'editUserId
  '
  Me.editUserId.Location = New System.Drawing.Point(16, 24)
  Me.editUserId.MaxLength = 8
  Me.editUserId.Name = "editUserId"
  Me.editUserId.Size = New System.Drawing.Size(88, 20)
  Me.editUserId.TabIndex = 22
  Me.editUserId.Text = "editUserId"
  '
  'btnInitScanner
  '
  Me.btnInitScanner.Location = New System.Drawing.Point(490, 241)
  Me.btnInitScanner.Name = "btnInitScanner"
  Me.btnInitScanner.Size = New System.Drawing.Size(128, 24)
  Me.btnInitScanner.TabIndex = 103
  Me.btnInitScanner.Text = "Initialize Scanner"
  '
  'btnClearList
  '
  Me.btnClearList.Location = New System.Drawing.Point(330, 196)
  Me.btnClearList.Name = "btnClearList"
  Me.btnClearList.Size = New System.Drawing.Size(128, 24)
  Me.btnClearList.TabIndex = 98
  Me.btnClearList.Text = "Clear List"
  '
  'btnGetCount
  '
  Me.btnGetCount.Location = New System.Drawing.Point(490, 271)
  Me.btnGetCount.Name = "btnGetCount"
  Me.btnGetCount.Size = New System.Drawing.Size(128, 24)
  Me.btnGetCount.TabIndex = 96
  Me.btnGetCount.Text = "Get Bar Code Count"
  '
  'btnClear
  '
  Me.btnClear.Location = New System.Drawing.Point(329, 165)
  Me.btnClear.Name = "btnClear"
  Me.btnClear.Size = New System.Drawing.Size(128, 24)
  Me.btnClear.TabIndex = 97
  Me.btnClear.Text = "Clear Bar Codes"
  '
  'btnDownload
  '
  Me.btnDownload.Location = New System.Drawing.Point(329, 135)
  Me.btnDownload.Name = "btnDownload"
  Me.btnDownload.Size = New System.Drawing.Size(128, 24)
  Me.btnDownload.TabIndex = 95
  Me.btnDownload.Text = "Read Bar Code"
  '
  'grpConnection
  '
  Me.grpConnection.Controls.Add(Me.lstConnection)
  Me.grpConnection.Controls.Add(Me.btnActivate)
  Me.grpConnection.Controls.Add(Me.btnFind)
  Me.grpConnection.Controls.Add(Me.btnRemove)
  Me.grpConnection.Location = New System.Drawing.Point(6, 12)
  Me.grpConnection.Name = "grpConnection"
  Me.grpConnection.Size = New System.Drawing.Size(452, 109)
  Me.grpConnection.TabIndex = 93
  Me.grpConnection.TabStop = False
  Me.grpConnection.Text = "Connection"
  '
  'lstConnection
  '
  Me.lstConnection.Location = New System.Drawing.Point(16, 22)
  Me.lstConnection.Name = "lstConnection"
  Me.lstConnection.Size = New System.Drawing.Size(288, 69)
  Me.lstConnection.TabIndex = 37
  '
  'btnActivate
  '
  Me.btnActivate.Location = New System.Drawing.Point(360, 74)
  Me.btnActivate.Name = "btnActivate"
  Me.btnActivate.Size = New System.Drawing.Size(80, 24)
  Me.btnActivate.TabIndex = 40
  Me.btnActivate.Text = "Activate"
  '
  'btnFind
  '
  Me.btnFind.Location = New System.Drawing.Point(360, 14)
  Me.btnFind.Name = "btnFind"
  Me.btnFind.Size = New System.Drawing.Size(80, 24)
  Me.btnFind.TabIndex = 38
  Me.btnFind.Text = "Add..."
  '
  'btnRemove
  '
  Me.btnRemove.Location = New System.Drawing.Point(360, 44)
  Me.btnRemove.Name = "btnRemove"
  Me.btnRemove.Size = New System.Drawing.Size(80, 24)
  Me.btnRemove.TabIndex = 39
  Me.btnRemove.Text = "Remove"
  '
  'grpSave
  '
  Me.grpSave.Controls.Add(Me.btnSave)
  Me.grpSave.Controls.Add(Me.editFilename)
  Me.grpSave.Controls.Add(Me.lblDate)
  Me.grpSave.Controls.Add(Me.lblTime)
  Me.grpSave.Controls.Add(Me.cboDate)
  Me.grpSave.Controls.Add(Me.cboTime)
  Me.grpSave.Location = New System.Drawing.Point(648, 14)
  Me.grpSave.Name = "grpSave"
  Me.grpSave.Size = New System.Drawing.Size(148, 176)
  Me.grpSave.TabIndex = 102
  Me.grpSave.TabStop = False
  Me.grpSave.Text = "Save Data"
  '
  'btnSave
  '
  Me.btnSave.Location = New System.Drawing.Point(22, 140)
  Me.btnSave.Name = "btnSave"
  Me.btnSave.Size = New System.Drawing.Size(104, 24)
  Me.btnSave.TabIndex = 23
  Me.btnSave.Text = "Save to File"
  '
  'editFilename
  '
  Me.editFilename.Location = New System.Drawing.Point(8, 24)
  Me.editFilename.MaxLength = 50
  Me.editFilename.Name = "editFilename"
  Me.editFilename.Size = New System.Drawing.Size(132, 20)
  Me.editFilename.TabIndex = 22
  Me.editFilename.Text = "editFilename"
  '
  'lblDate
  '
  Me.lblDate.Location = New System.Drawing.Point(6, 60)
  Me.lblDate.Name = "lblDate"
  Me.lblDate.Size = New System.Drawing.Size(32, 17)
  Me.lblDate.TabIndex = 88
  Me.lblDate.Text = "Date"
  Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'lblTime
  '
  Me.lblTime.Location = New System.Drawing.Point(6, 94)
  Me.lblTime.Name = "lblTime"
  Me.lblTime.Size = New System.Drawing.Size(32, 20)
  Me.lblTime.TabIndex = 90
  Me.lblTime.Text = "Time"
  Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
  '
  'cboDate
  '
  Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
  Me.cboDate.Location = New System.Drawing.Point(44, 59)
  Me.cboDate.Name = "cboDate"
  Me.cboDate.Size = New System.Drawing.Size(97, 21)
  Me.cboDate.TabIndex = 87
  '
  'cboTime
  '
  Me.cboTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
  Me.cboTime.Location = New System.Drawing.Point(44, 95)
  Me.cboTime.Name = "cboTime"
  Me.cboTime.Size = New System.Drawing.Size(97, 21)
  Me.cboTime.TabIndex = 89
  '
  'grpDownload
  '
  Me.grpDownload.Controls.Add(Me.radManual)
  Me.grpDownload.Controls.Add(Me.radAuto)
  Me.grpDownload.Location = New System.Drawing.Point(474, 11)
  Me.grpDownload.Name = "grpDownload"
  Me.grpDownload.Size = New System.Drawing.Size(148, 44)
  Me.grpDownload.TabIndex = 104
  Me.grpDownload.TabStop = False
  Me.grpDownload.Text = "Download"
  '
  'radManual
  '
  Me.radManual.Location = New System.Drawing.Point(4, 19)
  Me.radManual.Name = "radManual"
  Me.radManual.Size = New System.Drawing.Size(65, 16)
  Me.radManual.TabIndex = 67
  Me.radManual.Text = "Manual"
  '
  'radAuto
  '
  Me.radAuto.Location = New System.Drawing.Point(71, 19)
  Me.radAuto.Name = "radAuto"
  Me.radAuto.Size = New System.Drawing.Size(72, 16)
  Me.radAuto.TabIndex = 68
  Me.radAuto.TabStop = True
  Me.radAuto.Text = "Automatic"
  '
  'btnOk
  '
  Me.btnOk.Location = New System.Drawing.Point(330, 262)
  Me.btnOk.Name = "btnOk"
  Me.btnOk.Size = New System.Drawing.Size(128, 24)
  Me.btnOk.TabIndex = 98
  Me.btnOk.Text = "Ok"
  '
  'BtnCancel
  '
  Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
  Me.BtnCancel.Location = New System.Drawing.Point(330, 291)
  Me.BtnCancel.Name = "BtnCancel"
  Me.BtnCancel.Size = New System.Drawing.Size(128, 24)
  Me.BtnCancel.TabIndex = 98
  Me.BtnCancel.Text = "Cancel"
  '
  'RalreVioSampleApp
  '
  Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
  Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
  Me.CancelButton = Me.BtnCancel
  Me.ClientSize = New System.Drawing.Size(468, 352)
  Me.ControlBox = False
  Me.Controls.Add(Me.lblMessage)
  Me.Controls.Add(Me.lstOutput)
  Me.Controls.Add(Me.grpScannerInfo)
  Me.Controls.Add(Me.grpUserId)
  Me.Controls.Add(Me.btnInitScanner)
  Me.Controls.Add(Me.BtnCancel)
  Me.Controls.Add(Me.btnOk)
  Me.Controls.Add(Me.btnClearList)
  Me.Controls.Add(Me.btnGetCount)
  Me.Controls.Add(Me.btnClear)
  Me.Controls.Add(Me.btnDownload)
  Me.Controls.Add(Me.grpConnection)
  Me.Controls.Add(Me.grpSave)
  Me.Controls.Add(Me.grpDownload)
  Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
  Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
  Me.MaximizeBox = False
  Me.MinimizeBox = False
  Me.Name = "RalreVioSampleApp"
  Me.ShowInTaskbar = False
  Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
  Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
  Me.Text = "Read Barcode Scanner"
  Me.grpScannerInfo.ResumeLayout(False)
  Me.grpUserId.ResumeLayout(False)
  Me.grpUserId.PerformLayout()
  Me.grpConnection.ResumeLayout(False)
  Me.grpSave.ResumeLayout(False)
  Me.grpSave.PerformLayout()
  Me.grpDownload.ResumeLayout(False)
  Me.ResumeLayout(False)

 End Sub
 Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lstOutput As System.Windows.Forms.ListBox
 Friend WithEvents grpScannerInfo As System.Windows.Forms.GroupBox
 Friend WithEvents CkDeviceId As System.Windows.Forms.CheckBox
 Friend WithEvents lblSdkVer As System.Windows.Forms.Label
 Friend WithEvents btnGetInfo As System.Windows.Forms.Button
 Friend WithEvents lblDeviceId As System.Windows.Forms.Label
 Friend WithEvents lblHwVer As System.Windows.Forms.Label
 Friend WithEvents lblFwVer As System.Windows.Forms.Label
 Friend WithEvents grpUserId As System.Windows.Forms.GroupBox
 Friend WithEvents btnUserId As System.Windows.Forms.Button
 Friend WithEvents editUserId As System.Windows.Forms.TextBox
 Friend WithEvents btnInitScanner As System.Windows.Forms.Button
 Friend WithEvents btnClearList As System.Windows.Forms.Button
 Friend WithEvents btnGetCount As System.Windows.Forms.Button
 Friend WithEvents btnClear As System.Windows.Forms.Button
 Friend WithEvents btnDownload As System.Windows.Forms.Button
 Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents lstConnection As System.Windows.Forms.ListBox
 Friend WithEvents btnActivate As System.Windows.Forms.Button
 Friend WithEvents btnFind As System.Windows.Forms.Button
 Friend WithEvents btnRemove As System.Windows.Forms.Button
 Friend WithEvents grpSave As System.Windows.Forms.GroupBox
 Friend WithEvents btnSave As System.Windows.Forms.Button
 Friend WithEvents editFilename As System.Windows.Forms.TextBox
 Friend WithEvents lblDate As System.Windows.Forms.Label
 Friend WithEvents lblTime As System.Windows.Forms.Label
 Friend WithEvents cboDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboTime As System.Windows.Forms.ComboBox
    Friend WithEvents grpDownload As System.Windows.Forms.GroupBox
    Friend WithEvents radManual As System.Windows.Forms.RadioButton
    Friend WithEvents radAuto As System.Windows.Forms.RadioButton
    Friend WithEvents lblSdk As System.Windows.Forms.Label
    Friend WithEvents lblDeviceIdVal As System.Windows.Forms.Label
    Friend WithEvents lblFw As System.Windows.Forms.Label
    Friend WithEvents lblHw As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button

End Class
