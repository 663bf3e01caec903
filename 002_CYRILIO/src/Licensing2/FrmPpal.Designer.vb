Namespace Licensing2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents stiTabStyle As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiTabAlignment As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiTabSize As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiTextAlignment As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiColor As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiBaseItems As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiCbVisibility As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiCbCustom As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents stiCloseVisibility As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents TabPpal As MetroControls.MetroTabControl
    Friend WithEvents Tab0 As System.Windows.Forms.TabPage
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents Tab2 As System.Windows.Forms.TabPage
    Friend WithEvents Tab3 As System.Windows.Forms.TabPage
    Friend WithEvents Tab4 As System.Windows.Forms.TabPage
    Friend WithEvents Tab5 As System.Windows.Forms.TabPage
    Friend WithEvents List As System.Windows.Forms.ListBox
    Friend WithEvents FechaHasta As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents lbHasta As DevComponents.DotNetBar.LabelX
    Friend WithEvents btLibroPantalla As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbImpresoraFiscal As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PrinterLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents FechaDesde As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents lbDesde As DevComponents.DotNetBar.LabelX
    Friend WithEvents MetroTilePanel1 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents MTGuardarZ As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents MTGaveta As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents MTNoFiscal As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents MetroTilePanel2 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents XReportTile As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents ZReportTile As DevComponents.DotNetBar.Metro.MetroTileItem
    Friend WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents StatusLb As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LbEmpre As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbModelo As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbSerial As DevComponents.DotNetBar.LabelX
    Friend WithEvents LBID As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ZNumberInput As DevComponents.Editors.IntegerInput
    Friend WithEvents ZNumberButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents FechaA As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents ZDayButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents intDesde As DevComponents.Editors.IntegerInput
    Friend WithEvents intHasta As DevComponents.Editors.IntegerInput
    Friend WithEvents NumberButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TxLeer As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents BTGuardarZ As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BTZSaver As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btLibroExcel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbVeriZ As DevComponents.DotNetBar.LabelX
    Friend WithEvents btBorrar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbTAX As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbBase As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbExento As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbNroZ As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbTipoDoc As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Tab6 As System.Windows.Forms.TabPage
    Friend WithEvents TaxALabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TaxRLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TaxGLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents InvoiceTaxALabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents InvoiceTaxRLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents InvoiceTaxGLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnUPTax As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TaxMessageLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbReportesTipo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btReset As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbTipoBusqueda As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents dtFechaHasta As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtFechaDesde As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ckReteIVA As DevComponents.DotNetBar.Controls.CheckBoxX

    Private _stateFlag As Boolean
End Class
End Namespace
