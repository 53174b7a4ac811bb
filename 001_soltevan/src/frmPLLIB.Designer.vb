Option Strict Off
Option Explicit On
Partial Public Class frmPLLIB
	Inherits System.Windows.Forms.Form
#Region "ñÅÉÅjÉÖÅ["
	Friend WithEvents MenuItemNew As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemListSave As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemSaveName As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemClose As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemEnd As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemExp As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemOpen As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemPgm As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemEdit As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemFilter As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemFilterCancel As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemAllSelect As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemDelete As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemAribGaiji As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemExe As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemSaveEnd As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemSelectChange As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
	Friend WithEvents mniSelectChange As System.Windows.Forms.MenuItem
	Friend WithEvents ToolTipPL As System.Windows.Forms.ToolTip
	Friend WithEvents MenuItemAllowEdit As System.Windows.Forms.MenuItem
	Friend WithEvents chkAllowEdit As System.Windows.Forms.CheckBox
	Friend WithEvents MenuItemInfo As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
	Friend WithEvents mniAllowEdit As System.Windows.Forms.MenuItem
	Friend WithEvents mniInfo As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemFind As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemNextFind As System.Windows.Forms.MenuItem
	Friend WithEvents txtCell As System.Windows.Forms.TextBox
	Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemVer As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemAribGaijiOut As System.Windows.Forms.MenuItem
	Friend WithEvents DataColumn1 As System.Data.DataColumn
	Friend WithEvents DataColumn2 As System.Data.DataColumn
	Friend WithEvents DataColumn8 As System.Data.DataColumn
	Friend WithEvents DataGridTextBoxColumn10 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn11 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn12 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataColumn10 As System.Data.DataColumn
	Friend WithEvents DataGridTextBoxColumn13 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataColumn14 As System.Data.DataColumn
	Friend WithEvents DataColumn15 As System.Data.DataColumn
	Friend WithEvents DataGridTextBoxColumn14 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn15 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemRenameBatch As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemRenameEx As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemRename As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
	Friend WithEvents mniRename As System.Windows.Forms.MenuItem
	Friend WithEvents DataColumn16 As System.Data.DataColumn
	Friend WithEvents DataGridTextBoxColumn16 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents MenuItemTitleOnly As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents MenuItemOption As MenuItem
#End Region 'ñÅÉÅjÉÖÅ[
End Class
