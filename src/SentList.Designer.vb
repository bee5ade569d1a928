<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SentList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SentList))
        Me.lvSentList = New System.Windows.Forms.ListView
        Me.ColPrName = New System.Windows.Forms.ColumnHeader
        Me.ColCity = New System.Windows.Forms.ColumnHeader
        Me.ColMobNo = New System.Windows.Forms.ColumnHeader
        Me.ColFName = New System.Windows.Forms.ColumnHeader
        Me.ColDateTime = New System.Windows.Forms.ColumnHeader
        Me.ColStatus = New System.Windows.Forms.ColumnHeader
        Me.lblHeading = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.PnlIcon = New System.Windows.Forms.Panel
        Me.btnMinimize = New System.Windows.Forms.Button
        Me.btnEndApp = New System.Windows.Forms.Button
        Me.lblHeader = New System.Windows.Forms.Label
        Me.PnlLeft = New System.Windows.Forms.Panel
        Me.PnlRight = New System.Windows.Forms.Panel
        Me.PnlBottom = New System.Windows.Forms.Panel
        Me.btnClose = New PelraVel.MyButton
        Me.btnOpenFile = New PelraVel.MyButton
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvSentList
        '
        Me.lvSentList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColPrName, Me.ColCity, Me.ColMobNo, Me.ColFName, Me.ColDateTime, Me.ColStatus})
        Me.lvSentList.FullRowSelect = True
        Me.lvSentList.GridLines = True
        Me.lvSentList.Location = New System.Drawing.Point(12, 84)
        Me.lvSentList.MultiSelect = False
        Me.lvSentList.Name = "lvSentList"
        Me.lvSentList.Size = New System.Drawing.Size(915, 368)
        Me.lvSentList.TabIndex = 0
        Me.lvSentList.UseCompatibleStateImageBehavior = False
        Me.lvSentList.View = System.Windows.Forms.View.Details
        '
        'ColPrName
        '
        Me.ColPrName.Text = "Party Name"
        Me.ColPrName.Width = 216
        '
        'ColCity
        '
        Me.ColCity.Text = "City"
        Me.ColCity.Width = 100
        '
        'ColMobNo
        '
        Me.ColMobNo.Text = "Mobile No."
        Me.ColMobNo.Width = 147
        '
        'ColFName
        '
        Me.ColFName.Text = "File Name"
        Me.ColFName.Width = 159
        '
        'ColDateTime
        '
        Me.ColDateTime.Text = "Date And Time"
        Me.ColDateTime.Width = 166
        '
        'ColStatus
        '
        Me.ColStatus.Text = "Status"
        Me.ColStatus.Width = 100
        '
        'lblHeading
        '
        Me.lblHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblHeading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeading.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeading.Location = New System.Drawing.Point(12, 40)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(915, 36)
        Me.lblHeading.TabIndex = 3
        Me.lblHeading.Text = "Sent List"
        Me.lblHeading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Wheat
        Me.pnlHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlHeader.Controls.Add(Me.PnlIcon)
        Me.pnlHeader.Controls.Add(Me.btnMinimize)
        Me.pnlHeader.Controls.Add(Me.btnEndApp)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(939, 30)
        Me.pnlHeader.TabIndex = 8
        '
        'PnlIcon
        '
        Me.PnlIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PnlIcon.Location = New System.Drawing.Point(4, 4)
        Me.PnlIcon.Name = "PnlIcon"
        Me.PnlIcon.Size = New System.Drawing.Size(22, 22)
        Me.PnlIcon.TabIndex = 4
        '
        'btnMinimize
        '
        Me.btnMinimize.BackColor = System.Drawing.Color.Wheat
        Me.btnMinimize.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMinimize.FlatAppearance.BorderSize = 0
        Me.btnMinimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinimize.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinimize.ForeColor = System.Drawing.Color.Maroon
        Me.btnMinimize.Location = New System.Drawing.Point(881, 0)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(29, 30)
        Me.btnMinimize.TabIndex = 3
        Me.btnMinimize.TabStop = False
        Me.btnMinimize.Text = "_"
        Me.btnMinimize.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMinimize.UseVisualStyleBackColor = False
        Me.btnMinimize.Visible = False
        '
        'btnEndApp
        '
        Me.btnEndApp.BackColor = System.Drawing.Color.Wheat
        Me.btnEndApp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEndApp.FlatAppearance.BorderSize = 0
        Me.btnEndApp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEndApp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEndApp.ForeColor = System.Drawing.Color.Maroon
        Me.btnEndApp.Location = New System.Drawing.Point(910, 0)
        Me.btnEndApp.Name = "btnEndApp"
        Me.btnEndApp.Size = New System.Drawing.Size(29, 30)
        Me.btnEndApp.TabIndex = 2
        Me.btnEndApp.TabStop = False
        Me.btnEndApp.Text = "X"
        Me.btnEndApp.UseVisualStyleBackColor = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Verdana", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Maroon
        Me.lblHeader.Location = New System.Drawing.Point(388, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(174, 25)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "The Connector"
        '
        'PnlLeft
        '
        Me.PnlLeft.BackColor = System.Drawing.Color.Wheat
        Me.PnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PnlLeft.Location = New System.Drawing.Point(0, 30)
        Me.PnlLeft.Name = "PnlLeft"
        Me.PnlLeft.Size = New System.Drawing.Size(3, 468)
        Me.PnlLeft.TabIndex = 9
        '
        'PnlRight
        '
        Me.PnlRight.BackColor = System.Drawing.Color.Wheat
        Me.PnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PnlRight.Location = New System.Drawing.Point(936, 30)
        Me.PnlRight.Name = "PnlRight"
        Me.PnlRight.Size = New System.Drawing.Size(3, 468)
        Me.PnlRight.TabIndex = 10
        '
        'PnlBottom
        '
        Me.PnlBottom.BackColor = System.Drawing.Color.Wheat
        Me.PnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlBottom.Location = New System.Drawing.Point(3, 495)
        Me.PnlBottom.Name = "PnlBottom"
        Me.PnlBottom.Size = New System.Drawing.Size(933, 3)
        Me.PnlBottom.TabIndex = 11
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.DarkGray
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.GlowColor = System.Drawing.Color.DarkGoldenrod
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.InnerBorderColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(835, 458)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 28)
        Me.btnClose.TabIndex = 47
        Me.btnClose.Text = "&Close"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.BackColor = System.Drawing.Color.DarkGray
        Me.btnOpenFile.ForeColor = System.Drawing.Color.Black
        Me.btnOpenFile.GlowColor = System.Drawing.Color.DarkGoldenrod
        Me.btnOpenFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenFile.InnerBorderColor = System.Drawing.Color.Maroon
        Me.btnOpenFile.Location = New System.Drawing.Point(737, 458)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(92, 28)
        Me.btnOpenFile.TabIndex = 46
        Me.btnOpenFile.Text = "&Open"
        '
        'SentList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(939, 498)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.PnlBottom)
        Me.Controls.Add(Me.PnlRight)
        Me.Controls.Add(Me.PnlLeft)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.lblHeading)
        Me.Controls.Add(Me.lvSentList)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "SentList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sent List"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvSentList As System.Windows.Forms.ListView
    Friend WithEvents lblHeading As System.Windows.Forms.Label
    Friend WithEvents ColPrName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColCity As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColMobNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents PnlIcon As System.Windows.Forms.Panel
    Friend WithEvents btnMinimize As System.Windows.Forms.Button
    Friend WithEvents btnEndApp As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents PnlLeft As System.Windows.Forms.Panel
    Friend WithEvents PnlRight As System.Windows.Forms.Panel
    Friend WithEvents PnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOpenFile As PelraVel.MyButton
    Friend WithEvents btnClose As PelraVel.MyButton
End Class
