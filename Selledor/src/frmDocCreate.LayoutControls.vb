Partial Class frmDocCreate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field below is declared WithEvents, so a method with a Handles clause naming one of
    ''' these fields receives that control's events, and assigning a new instance to the field moves
    ''' those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents ChkBoxCoverPage As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_SelectiveLayout As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_DefaultLayout As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each of these fields is Friend, so any code in the same assembly can reach the control, not
    ''' only this form.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents HelpOnRemove As System.Windows.Forms.PictureBox
    Friend WithEvents ChkBoxTime As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ChkBoxProducer As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HelpOnLayout As System.Windows.Forms.PictureBox
End Class
