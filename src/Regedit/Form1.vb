Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports WFClass

Namespace Regedit
	''' <summary>
	''' Form1 的摘要说明。
	''' </summary>
	Public Class Form1
		Private HRegedit As New WFClass.Regedit

		Public Sub New()
			InitializeComponent()
		End Sub

		''' <summary>
		''' 应用程序的主入口点。
		''' </summary>
		<STAThread()>
		Public Shared Sub Main()
			Application.Run(New Form1)

		End Sub



		Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

		End Sub
		''' <summary>
		''' 读取机器码，加密，分解后赋到文本中
		''' </summary>
		Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
			Dim str As String = ""
			Try
				Dim reg As New WFClass.Regedit()
				str = reg.GetSysManagementSerialNumber()

				Dim Encryptstr As String = ""

				Encryptstr = reg.Encrypt(str)
				Encryptstr = reg.Encode(Encryptstr, "!@#$%^&*()_+|~QWERTY?<>"":}")
				Dim r1, r2, r3 As String
				' A 17-character MAC gives 18 characters from Encrypt and 2 + 36 = 38 hex digits
				' from Encode, so pieces of 12, 9 and 17 use it all. A shorter result makes
				' Substring throw, and the empty Catch leaves the boxes unchanged.
				r1 = Encryptstr.Substring(0, 12)
				r2 = Encryptstr.Substring(12, 9)
				r3 = Encryptstr.Substring(21, 17)


				Me.textBox1.Text = r1
				Me.textBox4.Text = r2
				Me.textBox5.Text = r3


			Catch
			End Try
		End Sub

		Private Sub button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
			Dim fileSaveLoc As String = Application.StartupPath
			fileSaveLoc = fileSaveLoc & "\SerialNumber.txt"
			Dim str As String = textBox1.Text + "-" + textBox4.Text + "-" + textBox5.Text
			If File.Exists(fileSaveLoc) = True Then
				File.Delete(fileSaveLoc)
			End If

			' When all three boxes are empty, the old file is already deleted and no new one is
			' written.
			If str = "--" Then
				Exit Sub
			End If
			Using fs As FileStream = File.Create(fileSaveLoc, 1024)

				Dim info As Byte() = New UTF8Encoding(True).GetBytes(str)

				' Add some information to the file. 
				fs.Write(info, 0, info.Length)

			End Using

			MessageBox.Show("硬件序列号导出到记事本成功！")

		End Sub
	End Class
End Namespace
