Imports System.Data.OleDb
Imports System.Web
Imports Welmero.Components
Imports Welmero.Utils

Partial Class MainForm
    Inherits tbBaseGuiForm

    Friend WithEvents menuItemAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemLite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbtnFileSharing As tbRadioButton
    Friend WithEvents pnlNewTask As tbPanel
    Friend WithEvents btnNewTask As tbButton
    Friend WithEvents tbSearchOut As Welmero.Components.tbSearch
    Friend WithEvents pnlRecommend As System.Windows.Forms.Panel
    Friend WithEvents wbsRecommend As System.Windows.Forms.WebBrowser
    Friend WithEvents tlpContent As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlSearch As tbPanel
    Friend WithEvents btnSelectDevice As tbButton
    Friend WithEvents tbSearch As Welmero.Components.tbSearch
    Friend WithEvents pnlSoft As System.Windows.Forms.Panel
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents pnlFileSharing As System.Windows.Forms.Panel
    Friend WithEvents lblFileSharingNoDevice As tbLabel
    Friend WithEvents pnlDownload As System.Windows.Forms.Panel
    Friend WithEvents btnSearchOut As tbButton
    Friend WithEvents txtSearchOut As tbTextBox
    Friend WithEvents lblSubhead As System.Windows.Forms.Label
    Friend WithEvents lblTiltle As System.Windows.Forms.Label
    Friend WithEvents btnNewTaskCenter As tbButton
    Friend WithEvents pnlState As System.Windows.Forms.Panel
    Friend WithEvents lblSoftNum As System.Windows.Forms.Label
    Friend WithEvents btnSelectDeviceDownload As tbButton
End Class
