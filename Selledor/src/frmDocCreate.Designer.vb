Partial Class frmDocCreate
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonTIF As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPNG As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonJPG As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents HelpOnImages As System.Windows.Forms.PictureBox
    Friend WithEvents Button300 As System.Windows.Forms.RadioButton
    Friend WithEvents Button220 As System.Windows.Forms.RadioButton
    Friend WithEvents Button150 As System.Windows.Forms.RadioButton
    Friend WithEvents Button96 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Orientation_Landscape As System.Windows.Forms.RadioButton
    Friend WithEvents Button_Orientation_Portrait As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Doc_Subtitle As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Doc_Title As System.Windows.Forms.TextBox
    Friend WithEvents Button_Close_TaskPane As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkBoxPresenter As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBoxParticipant As System.Windows.Forms.CheckBox
    Friend WithEvents MsgText As System.Windows.Forms.Label
    Friend WithEvents ChkBoxHideNotes As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBoxHideCapture As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Remove_Selective As System.Windows.Forms.Button
    Friend WithEvents ChkBoxHideSlide As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Add_Selective As System.Windows.Forms.Button
    Friend WithEvents Button_Lay_Selective As System.Windows.Forms.RadioButton
    Friend WithEvents Button_Change_Default As System.Windows.Forms.Button
    Friend WithEvents Button_Lay_Default As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_Selective_Slides As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_TOC_Markers As System.Windows.Forms.Button
    Friend WithEvents HelpOnTopics As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Org_Selledor As System.Windows.Forms.RadioButton
    Friend WithEvents Button_Continue_Settings As System.Windows.Forms.Button
End Class
