<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents labelVersion As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer


    ' Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    ' Для ее изменения используйте конструктор форм Windows Form.  
    ' Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.labelVersion = New System.Windows.Forms.Label
        Me.LnkCheckVersion = New System.Windows.Forms.LinkLabel
        Me.LnkSite = New System.Windows.Forms.LinkLabel
        Me.Label4 = New System.Windows.Forms.Label
        Me.LnkMail = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(152, 184)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 21.75!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Bold), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(192, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Женский календарь"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(272, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "(Woman's calendar)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(392, 160)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Ok"
        '
        'labelVersion
        '
        Me.labelVersion.Location = New System.Drawing.Point(184, 56)
        Me.labelVersion.Name = "labelVersion"
        Me.labelVersion.Size = New System.Drawing.Size(288, 16)
        Me.labelVersion.TabIndex = 5
        Me.labelVersion.Text = "Версия"
        '
        'LnkCheckVersion
        '
        Me.LnkCheckVersion.Location = New System.Drawing.Point(184, 80)
        Me.LnkCheckVersion.Name = "LnkCheckVersion"
        Me.LnkCheckVersion.Size = New System.Drawing.Size(208, 16)
        Me.LnkCheckVersion.TabIndex = 1
        Me.LnkCheckVersion.TabStop = True
        Me.LnkCheckVersion.Text = "Проверить обновления программы"
        '
        'LnkSite
        '
        Me.LnkSite.Location = New System.Drawing.Point(184, 104)
        Me.LnkSite.Name = "LnkSite"
        Me.LnkSite.Size = New System.Drawing.Size(104, 16)
        Me.LnkSite.TabIndex = 2
        Me.LnkSite.TabStop = True
        Me.LnkSite.Text = "Сайт программы"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(184, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(184, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Copyright(c)2005 Петрова А.А."
        '
        'LnkMail
        '
        Me.LnkMail.Location = New System.Drawing.Point(184, 168)
        Me.LnkMail.Name = "LnkMail"
        Me.LnkMail.Size = New System.Drawing.Size(120, 16)
        Me.LnkMail.TabIndex = 3
        Me.LnkMail.TabStop = True
        Me.LnkMail.Text = "author@calendar-author.example"
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(490, 199)
        Me.Controls.Add(Me.LnkMail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LnkSite)
        Me.Controls.Add(Me.LnkCheckVersion)
        Me.Controls.Add(Me.labelVersion)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "О программе"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LnkCheckVersion As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkSite As System.Windows.Forms.LinkLabel
    Friend WithEvents LnkMail As System.Windows.Forms.LinkLabel
End Class
