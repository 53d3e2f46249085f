Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents stgl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents stgl2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents m_oprokid As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents erer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_spravka_oprokid As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_dop As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _sem_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_seism As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_shirina_nepr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_shirina_prod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents m_kf_nagr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents kprklkf1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents m_tr_raschet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_tr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents spra As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents opr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_sait As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents m_obnov As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents spra1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents kl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
