<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.tbServerPath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbServer = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnServerDel = New System.Windows.Forms.Button
        Me.ListBoxServer = New System.Windows.Forms.ListBox
        Me.btnServerAdd = New System.Windows.Forms.Button
        Me.gbClient = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnClientDel = New System.Windows.Forms.Button
        Me.ListBoxClient = New System.Windows.Forms.ListBox
        Me.btnClientAdd = New System.Windows.Forms.Button
        Me.tbClientPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.defaultFolderLv = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.chbHiddenLnk = New System.Windows.Forms.CheckBox
        Me.cbMutipath = New System.Windows.Forms.CheckBox
        Me.gbServer.SuspendLayout()
        Me.gbClient.SuspendLayout()
        CType(Me.defaultFolderLv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbServerPath
        '
        Me.tbServerPath.Location = New System.Drawing.Point(89, 19)
        Me.tbServerPath.Name = "tbServerPath"
        Me.tbServerPath.Size = New System.Drawing.Size(582, 22)
        Me.tbServerPath.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        Me.Label1.Text = "伺服器路徑:"
        '
        'gbServer
        '
        Me.gbServer.Controls.Add(Me.Label3)
        Me.gbServer.Controls.Add(Me.btnServerDel)
        Me.gbServer.Controls.Add(Me.ListBoxServer)
        Me.gbServer.Controls.Add(Me.btnServerAdd)
        Me.gbServer.Controls.Add(Me.tbServerPath)
        Me.gbServer.Controls.Add(Me.Label1)
        Me.gbServer.Location = New System.Drawing.Point(12, 56)
        Me.gbServer.Name = "gbServer"
        Me.gbServer.Size = New System.Drawing.Size(761, 224)
        Me.gbServer.TabIndex = 4
        Me.gbServer.TabStop = False
        Me.gbServer.Text = "伺服器端/ 本機"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "例子: C:\Movie"
        '
        'btnServerDel
        '
        Me.btnServerDel.Location = New System.Drawing.Point(677, 55)
        Me.btnServerDel.Name = "btnServerDel"
        Me.btnServerDel.Size = New System.Drawing.Size(75, 23)
        Me.btnServerDel.TabIndex = 6
        Me.btnServerDel.Text = "刪除"
        Me.btnServerDel.UseVisualStyleBackColor = True
        '
        'ListBoxServer
        '
        Me.ListBoxServer.FormattingEnabled = True
        Me.ListBoxServer.HorizontalScrollbar = True
        Me.ListBoxServer.ItemHeight = 12
        Me.ListBoxServer.Location = New System.Drawing.Point(9, 55)
        Me.ListBoxServer.Name = "ListBoxServer"
        Me.ListBoxServer.Size = New System.Drawing.Size(662, 148)
        Me.ListBoxServer.TabIndex = 5
        '
        'btnServerAdd
        '
        Me.btnServerAdd.Location = New System.Drawing.Point(677, 19)
        Me.btnServerAdd.Name = "btnServerAdd"
        Me.btnServerAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnServerAdd.TabIndex = 4
        Me.btnServerAdd.Text = "加入"
        Me.btnServerAdd.UseVisualStyleBackColor = True
        '
        'gbClient
        '
        Me.gbClient.Controls.Add(Me.Label4)
        Me.gbClient.Controls.Add(Me.btnClientDel)
        Me.gbClient.Controls.Add(Me.ListBoxClient)
        Me.gbClient.Controls.Add(Me.btnClientAdd)
        Me.gbClient.Controls.Add(Me.tbClientPath)
        Me.gbClient.Controls.Add(Me.Label2)
        Me.gbClient.Location = New System.Drawing.Point(12, 294)
        Me.gbClient.Name = "gbClient"
        Me.gbClient.Size = New System.Drawing.Size(761, 224)
        Me.gbClient.TabIndex = 7
        Me.gbClient.TabStop = False
        Me.gbClient.Text = "客戶端 (如果網路內沒有開啟""共用資料夾""功能, 可以忽略此設定)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 206)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "例子: \\192.168.1.2\Movie"
        '
        'btnClientDel
        '
        Me.btnClientDel.Location = New System.Drawing.Point(677, 55)
        Me.btnClientDel.Name = "btnClientDel"
        Me.btnClientDel.Size = New System.Drawing.Size(75, 23)
        Me.btnClientDel.TabIndex = 6
        Me.btnClientDel.Text = "刪除"
        Me.btnClientDel.UseVisualStyleBackColor = True
        '
        'ListBoxClient
        '
        Me.ListBoxClient.FormattingEnabled = True
        Me.ListBoxClient.HorizontalScrollbar = True
        Me.ListBoxClient.ItemHeight = 12
        Me.ListBoxClient.Location = New System.Drawing.Point(9, 55)
        Me.ListBoxClient.Name = "ListBoxClient"
        Me.ListBoxClient.Size = New System.Drawing.Size(662, 148)
        Me.ListBoxClient.TabIndex = 5
        '
        'btnClientAdd
        '
        Me.btnClientAdd.Location = New System.Drawing.Point(677, 19)
        Me.btnClientAdd.Name = "btnClientAdd"
        Me.btnClientAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnClientAdd.TabIndex = 4
        Me.btnClientAdd.Text = "加入"
        Me.btnClientAdd.UseVisualStyleBackColor = True
        '
        'tbClientPath
        '
        Me.tbClientPath.Location = New System.Drawing.Point(89, 19)
        Me.tbClientPath.Name = "tbClientPath"
        Me.tbClientPath.Size = New System.Drawing.Size(582, 22)
        Me.tbClientPath.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        Me.Label2.Text = "客戶端:"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(789, 75)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "儲存設定"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(789, 111)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "取消"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 10
        Me.Label5.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        Me.Label5.Text = "路徑設定"
        '
        'defaultFolderLv
        '
        Me.defaultFolderLv.Location = New System.Drawing.Point(820, 38)
        Me.defaultFolderLv.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.defaultFolderLv.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.defaultFolderLv.Name = "defaultFolderLv"
        Me.defaultFolderLv.Size = New System.Drawing.Size(44, 22)
        Me.defaultFolderLv.TabIndex = 11
        Me.defaultFolderLv.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(696, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "自定資料夾列出層數: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(101, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "更改路徑"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(266, 17)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "伺服器端請 更改路徑 到""本機磁碟"""
        '
        'chbHiddenLnk
        '
        Me.chbHiddenLnk.AutoSize = True
        Me.chbHiddenLnk.Location = New System.Drawing.Point(667, 16)
        Me.chbHiddenLnk.Name = "chbHiddenLnk"
        Me.chbHiddenLnk.Size = New System.Drawing.Size(106, 16)
        Me.chbHiddenLnk.TabIndex = 15
        Me.chbHiddenLnk.Text = "隱藏 "".lnk"" 捷徑"
        Me.chbHiddenLnk.UseVisualStyleBackColor = True
        '
        'cbMutipath
        '
        Me.cbMutipath.AutoSize = True
        Me.cbMutipath.Location = New System.Drawing.Point(780, 16)
        Me.cbMutipath.Name = "cbMutipath"
        Me.cbMutipath.Size = New System.Drawing.Size(84, 16)
        Me.cbMutipath.TabIndex = 16
        Me.cbMutipath.Text = "多路徑模式"
        Me.cbMutipath.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(876, 530)
        Me.Controls.Add(Me.cbMutipath)
        Me.Controls.Add(Me.chbHiddenLnk)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.defaultFolderLv)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.gbClient)
        Me.Controls.Add(Me.gbServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Path Setting"
        Me.gbServer.ResumeLayout(False)
        Me.gbServer.PerformLayout()
        Me.gbClient.ResumeLayout(False)
        Me.gbClient.PerformLayout()
        CType(Me.defaultFolderLv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbServerPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbServer As System.Windows.Forms.GroupBox
    Friend WithEvents btnServerAdd As System.Windows.Forms.Button
    Friend WithEvents btnServerDel As System.Windows.Forms.Button
    Friend WithEvents ListBoxServer As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gbClient As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClientDel As System.Windows.Forms.Button
    Friend WithEvents ListBoxClient As System.Windows.Forms.ListBox
    Friend WithEvents btnClientAdd As System.Windows.Forms.Button
    Friend WithEvents tbClientPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents defaultFolderLv As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chbHiddenLnk As System.Windows.Forms.CheckBox
    Friend WithEvents cbMutipath As System.Windows.Forms.CheckBox
End Class
