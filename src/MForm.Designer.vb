<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.px = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lrp = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rChar = New System.Windows.Forms.TextBox()
        Me.lChar = New System.Windows.Forms.TextBox()
        Me.fontUnderline = New System.Windows.Forms.CheckBox()
        Me.fontNoBlack = New System.Windows.Forms.CheckBox()
        Me.fontStrikeout = New System.Windows.Forms.CheckBox()
        Me.lrChar = New System.Windows.Forms.CheckBox()
        Me.fontItalic = New System.Windows.Forms.CheckBox()
        Me.fontBold = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.fillType = New System.Windows.Forms.ComboBox()
        Me.rightChar = New FillInBlankMaker.TextBoxWithPrompt()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.charCount = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.leftChar = New FillInBlankMaker.TextBoxWithPrompt()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.addXH = New System.Windows.Forms.CheckBox()
        Me.moreSet = New System.Windows.Forms.CheckedListBox()
        Me.showme = New System.Windows.Forms.LinkLabel()
        Me.srcType1 = New System.Windows.Forms.RadioButton()
        Me.srcType0 = New System.Windows.Forms.RadioButton()
        Me.px0 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.docFilesBox = New FillInBlankMaker.TextBoxWithPrompt()
        Me.clear_btn = New System.Windows.Forms.Button()
        Me.add_btn = New System.Windows.Forms.Button()
        Me.px1 = New System.Windows.Forms.Panel()
        Me.srcFolder = New FillInBlankMaker.TextBoxWithPrompt()
        Me.docFolder = New FillInBlankMaker.TextBoxWithPrompt()
        Me.sbox = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.run_btn = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.fbd = New FillInBlankMaker.CustomFolderBrowserDialog.FolderBrowserDialogEx()
        Me.ac = New FillInBlankMaker.AutoConfig(Me.components)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.px.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.lrp.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.charCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.px0.SuspendLayout()
        Me.px1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "源文档目录"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "处理后保存目录"
        '
        'btn1
        '
        Me.btn1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn1.Image = My.Resources.Resources.打开
        Me.btn1.Location = New System.Drawing.Point(465, 26)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(23, 23)
        Me.btn1.TabIndex = 2
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn3.Image = My.Resources.Resources.打开
        Me.btn3.Location = New System.Drawing.Point(465, 90)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(23, 23)
        Me.btn3.TabIndex = 2
        Me.btn3.UseVisualStyleBackColor = True
        '
        'px
        '
        Me.px.Controls.Add(Me.TabControl1)
        Me.px.Controls.Add(Me.showme)
        Me.px.Controls.Add(Me.srcType1)
        Me.px.Controls.Add(Me.srcType0)
        Me.px.Controls.Add(Me.px0)
        Me.px.Controls.Add(Me.px1)
        Me.px.Location = New System.Drawing.Point(12, 9)
        Me.px.Name = "px"
        Me.px.Size = New System.Drawing.Size(498, 285)
        Me.px.TabIndex = 4
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(5, 165)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(490, 112)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lrp)
        Me.TabPage1.Controls.Add(Me.fontUnderline)
        Me.TabPage1.Controls.Add(Me.fontNoBlack)
        Me.TabPage1.Controls.Add(Me.fontStrikeout)
        Me.TabPage1.Controls.Add(Me.lrChar)
        Me.TabPage1.Controls.Add(Me.fontItalic)
        Me.TabPage1.Controls.Add(Me.fontBold)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(482, 82)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "作为填空的文本样式"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lrp
        '
        Me.lrp.Controls.Add(Me.Label5)
        Me.lrp.Controls.Add(Me.Label11)
        Me.lrp.Controls.Add(Me.rChar)
        Me.lrp.Controls.Add(Me.lChar)
        Me.lrp.Enabled = False
        Me.lrp.Location = New System.Drawing.Point(110, 34)
        Me.lrp.Name = "lrp"
        Me.lrp.Size = New System.Drawing.Size(191, 30)
        Me.lrp.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(-1, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "左"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(102, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 17)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "右"
        '
        'rChar
        '
        Me.ac.SetAutoConfig(Me.rChar, "text")
        Me.rChar.Location = New System.Drawing.Point(128, 0)
        Me.rChar.Name = "rChar"
        Me.rChar.Size = New System.Drawing.Size(60, 23)
        Me.rChar.TabIndex = 18
        '
        'lChar
        '
        Me.ac.SetAutoConfig(Me.lChar, "text")
        Me.lChar.Location = New System.Drawing.Point(25, 0)
        Me.lChar.Name = "lChar"
        Me.lChar.Size = New System.Drawing.Size(60, 23)
        Me.lChar.TabIndex = 18
        '
        'fontUnderline
        '
        Me.ac.SetAutoConfig(Me.fontUnderline, "checked")
        Me.fontUnderline.AutoSize = True
        Me.fontUnderline.Location = New System.Drawing.Point(345, 7)
        Me.fontUnderline.Name = "fontUnderline"
        Me.fontUnderline.Size = New System.Drawing.Size(131, 21)
        Me.fontUnderline.TabIndex = 12
        Me.fontUnderline.Text = "下划线(细实单线条)"
        Me.fontUnderline.UseVisualStyleBackColor = True
        '
        'fontNoBlack
        '
        Me.ac.SetAutoConfig(Me.fontNoBlack, "checked")
        Me.fontNoBlack.AutoSize = True
        Me.fontNoBlack.Location = New System.Drawing.Point(249, 7)
        Me.fontNoBlack.Name = "fontNoBlack"
        Me.fontNoBlack.Size = New System.Drawing.Size(63, 21)
        Me.fontNoBlack.TabIndex = 12
        Me.fontNoBlack.Text = "非黑色"
        Me.fontNoBlack.UseVisualStyleBackColor = True
        '
        'fontStrikeout
        '
        Me.ac.SetAutoConfig(Me.fontStrikeout, "checked")
        Me.fontStrikeout.AutoSize = True
        Me.fontStrikeout.Location = New System.Drawing.Point(162, 7)
        Me.fontStrikeout.Name = "fontStrikeout"
        Me.fontStrikeout.Size = New System.Drawing.Size(63, 21)
        Me.fontStrikeout.TabIndex = 12
        Me.fontStrikeout.Text = "删除线"
        Me.fontStrikeout.UseVisualStyleBackColor = True
        '
        'lrChar
        '
        Me.ac.SetAutoConfig(Me.lrChar, "checked")
        Me.lrChar.AutoSize = True
        Me.lrChar.Location = New System.Drawing.Point(6, 36)
        Me.lrChar.Name = "lrChar"
        Me.lrChar.Size = New System.Drawing.Size(99, 21)
        Me.lrChar.TabIndex = 16
        Me.lrChar.Text = "指定左右字符"
        Me.lrChar.UseVisualStyleBackColor = True
        '
        'fontItalic
        '
        Me.ac.SetAutoConfig(Me.fontItalic, "checked")
        Me.fontItalic.AutoSize = True
        Me.fontItalic.Location = New System.Drawing.Point(84, 7)
        Me.fontItalic.Name = "fontItalic"
        Me.fontItalic.Size = New System.Drawing.Size(51, 21)
        Me.fontItalic.TabIndex = 12
        Me.fontItalic.Text = "倾斜"
        Me.fontItalic.UseVisualStyleBackColor = True
        '
        'fontBold
        '
        Me.ac.SetAutoConfig(Me.fontBold, "checked")
        Me.fontBold.AutoSize = True
        Me.fontBold.Location = New System.Drawing.Point(6, 7)
        Me.fontBold.Name = "fontBold"
        Me.fontBold.Size = New System.Drawing.Size(51, 21)
        Me.fontBold.TabIndex = 12
        Me.fontBold.Text = "加粗"
        Me.fontBold.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.fillType)
        Me.TabPage2.Controls.Add(Me.rightChar)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.charCount)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.leftChar)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(482, 82)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "填空样式"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'fillType
        '
        Me.ac.SetAutoConfig(Me.fillType, "selectedindex")
        Me.fillType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fillType.FormattingEnabled = True
        Me.fillType.Items.AddRange(New Object() {"空格", "空格加下划线", "连续'__'符号"})
        Me.fillType.Location = New System.Drawing.Point(336, 7)
        Me.fillType.Name = "fillType"
        Me.fillType.Size = New System.Drawing.Size(140, 25)
        Me.fillType.TabIndex = 10
        '
        'rightChar
        '
        Me.ac.SetAutoConfig(Me.rightChar, "text")
        Me.rightChar.HintText = ""
        Me.rightChar.Location = New System.Drawing.Point(197, 37)
        Me.rightChar.Name = "rightChar"
        Me.rightChar.Size = New System.Drawing.Size(60, 23)
        Me.rightChar.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "每个字符替换为空格或'_'的数量"
        '
        'charCount
        '
        Me.ac.SetAutoConfig(Me.charCount, "value")
        Me.charCount.Location = New System.Drawing.Point(197, 8)
        Me.charCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.charCount.Name = "charCount"
        Me.charCount.Size = New System.Drawing.Size(60, 23)
        Me.charCount.TabIndex = 5
        Me.charCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(274, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 17)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "填空样式"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(135, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "右侧添加"
        '
        'leftChar
        '
        Me.ac.SetAutoConfig(Me.leftChar, "text")
        Me.leftChar.HintText = ""
        Me.leftChar.Location = New System.Drawing.Point(66, 37)
        Me.leftChar.Name = "leftChar"
        Me.leftChar.Size = New System.Drawing.Size(62, 23)
        Me.leftChar.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 17)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "左侧添加"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.addXH)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(482, 82)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "答案样式"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'addXH
        '
        Me.ac.SetAutoConfig(Me.addXH, "checked")
        Me.addXH.AutoSize = True
        Me.addXH.Location = New System.Drawing.Point(6, 7)
        Me.addXH.Name = "addXH"
        Me.addXH.Size = New System.Drawing.Size(75, 21)
        Me.addXH.TabIndex = 14
        Me.addXH.Text = "添加题号"
        Me.addXH.UseVisualStyleBackColor = True
        '
        'moreSet
        '
        Me.moreSet.CheckOnClick = True
        Me.moreSet.FormattingEnabled = True
        Me.moreSet.IntegralHeight = False
        Me.moreSet.Items.AddRange(New Object() {"为尾部空格添加下划线 [ 未钩选时在尾部的空格将无法显示 ]", "允许西文在单词中间换行 [ 未钩选时连续的空格将不能跨行 ]"})
        Me.moreSet.Location = New System.Drawing.Point(6, 6)
        Me.moreSet.Name = "moreSet"
        Me.moreSet.Size = New System.Drawing.Size(470, 70)
        Me.moreSet.TabIndex = 15
        '
        'showme
        '
        Me.showme.AutoSize = True
        Me.showme.Location = New System.Drawing.Point(429, 5)
        Me.showme.Name = "showme"
        Me.showme.Size = New System.Drawing.Size(66, 17)
        Me.showme.TabIndex = 13
        Me.showme.TabStop = True
        Me.showme.Text = "信息&&反馈"
        Me.showme.Visible = False
        '
        'srcType1
        '
        Me.ac.SetAutoConfig(Me.srcType1, "checked")
        Me.srcType1.AutoSize = True
        Me.srcType1.Checked = True
        Me.srcType1.Location = New System.Drawing.Point(123, 3)
        Me.srcType1.Name = "srcType1"
        Me.srcType1.Size = New System.Drawing.Size(74, 21)
        Me.srcType1.TabIndex = 0
        Me.srcType1.TabStop = True
        Me.srcType1.Text = "指定目录"
        Me.srcType1.UseVisualStyleBackColor = True
        '
        'srcType0
        '
        Me.ac.SetAutoConfig(Me.srcType0, "checked")
        Me.srcType0.AutoSize = True
        Me.srcType0.Location = New System.Drawing.Point(5, 3)
        Me.srcType0.Name = "srcType0"
        Me.srcType0.Size = New System.Drawing.Size(74, 21)
        Me.srcType0.TabIndex = 0
        Me.srcType0.Text = "指定文档"
        Me.srcType0.UseVisualStyleBackColor = True
        '
        'px0
        '
        Me.px0.Controls.Add(Me.Label7)
        Me.px0.Controls.Add(Me.docFilesBox)
        Me.px0.Controls.Add(Me.clear_btn)
        Me.px0.Controls.Add(Me.add_btn)
        Me.px0.Location = New System.Drawing.Point(5, 30)
        Me.px0.Name = "px0"
        Me.px0.Size = New System.Drawing.Size(488, 129)
        Me.px0.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(98, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(384, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "将doc/docx文档拖放到上框,新文档保存在相同位置,名称后添加'+答案'"
        '
        'docFilesBox
        '
        Me.docFilesBox.AllowDrop = True
        Me.docFilesBox.HintText = ""
        Me.docFilesBox.Location = New System.Drawing.Point(0, 3)
        Me.docFilesBox.Multiline = True
        Me.docFilesBox.Name = "docFilesBox"
        Me.docFilesBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.docFilesBox.Size = New System.Drawing.Size(488, 93)
        Me.docFilesBox.TabIndex = 0
        Me.docFilesBox.WordWrap = False
        '
        'clear_btn
        '
        Me.clear_btn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.clear_btn.Image = My.Resources.Resources.清除
        Me.clear_btn.Location = New System.Drawing.Point(41, 103)
        Me.clear_btn.Name = "clear_btn"
        Me.clear_btn.Size = New System.Drawing.Size(23, 23)
        Me.clear_btn.TabIndex = 2
        Me.clear_btn.UseVisualStyleBackColor = True
        '
        'add_btn
        '
        Me.add_btn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.add_btn.Image = My.Resources.Resources.添加
        Me.add_btn.Location = New System.Drawing.Point(0, 103)
        Me.add_btn.Name = "add_btn"
        Me.add_btn.Size = New System.Drawing.Size(23, 23)
        Me.add_btn.TabIndex = 2
        Me.add_btn.UseVisualStyleBackColor = True
        '
        'px1
        '
        Me.px1.Controls.Add(Me.srcFolder)
        Me.px1.Controls.Add(Me.btn1)
        Me.px1.Controls.Add(Me.docFolder)
        Me.px1.Controls.Add(Me.btn3)
        Me.px1.Controls.Add(Me.Label3)
        Me.px1.Controls.Add(Me.Label1)
        Me.px1.Location = New System.Drawing.Point(5, 30)
        Me.px1.Name = "px1"
        Me.px1.Size = New System.Drawing.Size(488, 129)
        Me.px1.TabIndex = 7
        '
        'srcFolder
        '
        Me.srcFolder.AllowDrop = True
        Me.ac.SetAutoConfig(Me.srcFolder, "text")
        Me.srcFolder.HintText = "要处理的文档目录,可将文件夹拖放到此(仅支持doc/docx格式)"
        Me.srcFolder.Location = New System.Drawing.Point(0, 26)
        Me.srcFolder.Name = "srcFolder"
        Me.srcFolder.Size = New System.Drawing.Size(439, 23)
        Me.srcFolder.TabIndex = 1
        '
        'docFolder
        '
        Me.docFolder.AllowDrop = True
        Me.ac.SetAutoConfig(Me.docFolder, "text")
        Me.docFolder.HintText = "处理成功后的文档保存目录,可将文件夹拖放到此"
        Me.docFolder.Location = New System.Drawing.Point(0, 90)
        Me.docFolder.Name = "docFolder"
        Me.docFolder.Size = New System.Drawing.Size(439, 23)
        Me.docFolder.TabIndex = 1
        '
        'sbox
        '
        Me.sbox.Location = New System.Drawing.Point(9, 20)
        Me.sbox.Name = "sbox"
        Me.sbox.Size = New System.Drawing.Size(341, 37)
        Me.sbox.TabIndex = 5
        Me.sbox.Text = "状态: 停止"
        Me.sbox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.sbox)
        Me.Panel1.Controls.Add(Me.run_btn)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 304)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(523, 76)
        Me.Panel1.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(523, 2)
        Me.Label4.TabIndex = 0
        '
        'run_btn
        '
        Me.run_btn.BackColor = System.Drawing.SystemColors.Control
        Me.run_btn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.run_btn.Image = My.Resources.Resources.格式_16
        Me.run_btn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.run_btn.Location = New System.Drawing.Point(386, 20)
        Me.run_btn.Name = "run_btn"
        Me.run_btn.Size = New System.Drawing.Size(119, 37)
        Me.run_btn.TabIndex = 0
        Me.run_btn.Text = "开始格式化处理"
        Me.run_btn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.run_btn.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Filter = "支持的文档|*.doc;*.docx"
        Me.ofd.Multiselect = True
        Me.ofd.Title = "指定文档"
        '
        'fbd
        '
        Me.fbd.Description = "指定目录"
        Me.fbd.DirectoryPath = Nothing
        '
        'ac
        '
        Me.ac.File = ""
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.moreSet)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(482, 82)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "文档保存选项"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'MForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 380)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.px)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "MForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "飞侠试卷答案提取格式化 [吾爱破解论坛 by tortevo]"
        Me.px.ResumeLayout(False)
        Me.px.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.lrp.ResumeLayout(False)
        Me.lrp.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.charCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.px0.ResumeLayout(False)
        Me.px0.PerformLayout()
        Me.px1.ResumeLayout(False)
        Me.px1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents srcFolder As FillInBlankMaker.TextBoxWithPrompt
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents docFolder As FillInBlankMaker.TextBoxWithPrompt
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents run_btn As System.Windows.Forms.Button
    Friend WithEvents fbd As FillInBlankMaker.CustomFolderBrowserDialog.FolderBrowserDialogEx
    Friend WithEvents ac As FillInBlankMaker.AutoConfig
    Friend WithEvents px As System.Windows.Forms.Panel
    Friend WithEvents sbox As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents charCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fillType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents showme As System.Windows.Forms.LinkLabel
    Friend WithEvents srcType0 As System.Windows.Forms.RadioButton
    Friend WithEvents srcType1 As System.Windows.Forms.RadioButton
    Friend WithEvents px1 As System.Windows.Forms.Panel
    Friend WithEvents px0 As System.Windows.Forms.Panel
    Friend WithEvents docFilesBox As FillInBlankMaker.TextBoxWithPrompt
    Friend WithEvents add_btn As System.Windows.Forms.Button
    Friend WithEvents clear_btn As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rightChar As FillInBlankMaker.TextBoxWithPrompt
    Friend WithEvents leftChar As FillInBlankMaker.TextBoxWithPrompt
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents fontUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents fontBold As System.Windows.Forms.CheckBox
    Friend WithEvents fontItalic As System.Windows.Forms.CheckBox
    Friend WithEvents fontStrikeout As System.Windows.Forms.CheckBox
    Friend WithEvents fontNoBlack As System.Windows.Forms.CheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents addXH As System.Windows.Forms.CheckBox
    Friend WithEvents moreSet As System.Windows.Forms.CheckedListBox
    Friend WithEvents rChar As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lChar As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lrChar As System.Windows.Forms.CheckBox
    Friend WithEvents lrp As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
End Class
