<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSlideExtract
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlideExtract))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.extVideo = New System.Windows.Forms.CheckBox()
        Me.extTables = New System.Windows.Forms.CheckBox()
        Me.extSmartArt = New System.Windows.Forms.CheckBox()
        Me.extPictures = New System.Windows.Forms.CheckBox()
        Me.extCharts = New System.Windows.Forms.CheckBox()
        Me.extText = New System.Windows.Forms.CheckBox()
        Me.extNotes = New System.Windows.Forms.CheckBox()
        Me.extImages = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.MsgText = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ButtonTIF = New System.Windows.Forms.RadioButton()
        Me.ButtonPNG = New System.Windows.Forms.RadioButton()
        Me.ButtonJPG = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.extSelective = New System.Windows.Forms.RadioButton()
        Me.extAll = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button300 = New System.Windows.Forms.RadioButton()
        Me.Button220 = New System.Windows.Forms.RadioButton()
        Me.Button150 = New System.Windows.Forms.RadioButton()
        Me.Button96 = New System.Windows.Forms.RadioButton()
        Me.extComments = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.Resources.ResourceStrings.Selledor__Small2
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ProgressBar1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MsgText, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Name = "Panel1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.extComments)
        Me.GroupBox1.Controls.Add(Me.extVideo)
        Me.GroupBox1.Controls.Add(Me.extTables)
        Me.GroupBox1.Controls.Add(Me.extSmartArt)
        Me.GroupBox1.Controls.Add(Me.extPictures)
        Me.GroupBox1.Controls.Add(Me.extCharts)
        Me.GroupBox1.Controls.Add(Me.extText)
        Me.GroupBox1.Controls.Add(Me.extNotes)
        Me.GroupBox1.Controls.Add(Me.extImages)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'extVideo
        '
        resources.ApplyResources(Me.extVideo, "extVideo")
        Me.extVideo.Name = "extVideo"
        Me.extVideo.UseVisualStyleBackColor = True
        '
        'extTables
        '
        resources.ApplyResources(Me.extTables, "extTables")
        Me.extTables.Name = "extTables"
        Me.extTables.UseVisualStyleBackColor = True
        '
        'extSmartArt
        '
        resources.ApplyResources(Me.extSmartArt, "extSmartArt")
        Me.extSmartArt.Name = "extSmartArt"
        Me.extSmartArt.UseVisualStyleBackColor = True
        '
        'extPictures
        '
        resources.ApplyResources(Me.extPictures, "extPictures")
        Me.extPictures.Name = "extPictures"
        Me.extPictures.UseVisualStyleBackColor = True
        '
        'extCharts
        '
        resources.ApplyResources(Me.extCharts, "extCharts")
        Me.extCharts.Name = "extCharts"
        Me.extCharts.UseVisualStyleBackColor = True
        '
        'extText
        '
        resources.ApplyResources(Me.extText, "extText")
        Me.extText.Name = "extText"
        Me.extText.UseVisualStyleBackColor = True
        '
        'extNotes
        '
        resources.ApplyResources(Me.extNotes, "extNotes")
        Me.extNotes.Name = "extNotes"
        Me.extNotes.UseVisualStyleBackColor = True
        '
        'extImages
        '
        resources.ApplyResources(Me.extImages, "extImages")
        Me.extImages.Name = "extImages"
        Me.extImages.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'MsgText
        '
        resources.ApplyResources(Me.MsgText, "MsgText")
        Me.TableLayoutPanel2.SetColumnSpan(Me.MsgText, 2)
        Me.MsgText.Name = "MsgText"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButtonTIF)
        Me.GroupBox3.Controls.Add(Me.ButtonPNG)
        Me.GroupBox3.Controls.Add(Me.ButtonJPG)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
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
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.extSelective)
        Me.GroupBox2.Controls.Add(Me.extAll)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'extSelective
        '
        resources.ApplyResources(Me.extSelective, "extSelective")
        Me.extSelective.Name = "extSelective"
        Me.extSelective.UseVisualStyleBackColor = True
        '
        'extAll
        '
        resources.ApplyResources(Me.extAll, "extAll")
        Me.extAll.Checked = True
        Me.extAll.Name = "extAll"
        Me.extAll.TabStop = True
        Me.extAll.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.Button300)
        Me.GroupBox4.Controls.Add(Me.Button220)
        Me.GroupBox4.Controls.Add(Me.Button150)
        Me.GroupBox4.Controls.Add(Me.Button96)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Button300
        '
        resources.ApplyResources(Me.Button300, "Button300")
        Me.Button300.Name = "Button300"
        Me.Button300.UseVisualStyleBackColor = True
        '
        'Button220
        '
        resources.ApplyResources(Me.Button220, "Button220")
        Me.Button220.Checked = True
        Me.Button220.Name = "Button220"
        Me.Button220.TabStop = True
        Me.Button220.UseVisualStyleBackColor = True
        '
        'Button150
        '
        resources.ApplyResources(Me.Button150, "Button150")
        Me.Button150.Name = "Button150"
        Me.Button150.UseVisualStyleBackColor = True
        '
        'Button96
        '
        resources.ApplyResources(Me.Button96, "Button96")
        Me.Button96.Name = "Button96"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'extComments
        '
        resources.ApplyResources(Me.extComments, "extComments")
        Me.extComments.Name = "extComments"
        Me.extComments.UseVisualStyleBackColor = True
        '
        'frmSlideExtract
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSlideExtract"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents extImages As CheckBox
    Friend WithEvents extNotes As CheckBox
    Friend WithEvents extText As CheckBox
    Friend WithEvents extCharts As CheckBox
    Friend WithEvents extPictures As CheckBox
    Friend WithEvents extVideo As CheckBox
    Friend WithEvents extTables As CheckBox
    Friend WithEvents extSmartArt As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents MsgText As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button220 As RadioButton
    Friend WithEvents Button150 As RadioButton
    Friend WithEvents Button96 As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents extSelective As RadioButton
    Friend WithEvents extAll As RadioButton
    Friend WithEvents Button300 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ButtonTIF As RadioButton
    Friend WithEvents ButtonPNG As RadioButton
    Friend WithEvents ButtonJPG As RadioButton
    Friend WithEvents extComments As CheckBox
End Class
