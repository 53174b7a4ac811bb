Partial Public Class frmPLLIB
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemListOpenAdd As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemView As System.Windows.Forms.MenuItem
    Friend WithEvents cmnCol As System.Windows.Forms.ContextMenu
    Friend WithEvents mniCol01 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol02 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol03 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol04 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol05 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol07 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol08 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol09 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol10 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol11 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol12 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol00 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol13 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol14 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol15 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCol06 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemToolTip As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTipDG As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItemStreamInfo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mniStreamInfo As System.Windows.Forms.MenuItem
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataGridTextBoxColumn17 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents mniCol16 As System.Windows.Forms.MenuItem
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataGridBoolColumn1 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents MenuItemPlayList As System.Windows.Forms.MenuItem
    Friend WithEvents mniPlayList As System.Windows.Forms.MenuItem

#End Region

End Class
