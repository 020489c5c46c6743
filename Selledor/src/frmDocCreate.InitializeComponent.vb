Partial Public Class frmDocCreate
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocCreate))
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ButtonTIF = New System.Windows.Forms.RadioButton()
        Me.ButtonPNG = New System.Windows.Forms.RadioButton()
        Me.ButtonJPG = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.HelpOnImages = New System.Windows.Forms.PictureBox()
        Me.Button300 = New System.Windows.Forms.RadioButton()
        Me.Button220 = New System.Windows.Forms.RadioButton()
        Me.Button150 = New System.Windows.Forms.RadioButton()
        Me.Button96 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button_Orientation_Landscape = New System.Windows.Forms.RadioButton()
        Me.Button_Orientation_Portrait = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChkBoxCoverPage = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_Doc_Subtitle = New System.Windows.Forms.TextBox()
        Me.TextBox_Doc_Title = New System.Windows.Forms.TextBox()
        Me.Button_Close_TaskPane = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.HelpOnLayout = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ChkBoxProducer = New System.Windows.Forms.CheckBox()
        Me.ChkBoxTime = New System.Windows.Forms.CheckBox()
        Me.TextBox_SelectiveLayout = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_DefaultLayout = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkBoxPresenter = New System.Windows.Forms.CheckBox()
        Me.ChkBoxParticipant = New System.Windows.Forms.CheckBox()
        Me.ChkBoxHideNotes = New System.Windows.Forms.CheckBox()
        Me.ChkBoxHideCapture = New System.Windows.Forms.CheckBox()
        Me.ChkBoxHideSlide = New System.Windows.Forms.CheckBox()
        Me.Button_Add_Selective = New System.Windows.Forms.Button()
        Me.Button_Lay_Selective = New System.Windows.Forms.RadioButton()
        Me.Button_Change_Default = New System.Windows.Forms.Button()
        Me.Button_Lay_Default = New System.Windows.Forms.RadioButton()
        Me.TextBox_Selective_Slides = New System.Windows.Forms.TextBox()
        Me.Button_Remove_Selective = New System.Windows.Forms.Button()
        Me.MsgText = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_TOC_Markers = New System.Windows.Forms.Button()
        Me.HelpOnTopics = New System.Windows.Forms.PictureBox()
        Me.Button_Org_Selledor = New System.Windows.Forms.RadioButton()
        Me.Button_Continue_Settings = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.HelpOnRemove = New System.Windows.Forms.PictureBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.HelpOnImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.HelpOnLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.HelpOnTopics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.HelpOnRemove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ButtonTIF)
        Me.GroupBox8.Controls.Add(Me.ButtonPNG)
        Me.GroupBox8.Controls.Add(Me.ButtonJPG)
        Me.GroupBox8.Location = New System.Drawing.Point(927, 18)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox8.Size = New System.Drawing.Size(112, 155)
        Me.GroupBox8.TabIndex = 31
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Images"
        '
        'ButtonTIF
        '
        Me.ButtonTIF.AutoSize = True
        Me.ButtonTIF.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonTIF.Location = New System.Drawing.Point(10, 100)
        Me.ButtonTIF.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ButtonTIF.Name = "ButtonTIF"
        Me.ButtonTIF.Size = New System.Drawing.Size(58, 24)
        Me.ButtonTIF.TabIndex = 2
        Me.ButtonTIF.Text = "TIFF"
        Me.ButtonTIF.UseVisualStyleBackColor = True
        '
        'ButtonPNG
        '
        Me.ButtonPNG.AutoSize = True
        Me.ButtonPNG.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPNG.Location = New System.Drawing.Point(10, 65)
        Me.ButtonPNG.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ButtonPNG.Name = "ButtonPNG"
        Me.ButtonPNG.Size = New System.Drawing.Size(68, 24)
        Me.ButtonPNG.TabIndex = 1
        Me.ButtonPNG.Text = "PNG"
        Me.ButtonPNG.UseVisualStyleBackColor = True
        '
        'ButtonJPG
        '
        Me.ButtonJPG.AutoSize = True
        Me.ButtonJPG.Checked = True
        Me.ButtonJPG.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonJPG.Location = New System.Drawing.Point(10, 31)
        Me.ButtonJPG.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ButtonJPG.Name = "ButtonJPG"
        Me.ButtonJPG.Size = New System.Drawing.Size(65, 24)
        Me.ButtonJPG.TabIndex = 0
        Me.ButtonJPG.TabStop = True
        Me.ButtonJPG.Text = "JPEG"
        Me.ButtonJPG.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.AutoSize = True
        Me.GroupBox7.Controls.Add(Me.HelpOnImages)
        Me.GroupBox7.Controls.Add(Me.Button300)
        Me.GroupBox7.Controls.Add(Me.Button220)
        Me.GroupBox7.Controls.Add(Me.Button150)
        Me.GroupBox7.Controls.Add(Me.Button96)
        Me.GroupBox7.Location = New System.Drawing.Point(672, 18)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox7.Size = New System.Drawing.Size(246, 155)
        Me.GroupBox7.TabIndex = 30
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Img kval."
        '
        'HelpOnImages
        '
        Me.HelpOnImages.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnImages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HelpOnImages.Location = New System.Drawing.Point(200, 95)
        Me.HelpOnImages.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.HelpOnImages.Name = "HelpOnImages"
        Me.HelpOnImages.Size = New System.Drawing.Size(30, 31)
        Me.HelpOnImages.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HelpOnImages.TabIndex = 20
        Me.HelpOnImages.TabStop = False
        '
        'Button300
        '
        Me.Button300.AutoSize = True
        Me.Button300.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button300.Location = New System.Drawing.Point(112, 66)
        Me.Button300.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button300.Name = "Button300"
        Me.Button300.Size = New System.Drawing.Size(90, 24)
        Me.Button300.TabIndex = 5
        Me.Button300.Text = "300 DPI"
        Me.Button300.UseVisualStyleBackColor = True
        '
        'Button220
        '
        Me.Button220.AutoSize = True
        Me.Button220.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button220.Location = New System.Drawing.Point(112, 31)
        Me.Button220.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button220.Name = "Button220"
        Me.Button220.Size = New System.Drawing.Size(90, 24)
        Me.Button220.TabIndex = 2
        Me.Button220.Text = "220 DPI"
        Me.Button220.UseVisualStyleBackColor = True
        '
        'Button150
        '
        Me.Button150.AutoSize = True
        Me.Button150.Checked = True
        Me.Button150.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button150.Location = New System.Drawing.Point(9, 66)
        Me.Button150.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button150.Name = "Button150"
        Me.Button150.Size = New System.Drawing.Size(90, 24)
        Me.Button150.TabIndex = 1
        Me.Button150.TabStop = True
        Me.Button150.Text = "150 DPI"
        Me.Button150.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.AutoSize = True
        Me.Button96.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button96.Location = New System.Drawing.Point(9, 31)
        Me.Button96.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(81, 24)
        Me.Button96.TabIndex = 0
        Me.Button96.Text = "96 DPI"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.AutoSize = True
        Me.GroupBox5.Controls.Add(Me.Button_Orientation_Landscape)
        Me.GroupBox5.Controls.Add(Me.Button_Orientation_Portrait)
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(496, 18)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox5.Size = New System.Drawing.Size(159, 154)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Omr a"
        '
        'Button_Orientation_Landscape
        '
        Me.Button_Orientation_Landscape.AutoSize = True
        Me.Button_Orientation_Landscape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Orientation_Landscape.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Orientation_Landscape.Location = New System.Drawing.Point(9, 66)
        Me.Button_Orientation_Landscape.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Orientation_Landscape.Name = "Button_Orientation_Landscape"
        Me.Button_Orientation_Landscape.Size = New System.Drawing.Size(113, 24)
        Me.Button_Orientation_Landscape.TabIndex = 3
        Me.Button_Orientation_Landscape.Text = "Liggende"
        Me.Button_Orientation_Landscape.UseVisualStyleBackColor = True
        '
        'Button_Orientation_Portrait
        '
        Me.Button_Orientation_Portrait.AutoSize = True
        Me.Button_Orientation_Portrait.Checked = True
        Me.Button_Orientation_Portrait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Orientation_Portrait.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Orientation_Portrait.Location = New System.Drawing.Point(10, 31)
        Me.Button_Orientation_Portrait.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Orientation_Portrait.Name = "Button_Orientation_Portrait"
        Me.Button_Orientation_Portrait.Size = New System.Drawing.Size(85, 24)
        Me.Button_Orientation_Portrait.TabIndex = 0
        Me.Button_Orientation_Portrait.TabStop = True
        Me.Button_Orientation_Portrait.Text = "Stående"
        Me.Button_Orientation_Portrait.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChkBoxCoverPage)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.TextBox_Doc_Subtitle)
        Me.GroupBox3.Controls.Add(Me.TextBox_Doc_Title)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 18)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(470, 154)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Opsætning og Dokumentation"
        '
        'ChkBoxCoverPage
        '
        Me.ChkBoxCoverPage.AutoSize = True
        Me.ChkBoxCoverPage.Checked = True
        Me.ChkBoxCoverPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBoxCoverPage.Location = New System.Drawing.Point(28, 109)
        Me.ChkBoxCoverPage.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxCoverPage.Name = "ChkBoxCoverPage"
        Me.ChkBoxCoverPage.Size = New System.Drawing.Size(298, 24)
        Me.ChkBoxCoverPage.TabIndex = 2
        Me.ChkBoxCoverPage.Text = "Inkluder overskrift og metadata"
        Me.ChkBoxCoverPage.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(24, 74)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Undertite"
        '
        'TextBox_Doc_Subtitle
        '
        Me.TextBox_Doc_Subtitle.Location = New System.Drawing.Point(114, 69)
        Me.TextBox_Doc_Subtitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox_Doc_Subtitle.Name = "TextBox_Doc_Subtitle"
        Me.TextBox_Doc_Subtitle.Size = New System.Drawing.Size(337, 26)
        Me.TextBox_Doc_Subtitle.TabIndex = 0
        '
        'TextBox_Doc_Title
        '
        Me.TextBox_Doc_Title.Location = New System.Drawing.Point(15, 29)
        Me.TextBox_Doc_Title.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox_Doc_Title.Name = "TextBox_Doc_Title"
        Me.TextBox_Doc_Title.Size = New System.Drawing.Size(436, 26)
        Me.TextBox_Doc_Title.TabIndex = 0
        '
        'Button_Close_TaskPane
        '
        Me.Button_Close_TaskPane.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Close_TaskPane.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Close_TaskPane.Location = New System.Drawing.Point(765, 715)
        Me.Button_Close_TaskPane.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Close_TaskPane.Name = "Button_Close_TaskPane"
        Me.Button_Close_TaskPane.Size = New System.Drawing.Size(112, 35)
        Me.Button_Close_TaskPane.TabIndex = 26
        Me.Button_Close_TaskPane.Text = "Annuller"
        Me.Button_Close_TaskPane.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HelpOnLayout)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.ChkBoxProducer)
        Me.GroupBox2.Controls.Add(Me.ChkBoxTime)
        Me.GroupBox2.Controls.Add(Me.TextBox_SelectiveLayout)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBox_DefaultLayout)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ChkBoxPresenter)
        Me.GroupBox2.Controls.Add(Me.ChkBoxParticipant)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideNotes)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideCapture)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideSlide)
        Me.GroupBox2.Controls.Add(Me.Button_Add_Selective)
        Me.GroupBox2.Controls.Add(Me.Button_Lay_Selective)
        Me.GroupBox2.Controls.Add(Me.Button_Change_Default)
        Me.GroupBox2.Controls.Add(Me.Button_Lay_Default)
        Me.GroupBox2.Controls.Add(Me.TextBox_Selective_Slides)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(18, 182)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Size = New System.Drawing.Size(638, 488)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Opsætning"
        '
        'HelpOnLayout
        '
        Me.HelpOnLayout.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnLayout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HelpOnLayout.Location = New System.Drawing.Point(196, 20)
        Me.HelpOnLayout.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.HelpOnLayout.Name = "HelpOnLayout"
        Me.HelpOnLayout.Size = New System.Drawing.Size(30, 31)
        Me.HelpOnLayout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HelpOnLayout.TabIndex = 32
        Me.HelpOnLayout.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.PictureBox3)
        Me.GroupBox4.Controls.Add(Me.ListBox2)
        Me.GroupBox4.Location = New System.Drawing.Point(231, 29)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(392, 449)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Elementer"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(26, 378)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(348, 55)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Hvad"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.Resources.ResourceStrings.Option01
        Me.PictureBox3.Location = New System.Drawing.Point(146, 38)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(237, 325)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 20
        Me.ListBox2.Location = New System.Drawing.Point(30, 34)
        Me.ListBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(88, 324)
        Me.ListBox2.TabIndex = 0
        '
        'ChkBoxProducer
        '
        Me.ChkBoxProducer.AutoSize = True
        Me.ChkBoxProducer.Checked = True
        Me.ChkBoxProducer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBoxProducer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxProducer.Location = New System.Drawing.Point(9, 331)
        Me.ChkBoxProducer.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxProducer.Name = "ChkBoxProducer"
        Me.ChkBoxProducer.Size = New System.Drawing.Size(180, 24)
        Me.ChkBoxProducer.TabIndex = 30
        Me.ChkBoxProducer.Text = "Forfatter/producent"
        Me.ChkBoxProducer.UseVisualStyleBackColor = True
        '
        'ChkBoxTime
        '
        Me.ChkBoxTime.AutoSize = True
        Me.ChkBoxTime.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxTime.Location = New System.Drawing.Point(9, 225)
        Me.ChkBoxTime.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxTime.Name = "ChkBoxTime"
        Me.ChkBoxTime.Size = New System.Drawing.Size(198, 24)
        Me.ChkBoxTime.TabIndex = 29
        Me.ChkBoxTime.Text = "Medtag tid og dato"
        Me.ChkBoxTime.UseVisualStyleBackColor = True
        '
        'TextBox_SelectiveLayout
        '
        Me.TextBox_SelectiveLayout.Location = New System.Drawing.Point(96, 185)
        Me.TextBox_SelectiveLayout.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox_SelectiveLayout.MaxLength = 2
        Me.TextBox_SelectiveLayout.Name = "TextBox_SelectiveLayout"
        Me.TextBox_SelectiveLayout.Size = New System.Drawing.Size(34, 26)
        Me.TextBox_SelectiveLayout.TabIndex = 28
        Me.TextBox_SelectiveLayout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 189)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 20)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Tekst på:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 149)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 20)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Andre:"
        '
        'TextBox_DefaultLayout
        '
        Me.TextBox_DefaultLayout.Location = New System.Drawing.Point(96, 63)
        Me.TextBox_DefaultLayout.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox_DefaultLayout.MaxLength = 2
        Me.TextBox_DefaultLayout.Name = "TextBox_DefaultLayout"
        Me.TextBox_DefaultLayout.Size = New System.Drawing.Size(34, 26)
        Me.TextBox_DefaultLayout.TabIndex = 25
        Me.TextBox_DefaultLayout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 68)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 20)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Tekst på:"
        '
        'ChkBoxPresenter
        '
        Me.ChkBoxPresenter.AutoSize = True
        Me.ChkBoxPresenter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxPresenter.Location = New System.Drawing.Point(9, 260)
        Me.ChkBoxPresenter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxPresenter.Name = "ChkBoxPresenter"
        Me.ChkBoxPresenter.Size = New System.Drawing.Size(185, 24)
        Me.ChkBoxPresenter.TabIndex = 23
        Me.ChkBoxPresenter.Text = "Præsentatør/projekt"
        Me.ChkBoxPresenter.UseVisualStyleBackColor = True
        '
        'ChkBoxParticipant
        '
        Me.ChkBoxParticipant.AutoSize = True
        Me.ChkBoxParticipant.Checked = True
        Me.ChkBoxParticipant.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBoxParticipant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxParticipant.Location = New System.Drawing.Point(9, 295)
        Me.ChkBoxParticipant.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxParticipant.Name = "ChkBoxParticipant"
        Me.ChkBoxParticipant.Size = New System.Drawing.Size(191, 24)
        Me.ChkBoxParticipant.TabIndex = 22
        Me.ChkBoxParticipant.Text = "Deltagere/bruger"
        Me.ChkBoxParticipant.UseVisualStyleBackColor = True
        '
        'ChkBoxHideNotes
        '
        Me.ChkBoxHideNotes.AutoSize = True
        Me.ChkBoxHideNotes.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxHideNotes.Location = New System.Drawing.Point(9, 402)
        Me.ChkBoxHideNotes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxHideNotes.Name = "ChkBoxHideNotes"
        Me.ChkBoxHideNotes.Size = New System.Drawing.Size(149, 24)
        Me.ChkBoxHideNotes.TabIndex = 20
        Me.ChkBoxHideNotes.Text = "Skjul slide notes"
        Me.ChkBoxHideNotes.UseVisualStyleBackColor = True
        '
        'ChkBoxHideCapture
        '
        Me.ChkBoxHideCapture.AutoSize = True
        Me.ChkBoxHideCapture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxHideCapture.Location = New System.Drawing.Point(9, 437)
        Me.ChkBoxHideCapture.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxHideCapture.Name = "ChkBoxHideCapture"
        Me.ChkBoxHideCapture.Size = New System.Drawing.Size(206, 24)
        Me.ChkBoxHideCapture.TabIndex = 4
        Me.ChkBoxHideCapture.Text = "Skjul slide billedtekst"
        Me.ChkBoxHideCapture.UseVisualStyleBackColor = True
        '
        'ChkBoxHideSlide
        '
        Me.ChkBoxHideSlide.AutoSize = True
        Me.ChkBoxHideSlide.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ChkBoxHideSlide.Location = New System.Drawing.Point(9, 366)
        Me.ChkBoxHideSlide.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChkBoxHideSlide.Name = "ChkBoxHideSlide"
        Me.ChkBoxHideSlide.Size = New System.Drawing.Size(142, 24)
        Me.ChkBoxHideSlide.TabIndex = 3
        Me.ChkBoxHideSlide.Text = "Skjul slide titel"
        Me.ChkBoxHideSlide.UseVisualStyleBackColor = True
        '
        'Button_Add_Selective
        '
        Me.Button_Add_Selective.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Add_Selective.Location = New System.Drawing.Point(141, 185)
        Me.Button_Add_Selective.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Add_Selective.Name = "Button_Add_Selective"
        Me.Button_Add_Selective.Size = New System.Drawing.Size(81, 35)
        Me.Button_Add_Selective.TabIndex = 17
        Me.Button_Add_Selective.Text = "Tilføj"
        Me.Button_Add_Selective.UseVisualStyleBackColor = True
        '
        'Button_Lay_Selective
        '
        Me.Button_Lay_Selective.AutoSize = True
        Me.Button_Lay_Selective.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Lay_Selective.Location = New System.Drawing.Point(9, 112)
        Me.Button_Lay_Selective.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Lay_Selective.Name = "Button_Lay_Selective"
        Me.Button_Lay_Selective.Size = New System.Drawing.Size(197, 24)
        Me.Button_Lay_Selective.TabIndex = 15
        Me.Button_Lay_Selective.Text = "Specifik for valgte slides"
        Me.Button_Lay_Selective.UseVisualStyleBackColor = True
        '
        'Button_Change_Default
        '
        Me.Button_Change_Default.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Change_Default.Location = New System.Drawing.Point(141, 60)
        Me.Button_Change_Default.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Change_Default.Name = "Button_Change_Default"
        Me.Button_Change_Default.Size = New System.Drawing.Size(81, 35)
        Me.Button_Change_Default.TabIndex = 14
        Me.Button_Change_Default.Text = "Tilføj"
        Me.Button_Change_Default.UseVisualStyleBackColor = True
        '
        'Button_Lay_Default
        '
        Me.Button_Lay_Default.AutoSize = True
        Me.Button_Lay_Default.Checked = True
        Me.Button_Lay_Default.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Lay_Default.Location = New System.Drawing.Point(9, 29)
        Me.Button_Lay_Default.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Lay_Default.Name = "Button_Lay_Default"
        Me.Button_Lay_Default.Size = New System.Drawing.Size(177, 24)
        Me.Button_Lay_Default.TabIndex = 12
        Me.Button_Lay_Default.TabStop = True
        Me.Button_Lay_Default.Text = "Standard opsætning"
        Me.Button_Lay_Default.UseVisualStyleBackColor = True
        '
        'TextBox_Selective_Slides
        '
        Me.TextBox_Selective_Slides.Location = New System.Drawing.Point(72, 145)
        Me.TextBox_Selective_Slides.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox_Selective_Slides.Name = "TextBox_Selective_Slides"
        Me.TextBox_Selective_Slides.Size = New System.Drawing.Size(132, 26)
        Me.TextBox_Selective_Slides.TabIndex = 8
        '
        'Button_Remove_Selective
        '
        Me.Button_Remove_Selective.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Remove_Selective.Location = New System.Drawing.Point(9, 245)
        Me.Button_Remove_Selective.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Remove_Selective.Name = "Button_Remove_Selective"
        Me.Button_Remove_Selective.Size = New System.Drawing.Size(112, 35)
        Me.Button_Remove_Selective.TabIndex = 18
        Me.Button_Remove_Selective.Text = "Fjern"
        Me.Button_Remove_Selective.UseVisualStyleBackColor = True
        '
        'MsgText
        '
        Me.MsgText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MsgText.AutoSize = True
        Me.MsgText.ForeColor = System.Drawing.Color.Blue
        Me.MsgText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.MsgText.Location = New System.Drawing.Point(202, 715)
        Me.MsgText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MsgText.Name = "MsgText"
        Me.MsgText.Size = New System.Drawing.Size(36, 20)
        Me.MsgText.TabIndex = 21
        Me.MsgText.Text = "Hvad"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_TOC_Markers)
        Me.GroupBox1.Controls.Add(Me.HelpOnTopics)
        Me.GroupBox1.Controls.Add(Me.Button_Org_Selledor)
        Me.GroupBox1.Location = New System.Drawing.Point(664, 182)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(375, 166)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Emneangivelser"
        '
        'Button_TOC_Markers
        '
        Me.Button_TOC_Markers.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_TOC_Markers.Location = New System.Drawing.Point(62, 66)
        Me.Button_TOC_Markers.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_TOC_Markers.Name = "Button_TOC_Markers"
        Me.Button_TOC_Markers.Size = New System.Drawing.Size(153, 72)
        Me.Button_TOC_Markers.TabIndex = 11
        Me.Button_TOC_Markers.Text = "Sæt markør"
        Me.Button_TOC_Markers.UseVisualStyleBackColor = True
        '
        'HelpOnTopics
        '
        Me.HelpOnTopics.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnTopics.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HelpOnTopics.Location = New System.Drawing.Point(273, 83)
        Me.HelpOnTopics.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.HelpOnTopics.Name = "HelpOnTopics"
        Me.HelpOnTopics.Size = New System.Drawing.Size(30, 31)
        Me.HelpOnTopics.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HelpOnTopics.TabIndex = 10
        Me.HelpOnTopics.TabStop = False
        '
        'Button_Org_Selledor
        '
        Me.Button_Org_Selledor.AutoSize = True
        Me.Button_Org_Selledor.Checked = True
        Me.Button_Org_Selledor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Org_Selledor.Location = New System.Drawing.Point(9, 31)
        Me.Button_Org_Selledor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Org_Selledor.Name = "Button_Org_Selledor"
        Me.Button_Org_Selledor.Size = New System.Drawing.Size(309, 24)
        Me.Button_Org_Selledor.TabIndex = 7
        Me.Button_Org_Selledor.TabStop = True
        Me.Button_Org_Selledor.Text = "Link titler til indholdsfortegnelsens overskrifter"
        Me.Button_Org_Selledor.UseVisualStyleBackColor = True
        '
        'Button_Continue_Settings
        '
        Me.Button_Continue_Settings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Continue_Settings.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_Continue_Settings.Location = New System.Drawing.Point(918, 715)
        Me.Button_Continue_Settings.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button_Continue_Settings.Name = "Button_Continue_Settings"
        Me.Button_Continue_Settings.Size = New System.Drawing.Size(112, 35)
        Me.Button_Continue_Settings.TabIndex = 25
        Me.Button_Continue_Settings.Text = "Fortsæt"
        Me.Button_Continue_Settings.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.HelpOnRemove)
        Me.GroupBox6.Controls.Add(Me.ListBox1)
        Me.GroupBox6.Controls.Add(Me.Button_Remove_Selective)
        Me.GroupBox6.Location = New System.Drawing.Point(664, 357)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox6.Size = New System.Drawing.Size(375, 312)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Fjern valgte slides"
        '
        'HelpOnRemove
        '
        Me.HelpOnRemove.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnRemove.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HelpOnRemove.Location = New System.Drawing.Point(152, 249)
        Me.HelpOnRemove.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.HelpOnRemove.Name = "HelpOnRemove"
        Me.HelpOnRemove.Size = New System.Drawing.Size(30, 31)
        Me.HelpOnRemove.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HelpOnRemove.TabIndex = 19
        Me.HelpOnRemove.TabStop = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 20
        Me.ListBox1.Location = New System.Drawing.Point(9, 29)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(355, 204)
        Me.ListBox1.TabIndex = 2
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = Global.Resources.ResourceStrings.Selledor__Small2
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(18, 680)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(146, 71)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        '
        'frmDocCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1056, 769)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.MsgText)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button_Close_TaskPane)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_Continue_Settings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmDocCreate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "A work in progress"
        Me.TopMost = True
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.HelpOnImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.HelpOnLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.HelpOnTopics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.HelpOnRemove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
