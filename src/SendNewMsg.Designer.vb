<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendNewMsg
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
        Me.HuraForm1 = New TheConnector.hurawindows.HuraForm()
        Me.LblSearch = New System.Windows.Forms.Label()
        Me.BtnClose = New TheConnector.ButtonNF.MyButton()
        Me.BtnSendMsg = New TheConnector.ButtonNF.MyButton()
        Me.BtnClearAllFiles = New TheConnector.ButtonNF.MyButton()
        Me.BtnSelectFile = New TheConnector.ButtonNF.MyButton()
        Me.LvFileList = New System.Windows.Forms.ListView()
        Me.lblHeading = New System.Windows.Forms.Label()
        Me.LvPartyList = New System.Windows.Forms.ListView()
        Me.MControlButton1 = New TheConnector.mControlButton()
        Me.HuraForm1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HuraForm1
        '
        Me.HuraForm1.AccentColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.HuraForm1.AllowMove = False
        Me.HuraForm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.HuraForm1.ColorScheme = TheConnector.hurawindows.HuraForm.ColorSchemes.Dark
        Me.HuraForm1.Controls.Add(Me.LblSearch)
        Me.HuraForm1.Controls.Add(Me.BtnClose)
        Me.HuraForm1.Controls.Add(Me.BtnSendMsg)
        Me.HuraForm1.Controls.Add(Me.BtnClearAllFiles)
        Me.HuraForm1.Controls.Add(Me.BtnSelectFile)
        Me.HuraForm1.Controls.Add(Me.LvFileList)
        Me.HuraForm1.Controls.Add(Me.lblHeading)
        Me.HuraForm1.Controls.Add(Me.LvPartyList)
        Me.HuraForm1.Controls.Add(Me.MControlButton1)
        Me.HuraForm1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HuraForm1.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.HuraForm1.ForeColor = System.Drawing.Color.White
        Me.HuraForm1.Location = New System.Drawing.Point(0, 0)
        Me.HuraForm1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HuraForm1.Name = "HuraForm1"
        Me.HuraForm1.Size = New System.Drawing.Size(1006, 596)
        Me.HuraForm1.TabIndex = 0
        Me.HuraForm1.Text = "The Connector"
        '
        'LblSearch
        '
        Me.LblSearch.AutoSize = True
        Me.LblSearch.Location = New System.Drawing.Point(12, 519)
        Me.LblSearch.Name = "LblSearch"
        Me.LblSearch.Size = New System.Drawing.Size(0, 17)
        Me.LblSearch.TabIndex = 33
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(893, 519)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(98, 31)
        Me.BtnClose.TabIndex = 32
        Me.BtnClose.Text = "&Close"
        '
        'BtnSendMsg
        '
        Me.BtnSendMsg.Location = New System.Drawing.Point(474, 519)
        Me.BtnSendMsg.Name = "BtnSendMsg"
        Me.BtnSendMsg.Size = New System.Drawing.Size(98, 31)
        Me.BtnSendMsg.TabIndex = 31
        Me.BtnSendMsg.Text = "&Send"
        '
        'BtnClearAllFiles
        '
        Me.BtnClearAllFiles.Location = New System.Drawing.Point(688, 519)
        Me.BtnClearAllFiles.Name = "BtnClearAllFiles"
        Me.BtnClearAllFiles.Size = New System.Drawing.Size(98, 31)
        Me.BtnClearAllFiles.TabIndex = 30
        Me.BtnClearAllFiles.Text = "Clear &All"
        '
        'BtnSelectFile
        '
        Me.BtnSelectFile.Location = New System.Drawing.Point(584, 519)
        Me.BtnSelectFile.Name = "BtnSelectFile"
        Me.BtnSelectFile.Size = New System.Drawing.Size(98, 31)
        Me.BtnSelectFile.TabIndex = 29
        Me.BtnSelectFile.Text = "Select &File(s)"
        '
        'LvFileList
        '
        Me.LvFileList.AllowDrop = True
        Me.LvFileList.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.LvFileList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LvFileList.FullRowSelect = True
        Me.LvFileList.Location = New System.Drawing.Point(584, 80)
        Me.LvFileList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LvFileList.MultiSelect = False
        Me.LvFileList.Name = "LvFileList"
        Me.LvFileList.Size = New System.Drawing.Size(407, 432)
        Me.LvFileList.TabIndex = 28
        Me.LvFileList.UseCompatibleStateImageBehavior = False
        Me.LvFileList.View = System.Windows.Forms.View.Details
        '
        'lblHeading
        '
        Me.lblHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblHeading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeading.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.Location = New System.Drawing.Point(14, 40)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(977, 36)
        Me.lblHeading.TabIndex = 27
        Me.lblHeading.Text = "Send Multiple Message"
        Me.lblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LvPartyList
        '
        Me.LvPartyList.AllowDrop = True
        Me.LvPartyList.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.LvPartyList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LvPartyList.CheckBoxes = True
        Me.LvPartyList.FullRowSelect = True
        Me.LvPartyList.Location = New System.Drawing.Point(14, 80)
        Me.LvPartyList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LvPartyList.MultiSelect = False
        Me.LvPartyList.Name = "LvPartyList"
        Me.LvPartyList.Size = New System.Drawing.Size(558, 432)
        Me.LvPartyList.TabIndex = 26
        Me.LvPartyList.UseCompatibleStateImageBehavior = False
        Me.LvPartyList.View = System.Windows.Forms.View.Details
        '
        'MControlButton1
        '
        Me.MControlButton1.AccentColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.MControlButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.MControlButton1.ColorScheme = TheConnector.mControlButton.ColorSchemes.Dark
        Me.MControlButton1.Dock = System.Windows.Forms.DockStyle.Right
        Me.MControlButton1.ForeColor = System.Drawing.Color.White
        Me.MControlButton1.Location = New System.Drawing.Point(976, 0)
        Me.MControlButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MControlButton1.Name = "MControlButton1"
        Me.MControlButton1.Size = New System.Drawing.Size(30, 25)
        Me.MControlButton1.StateClose = True
        Me.MControlButton1.StateMaximize = False
        Me.MControlButton1.StateMinimize = False
        Me.MControlButton1.TabIndex = 0
        Me.MControlButton1.Text = "MControlButton1"
        '
        'SendNewMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 596)
        Me.Controls.Add(Me.HuraForm1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "SendNewMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Message"
        Me.HuraForm1.ResumeLayout(False)
        Me.HuraForm1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HuraForm1 As hurawindows.HuraForm
    Friend WithEvents MControlButton1 As TheConnector.mControlButton
    Friend WithEvents LvPartyList As System.Windows.Forms.ListView
    Friend WithEvents lblHeading As System.Windows.Forms.Label
    Friend WithEvents LvFileList As System.Windows.Forms.ListView
    Friend WithEvents BtnSelectFile As TheConnector.ButtonNF.MyButton
    Friend WithEvents BtnClearAllFiles As TheConnector.ButtonNF.MyButton
    Friend WithEvents BtnClose As TheConnector.ButtonNF.MyButton
    Friend WithEvents BtnSendMsg As TheConnector.ButtonNF.MyButton
    Friend WithEvents LblSearch As Label
End Class
