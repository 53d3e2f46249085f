Partial Class grunt
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents _t1_24 As System.Windows.Forms.TextBox
    Public WithEvents _t1_6 As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _t1_29 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents t1_10 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents grtgrt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_bok_pos1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_bok_sp1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents edewd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents llmm1_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents llmm2_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents llmm3_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents jjj1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl1_ As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents eded As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_tr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TextBox3 As System.Windows.Forms.TextBox
    Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_udel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents TextBox4 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TextBox5 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private Sub InitializeComponent()
        ' Filled by issue "Supports module: grunt's window, its sheet-pile calculation, report and scheme".
    End Sub
End Class
