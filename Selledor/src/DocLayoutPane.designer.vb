<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocLayoutPane
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocLayoutPane))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TextBox_Selective_Slides = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_TOC_Markers = New System.Windows.Forms.Button()
        Me.HelpOnTopics = New System.Windows.Forms.PictureBox()
        Me.Button_Org_Selledor = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkBoxPresenter = New System.Windows.Forms.CheckBox()
        Me.ChkBoxParticipant = New System.Windows.Forms.CheckBox()
        Me.MsgText = New System.Windows.Forms.Label()
        Me.ChkBoxHideNotes = New System.Windows.Forms.CheckBox()
        Me.HelpOnLayout = New System.Windows.Forms.PictureBox()
        Me.ChkBoxHideCapture = New System.Windows.Forms.CheckBox()
        Me.Button_Remove_Selective = New System.Windows.Forms.Button()
        Me.ChkBoxHideSlide = New System.Windows.Forms.CheckBox()
        Me.Button_Add_Selective = New System.Windows.Forms.Button()
        Me.Button_Lay_Selective = New System.Windows.Forms.RadioButton()
        Me.Button_Change_Default = New System.Windows.Forms.Button()
        Me.Button_Lay_Default = New System.Windows.Forms.RadioButton()
        Me.Button_Continue_Settings = New System.Windows.Forms.Button()
        Me.Button_Close_TaskPane = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_Doc_Subtitle = New System.Windows.Forms.TextBox()
        Me.TextBox_Doc_Title = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button_Orientation_LandscapeA4 = New System.Windows.Forms.RadioButton()
        Me.Button_Orientation_Landscape = New System.Windows.Forms.RadioButton()
        Me.Button_Orientation_Portrait = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.HelpOnImages = New System.Windows.Forms.PictureBox()
        Me.Button300 = New System.Windows.Forms.RadioButton()
        Me.Button220 = New System.Windows.Forms.RadioButton()
        Me.Button150 = New System.Windows.Forms.RadioButton()
        Me.Button96 = New System.Windows.Forms.RadioButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ButtonTIF = New System.Windows.Forms.RadioButton()
        Me.ButtonPNG = New System.Windows.Forms.RadioButton()
        Me.ButtonJPG = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.HelpOnTopics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.HelpOnLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.HelpOnImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.AutoArrange = False
        Me.ListView1.BackColor = System.Drawing.SystemColors.Control
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowGroups = False
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabStop = False
        Me.ListView1.TileSize = New System.Drawing.Size(74, 96)
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.SmallIcon
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Blank-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(1, "Title-And-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(2, "Title-And-Two-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(3, "Title-Only-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(4, "Section-Header-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(5, "Title-Content-And-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(6, "Comparison-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(7, "Vertical-Title-And-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(8, "Caption-Only-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(9, "Picture-with-Caption-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(10, "Blank-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(11, "Title-And-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(12, "Title-And-Two-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(13, "Title-Only-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(14, "Section-Header-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(15, "Title-Content-And-Content-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(16, "Comparison-Layout_32x.png")
        Me.ImageList1.Images.SetKeyName(17, "Vertical-Title-And-Content-Layout_32x.png")
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Name = "ListBox1"
        '
        'TextBox_Selective_Slides
        '
        resources.ApplyResources(Me.TextBox_Selective_Slides, "TextBox_Selective_Slides")
        Me.TextBox_Selective_Slides.Name = "TextBox_Selective_Slides"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Button_TOC_Markers)
        Me.GroupBox1.Controls.Add(Me.HelpOnTopics)
        Me.GroupBox1.Controls.Add(Me.Button_Org_Selledor)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Button_TOC_Markers
        '
        resources.ApplyResources(Me.Button_TOC_Markers, "Button_TOC_Markers")
        Me.Button_TOC_Markers.Name = "Button_TOC_Markers"
        Me.Button_TOC_Markers.UseVisualStyleBackColor = True
        '
        'HelpOnTopics
        '
        resources.ApplyResources(Me.HelpOnTopics, "HelpOnTopics")
        Me.HelpOnTopics.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnTopics.Name = "HelpOnTopics"
        Me.HelpOnTopics.TabStop = False
        '
        'Button_Org_Selledor
        '
        resources.ApplyResources(Me.Button_Org_Selledor, "Button_Org_Selledor")
        Me.Button_Org_Selledor.Name = "Button_Org_Selledor"
        Me.Button_Org_Selledor.TabStop = True
        Me.Button_Org_Selledor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.ChkBoxPresenter)
        Me.GroupBox2.Controls.Add(Me.ChkBoxParticipant)
        Me.GroupBox2.Controls.Add(Me.MsgText)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideNotes)
        Me.GroupBox2.Controls.Add(Me.HelpOnLayout)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideCapture)
        Me.GroupBox2.Controls.Add(Me.Button_Remove_Selective)
        Me.GroupBox2.Controls.Add(Me.ChkBoxHideSlide)
        Me.GroupBox2.Controls.Add(Me.Button_Add_Selective)
        Me.GroupBox2.Controls.Add(Me.Button_Lay_Selective)
        Me.GroupBox2.Controls.Add(Me.Button_Change_Default)
        Me.GroupBox2.Controls.Add(Me.Button_Lay_Default)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TextBox_Selective_Slides)
        Me.GroupBox2.Controls.Add(Me.ListView1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'ChkBoxPresenter
        '
        resources.ApplyResources(Me.ChkBoxPresenter, "ChkBoxPresenter")
        Me.ChkBoxPresenter.Name = "ChkBoxPresenter"
        Me.ChkBoxPresenter.UseVisualStyleBackColor = True
        '
        'ChkBoxParticipant
        '
        resources.ApplyResources(Me.ChkBoxParticipant, "ChkBoxParticipant")
        Me.ChkBoxParticipant.Name = "ChkBoxParticipant"
        Me.ChkBoxParticipant.UseVisualStyleBackColor = True
        '
        'MsgText
        '
        resources.ApplyResources(Me.MsgText, "MsgText")
        Me.MsgText.ForeColor = System.Drawing.Color.Blue
        Me.MsgText.Name = "MsgText"
        '
        'ChkBoxHideNotes
        '
        resources.ApplyResources(Me.ChkBoxHideNotes, "ChkBoxHideNotes")
        Me.ChkBoxHideNotes.Name = "ChkBoxHideNotes"
        Me.ChkBoxHideNotes.UseVisualStyleBackColor = True
        '
        'HelpOnLayout
        '
        resources.ApplyResources(Me.HelpOnLayout, "HelpOnLayout")
        Me.HelpOnLayout.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnLayout.Name = "HelpOnLayout"
        Me.HelpOnLayout.TabStop = False
        '
        'ChkBoxHideCapture
        '
        resources.ApplyResources(Me.ChkBoxHideCapture, "ChkBoxHideCapture")
        Me.ChkBoxHideCapture.Name = "ChkBoxHideCapture"
        Me.ChkBoxHideCapture.UseVisualStyleBackColor = True
        '
        'Button_Remove_Selective
        '
        resources.ApplyResources(Me.Button_Remove_Selective, "Button_Remove_Selective")
        Me.Button_Remove_Selective.Name = "Button_Remove_Selective"
        Me.Button_Remove_Selective.UseVisualStyleBackColor = True
        '
        'ChkBoxHideSlide
        '
        resources.ApplyResources(Me.ChkBoxHideSlide, "ChkBoxHideSlide")
        Me.ChkBoxHideSlide.Name = "ChkBoxHideSlide"
        Me.ChkBoxHideSlide.UseVisualStyleBackColor = True
        '
        'Button_Add_Selective
        '
        resources.ApplyResources(Me.Button_Add_Selective, "Button_Add_Selective")
        Me.Button_Add_Selective.Name = "Button_Add_Selective"
        Me.Button_Add_Selective.UseVisualStyleBackColor = True
        '
        'Button_Lay_Selective
        '
        resources.ApplyResources(Me.Button_Lay_Selective, "Button_Lay_Selective")
        Me.Button_Lay_Selective.Name = "Button_Lay_Selective"
        Me.Button_Lay_Selective.UseVisualStyleBackColor = True
        '
        'Button_Change_Default
        '
        resources.ApplyResources(Me.Button_Change_Default, "Button_Change_Default")
        Me.Button_Change_Default.Name = "Button_Change_Default"
        Me.Button_Change_Default.UseVisualStyleBackColor = True
        '
        'Button_Lay_Default
        '
        resources.ApplyResources(Me.Button_Lay_Default, "Button_Lay_Default")
        Me.Button_Lay_Default.Checked = True
        Me.Button_Lay_Default.Name = "Button_Lay_Default"
        Me.Button_Lay_Default.TabStop = True
        Me.Button_Lay_Default.UseVisualStyleBackColor = True
        '
        'Button_Continue_Settings
        '
        resources.ApplyResources(Me.Button_Continue_Settings, "Button_Continue_Settings")
        Me.Button_Continue_Settings.Name = "Button_Continue_Settings"
        Me.Button_Continue_Settings.UseVisualStyleBackColor = True
        '
        'Button_Close_TaskPane
        '
        resources.ApplyResources(Me.Button_Close_TaskPane, "Button_Close_TaskPane")
        Me.Button_Close_TaskPane.Name = "Button_Close_TaskPane"
        Me.Button_Close_TaskPane.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.TextBox_Doc_Subtitle)
        Me.GroupBox3.Controls.Add(Me.TextBox_Doc_Title)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBox_Doc_Subtitle
        '
        resources.ApplyResources(Me.TextBox_Doc_Subtitle, "TextBox_Doc_Subtitle")
        Me.TextBox_Doc_Subtitle.Name = "TextBox_Doc_Subtitle"
        '
        'TextBox_Doc_Title
        '
        resources.ApplyResources(Me.TextBox_Doc_Title, "TextBox_Doc_Title")
        Me.TextBox_Doc_Title.Name = "TextBox_Doc_Title"
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.Button_Orientation_LandscapeA4)
        Me.GroupBox5.Controls.Add(Me.Button_Orientation_Landscape)
        Me.GroupBox5.Controls.Add(Me.Button_Orientation_Portrait)
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Button_Orientation_LandscapeA4
        '
        resources.ApplyResources(Me.Button_Orientation_LandscapeA4, "Button_Orientation_LandscapeA4")
        Me.Button_Orientation_LandscapeA4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Orientation_LandscapeA4.Name = "Button_Orientation_LandscapeA4"
        Me.Button_Orientation_LandscapeA4.UseVisualStyleBackColor = True
        '
        'Button_Orientation_Landscape
        '
        resources.ApplyResources(Me.Button_Orientation_Landscape, "Button_Orientation_Landscape")
        Me.Button_Orientation_Landscape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Orientation_Landscape.Name = "Button_Orientation_Landscape"
        Me.Button_Orientation_Landscape.UseVisualStyleBackColor = True
        '
        'Button_Orientation_Portrait
        '
        resources.ApplyResources(Me.Button_Orientation_Portrait, "Button_Orientation_Portrait")
        Me.Button_Orientation_Portrait.Checked = True
        Me.Button_Orientation_Portrait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Orientation_Portrait.Name = "Button_Orientation_Portrait"
        Me.Button_Orientation_Portrait.TabStop = True
        Me.Button_Orientation_Portrait.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.ListBox1)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.HelpOnImages)
        Me.GroupBox7.Controls.Add(Me.Button300)
        Me.GroupBox7.Controls.Add(Me.Button220)
        Me.GroupBox7.Controls.Add(Me.Button150)
        Me.GroupBox7.Controls.Add(Me.Button96)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'HelpOnImages
        '
        resources.ApplyResources(Me.HelpOnImages, "HelpOnImages")
        Me.HelpOnImages.Image = Global.Resources.ResourceStrings.Help
        Me.HelpOnImages.Name = "HelpOnImages"
        Me.HelpOnImages.TabStop = False
        '
        'Button300
        '
        resources.ApplyResources(Me.Button300, "Button300")
        Me.Button300.Image = Global.Resources.ResourceStrings.best
        Me.Button300.Name = "Button300"
        Me.Button300.UseVisualStyleBackColor = True
        '
        'Button220
        '
        resources.ApplyResources(Me.Button220, "Button220")
        Me.Button220.Checked = True
        Me.Button220.Image = Global.Resources.ResourceStrings.better
        Me.Button220.Name = "Button220"
        Me.Button220.TabStop = True
        Me.Button220.UseVisualStyleBackColor = True
        '
        'Button150
        '
        resources.ApplyResources(Me.Button150, "Button150")
        Me.Button150.Image = Global.Resources.ResourceStrings.better
        Me.Button150.Name = "Button150"
        Me.Button150.UseVisualStyleBackColor = True
        '
        'Button96
        '
        resources.ApplyResources(Me.Button96, "Button96")
        Me.Button96.Image = Global.Resources.ResourceStrings.good
        Me.Button96.Name = "Button96"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.ButtonTIF)
        Me.GroupBox8.Controls.Add(Me.ButtonPNG)
        Me.GroupBox8.Controls.Add(Me.ButtonJPG)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'ButtonTIF
        '
        resources.ApplyResources(Me.ButtonTIF, "ButtonTIF")
        Me.ButtonTIF.Checked = True
        Me.ButtonTIF.Name = "ButtonTIF"
        Me.ButtonTIF.TabStop = True
        Me.ButtonTIF.UseVisualStyleBackColor = True
        '
        'ButtonPNG
        '
        resources.ApplyResources(Me.ButtonPNG, "ButtonPNG")
        Me.ButtonPNG.Name = "ButtonPNG"
        Me.ButtonPNG.UseVisualStyleBackColor = True
        '
        'ButtonJPG
        '
        resources.ApplyResources(Me.ButtonJPG, "ButtonJPG")
        Me.ButtonJPG.Name = "ButtonJPG"
        Me.ButtonJPG.UseVisualStyleBackColor = True
        '
        'DocLayoutPane
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button_Close_TaskPane)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_Continue_Settings)
        Me.Name = "DocLayoutPane"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        CType(Me.HelpOnTopics,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        CType(Me.HelpOnLayout,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        CType(Me.HelpOnImages,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox8.ResumeLayout(false)
        Me.GroupBox8.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents ListView1 As ListView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents TextBox_Selective_Slides As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button_Org_Selledor As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button_Lay_Selective As RadioButton
    Friend WithEvents Button_Change_Default As Button
    Friend WithEvents Button_Lay_Default As RadioButton
    Friend WithEvents HelpOnTopics As PictureBox
    Friend WithEvents HelpOnLayout As PictureBox
    Friend WithEvents Button_Remove_Selective As Button
    Friend WithEvents Button_Add_Selective As Button
    Friend WithEvents Button_Continue_Settings As Button
    Friend WithEvents Button_Close_TaskPane As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents TextBox_Doc_Title As TextBox
    Friend WithEvents TextBox_Doc_Subtitle As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button_Orientation_LandscapeA4 As RadioButton
    Friend WithEvents Button_Orientation_Landscape As RadioButton
    Friend WithEvents Button_Orientation_Portrait As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents Button300 As RadioButton
    Friend WithEvents Button220 As RadioButton
    Friend WithEvents Button150 As RadioButton
    Friend WithEvents Button96 As RadioButton
    Friend WithEvents ChkBoxHideCapture As CheckBox
    Friend WithEvents ChkBoxHideSlide As CheckBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents ButtonTIF As RadioButton
    Friend WithEvents ButtonPNG As RadioButton
    Friend WithEvents ButtonJPG As RadioButton
    Friend WithEvents ChkBoxHideNotes As CheckBox
    Friend WithEvents HelpOnImages As PictureBox
    Friend WithEvents MsgText As Label
    Friend WithEvents Button_TOC_Markers As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents ChkBoxPresenter As CheckBox
    Friend WithEvents ChkBoxParticipant As CheckBox
End Class
