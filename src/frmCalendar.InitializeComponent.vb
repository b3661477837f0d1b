Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCalendar))
        Me.imglIcons16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCloseDayMenu = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblStatusDay = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.nmudYears = New System.Windows.Forms.NumericUpDown()
        Me.rdbtnPeriod = New System.Windows.Forms.RadioButton()
        Me.rdbtnAuto = New System.Windows.Forms.RadioButton()
        Me.ckbBloodDays = New System.Windows.Forms.CheckBox()
        Me.nmudZikl = New System.Windows.Forms.NumericUpDown()
        Me.ckbComment = New System.Windows.Forms.CheckBox()
        Me.SmMenu = New Xceed.SmartUI.Controls.MenuBar.SmartMenuBar(Me.components)
        Me.MainMenuItem1 = New Xceed.SmartUI.Controls.MenuBar.MainMenuItem("Файл")
        Me.MenuUser = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Изменить пользователя")
        Me.PopupMenuItem1 = New Xceed.SmartUI.Controls.MenuBar.PopupMenuItem("Импорт - Экспорт данных")
        Me.MenuExportToZIP = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Экспорт базы данных в WCA-архив")
        Me.MenuImportZip = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Импорт базы данных из WCA-архива")
        Me.MenuImport = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Импорт базы данных предыдущей версии")
        Me.SeparatorMenuItem1 = New Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem()
        Me.MenuExit = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Выход")
        Me.MainMenuItem4 = New Xceed.SmartUI.Controls.MenuBar.MainMenuItem("Период")
        Me.MnBack = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Предыдущий месяц")
        Me.MnNext = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Следующий месяц")
        Me.MnNow = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Сегодня")
        Me.MainMenuItem3 = New Xceed.SmartUI.Controls.MenuBar.MainMenuItem("Справка")
        Me.MenuHelp = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Справка")
        Me.SeparatorMenuItem2 = New Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem()
        Me.MenuUpdate = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Проверка обновлений")
        Me.MenuSite = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Сайт программы")
        Me.SeparatorMenuItem3 = New Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem()
        Me.MenuAbout = New Xceed.SmartUI.Controls.MenuBar.MenuItem("О программе")
        Me.SeparatorTool1 = New Xceed.SmartUI.Controls.ToolBar.SeparatorTool()
        Me.btnPrevMonth = New Xceed.SmartUI.Controls.ToolBar.Tool()
        Me.lblCurrentPeriod = New Xceed.SmartUI.Controls.ToolBar.LabelTool("Текущий период")
        Me.btnNextMonth = New Xceed.SmartUI.Controls.ToolBar.Tool()
        Me.SeparatorTool2 = New Xceed.SmartUI.Controls.ToolBar.SeparatorTool()
        Me.btnNow = New Xceed.SmartUI.Controls.ToolBar.Tool("Сегодня")
        Me.SeparatorTool3 = New Xceed.SmartUI.Controls.ToolBar.SeparatorTool()
        Me.Tool1 = New Xceed.SmartUI.Controls.ToolBar.Tool()
        Me.Tool5 = New Xceed.SmartUI.Controls.ToolBar.Tool()
        Me.Tool6 = New Xceed.SmartUI.Controls.ToolBar.Tool()
        Me.MenuImport2 = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Импорт базы данных предыдущей версии")
        Me.tpnlMenus = New VbPowerPack.TaskPane()
        Me.tfrUserInfo = New VbPowerPack.TaskFrame()
        Me.pnlnoUser = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEditUser = New System.Windows.Forms.Label()
        Me.lblUserWelcome = New System.Windows.Forms.Label()
        Me.tfrStat = New VbPowerPack.TaskFrame()
        Me.lblMidZikl = New System.Windows.Forms.Label()
        Me.lblMinZikl = New System.Windows.Forms.Label()
        Me.lblMaxZikl = New System.Windows.Forms.Label()
        Me.lblDayZikl = New System.Windows.Forms.Label()
        Me.tfrCalendar = New VbPowerPack.TaskFrame()
        Me.lblFirstMonth = New System.Windows.Forms.Label()
        Me.lblCurrentYear = New System.Windows.Forms.Label()
        Me.tfrPeriod = New VbPowerPack.TaskFrame()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.tfrImages = New VbPowerPack.TaskFrame()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grbxBloodDays = New System.Windows.Forms.GroupBox()
        Me.ckbOvulazia = New System.Windows.Forms.CheckBox()
        Me.ckbBoy = New System.Windows.Forms.CheckBox()
        Me.ckbGirl = New System.Windows.Forms.CheckBox()
        Me.ckbBadDays = New System.Windows.Forms.CheckBox()
        Me.ckbBaby = New System.Windows.Forms.CheckBox()
        Me.ckbFreeSex = New System.Windows.Forms.CheckBox()
        Me.ckbFirstDay = New System.Windows.Forms.CheckBox()
        Me.ckbNextDay = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MainMenuItem2 = New Xceed.SmartUI.Controls.MenuBar.MainMenuItem("Программа")
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.imgComment = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem1 = New Xceed.SmartUI.Controls.MenuBar.MenuItem("Импорт - Экспорт данных")
        Me.CheckMenuItem1 = New Xceed.SmartUI.Controls.MenuBar.CheckMenuItem("CheckMenuItem1")
        CType(Me.nmudYears, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmudZikl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpnlMenus.SuspendLayout()
        Me.tfrUserInfo.SuspendLayout()
        Me.pnlnoUser.SuspendLayout()
        Me.tfrStat.SuspendLayout()
        Me.tfrCalendar.SuspendLayout()
        Me.tfrPeriod.SuspendLayout()
        Me.tfrImages.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grbxBloodDays.SuspendLayout()
        Me.SuspendLayout()
        '
        'imglIcons16x16
        '
        Me.imglIcons16x16.ImageSize = New System.Drawing.Size(16, 16)
        Me.imglIcons16x16.ImageStream = CType(resources.GetObject("imglIcons16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglIcons16x16.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnCloseDayMenu
        '
        Me.btnCloseDayMenu.BackColor = System.Drawing.Color.Transparent
        Me.btnCloseDayMenu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCloseDayMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnCloseDayMenu.Location = New System.Drawing.Point(0, 80)
        Me.btnCloseDayMenu.Name = "btnCloseDayMenu"
        Me.btnCloseDayMenu.Size = New System.Drawing.Size(216, 20)
        Me.btnCloseDayMenu.TabIndex = 3
        Me.btnCloseDayMenu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(216, 20)
        Me.Label5.TabIndex = 2
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatusDay
        '
        Me.lblStatusDay.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblStatusDay.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblStatusDay.Location = New System.Drawing.Point(4, 32)
        Me.lblStatusDay.Name = "lblStatusDay"
        Me.lblStatusDay.Size = New System.Drawing.Size(536, 20)
        Me.lblStatusDay.TabIndex = 17
        Me.lblStatusDay.Text = "Статус текущего дня"
        Me.lblStatusDay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMonth
        '
        Me.cmbMonth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbMonth.ForeColor = System.Drawing.Color.Green
        Me.cmbMonth.Items.AddRange(New Object() {"Январь", "Февраль", "Март", "Апрель", "Май", "Июнь", "Июль", "Август", "Сентябрь", "Октябрь", "Ноябрь", "Декабрь"})
        Me.cmbMonth.Location = New System.Drawing.Point(116, 20)
        Me.cmbMonth.MaxDropDownItems = 12
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(80, 21)
        Me.cmbMonth.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbMonth, "Месяц, с которого начинается календарь.")
        '
        'nmudYears
        '
        Me.nmudYears.BackColor = System.Drawing.Color.Azure
        Me.nmudYears.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nmudYears.Cursor = System.Windows.Forms.Cursors.Hand
        Me.nmudYears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.nmudYears.ForeColor = System.Drawing.Color.Green
        Me.nmudYears.Location = New System.Drawing.Point(116, 4)
        Me.nmudYears.Maximum = New Decimal(New Integer() {2900, 0, 0, 0})
        Me.nmudYears.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nmudYears.Name = "nmudYears"
        Me.nmudYears.Size = New System.Drawing.Size(56, 13)
        Me.nmudYears.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.nmudYears, "Год, отображаемый на календаре.")
        Me.nmudYears.Value = New Decimal(New Integer() {2004, 0, 0, 0})
        '
        'rdbtnPeriod
        '
        Me.rdbtnPeriod.Checked = True
        Me.rdbtnPeriod.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbtnPeriod.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rdbtnPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rdbtnPeriod.Location = New System.Drawing.Point(8, 20)
        Me.rdbtnPeriod.Name = "rdbtnPeriod"
        Me.rdbtnPeriod.Size = New System.Drawing.Size(112, 20)
        Me.rdbtnPeriod.TabIndex = 1
        Me.rdbtnPeriod.TabStop = True
        Me.rdbtnPeriod.Text = "Точный период - "
        Me.ToolTip1.SetToolTip(Me.rdbtnPeriod, "Вы указываете определенный период цикла.")
        '
        'rdbtnAuto
        '
        Me.rdbtnAuto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbtnAuto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rdbtnAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rdbtnAuto.Location = New System.Drawing.Point(8, 0)
        Me.rdbtnAuto.Name = "rdbtnAuto"
        Me.rdbtnAuto.Size = New System.Drawing.Size(196, 24)
        Me.rdbtnAuto.TabIndex = 0
        Me.rdbtnAuto.TabStop = True
        Me.rdbtnAuto.Text = "Автоматически (рекомендуется)"
        Me.ToolTip1.SetToolTip(Me.rdbtnAuto, "Период цикла расчитывается автоматически.")
        '
        'ckbBloodDays
        '
        Me.ckbBloodDays.Checked = True
        Me.ckbBloodDays.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbBloodDays.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbBloodDays.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbBloodDays.Location = New System.Drawing.Point(12, 0)
        Me.ckbBloodDays.Name = "ckbBloodDays"
        Me.ckbBloodDays.Size = New System.Drawing.Size(112, 16)
        Me.ckbBloodDays.TabIndex = 9
        Me.ckbBloodDays.Tag = "BloodDays"
        Me.ckbBloodDays.Text = "Менструация"
        Me.ToolTip1.SetToolTip(Me.ckbBloodDays, "Показывать/не показывать  дни менструации")
        '
        'nmudZikl
        '
        Me.nmudZikl.BackColor = System.Drawing.Color.Azure
        Me.nmudZikl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nmudZikl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.nmudZikl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.nmudZikl.ForeColor = System.Drawing.Color.Green
        Me.nmudZikl.Location = New System.Drawing.Point(111, 24)
        Me.nmudZikl.Maximum = New Decimal(New Integer() {35, 0, 0, 0})
        Me.nmudZikl.Minimum = New Decimal(New Integer() {22, 0, 0, 0})
        Me.nmudZikl.Name = "nmudZikl"
        Me.nmudZikl.Size = New System.Drawing.Size(40, 13)
        Me.nmudZikl.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.nmudZikl, "Количество дней менструального периода")
        Me.nmudZikl.Value = New Decimal(New Integer() {26, 0, 0, 0})
        '
        'ckbComment
        '
        Me.ckbComment.Checked = True
        Me.ckbComment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbComment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbComment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbComment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbComment.ImageIndex = 4
        Me.ckbComment.ImageList = Me.imglIcons16x16
        Me.ckbComment.Location = New System.Drawing.Point(8, 16)
        Me.ckbComment.Name = "ckbComment"
        Me.ckbComment.Size = New System.Drawing.Size(156, 24)
        Me.ckbComment.TabIndex = 30
        Me.ckbComment.Tag = "Comment"
        Me.ckbComment.Text = "         Комментарии"
        Me.ToolTip1.SetToolTip(Me.ckbComment, "Показать/скрыть комментарии")
        '
        'SmMenu
        '
        Me.SmMenu.Items.AddRange(New Object() {Me.MainMenuItem1, Me.MainMenuItem4, Me.MainMenuItem3, Me.SeparatorTool1, Me.btnPrevMonth, Me.lblCurrentPeriod, Me.btnNextMonth, Me.SeparatorTool2, Me.btnNow, Me.SeparatorTool3, Me.Tool1, Me.Tool5, Me.Tool6})
        Me.SmMenu.Location = New System.Drawing.Point(0, 0)
        Me.SmMenu.Name = "SmMenu"
        Me.SmMenu.Size = New System.Drawing.Size(792, 33)
        Me.SmMenu.TabIndex = 0
        Me.SmMenu.TabStop = True
        Me.SmMenu.Text = "Menu"
        Me.SmMenu.UIStyle = Xceed.SmartUI.UIStyle.UIStyle.WinXPLunaSilver
        '
        'MainMenuItem1
        '
        Me.MainMenuItem1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainMenuItem1.Items.AddRange(New Object() {Me.MenuUser, Me.PopupMenuItem1, Me.SeparatorMenuItem1, Me.MenuExit})
        Me.MainMenuItem1.Text = "Файл"
        '
        'MenuUser
        '
        Me.MenuUser.FitHeightToLayout = True
        Me.MenuUser.Image = CType(resources.GetObject("MenuUser.Image"), System.Drawing.Image)
        Me.MenuUser.Shortcut = System.Windows.Forms.Shortcut.F8
        Me.MenuUser.Text = "Изменить пользователя"
        '
        'PopupMenuItem1
        '
        Me.PopupMenuItem1.Items.AddRange(New Object() {Me.MenuExportToZIP, Me.MenuImportZip, Me.MenuImport})
        Me.PopupMenuItem1.Text = "Импорт - Экспорт данных"
        '
        'MenuExportToZIP
        '
        Me.MenuExportToZIP.Text = "Экспорт базы данных в WCA-архив"
        Me.MenuExportToZIP.ToolTipText = "Используйте экспортирование базы данных и файла профиля, если Вам необходимо пере" & _
            "установить операционную систему, или перенести данные с одного компьютера на дру" & _
            "гой."
        '
        'MenuImportZip
        '
        Me.MenuImportZip.Text = "Импорт базы данных из WCA-архива"
        Me.MenuImportZip.ToolTipText = "Восстановление данных из ZIP-файла используется, если исходные данные повреждены," & _
            " либо Вы переустанавливали систему, либо перенесли данные на другой компьютер"
        '
        'MenuImport
        '
        Me.MenuImport.Text = "Импорт базы данных предыдущей версии"
        Me.MenuImport.ToolTipText = "Если Вы ранее использовали предыдущую версию программы, то возможен перенос данны" & _
            "х из базы предыдущей версии в новую."
        '
        'MenuExit
        '
        Me.MenuExit.Image = CType(resources.GetObject("MenuExit.Image"), System.Drawing.Image)
        Me.MenuExit.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.MenuExit.Text = "Выход"
        '
        'MainMenuItem4
        '
        Me.MainMenuItem4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainMenuItem4.Items.AddRange(New Object() {Me.MnBack, Me.MnNext, Me.MnNow})
        Me.MainMenuItem4.Text = "Период"
        '
        'MnBack
        '
        Me.MnBack.Image = CType(resources.GetObject("MnBack.Image"), System.Drawing.Image)
        Me.MnBack.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.MnBack.Text = "Предыдущий месяц"
        '
        'MnNext
        '
        Me.MnNext.Image = CType(resources.GetObject("MnNext.Image"), System.Drawing.Image)
        Me.MnNext.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.MnNext.Text = "Следующий месяц"
        '
        'MnNow
        '
        Me.MnNow.Image = CType(resources.GetObject("MnNow.Image"), System.Drawing.Image)
        Me.MnNow.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MnNow.Text = "Сегодня"
        '
        'MainMenuItem3
        '
        Me.MainMenuItem3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MainMenuItem3.Items.AddRange(New Object() {Me.MenuHelp, Me.SeparatorMenuItem2, Me.MenuUpdate, Me.MenuSite, Me.SeparatorMenuItem3, Me.MenuAbout})
        Me.MainMenuItem3.Text = "Справка"
        '
        'MenuHelp
        '
        Me.MenuHelp.Image = CType(resources.GetObject("MenuHelp.Image"), System.Drawing.Image)
        Me.MenuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuHelp.Text = "Справка"
        '
        'MenuUpdate
        '
        Me.MenuUpdate.Text = "Проверка обновлений"
        '
        'MenuSite
        '
        Me.MenuSite.Image = CType(resources.GetObject("MenuSite.Image"), System.Drawing.Image)
        Me.MenuSite.Text = "Сайт программы"
        '
        'MenuAbout
        '
        Me.MenuAbout.FitHeightToLayout = True
        Me.MenuAbout.Image = CType(resources.GetObject("MenuAbout.Image"), System.Drawing.Image)
        Me.MenuAbout.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.MenuAbout.Text = "О программе"
        '
        'btnPrevMonth
        '
        Me.btnPrevMonth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevMonth.FitHeightToLayout = False
        Me.btnPrevMonth.Image = CType(resources.GetObject("btnPrevMonth.Image"), System.Drawing.Image)
        Me.btnPrevMonth.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.btnPrevMonth.ShowShortcut = False
        Me.btnPrevMonth.ToolTipText = "Предыдущий месяц"
        '
        'lblCurrentPeriod
        '
        Me.lblCurrentPeriod.FitWidthToLayout = True
        Me.lblCurrentPeriod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblCurrentPeriod.Text = "Текущий период"
        Me.lblCurrentPeriod.Width = 300
        '
        'btnNextMonth
        '
        Me.btnNextMonth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNextMonth.FitHeightToLayout = False
        Me.btnNextMonth.Image = CType(resources.GetObject("btnNextMonth.Image"), System.Drawing.Image)
        Me.btnNextMonth.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.btnNextMonth.ShowShortcut = False
        Me.btnNextMonth.ToolTipText = "Следующий месяц"
        '
        'btnNow
        '
        Me.btnNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNow.Image = CType(resources.GetObject("btnNow.Image"), System.Drawing.Image)
        Me.btnNow.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.btnNow.ShowShortcut = False
        Me.btnNow.Text = "Сегодня"
        Me.btnNow.ToolTipText = "Показать сегодняшний день"
        '
        'Tool1
        '
        Me.Tool1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tool1.Image = CType(resources.GetObject("Tool1.Image"), System.Drawing.Image)
        Me.Tool1.ToolTipText = "Сменить текущего пользователя"
        '
        'Tool5
        '
        Me.Tool5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tool5.Image = CType(resources.GetObject("Tool5.Image"), System.Drawing.Image)
        Me.Tool5.ToolTipText = "Справка"
        '
        'Tool6
        '
        Me.Tool6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tool6.Image = CType(resources.GetObject("Tool6.Image"), System.Drawing.Image)
        Me.Tool6.ToolTipText = "Выход из программы"
        '
        'MenuImport2
        '
        Me.MenuImport2.Text = "Импорт базы данных предыдущей версии"
        '
        'tpnlMenus
        '
        Me.tpnlMenus.AutoScroll = True
        Me.tpnlMenus.AutoScrollMinSize = New System.Drawing.Size(0, 625)
        Me.tpnlMenus.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tpnlMenus.Controls.Add(Me.tfrUserInfo)
        Me.tpnlMenus.Controls.Add(Me.tfrStat)
        Me.tpnlMenus.Controls.Add(Me.tfrCalendar)
        Me.tpnlMenus.Controls.Add(Me.tfrPeriod)
        Me.tpnlMenus.Controls.Add(Me.tfrImages)
        Me.tpnlMenus.CornerStyle = VbPowerPack.TaskFrameCornerStyle.Square
        Me.tpnlMenus.Dock = System.Windows.Forms.DockStyle.Right
        Me.tpnlMenus.Location = New System.Drawing.Point(556, 33)
        Me.tpnlMenus.Name = "tpnlMenus"
        Me.tpnlMenus.Padding = 5
        Me.tpnlMenus.Size = New System.Drawing.Size(236, 510)
        Me.tpnlMenus.TabIndex = 1
        '
        'tfrUserInfo
        '
        Me.tfrUserInfo.AllowDrop = True
        Me.tfrUserInfo.BackColor = System.Drawing.Color.Azure
        Me.tfrUserInfo.CaptionBlend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.Window, System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.tfrUserInfo.CaptionHighlightColor = System.Drawing.SystemColors.ActiveCaption
        Me.tfrUserInfo.Controls.Add(Me.pnlnoUser)
        Me.tfrUserInfo.Controls.Add(Me.lblEditUser)
        Me.tfrUserInfo.Controls.Add(Me.lblUserWelcome)
        Me.tfrUserInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tfrUserInfo.ForeColor = System.Drawing.Color.SteelBlue
        Me.tfrUserInfo.Location = New System.Drawing.Point(5, 26)
        Me.tfrUserInfo.Name = "tfrUserInfo"
        Me.tfrUserInfo.Size = New System.Drawing.Size(209, 70)
        Me.tfrUserInfo.TabIndex = 3
        Me.tfrUserInfo.TabStop = True
        Me.tfrUserInfo.Text = "Пользователь"
        '
        'pnlnoUser
        '
        Me.pnlnoUser.BackColor = System.Drawing.Color.Transparent
        Me.pnlnoUser.Controls.Add(Me.Label2)
        Me.pnlnoUser.Location = New System.Drawing.Point(4, 4)
        Me.pnlnoUser.Name = "pnlnoUser"
        Me.pnlnoUser.Size = New System.Drawing.Size(200, 64)
        Me.pnlnoUser.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 64)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Вам необходимо ввести свое имя и пароль, чтобы получить доступ к своим данным. Дл" & _
            "я этого выберите пункт меню ""Изменить пользователя""."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEditUser
        '
        Me.lblEditUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEditUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblEditUser.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblEditUser.Image = CType(resources.GetObject("lblEditUser.Image"), System.Drawing.Image)
        Me.lblEditUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEditUser.Location = New System.Drawing.Point(16, 44)
        Me.lblEditUser.Name = "lblEditUser"
        Me.lblEditUser.Size = New System.Drawing.Size(172, 16)
        Me.lblEditUser.TabIndex = 12
        Me.lblEditUser.Text = "     Редактировать профиль"
        '
        'lblUserWelcome
        '
        Me.lblUserWelcome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblUserWelcome.ForeColor = System.Drawing.Color.Black
        Me.lblUserWelcome.Location = New System.Drawing.Point(12, 12)
        Me.lblUserWelcome.Name = "lblUserWelcome"
        Me.lblUserWelcome.Size = New System.Drawing.Size(192, 32)
        Me.lblUserWelcome.TabIndex = 7
        Me.lblUserWelcome.Text = "Пользователь не определен"
        '
        'tfrStat
        '
        Me.tfrStat.AllowDrop = True
        Me.tfrStat.BackColor = System.Drawing.Color.Azure
        Me.tfrStat.CaptionBlend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.Window, System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.tfrStat.CaptionHighlightColor = System.Drawing.SystemColors.ActiveCaption
        Me.tfrStat.Controls.Add(Me.lblMidZikl)
        Me.tfrStat.Controls.Add(Me.lblMinZikl)
        Me.tfrStat.Controls.Add(Me.lblMaxZikl)
        Me.tfrStat.Controls.Add(Me.lblDayZikl)
        Me.tfrStat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tfrStat.ForeColor = System.Drawing.Color.SteelBlue
        Me.tfrStat.Location = New System.Drawing.Point(5, 122)
        Me.tfrStat.Name = "tfrStat"
        Me.tfrStat.Size = New System.Drawing.Size(209, 70)
        Me.tfrStat.TabIndex = 8
        Me.tfrStat.Text = "Статистика"
        '
        'lblMidZikl
        '
        Me.lblMidZikl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMidZikl.ForeColor = System.Drawing.Color.Black
        Me.lblMidZikl.Location = New System.Drawing.Point(12, 52)
        Me.lblMidZikl.Name = "lblMidZikl"
        Me.lblMidZikl.Size = New System.Drawing.Size(184, 16)
        Me.lblMidZikl.TabIndex = 5
        '
        'lblMinZikl
        '
        Me.lblMinZikl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMinZikl.ForeColor = System.Drawing.Color.Black
        Me.lblMinZikl.Location = New System.Drawing.Point(12, 36)
        Me.lblMinZikl.Name = "lblMinZikl"
        Me.lblMinZikl.Size = New System.Drawing.Size(184, 16)
        Me.lblMinZikl.TabIndex = 4
        '
        'lblMaxZikl
        '
        Me.lblMaxZikl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMaxZikl.ForeColor = System.Drawing.Color.Black
        Me.lblMaxZikl.Location = New System.Drawing.Point(12, 20)
        Me.lblMaxZikl.Name = "lblMaxZikl"
        Me.lblMaxZikl.Size = New System.Drawing.Size(184, 16)
        Me.lblMaxZikl.TabIndex = 3
        '
        'lblDayZikl
        '
        Me.lblDayZikl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblDayZikl.ForeColor = System.Drawing.Color.Black
        Me.lblDayZikl.Location = New System.Drawing.Point(12, 4)
        Me.lblDayZikl.Name = "lblDayZikl"
        Me.lblDayZikl.Size = New System.Drawing.Size(184, 16)
        Me.lblDayZikl.TabIndex = 2
        Me.lblDayZikl.Text = "Пользователь не определен"
        '
        'tfrCalendar
        '
        Me.tfrCalendar.AllowDrop = True
        Me.tfrCalendar.BackColor = System.Drawing.Color.Azure
        Me.tfrCalendar.CaptionBlend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.Window, System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.tfrCalendar.CaptionHighlightColor = System.Drawing.SystemColors.ActiveCaption
        Me.tfrCalendar.Controls.Add(Me.cmbMonth)
        Me.tfrCalendar.Controls.Add(Me.lblFirstMonth)
        Me.tfrCalendar.Controls.Add(Me.lblCurrentYear)
        Me.tfrCalendar.Controls.Add(Me.nmudYears)
        Me.tfrCalendar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tfrCalendar.ForeColor = System.Drawing.Color.SteelBlue
        Me.tfrCalendar.Location = New System.Drawing.Point(5, 218)
        Me.tfrCalendar.Name = "tfrCalendar"
        Me.tfrCalendar.Size = New System.Drawing.Size(209, 45)
        Me.tfrCalendar.TabIndex = 4
        Me.tfrCalendar.TabStop = True
        Me.tfrCalendar.Text = "Период календаря"
        '
        'lblFirstMonth
        '
        Me.lblFirstMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblFirstMonth.ForeColor = System.Drawing.Color.Black
        Me.lblFirstMonth.Location = New System.Drawing.Point(4, 24)
        Me.lblFirstMonth.Name = "lblFirstMonth"
        Me.lblFirstMonth.Size = New System.Drawing.Size(108, 16)
        Me.lblFirstMonth.TabIndex = 2
        Me.lblFirstMonth.Text = "Начальный месяц - "
        '
        'lblCurrentYear
        '
        Me.lblCurrentYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblCurrentYear.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentYear.Location = New System.Drawing.Point(4, 4)
        Me.lblCurrentYear.Name = "lblCurrentYear"
        Me.lblCurrentYear.Size = New System.Drawing.Size(80, 16)
        Me.lblCurrentYear.TabIndex = 1
        Me.lblCurrentYear.Text = "Текущий год - "
        '
        'tfrPeriod
        '
        Me.tfrPeriod.AllowDrop = True
        Me.tfrPeriod.BackColor = System.Drawing.Color.Azure
        Me.tfrPeriod.CaptionBlend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.Window, System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.tfrPeriod.CaptionHighlightColor = System.Drawing.SystemColors.ActiveCaption
        Me.tfrPeriod.Controls.Add(Me.lblDays)
        Me.tfrPeriod.Controls.Add(Me.nmudZikl)
        Me.tfrPeriod.Controls.Add(Me.rdbtnPeriod)
        Me.tfrPeriod.Controls.Add(Me.rdbtnAuto)
        Me.tfrPeriod.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tfrPeriod.ForeColor = System.Drawing.Color.SteelBlue
        Me.tfrPeriod.Location = New System.Drawing.Point(5, 289)
        Me.tfrPeriod.Name = "tfrPeriod"
        Me.tfrPeriod.Size = New System.Drawing.Size(209, 40)
        Me.tfrPeriod.TabIndex = 5
        Me.tfrPeriod.TabStop = True
        Me.tfrPeriod.Text = "Период цикла"
        '
        'lblDays
        '
        Me.lblDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblDays.ForeColor = System.Drawing.Color.Black
        Me.lblDays.Location = New System.Drawing.Point(153, 23)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(36, 16)
        Me.lblDays.TabIndex = 3
        Me.lblDays.Text = "дней"
        '
        'tfrImages
        '
        Me.tfrImages.AllowDrop = True
        Me.tfrImages.BackColor = System.Drawing.Color.Azure
        Me.tfrImages.CaptionBlend = New VbPowerPack.BlendFill(VbPowerPack.BlendStyle.Horizontal, System.Drawing.SystemColors.Window, System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.tfrImages.CaptionHighlightColor = System.Drawing.SystemColors.ActiveCaption
        Me.tfrImages.Controls.Add(Me.GroupBox1)
        Me.tfrImages.Controls.Add(Me.ckbBloodDays)
        Me.tfrImages.Controls.Add(Me.grbxBloodDays)
        Me.tfrImages.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tfrImages.ForeColor = System.Drawing.Color.SteelBlue
        Me.tfrImages.Location = New System.Drawing.Point(5, 355)
        Me.tfrImages.Name = "tfrImages"
        Me.tfrImages.Size = New System.Drawing.Size(209, 265)
        Me.tfrImages.TabIndex = 6
        Me.tfrImages.TabStop = True
        Me.tfrImages.Text = "Условные обозначения"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckbComment)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 212)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 48)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Разное"
        '
        'grbxBloodDays
        '
        Me.grbxBloodDays.Controls.Add(Me.ckbOvulazia)
        Me.grbxBloodDays.Controls.Add(Me.ckbBoy)
        Me.grbxBloodDays.Controls.Add(Me.ckbGirl)
        Me.grbxBloodDays.Controls.Add(Me.ckbBadDays)
        Me.grbxBloodDays.Controls.Add(Me.ckbBaby)
        Me.grbxBloodDays.Controls.Add(Me.ckbFreeSex)
        Me.grbxBloodDays.Controls.Add(Me.ckbFirstDay)
        Me.grbxBloodDays.Controls.Add(Me.ckbNextDay)
        Me.grbxBloodDays.Controls.Add(Me.Label1)
        Me.grbxBloodDays.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grbxBloodDays.Location = New System.Drawing.Point(8, 0)
        Me.grbxBloodDays.Name = "grbxBloodDays"
        Me.grbxBloodDays.Size = New System.Drawing.Size(196, 208)
        Me.grbxBloodDays.TabIndex = 8
        Me.grbxBloodDays.TabStop = False
        '
        'ckbOvulazia
        '
        Me.ckbOvulazia.Checked = True
        Me.ckbOvulazia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbOvulazia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbOvulazia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbOvulazia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbOvulazia.Image = CType(resources.GetObject("ckbOvulazia.Image"), System.Drawing.Image)
        Me.ckbOvulazia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbOvulazia.Location = New System.Drawing.Point(8, 100)
        Me.ckbOvulazia.Name = "ckbOvulazia"
        Me.ckbOvulazia.Size = New System.Drawing.Size(94, 24)
        Me.ckbOvulazia.TabIndex = 4
        Me.ckbOvulazia.Tag = "Ovulazia"
        Me.ckbOvulazia.Text = "Овуляция "
        Me.ckbOvulazia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbBoy
        '
        Me.ckbBoy.Checked = True
        Me.ckbBoy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbBoy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbBoy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbBoy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbBoy.ImageIndex = 0
        Me.ckbBoy.ImageList = Me.imglIcons16x16
        Me.ckbBoy.Location = New System.Drawing.Point(8, 160)
        Me.ckbBoy.Name = "ckbBoy"
        Me.ckbBoy.Size = New System.Drawing.Size(138, 24)
        Me.ckbBoy.TabIndex = 6
        Me.ckbBoy.Tag = "Boy"
        Me.ckbBoy.Text = " Зачатие мальчика"
        Me.ckbBoy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbGirl
        '
        Me.ckbGirl.Checked = True
        Me.ckbGirl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbGirl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbGirl.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbGirl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbGirl.ImageIndex = 1
        Me.ckbGirl.ImageList = Me.imglIcons16x16
        Me.ckbGirl.Location = New System.Drawing.Point(8, 140)
        Me.ckbGirl.Name = "ckbGirl"
        Me.ckbGirl.Size = New System.Drawing.Size(130, 24)
        Me.ckbGirl.TabIndex = 5
        Me.ckbGirl.Tag = "Girl"
        Me.ckbGirl.Text = "Зачатие девочки"
        Me.ckbGirl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbBadDays
        '
        Me.ckbBadDays.Checked = True
        Me.ckbBadDays.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbBadDays.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbBadDays.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbBadDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbBadDays.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbBadDays.ImageIndex = 3
        Me.ckbBadDays.ImageList = Me.imglIcons16x16
        Me.ckbBadDays.Location = New System.Drawing.Point(8, 180)
        Me.ckbBadDays.Name = "ckbBadDays"
        Me.ckbBadDays.Size = New System.Drawing.Size(156, 24)
        Me.ckbBadDays.TabIndex = 7
        Me.ckbBadDays.Tag = "BadDays"
        Me.ckbBadDays.Text = "Плохое самочувствие"
        Me.ckbBadDays.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbBaby
        '
        Me.ckbBaby.Checked = True
        Me.ckbBaby.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbBaby.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbBaby.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbBaby.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbBaby.Image = CType(resources.GetObject("ckbBaby.Image"), System.Drawing.Image)
        Me.ckbBaby.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbBaby.Location = New System.Drawing.Point(8, 80)
        Me.ckbBaby.Name = "ckbBaby"
        Me.ckbBaby.Size = New System.Drawing.Size(108, 24)
        Me.ckbBaby.TabIndex = 3
        Me.ckbBaby.Tag = "Baby"
        Me.ckbBaby.Text = "Дни зачатия"
        Me.ckbBaby.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbFreeSex
        '
        Me.ckbFreeSex.Checked = True
        Me.ckbFreeSex.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbFreeSex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbFreeSex.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbFreeSex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbFreeSex.Image = CType(resources.GetObject("ckbFreeSex.Image"), System.Drawing.Image)
        Me.ckbFreeSex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbFreeSex.Location = New System.Drawing.Point(8, 60)
        Me.ckbFreeSex.Name = "ckbFreeSex"
        Me.ckbFreeSex.Size = New System.Drawing.Size(134, 24)
        Me.ckbFreeSex.TabIndex = 2
        Me.ckbFreeSex.Tag = "FreeSex"
        Me.ckbFreeSex.Text = "Безопасный секс "
        Me.ckbFreeSex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbFirstDay
        '
        Me.ckbFirstDay.Checked = True
        Me.ckbFirstDay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbFirstDay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbFirstDay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbFirstDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbFirstDay.Image = CType(resources.GetObject("ckbFirstDay.Image"), System.Drawing.Image)
        Me.ckbFirstDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbFirstDay.Location = New System.Drawing.Point(8, 20)
        Me.ckbFirstDay.Name = "ckbFirstDay"
        Me.ckbFirstDay.Size = New System.Drawing.Size(144, 24)
        Me.ckbFirstDay.TabIndex = 0
        Me.ckbFirstDay.Tag = "FirstDay"
        Me.ckbFirstDay.Text = "Первый день цикла"
        Me.ckbFirstDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbNextDay
        '
        Me.ckbNextDay.Checked = True
        Me.ckbNextDay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbNextDay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ckbNextDay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ckbNextDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ckbNextDay.Image = CType(resources.GetObject("ckbNextDay.Image"), System.Drawing.Image)
        Me.ckbNextDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ckbNextDay.Location = New System.Drawing.Point(8, 40)
        Me.ckbNextDay.Name = "ckbNextDay"
        Me.ckbNextDay.Size = New System.Drawing.Size(158, 24)
        Me.ckbNextDay.TabIndex = 1
        Me.ckbNextDay.Tag = "NextDay"
        Me.ckbNextDay.Text = "Прогнозируемый цикл"
        Me.ckbNextDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(22, 124)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 16)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "      Условно безопасные дни"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainMenuItem2
        '
        Me.MainMenuItem2.Text = "Программа"
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'imgComment
        '
        Me.imgComment.ImageSize = New System.Drawing.Size(38, 32)
        Me.imgComment.ImageStream = CType(resources.GetObject("imgComment.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgComment.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolTipController1
        '
        Me.ToolTipController1.ImageIndex = 0
        Me.ToolTipController1.ImageList = Me.ImageList1
        Me.ToolTipController1.RoundRadius = 1
        Me.ToolTipController1.ShowBeak = True
        Me.ToolTipController1.Style = New DevExpress.Utils.ViewStyle("ToolTip style", Nothing, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Near, DevExpress.Utils.VertAlignment.Top, Nothing, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.SteelBlue)
        Me.ToolTipController1.ToolTipLocation = CType(5, DevExpress.Utils.ToolTipLocation)
        Me.ToolTipController1.UseWindowStyle = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(56, 54)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Импорт - Экспорт данных"
        '
        'CheckMenuItem1
        '
        Me.CheckMenuItem1.Checked = True
        Me.CheckMenuItem1.Text = "CheckMenuItem1"
        '
        'frmCalendar
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(792, 543)
        Me.Controls.Add(Me.tpnlMenus)
        Me.Controls.Add(Me.SmMenu)
        Me.Controls.Add(Me.lblStatusDay)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 570)
        Me.Name = "frmCalendar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Женский Календарь v 1.0"
        CType(Me.nmudYears, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmudZikl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpnlMenus.ResumeLayout(False)
        Me.tfrUserInfo.ResumeLayout(False)
        Me.pnlnoUser.ResumeLayout(False)
        Me.tfrStat.ResumeLayout(False)
        Me.tfrCalendar.ResumeLayout(False)
        Me.tfrPeriod.ResumeLayout(False)
        Me.tfrImages.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grbxBloodDays.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
