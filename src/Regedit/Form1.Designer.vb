Namespace Regedit
	Partial Class Form1
		Inherits System.Windows.Forms.Form
		Private textBox1 As System.Windows.Forms.TextBox
		Private label1 As System.Windows.Forms.Label
		Private button2 As System.Windows.Forms.Button
		Private textBox4 As System.Windows.Forms.TextBox
		Private textBox5 As System.Windows.Forms.TextBox
		Private label4 As System.Windows.Forms.Label
		Private label5 As System.Windows.Forms.Label
		Private button6 As System.Windows.Forms.Button

#Region "Windows 窗体设计器生成的代码"
		''' <summary>
		''' 必需的设计器变量。
		''' </summary>
		Private components As System.ComponentModel.Container = Nothing


		''' <summary>
		''' 清理所有正在使用的资源。
		''' </summary>
		Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If components IsNot Nothing Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		''' <summary>
		''' 设计器支持所需的方法 - 不要使用代码编辑器修改
		''' 此方法的内容。
		''' </summary>
		Private Sub InitializeComponent()
			Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
			Me.textBox1 = New System.Windows.Forms.TextBox
			Me.label1 = New System.Windows.Forms.Label
			Me.button2 = New System.Windows.Forms.Button
			Me.textBox4 = New System.Windows.Forms.TextBox
			Me.textBox5 = New System.Windows.Forms.TextBox
			Me.label4 = New System.Windows.Forms.Label
			Me.label5 = New System.Windows.Forms.Label
			Me.button6 = New System.Windows.Forms.Button
			Me.SuspendLayout()
			' 
			' textBox1
			' 
			Me.textBox1.Location = New System.Drawing.Point(136, 16)
			Me.textBox1.MaxLength = 12
			Me.textBox1.Name = "textBox1"
			Me.textBox1.Size = New System.Drawing.Size(82, 21)
			Me.textBox1.TabIndex = 0
			' 
			' label1
			' 
			Me.label1.Location = New System.Drawing.Point(24, 16)
			Me.label1.Name = "label1"
			Me.label1.Size = New System.Drawing.Size(96, 23)
			Me.label1.TabIndex = 2
			Me.label1.Text = "硬件序列号"
			Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			' 
			' button2
			' 
			Me.button2.Location = New System.Drawing.Point(216, 64)
			Me.button2.Name = "button2"
			Me.button2.Size = New System.Drawing.Size(120, 23)
			Me.button2.TabIndex = 5
			Me.button2.Text = "获取本机序列号"
			AddHandler Me.button2.Click, AddressOf Me.button2_Click
			' 
			' textBox4
			' 
			Me.textBox4.Location = New System.Drawing.Point(248, 16)
			Me.textBox4.MaxLength = 9
			Me.textBox4.Name = "textBox4"
			Me.textBox4.Size = New System.Drawing.Size(63, 21)
			Me.textBox4.TabIndex = 11
			' 
			' textBox5
			' 
			Me.textBox5.Location = New System.Drawing.Point(344, 16)
			Me.textBox5.MaxLength = 17
			Me.textBox5.Name = "textBox5"
			Me.textBox5.Size = New System.Drawing.Size(111, 21)
			Me.textBox5.TabIndex = 12
			' 
			' label4
			' 
			Me.label4.Location = New System.Drawing.Point(224, 16)
			Me.label4.Name = "label4"
			Me.label4.Size = New System.Drawing.Size(20, 21)
			Me.label4.TabIndex = 13
			Me.label4.Text = "—"
			Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			' 
			' label5
			' 
			Me.label5.Location = New System.Drawing.Point(320, 16)
			Me.label5.Name = "label5"
			Me.label5.Size = New System.Drawing.Size(20, 21)
			Me.label5.TabIndex = 17
			Me.label5.Text = "—"
			Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
			' 
			' button6
			' 
			Me.button6.Location = New System.Drawing.Point(360, 64)
			Me.button6.Name = "button6"
			Me.button6.Size = New System.Drawing.Size(120, 23)
			Me.button6.TabIndex = 23
			Me.button6.Text = "导出硬件序列号"
			AddHandler Me.button6.Click, AddressOf Me.button6_Click
			' 
			' Form1
			' 
			Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
			Me.ClientSize = New System.Drawing.Size(520, 109)
			Me.Controls.Add(Me.button6)
			Me.Controls.Add(Me.label5)
			Me.Controls.Add(Me.label4)
			Me.Controls.Add(Me.textBox5)
			Me.Controls.Add(Me.textBox4)
			Me.Controls.Add(Me.button2)
			Me.Controls.Add(Me.label1)
			Me.Controls.Add(Me.textBox1)
			Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
			Me.Name = "Form1"
			Me.Text = "JLK硬件序列号获取工具"
			AddHandler Me.Load, AddressOf Me.Form1_Load
			Me.ResumeLayout(False)
			Me.PerformLayout()

		End Sub
#End Region

	End Class
End Namespace
