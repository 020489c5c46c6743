<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccessibility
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
        Dim componentResources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccessibility))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.GroupBox_DocRange = New System.Windows.Forms.GroupBox()
        Me.GroupBox_ObjList = New System.Windows.Forms.GroupBox()
        Me.ObjListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.DocSelective = New System.Windows.Forms.RadioButton()
        Me.DocAll = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox_ActionsPane = New System.Windows.Forms.GroupBox()
        Me.GroupBox_ExistingText = New System.Windows.Forms.GroupBox()
        Me.ReplaceExisting = New System.Windows.Forms.RadioButton()
        Me.ReplaceDoNot = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Action = New System.Windows.Forms.GroupBox()
        Me.ReviewAndEdit = New System.Windows.Forms.RadioButton()
        Me.AutoGenerate = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox_ReviewAndEditPane = New System.Windows.Forms.GroupBox()
        Me.Begin = New System.Windows.Forms.Button()
        Me.Button_Back = New System.Windows.Forms.Button()
        Me.Button_Apply = New System.Windows.Forms.Button()
        Me.Button_Next = New System.Windows.Forms.Button()
        Me.TextBox_Description = New System.Windows.Forms.RichTextBox()
        Me.Label_Description = New System.Windows.Forms.Label()
        Me.TextBox_Title = New System.Windows.Forms.TextBox()
        Me.Label_Title = New System.Windows.Forms.Label()
        Me.MsgText = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox_DocRange.SuspendLayout()
        Me.GroupBox_ObjList.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox_ActionsPane.SuspendLayout()
        Me.GroupBox_ExistingText.SuspendLayout()
        Me.GroupBox_Action.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox_ReviewAndEditPane.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        componentResources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Resources.ResourceStrings.Selledor__Small2
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        componentResources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MsgText, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel1
        '
        componentResources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.OK_Button)
        Me.Panel1.Controls.Add(Me.GroupBox_DocRange)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 2)
        '
        'OK_Button
        '
        componentResources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'GroupBox_DocRange
        '
        componentResources.ApplyResources(Me.GroupBox_DocRange, "GroupBox_DocRange")
        Me.GroupBox_DocRange.Controls.Add(Me.GroupBox_ObjList)
        Me.GroupBox_DocRange.Controls.Add(Me.DocSelective)
        Me.GroupBox_DocRange.Controls.Add(Me.DocAll)
        Me.GroupBox_DocRange.Name = "GroupBox_DocRange"
        Me.GroupBox_DocRange.TabStop = False
        '
        'GroupBox_ObjList
        '
        componentResources.ApplyResources(Me.GroupBox_ObjList, "GroupBox_ObjList")
        Me.GroupBox_ObjList.Controls.Add(Me.ObjListBox1)
        Me.GroupBox_ObjList.Name = "GroupBox_ObjList"
        Me.GroupBox_ObjList.TabStop = False
        '
        'ObjListBox1
        '
        componentResources.ApplyResources(Me.ObjListBox1, "ObjListBox1")
        Me.ObjListBox1.FormattingEnabled = True
        Me.ObjListBox1.Name = "ObjListBox1"
        '
        'DocSelective
        '
        componentResources.ApplyResources(Me.DocSelective, "DocSelective")
        Me.DocSelective.Name = "DocSelective"
        Me.DocSelective.UseVisualStyleBackColor = True
        '
        'DocAll
        '
        componentResources.ApplyResources(Me.DocAll, "DocAll")
        Me.DocAll.Checked = True
        Me.DocAll.Name = "DocAll"
        Me.DocAll.TabStop = True
        Me.DocAll.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        componentResources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.GroupBox_ActionsPane)
        Me.Panel2.Name = "Panel2"
        '
        'GroupBox_ActionsPane
        '
        componentResources.ApplyResources(Me.GroupBox_ActionsPane, "GroupBox_ActionsPane")
        Me.GroupBox_ActionsPane.Controls.Add(Me.GroupBox_ExistingText)
        Me.GroupBox_ActionsPane.Controls.Add(Me.GroupBox_Action)
        Me.GroupBox_ActionsPane.Name = "GroupBox_ActionsPane"
        Me.GroupBox_ActionsPane.TabStop = False
        '
        'GroupBox_ExistingText
        '
        componentResources.ApplyResources(Me.GroupBox_ExistingText, "GroupBox_ExistingText")
        Me.GroupBox_ExistingText.Controls.Add(Me.ReplaceExisting)
        Me.GroupBox_ExistingText.Controls.Add(Me.ReplaceDoNot)
        Me.GroupBox_ExistingText.Name = "GroupBox_ExistingText"
        Me.GroupBox_ExistingText.TabStop = False
        '
        'ReplaceExisting
        '
        componentResources.ApplyResources(Me.ReplaceExisting, "ReplaceExisting")
        Me.ReplaceExisting.Name = "ReplaceExisting"
        Me.ReplaceExisting.TabStop = True
        Me.ReplaceExisting.UseVisualStyleBackColor = True
        '
        'ReplaceDoNot
        '
        componentResources.ApplyResources(Me.ReplaceDoNot, "ReplaceDoNot")
        Me.ReplaceDoNot.Name = "ReplaceDoNot"
        Me.ReplaceDoNot.TabStop = True
        Me.ReplaceDoNot.UseVisualStyleBackColor = True
        '
        'GroupBox_Action
        '
        componentResources.ApplyResources(Me.GroupBox_Action, "GroupBox_Action")
        Me.GroupBox_Action.Controls.Add(Me.ReviewAndEdit)
        Me.GroupBox_Action.Controls.Add(Me.AutoGenerate)
        Me.GroupBox_Action.Name = "GroupBox_Action"
        Me.GroupBox_Action.TabStop = False
        '
        'ReviewAndEdit
        '
        componentResources.ApplyResources(Me.ReviewAndEdit, "ReviewAndEdit")
        Me.ReviewAndEdit.Name = "ReviewAndEdit"
        Me.ReviewAndEdit.TabStop = True
        Me.ReviewAndEdit.UseVisualStyleBackColor = True
        '
        'AutoGenerate
        '
        componentResources.ApplyResources(Me.AutoGenerate, "AutoGenerate")
        Me.AutoGenerate.Name = "AutoGenerate"
        Me.AutoGenerate.TabStop = True
        Me.AutoGenerate.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        componentResources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.GroupBox_ReviewAndEditPane)
        Me.Panel3.Name = "Panel3"
        '
        'GroupBox_ReviewAndEditPane
        '
        componentResources.ApplyResources(Me.GroupBox_ReviewAndEditPane, "GroupBox_ReviewAndEditPane")
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Begin)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Button_Back)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Button_Apply)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Button_Next)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.TextBox_Description)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Label_Description)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.TextBox_Title)
        Me.GroupBox_ReviewAndEditPane.Controls.Add(Me.Label_Title)
        Me.GroupBox_ReviewAndEditPane.Name = "GroupBox_ReviewAndEditPane"
        Me.GroupBox_ReviewAndEditPane.TabStop = False
        '
        'Begin
        '
        componentResources.ApplyResources(Me.Begin, "Begin")
        Me.Begin.Name = "Begin"
        Me.Begin.UseVisualStyleBackColor = True
        '
        'Button_Back
        '
        componentResources.ApplyResources(Me.Button_Back, "Button_Back")
        Me.Button_Back.Image = Resources.ResourceStrings.nav_rounded_green_left
        Me.Button_Back.Name = "Button_Back"
        Me.Button_Back.UseVisualStyleBackColor = True
        '
        'Button_Apply
        '
        componentResources.ApplyResources(Me.Button_Apply, "Button_Apply")
        Me.Button_Apply.Name = "Button_Apply"
        Me.Button_Apply.UseVisualStyleBackColor = True
        '
        'Button_Next
        '
        componentResources.ApplyResources(Me.Button_Next, "Button_Next")
        Me.Button_Next.Image = Resources.ResourceStrings.nav_rounded_green_right
        Me.Button_Next.Name = "Button_Next"
        Me.Button_Next.UseVisualStyleBackColor = True
        '
        'TextBox_Description
        '
        componentResources.ApplyResources(Me.TextBox_Description, "TextBox_Description")
        Me.TextBox_Description.Name = "TextBox_Description"
        '
        'Label_Description
        '
        componentResources.ApplyResources(Me.Label_Description, "Label_Description")
        Me.Label_Description.Name = "Label_Description"
        '
        'TextBox_Title
        '
        componentResources.ApplyResources(Me.TextBox_Title, "TextBox_Title")
        Me.TextBox_Title.Name = "TextBox_Title"
        '
        'Label_Title
        '
        componentResources.ApplyResources(Me.Label_Title, "Label_Title")
        Me.Label_Title.Name = "Label_Title"
        '
        'MsgText
        '
        componentResources.ApplyResources(Me.MsgText, "MsgText")
        Me.TableLayoutPanel1.SetColumnSpan(Me.MsgText, 2)
        Me.MsgText.Name = "MsgText"
        '
        'frmAccessibility
        '
        componentResources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmAccessibility"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox_DocRange.ResumeLayout(False)
        Me.GroupBox_DocRange.PerformLayout()
        Me.GroupBox_ObjList.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox_ActionsPane.ResumeLayout(False)
        Me.GroupBox_ExistingText.ResumeLayout(False)
        Me.GroupBox_ExistingText.PerformLayout()
        Me.GroupBox_Action.ResumeLayout(False)
        Me.GroupBox_Action.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox_ReviewAndEditPane.ResumeLayout(False)
        Me.GroupBox_ReviewAndEditPane.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox_DocRange As GroupBox
    Friend WithEvents GroupBox_ObjList As GroupBox
    Friend WithEvents ObjListBox1 As CheckedListBox
    Friend WithEvents DocSelective As RadioButton
    Friend WithEvents DocAll As RadioButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox_ExistingText As GroupBox
    Friend WithEvents ReplaceExisting As RadioButton
    Friend WithEvents ReplaceDoNot As RadioButton
    Friend WithEvents GroupBox_Action As GroupBox
    Friend WithEvents ReviewAndEdit As RadioButton
    Friend WithEvents AutoGenerate As RadioButton
    Friend WithEvents Panel3 As Panel
    Friend WithEvents GroupBox_ReviewAndEditPane As GroupBox
    Friend WithEvents TextBox_Description As RichTextBox
    Friend WithEvents Label_Description As Label
    Friend WithEvents TextBox_Title As TextBox
    Friend WithEvents Label_Title As Label
    Friend WithEvents MsgText As Label
    Friend WithEvents Button_Apply As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents Button_Back As Button
    Friend WithEvents Button_Next As Button
    Friend WithEvents GroupBox_ActionsPane As GroupBox
    Friend WithEvents Begin As Button
End Class
