Partial Public Class ParkMain
    Inherits ISH.PlugInLib.AbstractPlugInUC

#Region "Vom Komponenten-Designer generierter Code"
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSharingUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAbtVerwalten As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRemoveUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbtEditLabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbtEditCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mnuChangeAbt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmnuMultiEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTextUAbt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTextBemerkung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTextCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdUpdateIPA As System.Windows.Forms.Button
    Friend WithEvents chkAbt As System.Windows.Forms.CheckBox
    Friend WithEvents cmsParkplatzShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colSelected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colPP_Pnum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_Parktyp As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colPP_ParkBez As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_RKVID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_UAbt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_IDENT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_Bemerk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKZ2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKZ3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_DSTNRK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_DSTNRZK As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AbwVon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AbwBis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPP_Fill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmsDeleteParkplatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents hlp As ISH.BLL.ISHHelpProvider
#End Region

    Public Enum ErrScreenEnum As Integer
        NoError = 0
        NoDataSource = 1
        NoDrawing = 2
        NoKeys = 3
    End Enum
End Class
