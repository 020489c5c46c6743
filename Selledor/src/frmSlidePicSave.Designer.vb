<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSlidePicSave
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

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlidePicSave))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.zPicNumber = New System.Windows.Forms.TextBox()
        Me.zFileName = New System.Windows.Forms.TextBox()
        Me.zFolderName = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BmpOption = New System.Windows.Forms.RadioButton()
        Me.EmfOption = New System.Windows.Forms.RadioButton()
        Me.TifOption = New System.Windows.Forms.RadioButton()
        Me.fmtPNG = New System.Windows.Forms.RadioButton()
        Me.GifOption = New System.Windows.Forms.RadioButton()
        Me.JpgOption = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.MsgText = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_Selective = New System.Windows.Forms.RadioButton()
        Me.Button_All = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.TableLayoutPanel2.Controls.Add(Me.zPicNumber, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.zFileName, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.zFolderName, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.ProgressBar1, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MsgText, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'zPicNumber
        '
        resources.ApplyResources(Me.zPicNumber, "zPicNumber")
        Me.zPicNumber.Name = "zPicNumber"
        '
        'zFileName
        '
        resources.ApplyResources(Me.zFileName, "zFileName")
        Me.zFileName.Name = "zFileName"
        '
        'zFolderName
        '
        resources.ApplyResources(Me.zFolderName, "zFolderName")
        Me.zFolderName.Name = "zFolderName"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Name = "Panel2"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.BmpOption)
        Me.GroupBox2.Controls.Add(Me.EmfOption)
        Me.GroupBox2.Controls.Add(Me.TifOption)
        Me.GroupBox2.Controls.Add(Me.fmtPNG)
        Me.GroupBox2.Controls.Add(Me.GifOption)
        Me.GroupBox2.Controls.Add(Me.JpgOption)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'BmpOption
        '
        resources.ApplyResources(Me.BmpOption, "fmtBMP")
        Me.BmpOption.Name = "fmtBMP"
        Me.BmpOption.UseVisualStyleBackColor = True
        '
        'EmfOption
        '
        resources.ApplyResources(Me.EmfOption, "fmtEMF")
        Me.EmfOption.Name = "fmtEMF"
        Me.EmfOption.UseVisualStyleBackColor = True
        '
        'TifOption
        '
        resources.ApplyResources(Me.TifOption, "fmtTIF")
        Me.TifOption.Checked = True
        Me.TifOption.Name = "fmtTIF"
        Me.TifOption.TabStop = True
        Me.TifOption.UseVisualStyleBackColor = True
        '
        'fmtPNG
        '
        resources.ApplyResources(Me.fmtPNG, "fmtPNG")
        Me.fmtPNG.Name = "fmtPNG"
        Me.fmtPNG.UseVisualStyleBackColor = True
        '
        'GifOption
        '
        resources.ApplyResources(Me.GifOption, "fmtGIF")
        Me.GifOption.Name = "fmtGIF"
        Me.GifOption.UseVisualStyleBackColor = True
        '
        'JpgOption
        '
        resources.ApplyResources(Me.JpgOption, "fmtJPG")
        Me.JpgOption.Name = "fmtJPG"
        Me.JpgOption.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Name = "Panel1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Button_Selective)
        Me.GroupBox1.Controls.Add(Me.Button_All)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Button_Selective
        '
        resources.ApplyResources(Me.Button_Selective, "Button_Selective")
        Me.Button_Selective.Name = "Button_Selective"
        Me.Button_Selective.UseVisualStyleBackColor = True
        '
        'Button_All
        '
        resources.ApplyResources(Me.Button_All, "Button_All")
        Me.Button_All.Checked = True
        Me.Button_All.Name = "Button_All"
        Me.Button_All.TabStop = True
        Me.Button_All.UseVisualStyleBackColor = True
        '
        'frmSlidePicSave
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
        Me.Name = "frmSlidePicSave"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Selective As System.Windows.Forms.RadioButton
    Friend WithEvents Button_All As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BmpOption As System.Windows.Forms.RadioButton
    Friend WithEvents EmfOption As System.Windows.Forms.RadioButton
    Friend WithEvents TifOption As System.Windows.Forms.RadioButton
    Friend WithEvents fmtPNG As System.Windows.Forms.RadioButton
    Friend WithEvents GifOption As System.Windows.Forms.RadioButton
    Friend WithEvents JpgOption As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents zFolderName As System.Windows.Forms.TextBox
    Friend WithEvents zFileName As System.Windows.Forms.TextBox
    Friend WithEvents zPicNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MsgText As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
End Class
