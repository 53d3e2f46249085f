Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents stgl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents reger As System.Windows.Forms.ToolStripSeparator
    Public WithEvents eewf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents erer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents erfer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents jjj1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents eded As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mksewji1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mksewji As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents dafbgf As System.Windows.Forms.ToolStripSeparator
    Public WithEvents kprklkf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents wweed As System.Windows.Forms.ToolStripSeparator
    Public WithEvents kprklkf1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents fhf As System.Windows.Forms.ToolStripSeparator
    Public WithEvents edee As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents dfcfg As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents spra As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents edwd As System.Windows.Forms.ToolStripSeparator
    Public WithEvents opr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents dweed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents rtgw As System.Windows.Forms.ToolStripSeparator
    Public WithEvents wefer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents spra1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents kl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
