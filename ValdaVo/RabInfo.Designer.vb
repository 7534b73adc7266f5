<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RabInfo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RabInfo))
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lvModules = New System.Windows.Forms.ListView()
        Me.chModule = New System.Windows.Forms.ColumnHeader()
        Me.chState = New System.Windows.Forms.ColumnHeader()
        Me.cbSendMonitorData = New System.Windows.Forms.CheckBox()
        Me.cbShowOnStart = New System.Windows.Forms.CheckBox()
        Me.bOK = New System.Windows.Forms.Button()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(12, 12)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(64, 64)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLogo.TabIndex = 0
        Me.pbLogo.TabStop = False
        '
        'lblProduct
        '
        Me.lblProduct.AutoSize = True
        Me.lblProduct.Location = New System.Drawing.Point(90, 16)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(60, 13)
        Me.lblProduct.TabIndex = 1
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(90, 40)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(60, 13)
        Me.lblVersion.TabIndex = 2
        '
        'lvModules
        '
        Me.lvModules.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chModule, Me.chState})
        Me.lvModules.FullRowSelect = True
        Me.lvModules.Location = New System.Drawing.Point(12, 88)
        Me.lvModules.Name = "lvModules"
        Me.lvModules.Size = New System.Drawing.Size(360, 140)
        Me.lvModules.TabIndex = 3
        Me.lvModules.UseCompatibleStateImageBehavior = False
        Me.lvModules.View = System.Windows.Forms.View.Details
        '
        'chModule
        '
        resources.ApplyResources(Me.chModule, "chModule")
        Me.chModule.Width = 160
        '
        'chState
        '
        resources.ApplyResources(Me.chState, "chState")
        Me.chState.Width = 180
        '
        'cbSendMonitorData
        '
        Me.cbSendMonitorData.AutoSize = True
        Me.cbSendMonitorData.Location = New System.Drawing.Point(12, 240)
        Me.cbSendMonitorData.Name = "cbSendMonitorData"
        Me.cbSendMonitorData.Size = New System.Drawing.Size(200, 17)
        Me.cbSendMonitorData.TabIndex = 4
        resources.ApplyResources(Me.cbSendMonitorData, "cbSendMonitorData")
        Me.cbSendMonitorData.UseVisualStyleBackColor = True
        '
        'cbShowOnStart
        '
        Me.cbShowOnStart.AutoSize = True
        Me.cbShowOnStart.Location = New System.Drawing.Point(12, 264)
        Me.cbShowOnStart.Name = "cbShowOnStart"
        Me.cbShowOnStart.Size = New System.Drawing.Size(200, 17)
        Me.cbShowOnStart.TabIndex = 5
        resources.ApplyResources(Me.cbShowOnStart, "cbShowOnStart")
        Me.cbShowOnStart.UseVisualStyleBackColor = True
        '
        'bOK
        '
        Me.bOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.bOK.Location = New System.Drawing.Point(297, 260)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(75, 23)
        Me.bOK.TabIndex = 6
        resources.ApplyResources(Me.bOK, "bOK")
        Me.bOK.UseVisualStyleBackColor = True
        '
        'RabInfo
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 295)
        Me.Controls.Add(Me.bOK)
        Me.Controls.Add(Me.cbShowOnStart)
        Me.Controls.Add(Me.cbSendMonitorData)
        Me.Controls.Add(Me.lvModules)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.pbLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RabInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        resources.ApplyResources(Me, "$this")
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lvModules As System.Windows.Forms.ListView
    Friend WithEvents chModule As System.Windows.Forms.ColumnHeader
    Friend WithEvents chState As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbSendMonitorData As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents bOK As System.Windows.Forms.Button
End Class
