Partial Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    '注意: 以下為 Windows 表單設計工具所需的程序
    '可以使用 Windows 窗體設計工具進行修改。
    '請不要使用 code editor 進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.cmdUpdateProg = New System.Windows.Forms.Button()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblProgID = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.tabLeft = New C1.Win.C1Command.C1DockingTab()
        Me.pagSetSend = New C1.Win.C1Command.C1DockingTabPage()
        Me.chkSendToAVM = New System.Windows.Forms.CheckBox()
        Me.cmdSendImg = New System.Windows.Forms.Button()
        Me.cmdHttpImgDir = New System.Windows.Forms.Button()
        Me.cmdGenJSON = New System.Windows.Forms.Button()
        Me.txtHttpImgDir = New System.Windows.Forms.TextBox()
        Me.cmdSendFTP = New System.Windows.Forms.Button()
        Me.cmdFTPUpDir = New System.Windows.Forms.Button()
        Me.txtFTPUpDir = New System.Windows.Forms.TextBox()
        Me.cmdFTPLoginPWD = New System.Windows.Forms.Button()
        Me.txtFTPLoginPWD = New System.Windows.Forms.TextBox()
        Me.cmdFTPLoginID = New System.Windows.Forms.Button()
        Me.txtFTPLoginID = New System.Windows.Forms.TextBox()
        Me.cmdFTPHost = New System.Windows.Forms.Button()
        Me.txtFTPHost = New System.Windows.Forms.TextBox()
        Me.pag1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.pnlTypeExt = New System.Windows.Forms.Panel()
        Me.cmdOK3 = New System.Windows.Forms.Button()
        Me.lblTypeName = New System.Windows.Forms.Label()
        Me.txtTypeNameENG = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTypeNameJP = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmdOK2 = New System.Windows.Forms.Button()
        Me.txtItemDscpJP = New System.Windows.Forms.TextBox()
        Me.txtItemDscpENG = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtItemNameJP = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtItemNameENG = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pagItemData = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtItemNo = New System.Windows.Forms.TextBox()
        Me.lblItemNo = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtTypeNo = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkOpenCode = New System.Windows.Forms.CheckBox()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCtrlFlag = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAvailTime = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAvailQty = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtKPType = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPrice3 = New System.Windows.Forms.TextBox()
        Me.lblPrice3 = New System.Windows.Forms.Label()
        Me.txtPrice2 = New System.Windows.Forms.TextBox()
        Me.lblPrice2 = New System.Windows.Forms.Label()
        Me.txtPrice1 = New System.Windows.Forms.TextBox()
        Me.lblPrice1 = New System.Windows.Forms.Label()
        Me.txtItemType = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtItemCode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pagItemImage = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtDispName = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmdImg2Upload = New System.Windows.Forms.Button()
        Me.cmdUpdItemEXT = New System.Windows.Forms.Button()
        Me.chkNoMPO = New System.Windows.Forms.CheckBox()
        Me.txtItemDscp = New System.Windows.Forms.TextBox()
        Me.lblItemDscp = New System.Windows.Forms.Label()
        Me.cmdUpdItemCode = New System.Windows.Forms.Button()
        Me.lblItemName2 = New System.Windows.Forms.Label()
        Me.txtItemCodeMPO = New System.Windows.Forms.TextBox()
        Me.lblItemCode2 = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.cmdSelectImage = New System.Windows.Forms.Button()
        Me.cmdGenMenuJSON = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.plMenu = New System.Windows.Forms.Panel()
        Me.plMenuNote = New System.Windows.Forms.Panel()
        Me.plMenuItem = New System.Windows.Forms.Panel()
        Me.plFunc = New System.Windows.Forms.Panel()
        Me.btnItemNote = New System.Windows.Forms.Button()
        Me.btnPrevPage = New System.Windows.Forms.Button()
        Me.btnNextPage = New System.Windows.Forms.Button()
        Me.btnQuickCheck = New System.Windows.Forms.Button()
        Me.plMenuType = New System.Windows.Forms.Panel()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.tabLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLeft.SuspendLayout()
        Me.pagSetSend.SuspendLayout()
        Me.pag1.SuspendLayout()
        Me.pnlTypeExt.SuspendLayout()
        Me.pagItemData.SuspendLayout()
        Me.pagItemImage.SuspendLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.plMenu.SuspendLayout()
        Me.plFunc.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.cmdUpdateProg)
        Me.pnlTop.Controls.Add(Me.lblDate)
        Me.pnlTop.Controls.Add(Me.lblProgID)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1016, 40)
        Me.pnlTop.TabIndex = 3
        '
        'cmdUpdateProg
        '
        Me.cmdUpdateProg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdUpdateProg.Location = New System.Drawing.Point(3, 2)
        Me.cmdUpdateProg.Name = "cmdUpdateProg"
        Me.cmdUpdateProg.Size = New System.Drawing.Size(103, 35)
        Me.cmdUpdateProg.TabIndex = 37
        Me.cmdUpdateProg.Text = "更新版本"
        Me.cmdUpdateProg.UseVisualStyleBackColor = False
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDate.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(864, 9)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(146, 26)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "2014-09-11"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgID
        '
        Me.lblProgID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblProgID.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgID.Location = New System.Drawing.Point(112, 9)
        Me.lblProgID.Name = "lblProgID"
        Me.lblProgID.Size = New System.Drawing.Size(130, 26)
        Me.lblProgID.TabIndex = 1
        Me.lblProgID.Text = "APItemImg"
        Me.lblProgID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(380, 1)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(300, 35)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Menu圖片設定作業"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.lblMsg)
        Me.pnlBottom.Controls.Add(Me.lblMode)
        Me.pnlBottom.Controls.Add(Me.cmdExit)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 683)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1016, 41)
        Me.pnlBottom.TabIndex = 4
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(179, 3)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(697, 35)
        Me.lblMsg.TabIndex = 12
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMode.Location = New System.Drawing.Point(11, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(146, 26)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "lblMode"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(906, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(94, 31)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "結束"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'tabLeft
        '
        Me.tabLeft.BackColor = System.Drawing.SystemColors.Control
        Me.tabLeft.Controls.Add(Me.pagSetSend)
        Me.tabLeft.Controls.Add(Me.pag1)
        Me.tabLeft.Controls.Add(Me.pagItemData)
        Me.tabLeft.Controls.Add(Me.pagItemImage)
        Me.tabLeft.Font = New System.Drawing.Font("新細明體", 11.82536!)
        Me.tabLeft.Location = New System.Drawing.Point(0, 46)
        Me.tabLeft.Name = "tabLeft"
        Me.tabLeft.SelectedIndex = 4
        Me.tabLeft.SelectedTabBold = True
        Me.tabLeft.Size = New System.Drawing.Size(434, 636)
        Me.tabLeft.TabAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tabLeft.TabIndex = 6
        Me.tabLeft.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tabLeft.VisualStyleBase = CType(11, C1.Win.C1Command.VisualStyle)
        '
        'pagSetSend
        '
        Me.pagSetSend.CaptionText = "類別資料"
        Me.pagSetSend.Controls.Add(Me.chkSendToAVM)
        Me.pagSetSend.Controls.Add(Me.cmdSendImg)
        Me.pagSetSend.Controls.Add(Me.cmdHttpImgDir)
        Me.pagSetSend.Controls.Add(Me.cmdGenJSON)
        Me.pagSetSend.Controls.Add(Me.txtHttpImgDir)
        Me.pagSetSend.Controls.Add(Me.cmdSendFTP)
        Me.pagSetSend.Controls.Add(Me.cmdFTPUpDir)
        Me.pagSetSend.Controls.Add(Me.txtFTPUpDir)
        Me.pagSetSend.Controls.Add(Me.cmdFTPLoginPWD)
        Me.pagSetSend.Controls.Add(Me.txtFTPLoginPWD)
        Me.pagSetSend.Controls.Add(Me.cmdFTPLoginID)
        Me.pagSetSend.Controls.Add(Me.txtFTPLoginID)
        Me.pagSetSend.Controls.Add(Me.cmdFTPHost)
        Me.pagSetSend.Controls.Add(Me.txtFTPHost)
        Me.pagSetSend.Location = New System.Drawing.Point(1, 31)
        Me.pagSetSend.Name = "pagSetSend"
        Me.pagSetSend.Size = New System.Drawing.Size(432, 604)
        Me.pagSetSend.TabBackColor = System.Drawing.SystemColors.ControlDark
        Me.pagSetSend.TabIndex = 2
        Me.pagSetSend.Text = "設定/傳送"
        '
        'chkSendToAVM
        '
        Me.chkSendToAVM.AutoSize = True
        Me.chkSendToAVM.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.chkSendToAVM.Location = New System.Drawing.Point(55, 256)
        Me.chkSendToAVM.Name = "chkSendToAVM"
        Me.chkSendToAVM.Size = New System.Drawing.Size(167, 20)
        Me.chkSendToAVM.TabIndex = 39
        Me.chkSendToAVM.Text = "傳送到AVM點餐機"
        Me.chkSendToAVM.UseVisualStyleBackColor = True
        Me.chkSendToAVM.Visible = False
        '
        'cmdSendImg
        '
        Me.cmdSendImg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSendImg.Location = New System.Drawing.Point(244, 247)
        Me.cmdSendImg.Name = "cmdSendImg"
        Me.cmdSendImg.Size = New System.Drawing.Size(157, 37)
        Me.cmdSendImg.TabIndex = 38
        Me.cmdSendImg.Text = "FTP傳送圖檔"
        Me.cmdSendImg.UseVisualStyleBackColor = False
        '
        'cmdHttpImgDir
        '
        Me.cmdHttpImgDir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHttpImgDir.Location = New System.Drawing.Point(11, 305)
        Me.cmdHttpImgDir.Name = "cmdHttpImgDir"
        Me.cmdHttpImgDir.Size = New System.Drawing.Size(130, 37)
        Me.cmdHttpImgDir.TabIndex = 36
        Me.cmdHttpImgDir.Text = "網頁圖檔Path"
        Me.cmdHttpImgDir.UseVisualStyleBackColor = False
        '
        'cmdGenJSON
        '
        Me.cmdGenJSON.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdGenJSON.Font = New System.Drawing.Font("新細明體", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdGenJSON.Location = New System.Drawing.Point(11, 359)
        Me.cmdGenJSON.Name = "cmdGenJSON"
        Me.cmdGenJSON.Size = New System.Drawing.Size(156, 40)
        Me.cmdGenJSON.TabIndex = 76
        Me.cmdGenJSON.Text = "轉出AVM菜單"
        Me.cmdGenJSON.UseVisualStyleBackColor = False
        Me.cmdGenJSON.Visible = False
        '
        'txtHttpImgDir
        '
        Me.txtHttpImgDir.BackColor = System.Drawing.Color.White
        Me.txtHttpImgDir.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtHttpImgDir.Location = New System.Drawing.Point(150, 312)
        Me.txtHttpImgDir.Name = "txtHttpImgDir"
        Me.txtHttpImgDir.ReadOnly = True
        Me.txtHttpImgDir.Size = New System.Drawing.Size(251, 30)
        Me.txtHttpImgDir.TabIndex = 35
        '
        'cmdSendFTP
        '
        Me.cmdSendFTP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSendFTP.Location = New System.Drawing.Point(245, 359)
        Me.cmdSendFTP.Name = "cmdSendFTP"
        Me.cmdSendFTP.Size = New System.Drawing.Size(156, 37)
        Me.cmdSendFTP.TabIndex = 33
        Me.cmdSendFTP.Text = "上傳MPO菜單/圖檔"
        Me.cmdSendFTP.UseVisualStyleBackColor = False
        '
        'cmdFTPUpDir
        '
        Me.cmdFTPUpDir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFTPUpDir.Location = New System.Drawing.Point(14, 195)
        Me.cmdFTPUpDir.Name = "cmdFTPUpDir"
        Me.cmdFTPUpDir.Size = New System.Drawing.Size(130, 37)
        Me.cmdFTPUpDir.TabIndex = 32
        Me.cmdFTPUpDir.Text = "FTP上傳資料夾"
        Me.cmdFTPUpDir.UseVisualStyleBackColor = False
        '
        'txtFTPUpDir
        '
        Me.txtFTPUpDir.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtFTPUpDir.Location = New System.Drawing.Point(150, 200)
        Me.txtFTPUpDir.Name = "txtFTPUpDir"
        Me.txtFTPUpDir.Size = New System.Drawing.Size(252, 30)
        Me.txtFTPUpDir.TabIndex = 31
        '
        'cmdFTPLoginPWD
        '
        Me.cmdFTPLoginPWD.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFTPLoginPWD.Location = New System.Drawing.Point(15, 141)
        Me.cmdFTPLoginPWD.Name = "cmdFTPLoginPWD"
        Me.cmdFTPLoginPWD.Size = New System.Drawing.Size(130, 37)
        Me.cmdFTPLoginPWD.TabIndex = 30
        Me.cmdFTPLoginPWD.Text = "FTP登入密碼"
        Me.cmdFTPLoginPWD.UseVisualStyleBackColor = False
        '
        'txtFTPLoginPWD
        '
        Me.txtFTPLoginPWD.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtFTPLoginPWD.Location = New System.Drawing.Point(151, 146)
        Me.txtFTPLoginPWD.Name = "txtFTPLoginPWD"
        Me.txtFTPLoginPWD.Size = New System.Drawing.Size(171, 30)
        Me.txtFTPLoginPWD.TabIndex = 29
        '
        'cmdFTPLoginID
        '
        Me.cmdFTPLoginID.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFTPLoginID.Location = New System.Drawing.Point(15, 89)
        Me.cmdFTPLoginID.Name = "cmdFTPLoginID"
        Me.cmdFTPLoginID.Size = New System.Drawing.Size(130, 37)
        Me.cmdFTPLoginID.TabIndex = 28
        Me.cmdFTPLoginID.Text = "FTP登入帳號"
        Me.cmdFTPLoginID.UseVisualStyleBackColor = False
        '
        'txtFTPLoginID
        '
        Me.txtFTPLoginID.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtFTPLoginID.Location = New System.Drawing.Point(151, 94)
        Me.txtFTPLoginID.Name = "txtFTPLoginID"
        Me.txtFTPLoginID.Size = New System.Drawing.Size(171, 30)
        Me.txtFTPLoginID.TabIndex = 27
        '
        'cmdFTPHost
        '
        Me.cmdFTPHost.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFTPHost.Location = New System.Drawing.Point(15, 32)
        Me.cmdFTPHost.Name = "cmdFTPHost"
        Me.cmdFTPHost.Size = New System.Drawing.Size(130, 37)
        Me.cmdFTPHost.TabIndex = 26
        Me.cmdFTPHost.Text = "設定FTP主機"
        Me.cmdFTPHost.UseVisualStyleBackColor = False
        '
        'txtFTPHost
        '
        Me.txtFTPHost.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txtFTPHost.Location = New System.Drawing.Point(151, 37)
        Me.txtFTPHost.Name = "txtFTPHost"
        Me.txtFTPHost.Size = New System.Drawing.Size(171, 30)
        Me.txtFTPHost.TabIndex = 25
        '
        'pag1
        '
        Me.pag1.CaptionText = "pag1"
        Me.pag1.Controls.Add(Me.pnlTypeExt)
        Me.pag1.Controls.Add(Me.cmdOK2)
        Me.pag1.Controls.Add(Me.txtItemDscpJP)
        Me.pag1.Controls.Add(Me.txtItemDscpENG)
        Me.pag1.Controls.Add(Me.Label5)
        Me.pag1.Controls.Add(Me.Label13)
        Me.pag1.Controls.Add(Me.txtItemNameJP)
        Me.pag1.Controls.Add(Me.Label4)
        Me.pag1.Controls.Add(Me.txtItemNameENG)
        Me.pag1.Controls.Add(Me.Label3)
        Me.pag1.Location = New System.Drawing.Point(1, 31)
        Me.pag1.Name = "pag1"
        Me.pag1.Size = New System.Drawing.Size(432, 604)
        Me.pag1.TabBackColor = System.Drawing.SystemColors.ControlDark
        Me.pag1.TabIndex = 3
        Me.pag1.Text = "英日文資料"
        '
        'pnlTypeExt
        '
        Me.pnlTypeExt.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTypeExt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTypeExt.Controls.Add(Me.cmdOK3)
        Me.pnlTypeExt.Controls.Add(Me.lblTypeName)
        Me.pnlTypeExt.Controls.Add(Me.txtTypeNameENG)
        Me.pnlTypeExt.Controls.Add(Me.Label15)
        Me.pnlTypeExt.Controls.Add(Me.txtTypeNameJP)
        Me.pnlTypeExt.Controls.Add(Me.Label14)
        Me.pnlTypeExt.Location = New System.Drawing.Point(25, 410)
        Me.pnlTypeExt.Name = "pnlTypeExt"
        Me.pnlTypeExt.Size = New System.Drawing.Size(387, 173)
        Me.pnlTypeExt.TabIndex = 94
        '
        'cmdOK3
        '
        Me.cmdOK3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK3.Location = New System.Drawing.Point(248, 121)
        Me.cmdOK3.Name = "cmdOK3"
        Me.cmdOK3.Size = New System.Drawing.Size(100, 40)
        Me.cmdOK3.TabIndex = 94
        Me.cmdOK3.Text = "寫入"
        Me.cmdOK3.UseVisualStyleBackColor = False
        '
        'lblTypeName
        '
        Me.lblTypeName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTypeName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTypeName.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lblTypeName.ForeColor = System.Drawing.Color.Blue
        Me.lblTypeName.Location = New System.Drawing.Point(107, 0)
        Me.lblTypeName.Name = "lblTypeName"
        Me.lblTypeName.Size = New System.Drawing.Size(207, 37)
        Me.lblTypeName.TabIndex = 92
        Me.lblTypeName.Text = "類別名稱"
        Me.lblTypeName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTypeNameENG
        '
        Me.txtTypeNameENG.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtTypeNameENG.Location = New System.Drawing.Point(107, 57)
        Me.txtTypeNameENG.Name = "txtTypeNameENG"
        Me.txtTypeNameENG.Size = New System.Drawing.Size(241, 26)
        Me.txtTypeNameENG.TabIndex = 91
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label15.Location = New System.Drawing.Point(22, 57)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 21)
        Me.Label15.TabIndex = 90
        Me.Label15.Text = "英文:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTypeNameJP
        '
        Me.txtTypeNameJP.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtTypeNameJP.Location = New System.Drawing.Point(107, 89)
        Me.txtTypeNameJP.Name = "txtTypeNameJP"
        Me.txtTypeNameJP.Size = New System.Drawing.Size(241, 26)
        Me.txtTypeNameJP.TabIndex = 89
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label14.Location = New System.Drawing.Point(22, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 21)
        Me.Label14.TabIndex = 88
        Me.Label14.Text = "日文:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK2
        '
        Me.cmdOK2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOK2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdOK2.Location = New System.Drawing.Point(295, 341)
        Me.cmdOK2.Name = "cmdOK2"
        Me.cmdOK2.Size = New System.Drawing.Size(100, 40)
        Me.cmdOK2.TabIndex = 93
        Me.cmdOK2.Text = "確認"
        Me.cmdOK2.UseVisualStyleBackColor = False
        '
        'txtItemDscpJP
        '
        Me.txtItemDscpJP.Location = New System.Drawing.Point(102, 244)
        Me.txtItemDscpJP.Multiline = True
        Me.txtItemDscpJP.Name = "txtItemDscpJP"
        Me.txtItemDscpJP.Size = New System.Drawing.Size(293, 76)
        Me.txtItemDscpJP.TabIndex = 88
        '
        'txtItemDscpENG
        '
        Me.txtItemDscpENG.Location = New System.Drawing.Point(102, 95)
        Me.txtItemDscpENG.Multiline = True
        Me.txtItemDscpENG.Name = "txtItemDscpENG"
        Me.txtItemDscpENG.Size = New System.Drawing.Size(293, 76)
        Me.txtItemDscpENG.TabIndex = 86
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label5.Location = New System.Drawing.Point(17, 247)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 21)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "日文簡介"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label13.Location = New System.Drawing.Point(17, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 21)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "英文簡介"
        '
        'txtItemNameJP
        '
        Me.txtItemNameJP.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemNameJP.Location = New System.Drawing.Point(102, 198)
        Me.txtItemNameJP.Name = "txtItemNameJP"
        Me.txtItemNameJP.Size = New System.Drawing.Size(241, 26)
        Me.txtItemNameJP.TabIndex = 87
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label4.Location = New System.Drawing.Point(17, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 21)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "日文品名"
        '
        'txtItemNameENG
        '
        Me.txtItemNameENG.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemNameENG.Location = New System.Drawing.Point(102, 55)
        Me.txtItemNameENG.Name = "txtItemNameENG"
        Me.txtItemNameENG.Size = New System.Drawing.Size(241, 26)
        Me.txtItemNameENG.TabIndex = 85
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label3.Location = New System.Drawing.Point(17, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 21)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "英文品名"
        '
        'pagItemData
        '
        Me.pagItemData.Controls.Add(Me.txtItemNo)
        Me.pagItemData.Controls.Add(Me.lblItemNo)
        Me.pagItemData.Controls.Add(Me.cmdSave)
        Me.pagItemData.Controls.Add(Me.txtTypeNo)
        Me.pagItemData.Controls.Add(Me.Label12)
        Me.pagItemData.Controls.Add(Me.Button16)
        Me.pagItemData.Controls.Add(Me.Button15)
        Me.pagItemData.Controls.Add(Me.Button14)
        Me.pagItemData.Controls.Add(Me.Button13)
        Me.pagItemData.Controls.Add(Me.Button12)
        Me.pagItemData.Controls.Add(Me.Button11)
        Me.pagItemData.Controls.Add(Me.Button10)
        Me.pagItemData.Controls.Add(Me.Button9)
        Me.pagItemData.Controls.Add(Me.Button8)
        Me.pagItemData.Controls.Add(Me.Button7)
        Me.pagItemData.Controls.Add(Me.Button6)
        Me.pagItemData.Controls.Add(Me.Button5)
        Me.pagItemData.Controls.Add(Me.Button4)
        Me.pagItemData.Controls.Add(Me.Button3)
        Me.pagItemData.Controls.Add(Me.Button2)
        Me.pagItemData.Controls.Add(Me.Button1)
        Me.pagItemData.Controls.Add(Me.chkOpenCode)
        Me.pagItemData.Controls.Add(Me.txtItemName)
        Me.pagItemData.Controls.Add(Me.Label11)
        Me.pagItemData.Controls.Add(Me.txtRemark)
        Me.pagItemData.Controls.Add(Me.Label10)
        Me.pagItemData.Controls.Add(Me.txtCtrlFlag)
        Me.pagItemData.Controls.Add(Me.Label9)
        Me.pagItemData.Controls.Add(Me.txtAvailTime)
        Me.pagItemData.Controls.Add(Me.Label8)
        Me.pagItemData.Controls.Add(Me.txtAvailQty)
        Me.pagItemData.Controls.Add(Me.Label7)
        Me.pagItemData.Controls.Add(Me.txtKPType)
        Me.pagItemData.Controls.Add(Me.Label6)
        Me.pagItemData.Controls.Add(Me.txtPrice3)
        Me.pagItemData.Controls.Add(Me.lblPrice3)
        Me.pagItemData.Controls.Add(Me.txtPrice2)
        Me.pagItemData.Controls.Add(Me.lblPrice2)
        Me.pagItemData.Controls.Add(Me.txtPrice1)
        Me.pagItemData.Controls.Add(Me.lblPrice1)
        Me.pagItemData.Controls.Add(Me.txtItemType)
        Me.pagItemData.Controls.Add(Me.Label2)
        Me.pagItemData.Controls.Add(Me.txtItemCode)
        Me.pagItemData.Controls.Add(Me.Label1)
        Me.pagItemData.Location = New System.Drawing.Point(1, 31)
        Me.pagItemData.Name = "pagItemData"
        Me.pagItemData.Size = New System.Drawing.Size(432, 604)
        Me.pagItemData.TabBackColor = System.Drawing.SystemColors.ControlDark
        Me.pagItemData.TabIndex = 0
        Me.pagItemData.Text = "菜式資料"
        '
        'txtItemNo
        '
        Me.txtItemNo.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemNo.Location = New System.Drawing.Point(269, 12)
        Me.txtItemNo.Name = "txtItemNo"
        Me.txtItemNo.Size = New System.Drawing.Size(69, 26)
        Me.txtItemNo.TabIndex = 48
        '
        'lblItemNo
        '
        Me.lblItemNo.AutoSize = True
        Me.lblItemNo.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblItemNo.Location = New System.Drawing.Point(207, 17)
        Me.lblItemNo.Name = "lblItemNo"
        Me.lblItemNo.Size = New System.Drawing.Size(56, 16)
        Me.lblItemNo.TabIndex = 47
        Me.lblItemNo.Text = "項次號"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSave.Location = New System.Drawing.Point(326, 543)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(103, 44)
        Me.cmdSave.TabIndex = 46
        Me.cmdSave.Text = "儲存"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'txtTypeNo
        '
        Me.txtTypeNo.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtTypeNo.Location = New System.Drawing.Point(96, 12)
        Me.txtTypeNo.Name = "txtTypeNo"
        Me.txtTypeNo.Size = New System.Drawing.Size(69, 26)
        Me.txtTypeNo.TabIndex = 45
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label12.Location = New System.Drawing.Point(18, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "類別編號"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(238, 380)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(82, 32)
        Me.Button16.TabIndex = 43
        Me.Button16.Text = "清除部門"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.AutoEllipsis = True
        Me.Button15.Location = New System.Drawing.Point(216, 494)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(103, 44)
        Me.Button15.TabIndex = 42
        Me.Button15.Text = "不計服務費(NS)"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(121, 494)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(89, 44)
        Me.Button14.TabIndex = 41
        Me.Button14.Text = "海產多吃項目"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(12, 494)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(103, 44)
        Me.Button13.TabIndex = 40
        Me.Button13.Text = "口味項目(A1)"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(232, 418)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(103, 32)
        Me.Button12.TabIndex = 39
        Me.Button12.Text = "附餐(SX)"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(232, 456)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(103, 32)
        Me.Button11.TabIndex = 38
        Me.Button11.Text = "附餐(S2)"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(122, 456)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(103, 32)
        Me.Button10.TabIndex = 37
        Me.Button10.Text = "套餐(SN)"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(12, 456)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(103, 32)
        Me.Button9.TabIndex = 36
        Me.Button9.Text = "套餐(S1)"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(124, 418)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(103, 32)
        Me.Button8.TabIndex = 35
        Me.Button8.Text = "預收代收"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 418)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(103, 32)
        Me.Button7.TabIndex = 34
        Me.Button7.Text = "折價項"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(150, 380)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(82, 32)
        Me.Button6.TabIndex = 33
        Me.Button6.Text = "其它部門"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(81, 380)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(63, 32)
        Me.Button5.TabIndex = 32
        Me.Button5.Text = "B部門"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 380)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(63, 32)
        Me.Button4.TabIndex = 31
        Me.Button4.Text = "K部門"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(326, 380)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 32)
        Me.Button3.TabIndex = 30
        Me.Button3.Text = "暫停銷售"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(269, 342)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 32)
        Me.Button2.TabIndex = 29
        Me.Button2.Text = "隱藏"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(173, 342)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 32)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "顏色"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkOpenCode
        '
        Me.chkOpenCode.AutoSize = True
        Me.chkOpenCode.Location = New System.Drawing.Point(210, 199)
        Me.chkOpenCode.Name = "chkOpenCode"
        Me.chkOpenCode.Size = New System.Drawing.Size(59, 20)
        Me.chkOpenCode.TabIndex = 27
        Me.chkOpenCode.Text = "時價"
        Me.chkOpenCode.UseVisualStyleBackColor = True
        '
        'txtItemName
        '
        Me.txtItemName.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemName.Location = New System.Drawing.Point(96, 49)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.Size = New System.Drawing.Size(228, 26)
        Me.txtItemName.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label11.Location = New System.Drawing.Point(50, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "名稱"
        '
        'txtRemark
        '
        Me.txtRemark.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtRemark.Location = New System.Drawing.Point(96, 308)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(228, 26)
        Me.txtRemark.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label10.Location = New System.Drawing.Point(50, 313)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "備註"
        '
        'txtCtrlFlag
        '
        Me.txtCtrlFlag.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtCtrlFlag.Location = New System.Drawing.Point(269, 160)
        Me.txtCtrlFlag.Name = "txtCtrlFlag"
        Me.txtCtrlFlag.Size = New System.Drawing.Size(69, 26)
        Me.txtCtrlFlag.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label9.Location = New System.Drawing.Point(207, 165)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "控制碼"
        '
        'txtAvailTime
        '
        Me.txtAvailTime.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtAvailTime.Location = New System.Drawing.Point(96, 271)
        Me.txtAvailTime.Name = "txtAvailTime"
        Me.txtAvailTime.Size = New System.Drawing.Size(69, 26)
        Me.txtAvailTime.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label8.Location = New System.Drawing.Point(18, 276)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "可售時間"
        '
        'txtAvailQty
        '
        Me.txtAvailQty.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtAvailQty.Location = New System.Drawing.Point(269, 271)
        Me.txtAvailQty.Name = "txtAvailQty"
        Me.txtAvailQty.Size = New System.Drawing.Size(69, 26)
        Me.txtAvailQty.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label7.Location = New System.Drawing.Point(191, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "可售數量"
        '
        'txtKPType
        '
        Me.txtKPType.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtKPType.Location = New System.Drawing.Point(269, 123)
        Me.txtKPType.Name = "txtKPType"
        Me.txtKPType.Size = New System.Drawing.Size(69, 26)
        Me.txtKPType.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label6.Location = New System.Drawing.Point(207, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "送廚別"
        '
        'txtPrice3
        '
        Me.txtPrice3.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtPrice3.Location = New System.Drawing.Point(96, 234)
        Me.txtPrice3.Name = "txtPrice3"
        Me.txtPrice3.Size = New System.Drawing.Size(69, 26)
        Me.txtPrice3.TabIndex = 14
        '
        'lblPrice3
        '
        Me.lblPrice3.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblPrice3.Location = New System.Drawing.Point(20, 239)
        Me.lblPrice3.Name = "lblPrice3"
        Me.lblPrice3.Size = New System.Drawing.Size(70, 16)
        Me.lblPrice3.TabIndex = 13
        Me.lblPrice3.Text = "單價3"
        Me.lblPrice3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrice2
        '
        Me.txtPrice2.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtPrice2.Location = New System.Drawing.Point(96, 197)
        Me.txtPrice2.Name = "txtPrice2"
        Me.txtPrice2.Size = New System.Drawing.Size(69, 26)
        Me.txtPrice2.TabIndex = 12
        '
        'lblPrice2
        '
        Me.lblPrice2.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblPrice2.Location = New System.Drawing.Point(20, 202)
        Me.lblPrice2.Name = "lblPrice2"
        Me.lblPrice2.Size = New System.Drawing.Size(70, 16)
        Me.lblPrice2.TabIndex = 11
        Me.lblPrice2.Text = "單價2"
        Me.lblPrice2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrice1
        '
        Me.txtPrice1.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtPrice1.Location = New System.Drawing.Point(96, 160)
        Me.txtPrice1.Name = "txtPrice1"
        Me.txtPrice1.Size = New System.Drawing.Size(69, 26)
        Me.txtPrice1.TabIndex = 10
        '
        'lblPrice1
        '
        Me.lblPrice1.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblPrice1.Location = New System.Drawing.Point(20, 165)
        Me.lblPrice1.Name = "lblPrice1"
        Me.lblPrice1.Size = New System.Drawing.Size(70, 16)
        Me.lblPrice1.TabIndex = 9
        Me.lblPrice1.Text = "單價1"
        Me.lblPrice1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtItemType
        '
        Me.txtItemType.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemType.Location = New System.Drawing.Point(96, 123)
        Me.txtItemType.Name = "txtItemType"
        Me.txtItemType.Size = New System.Drawing.Size(69, 26)
        Me.txtItemType.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label2.Location = New System.Drawing.Point(50, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "類別"
        '
        'txtItemCode
        '
        Me.txtItemCode.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemCode.Location = New System.Drawing.Point(96, 86)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(173, 26)
        Me.txtItemCode.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label1.Location = New System.Drawing.Point(18, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "菜式代碼"
        '
        'pagItemImage
        '
        Me.pagItemImage.Controls.Add(Me.txtDispName)
        Me.pagItemImage.Controls.Add(Me.Label16)
        Me.pagItemImage.Controls.Add(Me.cmdImg2Upload)
        Me.pagItemImage.Controls.Add(Me.cmdUpdItemEXT)
        Me.pagItemImage.Controls.Add(Me.chkNoMPO)
        Me.pagItemImage.Controls.Add(Me.txtItemDscp)
        Me.pagItemImage.Controls.Add(Me.lblItemDscp)
        Me.pagItemImage.Controls.Add(Me.cmdUpdItemCode)
        Me.pagItemImage.Controls.Add(Me.lblItemName2)
        Me.pagItemImage.Controls.Add(Me.txtItemCodeMPO)
        Me.pagItemImage.Controls.Add(Me.lblItemCode2)
        Me.pagItemImage.Controls.Add(Me.picImage)
        Me.pagItemImage.Controls.Add(Me.cmdSelectImage)
        Me.pagItemImage.Location = New System.Drawing.Point(1, 31)
        Me.pagItemImage.Name = "pagItemImage"
        Me.pagItemImage.Size = New System.Drawing.Size(432, 604)
        Me.pagItemImage.TabBackColor = System.Drawing.SystemColors.ControlDark
        Me.pagItemImage.TabIndex = 1
        Me.pagItemImage.Text = "圖片/顯示設定"
        '
        'txtDispName
        '
        Me.txtDispName.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtDispName.Location = New System.Drawing.Point(115, 100)
        Me.txtDispName.Name = "txtDispName"
        Me.txtDispName.Size = New System.Drawing.Size(228, 26)
        Me.txtDispName.TabIndex = 81
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.Label16.Location = New System.Drawing.Point(5, 103)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 16)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "MPO顯示名稱"
        '
        'cmdImg2Upload
        '
        Me.cmdImg2Upload.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.cmdImg2Upload.Location = New System.Drawing.Point(30, 266)
        Me.cmdImg2Upload.Name = "cmdImg2Upload"
        Me.cmdImg2Upload.Size = New System.Drawing.Size(79, 44)
        Me.cmdImg2Upload.TabIndex = 79
        Me.cmdImg2Upload.Text = "再上傳"
        Me.cmdImg2Upload.UseVisualStyleBackColor = True
        '
        'cmdUpdItemEXT
        '
        Me.cmdUpdItemEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdUpdItemEXT.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmdUpdItemEXT.Location = New System.Drawing.Point(308, 217)
        Me.cmdUpdItemEXT.Name = "cmdUpdItemEXT"
        Me.cmdUpdItemEXT.Size = New System.Drawing.Size(100, 40)
        Me.cmdUpdItemEXT.TabIndex = 78
        Me.cmdUpdItemEXT.Text = "確認"
        Me.cmdUpdItemEXT.UseVisualStyleBackColor = False
        '
        'chkNoMPO
        '
        Me.chkNoMPO.AutoSize = True
        Me.chkNoMPO.Location = New System.Drawing.Point(30, 228)
        Me.chkNoMPO.Name = "chkNoMPO"
        Me.chkNoMPO.Size = New System.Drawing.Size(107, 20)
        Me.chkNoMPO.TabIndex = 11
        Me.chkNoMPO.Text = "不轉出MPO"
        Me.chkNoMPO.UseVisualStyleBackColor = True
        '
        'txtItemDscp
        '
        Me.txtItemDscp.Location = New System.Drawing.Point(115, 132)
        Me.txtItemDscp.Multiline = True
        Me.txtItemDscp.Name = "txtItemDscp"
        Me.txtItemDscp.Size = New System.Drawing.Size(293, 76)
        Me.txtItemDscp.TabIndex = 10
        '
        'lblItemDscp
        '
        Me.lblItemDscp.AutoSize = True
        Me.lblItemDscp.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblItemDscp.Location = New System.Drawing.Point(11, 135)
        Me.lblItemDscp.Name = "lblItemDscp"
        Me.lblItemDscp.Size = New System.Drawing.Size(98, 16)
        Me.lblItemDscp.TabIndex = 9
        Me.lblItemDscp.Text = "簡介(英日文)"
        '
        'cmdUpdItemCode
        '
        Me.cmdUpdItemCode.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.cmdUpdItemCode.Location = New System.Drawing.Point(304, 47)
        Me.cmdUpdItemCode.Name = "cmdUpdItemCode"
        Me.cmdUpdItemCode.Size = New System.Drawing.Size(104, 34)
        Me.cmdUpdItemCode.TabIndex = 8
        Me.cmdUpdItemCode.Text = "修改代碼"
        Me.cmdUpdItemCode.UseVisualStyleBackColor = True
        '
        'lblItemName2
        '
        Me.lblItemName2.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblItemName2.Location = New System.Drawing.Point(22, 19)
        Me.lblItemName2.Name = "lblItemName2"
        Me.lblItemName2.Size = New System.Drawing.Size(386, 25)
        Me.lblItemName2.TabIndex = 7
        Me.lblItemName2.Text = "品名"
        '
        'txtItemCodeMPO
        '
        Me.txtItemCodeMPO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtItemCodeMPO.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.txtItemCodeMPO.Location = New System.Drawing.Point(115, 55)
        Me.txtItemCodeMPO.Name = "txtItemCodeMPO"
        Me.txtItemCodeMPO.ReadOnly = True
        Me.txtItemCodeMPO.Size = New System.Drawing.Size(160, 26)
        Me.txtItemCodeMPO.TabIndex = 4
        '
        'lblItemCode2
        '
        Me.lblItemCode2.AutoSize = True
        Me.lblItemCode2.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.lblItemCode2.Location = New System.Drawing.Point(27, 58)
        Me.lblItemCode2.Name = "lblItemCode2"
        Me.lblItemCode2.Size = New System.Drawing.Size(72, 16)
        Me.lblItemCode2.TabIndex = 3
        Me.lblItemCode2.Text = "菜式代碼"
        '
        'picImage
        '
        Me.picImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picImage.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.picImage.Location = New System.Drawing.Point(30, 314)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(378, 284)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picImage.TabIndex = 2
        Me.picImage.TabStop = False
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Font = New System.Drawing.Font("新細明體", 11.81038!)
        Me.cmdSelectImage.Location = New System.Drawing.Point(179, 266)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.Size = New System.Drawing.Size(122, 44)
        Me.cmdSelectImage.TabIndex = 0
        Me.cmdSelectImage.Text = "選擇圖片"
        Me.cmdSelectImage.UseVisualStyleBackColor = True
        '
        'cmdGenMenuJSON
        '
        Me.cmdGenMenuJSON.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdGenMenuJSON.Location = New System.Drawing.Point(443, 7)
        Me.cmdGenMenuJSON.Name = "cmdGenMenuJSON"
        Me.cmdGenMenuJSON.Size = New System.Drawing.Size(124, 37)
        Me.cmdGenMenuJSON.TabIndex = 40
        Me.cmdGenMenuJSON.Text = "轉出MPO菜單"
        Me.cmdGenMenuJSON.UseVisualStyleBackColor = False
        '
        'plMenu
        '
        Me.plMenu.BackColor = System.Drawing.Color.Navy
        Me.plMenu.Controls.Add(Me.plMenuNote)
        Me.plMenu.Controls.Add(Me.plMenuItem)
        Me.plMenu.Controls.Add(Me.plFunc)
        Me.plMenu.Controls.Add(Me.plMenuType)
        Me.plMenu.Location = New System.Drawing.Point(435, 47)
        Me.plMenu.Name = "plMenu"
        Me.plMenu.Size = New System.Drawing.Size(580, 636)
        Me.plMenu.TabIndex = 7
        '
        'plMenuNote
        '
        Me.plMenuNote.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.plMenuNote.Location = New System.Drawing.Point(5, 630)
        Me.plMenuNote.Name = "plMenuNote"
        Me.plMenuNote.Size = New System.Drawing.Size(570, 1)
        Me.plMenuNote.TabIndex = 3
        '
        'plMenuItem
        '
        Me.plMenuItem.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.plMenuItem.Location = New System.Drawing.Point(5, 296)
        Me.plMenuItem.Name = "plMenuItem"
        Me.plMenuItem.Size = New System.Drawing.Size(570, 332)
        Me.plMenuItem.TabIndex = 2
        '
        'plFunc
        '
        Me.plFunc.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.plFunc.Controls.Add(Me.cmdGenMenuJSON)
        Me.plFunc.Controls.Add(Me.btnItemNote)
        Me.plFunc.Controls.Add(Me.btnPrevPage)
        Me.plFunc.Controls.Add(Me.btnNextPage)
        Me.plFunc.Controls.Add(Me.btnQuickCheck)
        Me.plFunc.Location = New System.Drawing.Point(5, 240)
        Me.plFunc.Name = "plFunc"
        Me.plFunc.Size = New System.Drawing.Size(570, 50)
        Me.plFunc.TabIndex = 1
        '
        'btnItemNote
        '
        Me.btnItemNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnItemNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnItemNote.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnItemNote.Location = New System.Drawing.Point(76, 4)
        Me.btnItemNote.Name = "btnItemNote"
        Me.btnItemNote.Size = New System.Drawing.Size(90, 40)
        Me.btnItemNote.TabIndex = 80
        Me.btnItemNote.Text = "口味備註"
        Me.btnItemNote.UseVisualStyleBackColor = False
        Me.btnItemNote.Visible = False
        '
        'btnPrevPage
        '
        Me.btnPrevPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPrevPage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrevPage.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnPrevPage.Location = New System.Drawing.Point(168, 4)
        Me.btnPrevPage.Name = "btnPrevPage"
        Me.btnPrevPage.Size = New System.Drawing.Size(90, 40)
        Me.btnPrevPage.TabIndex = 79
        Me.btnPrevPage.Text = "上一頁"
        Me.btnPrevPage.UseVisualStyleBackColor = False
        Me.btnPrevPage.Visible = False
        '
        'btnNextPage
        '
        Me.btnNextPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnNextPage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNextPage.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnNextPage.Location = New System.Drawing.Point(260, 4)
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.Size = New System.Drawing.Size(90, 40)
        Me.btnNextPage.TabIndex = 78
        Me.btnNextPage.Text = "下一頁"
        Me.btnNextPage.UseVisualStyleBackColor = False
        Me.btnNextPage.Visible = False
        '
        'btnQuickCheck
        '
        Me.btnQuickCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnQuickCheck.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnQuickCheck.Location = New System.Drawing.Point(352, 4)
        Me.btnQuickCheck.Name = "btnQuickCheck"
        Me.btnQuickCheck.Size = New System.Drawing.Size(85, 40)
        Me.btnQuickCheck.TabIndex = 77
        Me.btnQuickCheck.Text = "快速收款"
        Me.btnQuickCheck.UseVisualStyleBackColor = False
        Me.btnQuickCheck.Visible = False
        '
        'plMenuType
        '
        Me.plMenuType.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.plMenuType.Location = New System.Drawing.Point(5, 3)
        Me.plMenuType.Name = "plMenuType"
        Me.plMenuType.Size = New System.Drawing.Size(570, 235)
        Me.plMenuType.TabIndex = 0
        '
        'fmAPItemImg
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 724)
        Me.Controls.Add(Me.plMenu)
        Me.Controls.Add(Me.tabLeft)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "fmAPItemImg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu圖片設定作業"
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.tabLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLeft.ResumeLayout(False)
        Me.pagSetSend.ResumeLayout(False)
        Me.pagSetSend.PerformLayout()
        Me.pag1.ResumeLayout(False)
        Me.pag1.PerformLayout()
        Me.pnlTypeExt.ResumeLayout(False)
        Me.pnlTypeExt.PerformLayout()
        Me.pagItemData.ResumeLayout(False)
        Me.pagItemData.PerformLayout()
        Me.pagItemImage.ResumeLayout(False)
        Me.pagItemImage.PerformLayout()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.plMenu.ResumeLayout(False)
        Me.plFunc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
