<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCounts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCounts))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.SlideCount = New System.Windows.Forms.TextBox()
        Me.Sections = New System.Windows.Forms.TextBox()
        Me.Charts = New System.Windows.Forms.TextBox()
        Me.Comments = New System.Windows.Forms.TextBox()
        Me.Media = New System.Windows.Forms.TextBox()
        Me.Notes = New System.Windows.Forms.TextBox()
        Me.Pictures = New System.Windows.Forms.TextBox()
        Me.SmartArt = New System.Windows.Forms.TextBox()
        Me.Tables = New System.Windows.Forms.TextBox()
        Me.TextCtr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.WordNotesCtr = New System.Windows.Forms.TextBox()
        Me.WordSlidesCtr = New System.Windows.Forms.TextBox()
        Me.TotalWordsCtr = New System.Windows.Forms.TextBox()
        Me.MsgText = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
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
        Me.TableLayoutPanel2.Controls.Add(Me.Label23, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.SlideCount, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Sections, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Charts, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Comments, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Media, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Notes, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Pictures, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.SmartArt, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Tables, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.TextCtr, 1, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label26, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label21, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label42, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label25, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.WordNotesCtr, 1, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.WordSlidesCtr, 1, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.TotalWordsCtr, 1, 14)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'SlideCount
        '
        resources.ApplyResources(Me.SlideCount, "SlideCount")
        Me.SlideCount.BackColor = System.Drawing.SystemColors.Control
        Me.SlideCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SlideCount.Name = "SlideCount"
        '
        'Sections
        '
        resources.ApplyResources(Me.Sections, "Sections")
        Me.Sections.BackColor = System.Drawing.SystemColors.Control
        Me.Sections.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Sections.Name = "Sections"
        '
        'Charts
        '
        resources.ApplyResources(Me.Charts, "Charts")
        Me.Charts.BackColor = System.Drawing.SystemColors.Control
        Me.Charts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Charts.Name = "Charts"
        '
        'Comments
        '
        resources.ApplyResources(Me.Comments, "Comments")
        Me.Comments.BackColor = System.Drawing.SystemColors.Control
        Me.Comments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Comments.Name = "Comments"
        '
        'Media
        '
        resources.ApplyResources(Me.Media, "Media")
        Me.Media.BackColor = System.Drawing.SystemColors.Control
        Me.Media.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Media.Name = "Media"
        '
        'Notes
        '
        resources.ApplyResources(Me.Notes, "Notes")
        Me.Notes.BackColor = System.Drawing.SystemColors.Control
        Me.Notes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Notes.Name = "Notes"
        '
        'Pictures
        '
        resources.ApplyResources(Me.Pictures, "Pictures")
        Me.Pictures.BackColor = System.Drawing.SystemColors.Control
        Me.Pictures.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Pictures.Name = "Pictures"
        '
        'SmartArt
        '
        resources.ApplyResources(Me.SmartArt, "SmartArt")
        Me.SmartArt.BackColor = System.Drawing.SystemColors.Control
        Me.SmartArt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SmartArt.Name = "SmartArt"
        '
        'Tables
        '
        resources.ApplyResources(Me.Tables, "Tables")
        Me.Tables.BackColor = System.Drawing.SystemColors.Control
        Me.Tables.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tables.Name = "Tables"
        '
        'TextCtr
        '
        resources.ApplyResources(Me.TextCtr, "TextCtr")
        Me.TextCtr.BackColor = System.Drawing.SystemColors.Control
        Me.TextCtr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextCtr.Name = "TextCtr"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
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
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel2.SetRowSpan(Me.Panel1, 11)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.Resources.ResourceStrings.Yawn
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'WordNotesCtr
        '
        resources.ApplyResources(Me.WordNotesCtr, "WordNotesCtr")
        Me.WordNotesCtr.BackColor = System.Drawing.SystemColors.Control
        Me.WordNotesCtr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WordNotesCtr.Name = "WordNotesCtr"
        '
        'WordSlidesCtr
        '
        resources.ApplyResources(Me.WordSlidesCtr, "WordSlidesCtr")
        Me.WordSlidesCtr.BackColor = System.Drawing.SystemColors.Control
        Me.WordSlidesCtr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WordSlidesCtr.Name = "WordSlidesCtr"
        '
        'TotalWordsCtr
        '
        resources.ApplyResources(Me.TotalWordsCtr, "TotalWordsCtr")
        Me.TotalWordsCtr.BackColor = System.Drawing.SystemColors.Control
        Me.TotalWordsCtr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TotalWordsCtr.Name = "TotalWordsCtr"
        '
        'MsgText
        '
        resources.ApplyResources(Me.MsgText, "MsgText")
        Me.MsgText.ForeColor = System.Drawing.Color.RoyalBlue
        Me.MsgText.Name = "MsgText"
        '
        'frmCounts
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.MsgText)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCounts"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents SlideCount As TextBox
    Friend WithEvents Sections As TextBox
    Friend WithEvents Charts As TextBox
    Friend WithEvents Comments As TextBox
    Friend WithEvents Media As TextBox
    Friend WithEvents Notes As TextBox
    Friend WithEvents Pictures As TextBox
    Friend WithEvents SmartArt As TextBox
    Friend WithEvents Tables As TextBox
    Friend WithEvents TextCtr As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents WordSlidesCtr As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents WordNotesCtr As TextBox
    Friend WithEvents TotalWordsCtr As TextBox
    Friend WithEvents MsgText As Label
End Class
