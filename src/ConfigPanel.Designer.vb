<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigPanel
    Inherits BasePanel

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbCompany = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCompanyName = New UtilityTextBox()
        Me.txtAddress = New UtilityTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTel = New UtilityTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFax = New UtilityTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtUrl = New UtilityTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmail = New UtilityTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLicense = New UtilityTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMember1 = New UtilityTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMember2 = New UtilityTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMember3 = New UtilityTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMember5 = New UtilityTextBox()
        Me.txtMember4 = New UtilityTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbReins = New System.Windows.Forms.GroupBox()
        Me.rbnWestJp = New System.Windows.Forms.RadioButton()
        Me.rbnFriends = New System.Windows.Forms.RadioButton()
        Me.rbnKinki = New System.Windows.Forms.RadioButton()
        Me.rbnNational = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtRail = New UtilityTextBox()
        Me.txtStation = New UtilityTextBox()
        Me.gbName = New System.Windows.Forms.GroupBox()
        Me.lblStation = New System.Windows.Forms.Label()
        Me.lblRail = New System.Windows.Forms.Label()
        Me.gbCompany.SuspendLayout()
        Me.gbReins.SuspendLayout()
        Me.gbName.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCompany
        '
        Me.gbCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCompany.Controls.Add(Me.Label1)
        Me.gbCompany.Controls.Add(Me.txtCompanyName)
        Me.gbCompany.Controls.Add(Me.txtAddress)
        Me.gbCompany.Controls.Add(Me.Label11)
        Me.gbCompany.Controls.Add(Me.txtTel)
        Me.gbCompany.Controls.Add(Me.Label10)
        Me.gbCompany.Controls.Add(Me.txtFax)
        Me.gbCompany.Controls.Add(Me.Label9)
        Me.gbCompany.Controls.Add(Me.txtUrl)
        Me.gbCompany.Controls.Add(Me.Label8)
        Me.gbCompany.Controls.Add(Me.txtEmail)
        Me.gbCompany.Controls.Add(Me.Label7)
        Me.gbCompany.Controls.Add(Me.txtLicense)
        Me.gbCompany.Controls.Add(Me.Label6)
        Me.gbCompany.Controls.Add(Me.txtMember1)
        Me.gbCompany.Controls.Add(Me.Label12)
        Me.gbCompany.Controls.Add(Me.Label5)
        Me.gbCompany.Controls.Add(Me.txtMember2)
        Me.gbCompany.Controls.Add(Me.Label4)
        Me.gbCompany.Controls.Add(Me.txtMember3)
        Me.gbCompany.Controls.Add(Me.Label3)
        Me.gbCompany.Controls.Add(Me.txtMember5)
        Me.gbCompany.Controls.Add(Me.txtMember4)
        Me.gbCompany.Controls.Add(Me.Label2)
        Me.gbCompany.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbCompany.Location = New System.Drawing.Point(15, 167)
        Me.gbCompany.Name = "gbCompany"
        Me.gbCompany.Size = New System.Drawing.Size(1117, 407)
        Me.gbCompany.TabIndex = 9
        Me.gbCompany.TabStop = False
        Me.gbCompany.Text = "会社情報"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "会社名"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCompanyName.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCompanyName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtCompanyName.Location = New System.Drawing.Point(82, 31)
        Me.txtCompanyName.MaxLength = 100
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(1026, 25)
        Me.txtCompanyName.TabIndex = 10
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddress.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAddress.Location = New System.Drawing.Point(82, 64)
        Me.txtAddress.MaxLength = 200
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(1026, 25)
        Me.txtAddress.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 364)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 18)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "会員5"
        '
        'txtTel
        '
        Me.txtTel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTel.Location = New System.Drawing.Point(82, 97)
        Me.txtTel.MaxLength = 15
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(207, 25)
        Me.txtTel.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(15, 331)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 18)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "会員4"
        '
        'txtFax
        '
        Me.txtFax.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFax.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFax.Location = New System.Drawing.Point(397, 97)
        Me.txtFax.MaxLength = 15
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(207, 25)
        Me.txtFax.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 298)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 18)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "会員3"
        '
        'txtUrl
        '
        Me.txtUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrl.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUrl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUrl.Location = New System.Drawing.Point(82, 130)
        Me.txtUrl.MaxLength = 255
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(1026, 25)
        Me.txtUrl.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 265)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 18)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "会員2"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEmail.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEmail.Location = New System.Drawing.Point(82, 163)
        Me.txtEmail.MaxLength = 255
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(1026, 25)
        Me.txtEmail.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(15, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 18)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "会員1"
        '
        'txtLicense
        '
        Me.txtLicense.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicense.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLicense.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtLicense.Location = New System.Drawing.Point(82, 196)
        Me.txtLicense.MaxLength = 100
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(1026, 25)
        Me.txtLicense.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 18)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "免許"
        '
        'txtMember1
        '
        Me.txtMember1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMember1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMember1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMember1.Location = New System.Drawing.Point(82, 229)
        Me.txtMember1.MaxLength = 100
        Me.txtMember1.Name = "txtMember1"
        Me.txtMember1.Size = New System.Drawing.Size(1026, 25)
        Me.txtMember1.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(15, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 18)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "URL"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 18)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Email"
        '
        'txtMember2
        '
        Me.txtMember2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMember2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMember2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMember2.Location = New System.Drawing.Point(82, 262)
        Me.txtMember2.MaxLength = 100
        Me.txtMember2.Name = "txtMember2"
        Me.txtMember2.Size = New System.Drawing.Size(1026, 25)
        Me.txtMember2.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(340, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "FAX番号"
        '
        'txtMember3
        '
        Me.txtMember3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMember3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMember3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMember3.Location = New System.Drawing.Point(82, 295)
        Me.txtMember3.MaxLength = 100
        Me.txtMember3.Name = "txtMember3"
        Me.txtMember3.Size = New System.Drawing.Size(1026, 25)
        Me.txtMember3.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "電話番号"
        '
        'txtMember5
        '
        Me.txtMember5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMember5.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMember5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMember5.Location = New System.Drawing.Point(82, 361)
        Me.txtMember5.MaxLength = 100
        Me.txtMember5.Name = "txtMember5"
        Me.txtMember5.Size = New System.Drawing.Size(1026, 25)
        Me.txtMember5.TabIndex = 21
        '
        'txtMember4
        '
        Me.txtMember4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMember4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMember4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMember4.Location = New System.Drawing.Point(82, 328)
        Me.txtMember4.MaxLength = 100
        Me.txtMember4.Name = "txtMember4"
        Me.txtMember4.Size = New System.Drawing.Size(1026, 25)
        Me.txtMember4.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "住所"
        '
        'gbReins
        '
        Me.gbReins.Controls.Add(Me.rbnWestJp)
        Me.gbReins.Controls.Add(Me.rbnFriends)
        Me.gbReins.Controls.Add(Me.rbnKinki)
        Me.gbReins.Controls.Add(Me.rbnNational)
        Me.gbReins.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbReins.Location = New System.Drawing.Point(547, 94)
        Me.gbReins.Name = "gbReins"
        Me.gbReins.Size = New System.Drawing.Size(466, 67)
        Me.gbReins.TabIndex = 3
        Me.gbReins.TabStop = False
        Me.gbReins.Text = "レインズ地域"
        '
        'rbnWestJp
        '
        Me.rbnWestJp.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnWestJp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbnWestJp.Location = New System.Drawing.Point(344, 28)
        Me.rbnWestJp.Name = "rbnWestJp"
        Me.rbnWestJp.Size = New System.Drawing.Size(105, 30)
        Me.rbnWestJp.TabIndex = 7
        Me.rbnWestJp.Text = "西日本レインズ"
        Me.rbnWestJp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnWestJp.UseVisualStyleBackColor = True
        '
        'rbnFriends
        '
        Me.rbnFriends.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnFriends.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbnFriends.Location = New System.Drawing.Point(234, 28)
        Me.rbnFriends.Name = "rbnFriends"
        Me.rbnFriends.Size = New System.Drawing.Size(105, 30)
        Me.rbnFriends.TabIndex = 6
        Me.rbnFriends.Text = "ふれんず"
        Me.rbnFriends.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnFriends.UseVisualStyleBackColor = True
        '
        'rbnKinki
        '
        Me.rbnKinki.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnKinki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbnKinki.Location = New System.Drawing.Point(124, 28)
        Me.rbnKinki.Name = "rbnKinki"
        Me.rbnKinki.Size = New System.Drawing.Size(105, 30)
        Me.rbnKinki.TabIndex = 5
        Me.rbnKinki.Text = "近畿レインズ"
        Me.rbnKinki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnKinki.UseVisualStyleBackColor = True
        '
        'rbnNational
        '
        Me.rbnNational.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbnNational.Checked = True
        Me.rbnNational.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbnNational.Location = New System.Drawing.Point(13, 28)
        Me.rbnNational.Name = "rbnNational"
        Me.rbnNational.Size = New System.Drawing.Size(105, 30)
        Me.rbnNational.TabIndex = 4
        Me.rbnNational.TabStop = True
        Me.rbnNational.Text = "全国"
        Me.rbnNational.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbnNational.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(296, 36)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "名称を設定し、レインズの地域を選択してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択後、会社情報を入力してください。"
        '
        'txtRail
        '
        Me.txtRail.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRail.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRail.Location = New System.Drawing.Point(82, 31)
        Me.txtRail.MaxLength = 20
        Me.txtRail.Name = "txtRail"
        Me.txtRail.Size = New System.Drawing.Size(163, 25)
        Me.txtRail.TabIndex = 1
        '
        'txtStation
        '
        Me.txtStation.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtStation.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtStation.Location = New System.Drawing.Point(318, 31)
        Me.txtStation.MaxLength = 20
        Me.txtStation.Name = "txtStation"
        Me.txtStation.Size = New System.Drawing.Size(186, 25)
        Me.txtStation.TabIndex = 2
        '
        'gbName
        '
        Me.gbName.Controls.Add(Me.lblStation)
        Me.gbName.Controls.Add(Me.lblRail)
        Me.gbName.Controls.Add(Me.txtRail)
        Me.gbName.Controls.Add(Me.txtStation)
        Me.gbName.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbName.Location = New System.Drawing.Point(15, 94)
        Me.gbName.Name = "gbName"
        Me.gbName.Size = New System.Drawing.Size(520, 67)
        Me.gbName.TabIndex = 0
        Me.gbName.TabStop = False
        Me.gbName.Text = "名称"
        '
        'lblStation
        '
        Me.lblStation.AutoSize = True
        Me.lblStation.Location = New System.Drawing.Point(261, 34)
        Me.lblStation.Name = "lblStation"
        Me.lblStation.Size = New System.Drawing.Size(56, 18)
        Me.lblStation.TabIndex = 13
        Me.lblStation.Text = "駅名名称"
        '
        'lblRail
        '
        Me.lblRail.AutoSize = True
        Me.lblRail.Location = New System.Drawing.Point(15, 34)
        Me.lblRail.Name = "lblRail"
        Me.lblRail.Size = New System.Drawing.Size(56, 18)
        Me.lblRail.TabIndex = 13
        Me.lblRail.Text = "沿線名称"
        '
        'ConfigPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.Controls.Add(Me.gbName)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.gbCompany)
        Me.Controls.Add(Me.gbReins)
        Me.Name = "ConfigPanel"
        Me.Size = New System.Drawing.Size(1150, 620)
        Me.gbCompany.ResumeLayout(False)
        Me.gbCompany.PerformLayout()
        Me.gbReins.ResumeLayout(False)
        Me.gbName.ResumeLayout(False)
        Me.gbName.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCompany As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As UtilityTextBox
    Friend WithEvents txtAddress As UtilityTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTel As UtilityTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFax As UtilityTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUrl As UtilityTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As UtilityTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLicense As UtilityTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMember1 As UtilityTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMember2 As UtilityTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMember3 As UtilityTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMember5 As UtilityTextBox
    Friend WithEvents txtMember4 As UtilityTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gbReins As System.Windows.Forms.GroupBox
    Friend WithEvents rbnWestJp As System.Windows.Forms.RadioButton
    Friend WithEvents rbnFriends As System.Windows.Forms.RadioButton
    Friend WithEvents rbnKinki As System.Windows.Forms.RadioButton
    Friend WithEvents rbnNational As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtRail As UtilityTextBox
    Friend WithEvents txtStation As UtilityTextBox
    Friend WithEvents gbName As System.Windows.Forms.GroupBox
    Friend WithEvents lblStation As System.Windows.Forms.Label
    Friend WithEvents lblRail As System.Windows.Forms.Label
End Class
