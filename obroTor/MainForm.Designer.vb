Partial Class MainForm
    Inherits Welmero.Components.tbBaseGuiForm

    Friend WithEvents menuSyncToDevice As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents rbtnSoft As Welmero.Components.tbRadioButton
    Friend WithEvents rbtnDownload As Welmero.Components.tbRadioButton
    Friend WithEvents btn_minimize As Welmero.Components.tbButton
    Friend WithEvents btn_close As Welmero.Components.tbButton
    Friend WithEvents menuDownload As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemDeleteTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSet As Welmero.Components.tbButton
    Friend WithEvents mNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents menuNotify As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuItemSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemWeibo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemBBS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuItemRedownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemCopyAddress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemSelectAll As System.Windows.Forms.ToolStripMenuItem

End Class
