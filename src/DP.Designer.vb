<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DP
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bConvert As System.Windows.Forms.Button
    Friend WithEvents fbDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents gb As System.Windows.Forms.GroupBox
    Friend WithEvents bDir As System.Windows.Forms.Button
    Friend WithEvents tDosPath As System.Windows.Forms.TextBox
    Friend WithEvents tWinPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bAbout As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DP))
        Me.bConvert = New System.Windows.Forms.Button
        Me.fbDir = New System.Windows.Forms.FolderBrowserDialog
        Me.gb = New System.Windows.Forms.GroupBox
        Me.bDir = New System.Windows.Forms.Button
        Me.tDosPath = New System.Windows.Forms.TextBox
        Me.tWinPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.bAbout = New System.Windows.Forms.Button
        Me.gb.SuspendLayout()
        Me.SuspendLayout()
        '
        'bConvert
        '
        Me.bConvert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bConvert.Location = New System.Drawing.Point(224, 88)
        Me.bConvert.Name = "bConvert"
        Me.bConvert.TabIndex = 1
        Me.bConvert.Text = "转换(&C)"
        '
        'gb
        '
        Me.gb.Controls.Add(Me.bDir)
        Me.gb.Controls.Add(Me.tDosPath)
        Me.gb.Controls.Add(Me.tWinPath)
        Me.gb.Controls.Add(Me.Label2)
        Me.gb.Controls.Add(Me.Label1)
        Me.gb.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gb.Location = New System.Drawing.Point(8, 8)
        Me.gb.Name = "gb"
        Me.gb.Size = New System.Drawing.Size(412, 72)
        Me.gb.TabIndex = 14
        Me.gb.TabStop = False
        '
        'bDir
        '
        Me.bDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bDir.Location = New System.Drawing.Point(370, 16)
        Me.bDir.Name = "bDir"
        Me.bDir.Size = New System.Drawing.Size(30, 20)
        Me.bDir.TabIndex = 0
        Me.bDir.Text = "&..."
        '
        'tDosPath
        '
        Me.tDosPath.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tDosPath.Location = New System.Drawing.Point(72, 40)
        Me.tDosPath.Name = "tDosPath"
        Me.tDosPath.Size = New System.Drawing.Size(328, 21)
        Me.tDosPath.TabIndex = 17
        Me.tDosPath.TabStop = False
        Me.tDosPath.Text = ""
        Me.tDosPath.WordWrap = False
        '
        'tWinPath
        '
        Me.tWinPath.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tWinPath.Location = New System.Drawing.Point(72, 16)
        Me.tWinPath.Name = "tWinPath"
        Me.tWinPath.Size = New System.Drawing.Size(296, 21)
        Me.tWinPath.TabIndex = 14
        Me.tWinPath.TabStop = False
        Me.tWinPath.Text = ""
        Me.tWinPath.WordWrap = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Dos路径："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Win路径："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bAbout
        '
        Me.bAbout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bAbout.Location = New System.Drawing.Point(128, 88)
        Me.bAbout.Name = "bAbout"
        Me.bAbout.TabIndex = 15
        Me.bAbout.Text = "关于(&A)"
        '
        'DP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(426, 117)
        Me.Controls.Add(Me.bAbout)
        Me.Controls.Add(Me.gb)
        Me.Controls.Add(Me.bConvert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "DP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dos Path"
        Me.TopMost = True
        Me.gb.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
