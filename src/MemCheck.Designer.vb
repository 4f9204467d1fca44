<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemCheck
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemCheck))
        Me.lblPc = New System.Windows.Forms.Label()
        Me.txtPc = New System.Windows.Forms.TextBox()
        Me.txtUse = New System.Windows.Forms.TextBox()
        Me.lblUse = New System.Windows.Forms.Label()
        Me.txtMyUse = New System.Windows.Forms.TextBox()
        Me.lblMyUse = New System.Windows.Forms.Label()
        Me.txtFree = New System.Windows.Forms.TextBox()
        Me.lblFree = New System.Windows.Forms.Label()
        Me.gpbLog = New System.Windows.Forms.GroupBox()
        Me.cmbLoopCnt = New System.Windows.Forms.ComboBox()
        Me.btnFol = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.chkLog = New System.Windows.Forms.CheckBox()
        Me.timCount = New System.Windows.Forms.Timer(Me.components)
        Me.txtUse2 = New System.Windows.Forms.TextBox()
        Me.gpbMem = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.timDisp = New System.Windows.Forms.Timer(Me.components)
        Me.timLog = New System.Windows.Forms.Timer(Me.components)
        Me.gpbWatchP = New System.Windows.Forms.GroupBox()
        Me.txtWatchP = New System.Windows.Forms.TextBox()
        Me.chkWatchP = New System.Windows.Forms.CheckBox()
        Me.fbdLog = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSetting = New System.Windows.Forms.Button()
        Me.gpbSetting = New System.Windows.Forms.GroupBox()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.gpbLog.SuspendLayout()
        Me.gpbMem.SuspendLayout()
        Me.gpbWatchP.SuspendLayout()
        Me.gpbSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPc
        '
        Me.lblPc.AutoSize = True
        Me.lblPc.Location = New System.Drawing.Point(6, 20)
        Me.lblPc.Name = "lblPc"
        Me.lblPc.Size = New System.Drawing.Size(83, 15)
        Me.lblPc.TabIndex = 1
        Me.lblPc.Text = "マシン搭載容量"
        '
        'txtPc
        '
        Me.txtPc.Location = New System.Drawing.Point(103, 17)
        Me.txtPc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPc.Name = "txtPc"
        Me.txtPc.ReadOnly = True
        Me.txtPc.Size = New System.Drawing.Size(227, 23)
        Me.txtPc.TabIndex = 2
        Me.txtPc.TabStop = False
        Me.txtPc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUse
        '
        Me.txtUse.Location = New System.Drawing.Point(140, 44)
        Me.txtUse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUse.Name = "txtUse"
        Me.txtUse.ReadOnly = True
        Me.txtUse.Size = New System.Drawing.Size(190, 23)
        Me.txtUse.TabIndex = 5
        Me.txtUse.TabStop = False
        Me.txtUse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUse
        '
        Me.lblUse.AutoSize = True
        Me.lblUse.Location = New System.Drawing.Point(41, 47)
        Me.lblUse.Name = "lblUse"
        Me.lblUse.Size = New System.Drawing.Size(55, 15)
        Me.lblUse.TabIndex = 4
        Me.lblUse.Text = "使用容量"
        '
        'txtMyUse
        '
        Me.txtMyUse.Location = New System.Drawing.Point(211, 71)
        Me.txtMyUse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMyUse.Name = "txtMyUse"
        Me.txtMyUse.ReadOnly = True
        Me.txtMyUse.Size = New System.Drawing.Size(119, 23)
        Me.txtMyUse.TabIndex = 7
        Me.txtMyUse.TabStop = False
        Me.txtMyUse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMyUse
        '
        Me.lblMyUse.AutoSize = True
        Me.lblMyUse.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMyUse.Location = New System.Drawing.Point(55, 74)
        Me.lblMyUse.Name = "lblMyUse"
        Me.lblMyUse.Size = New System.Drawing.Size(146, 15)
        Me.lblMyUse.TabIndex = 6
        Me.lblMyUse.Text = "メモリチェッカー.Net使用容量"
        '
        'txtFree
        '
        Me.txtFree.Location = New System.Drawing.Point(140, 127)
        Me.txtFree.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFree.Name = "txtFree"
        Me.txtFree.ReadOnly = True
        Me.txtFree.Size = New System.Drawing.Size(190, 23)
        Me.txtFree.TabIndex = 11
        Me.txtFree.TabStop = False
        Me.txtFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFree
        '
        Me.lblFree.AutoSize = True
        Me.lblFree.Location = New System.Drawing.Point(41, 130)
        Me.lblFree.Name = "lblFree"
        Me.lblFree.Size = New System.Drawing.Size(76, 15)
        Me.lblFree.TabIndex = 10
        Me.lblFree.Text = "空きメモリ容量"
        '
        'gpbLog
        '
        Me.gpbLog.Controls.Add(Me.cmbLoopCnt)
        Me.gpbLog.Controls.Add(Me.btnFol)
        Me.gpbLog.Controls.Add(Me.txtLog)
        Me.gpbLog.Controls.Add(Me.chkLog)
        Me.gpbLog.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbLog.Location = New System.Drawing.Point(12, 23)
        Me.gpbLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbLog.Name = "gpbLog"
        Me.gpbLog.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbLog.Size = New System.Drawing.Size(396, 64)
        Me.gpbLog.TabIndex = 14
        Me.gpbLog.TabStop = False
        Me.gpbLog.Text = "ログ出力"
        '
        'cmbLoopCnt
        '
        Me.cmbLoopCnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoopCnt.FormattingEnabled = True
        Me.cmbLoopCnt.Location = New System.Drawing.Point(294, 22)
        Me.cmbLoopCnt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLoopCnt.Name = "cmbLoopCnt"
        Me.cmbLoopCnt.Size = New System.Drawing.Size(86, 23)
        Me.cmbLoopCnt.TabIndex = 18
        '
        'btnFol
        '
        Me.btnFol.Location = New System.Drawing.Point(199, 22)
        Me.btnFol.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnFol.Name = "btnFol"
        Me.btnFol.Size = New System.Drawing.Size(89, 23)
        Me.btnFol.TabIndex = 17
        Me.btnFol.Text = "フォルダ"
        Me.btnFol.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(43, 22)
        Me.txtLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(150, 23)
        Me.txtLog.TabIndex = 16
        Me.txtLog.TabStop = False
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(16, 26)
        Me.chkLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(15, 14)
        Me.chkLog.TabIndex = 15
        Me.chkLog.UseVisualStyleBackColor = True
        '
        'timCount
        '
        Me.timCount.Interval = 5000
        '
        'txtUse2
        '
        Me.txtUse2.Location = New System.Drawing.Point(211, 100)
        Me.txtUse2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUse2.Name = "txtUse2"
        Me.txtUse2.ReadOnly = True
        Me.txtUse2.Size = New System.Drawing.Size(119, 23)
        Me.txtUse2.TabIndex = 9
        Me.txtUse2.TabStop = False
        Me.txtUse2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gpbMem
        '
        Me.gpbMem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gpbMem.Controls.Add(Me.Label2)
        Me.gpbMem.Controls.Add(Me.Label1)
        Me.gpbMem.Controls.Add(Me.txtUse2)
        Me.gpbMem.Controls.Add(Me.lblUse)
        Me.gpbMem.Controls.Add(Me.lblFree)
        Me.gpbMem.Controls.Add(Me.txtFree)
        Me.gpbMem.Controls.Add(Me.txtUse)
        Me.gpbMem.Controls.Add(Me.txtMyUse)
        Me.gpbMem.Controls.Add(Me.lblMyUse)
        Me.gpbMem.Controls.Add(Me.lblPc)
        Me.gpbMem.Controls.Add(Me.txtPc)
        Me.gpbMem.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbMem.Location = New System.Drawing.Point(32, 11)
        Me.gpbMem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbMem.Name = "gpbMem"
        Me.gpbMem.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbMem.Size = New System.Drawing.Size(422, 159)
        Me.gpbMem.TabIndex = 0
        Me.gpbMem.TabStop = False
        Me.gpbMem.Text = "物理メモリ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(335, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "【単位：バイト】"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "監視プロセス使用容量"
        '
        'timDisp
        '
        '
        'timLog
        '
        '
        'gpbWatchP
        '
        Me.gpbWatchP.Controls.Add(Me.txtWatchP)
        Me.gpbWatchP.Controls.Add(Me.chkWatchP)
        Me.gpbWatchP.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbWatchP.Location = New System.Drawing.Point(15, 95)
        Me.gpbWatchP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbWatchP.Name = "gpbWatchP"
        Me.gpbWatchP.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpbWatchP.Size = New System.Drawing.Size(231, 68)
        Me.gpbWatchP.TabIndex = 19
        Me.gpbWatchP.TabStop = False
        Me.gpbWatchP.Text = "監視プロセス（プロセスID）"
        '
        'txtWatchP
        '
        Me.txtWatchP.Location = New System.Drawing.Point(43, 24)
        Me.txtWatchP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtWatchP.Name = "txtWatchP"
        Me.txtWatchP.Size = New System.Drawing.Size(150, 23)
        Me.txtWatchP.TabIndex = 21
        '
        'chkWatchP
        '
        Me.chkWatchP.AutoSize = True
        Me.chkWatchP.Location = New System.Drawing.Point(16, 24)
        Me.chkWatchP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWatchP.Name = "chkWatchP"
        Me.chkWatchP.Size = New System.Drawing.Size(15, 14)
        Me.chkWatchP.TabIndex = 20
        Me.chkWatchP.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetting.Location = New System.Drawing.Point(32, 178)
        Me.btnSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(94, 26)
        Me.btnSetting.TabIndex = 12
        Me.btnSetting.Text = "詳細設定"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'gpbSetting
        '
        Me.gpbSetting.Controls.Add(Me.btnSet)
        Me.gpbSetting.Controls.Add(Me.gpbWatchP)
        Me.gpbSetting.Controls.Add(Me.gpbLog)
        Me.gpbSetting.Location = New System.Drawing.Point(32, 222)
        Me.gpbSetting.Name = "gpbSetting"
        Me.gpbSetting.Size = New System.Drawing.Size(422, 181)
        Me.gpbSetting.TabIndex = 13
        Me.gpbSetting.TabStop = False
        Me.gpbSetting.Text = "詳細設定"
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(328, 132)
        Me.btnSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(88, 31)
        Me.btnSet.TabIndex = 22
        Me.btnSet.Text = "設定反映"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'MemCheck
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(482, 415)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.gpbMem)
        Me.Controls.Add(Me.gpbSetting)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "MemCheck"
        Me.Text = "メモリチェッカー.Net"
        Me.gpbLog.ResumeLayout(False)
        Me.gpbLog.PerformLayout()
        Me.gpbMem.ResumeLayout(False)
        Me.gpbMem.PerformLayout()
        Me.gpbWatchP.ResumeLayout(False)
        Me.gpbWatchP.PerformLayout()
        Me.gpbSetting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPc As Label
    Friend WithEvents txtPc As TextBox
    Friend WithEvents txtUse As TextBox
    Friend WithEvents lblUse As Label
    Friend WithEvents txtMyUse As TextBox
    Friend WithEvents lblMyUse As Label
    Friend WithEvents txtFree As TextBox
    Friend WithEvents lblFree As Label
    Friend WithEvents gpbLog As GroupBox
    Friend WithEvents txtLog As TextBox
    Friend WithEvents chkLog As CheckBox
    Friend WithEvents timCount As Timer
    Friend WithEvents txtUse2 As TextBox
    Friend WithEvents gpbMem As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents timDisp As Timer
    Friend WithEvents timLog As Timer
    Friend WithEvents btnFol As Button
    Friend WithEvents gpbWatchP As GroupBox
    Friend WithEvents txtWatchP As TextBox
    Friend WithEvents chkWatchP As CheckBox
    Friend WithEvents fbdLog As FolderBrowserDialog
    Friend WithEvents btnSetting As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbLoopCnt As ComboBox
    Friend WithEvents gpbSetting As GroupBox
    Friend WithEvents btnSet As Button
End Class
