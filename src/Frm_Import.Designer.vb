<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Import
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Import))
        Me.btnimport = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtanswer = New System.Windows.Forms.TextBox()
        Me.txtquestion = New System.Windows.Forms.TextBox()
        Me.txtpassword = New System.Windows.Forms.TextBox()
        Me.txtsurname = New System.Windows.Forms.TextBox()
        Me.txtgrandname = New System.Windows.Forms.TextBox()
        Me.txtgrandid = New System.Windows.Forms.TextBox()
        Me.txtgrandchain = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txttribelineage = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txttribeinfo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txttribe = New System.Windows.Forms.TextBox()
        Me.btnopen = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.txtsserialnumber = New System.Windows.Forms.TextBox()
        Me.txtcbuid = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'btnimport
        '
        Me.btnimport.BackColor = System.Drawing.Color.Gold
        Me.btnimport.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnimport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Chartreuse
        Me.btnimport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btnimport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnimport.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.btnimport.Location = New System.Drawing.Point(311, 662)
        Me.btnimport.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnimport.Name = "btnimport"
        Me.btnimport.Size = New System.Drawing.Size(88, 47)
        Me.btnimport.TabIndex = 117
        Me.btnimport.Text = "استيراد"
        Me.btnimport.UseVisualStyleBackColor = false
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DarkKhaki
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtanswer)
        Me.Panel2.Controls.Add(Me.txtquestion)
        Me.Panel2.Controls.Add(Me.txtpassword)
        Me.Panel2.Controls.Add(Me.txtsurname)
        Me.Panel2.Controls.Add(Me.txtgrandname)
        Me.Panel2.Controls.Add(Me.txtgrandid)
        Me.Panel2.Controls.Add(Me.txtgrandchain)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.txttribelineage)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.txttribeinfo)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(15, 125)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(940, 488)
        Me.Panel2.TabIndex = 116
        '
        'txtanswer
        '
        Me.txtanswer.Font = New System.Drawing.Font("Times New Roman", 12!)
        Me.txtanswer.Location = New System.Drawing.Point(18, 66)
        Me.txtanswer.Name = "txtanswer"
        Me.txtanswer.Size = New System.Drawing.Size(183, 30)
        Me.txtanswer.TabIndex = 108
        '
        'txtquestion
        '
        Me.txtquestion.Font = New System.Drawing.Font("Times New Roman", 12!)
        Me.txtquestion.Location = New System.Drawing.Point(288, 60)
        Me.txtquestion.Name = "txtquestion"
        Me.txtquestion.Size = New System.Drawing.Size(199, 30)
        Me.txtquestion.TabIndex = 108
        '
        'txtpassword
        '
        Me.txtpassword.Font = New System.Drawing.Font("Times New Roman", 12!)
        Me.txtpassword.Location = New System.Drawing.Point(625, 60)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.Size = New System.Drawing.Size(183, 30)
        Me.txtpassword.TabIndex = 108
        '
        'txtsurname
        '
        Me.txtsurname.BackColor = System.Drawing.Color.White
        Me.txtsurname.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtsurname.Location = New System.Drawing.Point(18, 21)
        Me.txtsurname.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtsurname.Name = "txtsurname"
        Me.txtsurname.ReadOnly = true
        Me.txtsurname.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtsurname.Size = New System.Drawing.Size(168, 30)
        Me.txtsurname.TabIndex = 107
        '
        'txtgrandname
        '
        Me.txtgrandname.BackColor = System.Drawing.Color.White
        Me.txtgrandname.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtgrandname.Location = New System.Drawing.Point(532, 15)
        Me.txtgrandname.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtgrandname.Name = "txtgrandname"
        Me.txtgrandname.ReadOnly = true
        Me.txtgrandname.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtgrandname.Size = New System.Drawing.Size(244, 30)
        Me.txtgrandname.TabIndex = 107
        '
        'txtgrandid
        '
        Me.txtgrandid.BackColor = System.Drawing.Color.White
        Me.txtgrandid.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtgrandid.Location = New System.Drawing.Point(279, 15)
        Me.txtgrandid.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtgrandid.Name = "txtgrandid"
        Me.txtgrandid.ReadOnly = true
        Me.txtgrandid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtgrandid.Size = New System.Drawing.Size(116, 30)
        Me.txtgrandid.TabIndex = 107
        '
        'txtgrandchain
        '
        Me.txtgrandchain.BackColor = System.Drawing.Color.White
        Me.txtgrandchain.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtgrandchain.Location = New System.Drawing.Point(18, 382)
        Me.txtgrandchain.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtgrandchain.Multiline = true
        Me.txtgrandchain.Name = "txtgrandchain"
        Me.txtgrandchain.ReadOnly = true
        Me.txtgrandchain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtgrandchain.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtgrandchain.Size = New System.Drawing.Size(899, 82)
        Me.txtgrandchain.TabIndex = 107
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label10.Location = New System.Drawing.Point(207, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 27)
        Me.Label10.TabIndex = 85
        Me.Label10.Text = "الإجابة:"
        '
        'txttribelineage
        '
        Me.txttribelineage.BackColor = System.Drawing.Color.White
        Me.txttribelineage.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txttribelineage.Location = New System.Drawing.Point(18, 256)
        Me.txttribelineage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txttribelineage.Multiline = true
        Me.txttribelineage.Name = "txttribelineage"
        Me.txttribelineage.ReadOnly = true
        Me.txttribelineage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txttribelineage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txttribelineage.Size = New System.Drawing.Size(899, 82)
        Me.txttribelineage.TabIndex = 107
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label9.Location = New System.Drawing.Point(493, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 27)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "السؤال السري:"
        '
        'txttribeinfo
        '
        Me.txttribeinfo.BackColor = System.Drawing.Color.White
        Me.txttribeinfo.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txttribeinfo.Location = New System.Drawing.Point(18, 134)
        Me.txttribeinfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txttribeinfo.Multiline = true
        Me.txttribeinfo.Name = "txttribeinfo"
        Me.txttribeinfo.ReadOnly = true
        Me.txttribeinfo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txttribeinfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txttribeinfo.Size = New System.Drawing.Size(899, 82)
        Me.txttribeinfo.TabIndex = 107
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label3.Location = New System.Drawing.Point(814, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 27)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "كلمة المرور:"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label8.Location = New System.Drawing.Point(782, 353)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 27)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "سلسلة الجد الأول"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label7.Location = New System.Drawing.Point(828, 227)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 27)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "نسبة القبيلة"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label6.Location = New System.Drawing.Point(791, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 27)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "معلومات القبيلة:"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label5.Location = New System.Drawing.Point(191, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 27)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "اللقب:"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label4.Location = New System.Drawing.Point(401, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 27)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "رقم التعريف:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.Label1.Location = New System.Drawing.Point(795, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 27)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "اسم الجد الأول:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkKhaki
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txttribe)
        Me.Panel1.Controls.Add(Me.btnopen)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(15, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(940, 95)
        Me.Panel1.TabIndex = 115
        '
        'txttribe
        '
        Me.txttribe.Font = New System.Drawing.Font("Times New Roman", 16!)
        Me.txttribe.Location = New System.Drawing.Point(274, 34)
        Me.txttribe.Name = "txttribe"
        Me.txttribe.Size = New System.Drawing.Size(284, 38)
        Me.txttribe.TabIndex = 86
        '
        'btnopen
        '
        Me.btnopen.BackColor = System.Drawing.Color.Gold
        Me.btnopen.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.btnopen.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Lime
        Me.btnopen.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.btnopen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnopen.Font = New System.Drawing.Font("Times New Roman", 16!)
        Me.btnopen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnopen.Location = New System.Drawing.Point(18, 25)
        Me.btnopen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnopen.Name = "btnopen"
        Me.btnopen.Size = New System.Drawing.Size(148, 47)
        Me.btnopen.TabIndex = 88
        Me.btnopen.Text = "فتح ملف قبيلة"
        Me.btnopen.UseVisualStyleBackColor = false
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 16!)
        Me.Label2.Location = New System.Drawing.Point(559, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 31)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "اسم القبيلة:"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = true
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(15, 673)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(289, 36)
        Me.ListBox1.TabIndex = 119
        Me.ListBox1.Visible = false
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.Color.Gold
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Font = New System.Drawing.Font("Times New Roman", 14!)
        Me.btnclose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnclose.Location = New System.Drawing.Point(572, 662)
        Me.btnclose.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(88, 47)
        Me.btnclose.TabIndex = 114
        Me.btnclose.Text = "إغلاق"
        Me.btnclose.UseVisualStyleBackColor = false
        '
        'txtsserialnumber
        '
        Me.txtsserialnumber.BackColor = System.Drawing.Color.White
        Me.txtsserialnumber.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtsserialnumber.Location = New System.Drawing.Point(114, 626)
        Me.txtsserialnumber.Name = "txtsserialnumber"
        Me.txtsserialnumber.ReadOnly = true
        Me.txtsserialnumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtsserialnumber.Size = New System.Drawing.Size(225, 27)
        Me.txtsserialnumber.TabIndex = 122
        Me.txtsserialnumber.Visible = false
        '
        'txtcbuid
        '
        Me.txtcbuid.BackColor = System.Drawing.Color.White
        Me.txtcbuid.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtcbuid.Location = New System.Drawing.Point(575, 626)
        Me.txtcbuid.Name = "txtcbuid"
        Me.txtcbuid.ReadOnly = true
        Me.txtcbuid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtcbuid.Size = New System.Drawing.Size(225, 27)
        Me.txtcbuid.TabIndex = 123
        Me.txtcbuid.Visible = false
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label11.Location = New System.Drawing.Point(342, 629)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(176, 19)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "Systtem Serial Number:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Visible = false
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.Location = New System.Drawing.Point(801, 628)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(66, 19)
        Me.Label12.TabIndex = 121
        Me.Label12.Text = "CBU Id:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Visible = false
        '
        'Frm_Import
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Khaki
        Me.ClientSize = New System.Drawing.Size(971, 744)
        Me.Controls.Add(Me.btnimport)
        Me.Controls.Add(Me.txtsserialnumber)
        Me.Controls.Add(Me.txtcbuid)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnclose)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MaximumSize = New System.Drawing.Size(989, 791)
        Me.MinimumSize = New System.Drawing.Size(989, 791)
        Me.Name = "Frm_Import"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = true
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "استيراد قبيلة"
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnimport As Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtanswer As System.Windows.Forms.TextBox
    Friend WithEvents txtquestion As System.Windows.Forms.TextBox
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents txtsurname As System.Windows.Forms.TextBox
    Friend WithEvents txtgrandname As System.Windows.Forms.TextBox
    Friend WithEvents txtgrandid As System.Windows.Forms.TextBox
    Friend WithEvents txtgrandchain As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txttribelineage As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txttribeinfo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txttribe As System.Windows.Forms.TextBox
    Friend WithEvents btnclose As Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents btnopen As Button
    Friend WithEvents txtsserialnumber As TextBox
    Friend WithEvents txtcbuid As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
End Class
