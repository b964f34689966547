Partial Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend WithEvents menuItemAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwSendData As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrSendData As System.Windows.Forms.Timer
    Friend WithEvents bgwCheckUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrUpgrade As System.Windows.Forms.Timer
    Friend WithEvents menuItemUpgrade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents rbtnRecommend As Welmero.Components.tbRadioButton
    Friend WithEvents btnMenu As Welmero.Components.tbButton
    Friend WithEvents menuSet As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemWelmero As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemUpgrade2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItemWeibo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemBBS2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemAbout2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwAnalyseAppSite As System.ComponentModel.BackgroundWorker
    Friend WithEvents btntbLiteAbout As Welmero.Components.tbButton
    Friend WithEvents munSearch As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemSoftName As System.Windows.Forms.ToolStripMenuItem
End Class
