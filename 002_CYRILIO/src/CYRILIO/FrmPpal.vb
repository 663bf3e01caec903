' Declares part of the application's main Metro-styled form: the constructor builds the controls,
' Dispose tears them down, and the WithEvents fields below hold the tab pages, date and integer
' inputs, buttons, tiles, labels and status bar that the rest of the class drives. Because every
' control field is WithEvents, any handler declared with Handles on one of them attaches when
' InitializeComponent assigns that field, so the constructor must call it before the form is used.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Namespace CYRILIO
Partial Public Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private _retryCount As Integer = 0
    Private _cachedValue As Object = 0

    ''' <summary>
    ''' InitializeComponent is the only step here; without it every control field would stay Nothing
    ''' and no Handles-based handler would be attached.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Marked as non-user code so the debugger steps over this teardown by default.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call, where disposing is
            ' True; during finalization they are left alone because they may already have been
            ' finalized, and AndAlso skips the call when no component container exists.
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            ' Running the base call in Finally makes sure the form's own handle and resources are
            ' freed even if disposing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Variables para tabs de diseñador
    Private WithEvents stiTabStyle As DevComponents.DotNetBar.SuperTabItem
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one in code detaches its
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Private WithEvents stiTabAlignment As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiTabSize As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiTextAlignment As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiColor As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiBaseItems As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiCbVisibility As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiCbCustom As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents stiCloseVisibility As DevComponents.DotNetBar.SuperTabItem
    ''' <summary>
    ''' Friend, unlike the Private fields around it, lets other code in the same assembly reach the
    ''' tab control, its six tab pages and the list box.
    ''' </summary>
    Friend WithEvents TabPpal As MetroControls.MetroTabControl
    Friend WithEvents Tab0 As System.Windows.Forms.TabPage
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents Tab2 As System.Windows.Forms.TabPage
    Friend WithEvents Tab3 As System.Windows.Forms.TabPage
    Friend WithEvents Tab4 As System.Windows.Forms.TabPage
    Friend WithEvents Tab5 As System.Windows.Forms.TabPage
    Friend WithEvents List As System.Windows.Forms.ListBox
    Private WithEvents FechaHasta As DevComponents.Editors.DateTimeAdv.DateTimeInput

    Private WithEvents lbHasta As DevComponents.DotNetBar.LabelX
    Private WithEvents btLibroPantalla As DevComponents.DotNetBar.ButtonX
    Private WithEvents cbImpresoraFiscal As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents PrinterLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents FechaDesde As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Private WithEvents lbDesde As DevComponents.DotNetBar.LabelX
    Private WithEvents MetroTilePanel1 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents MTGuardarZ As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents MTGaveta As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents MTNoFiscal As DevComponents.DotNetBar.Metro.MetroTileItem

    Private WithEvents MetroTilePanel2 As DevComponents.DotNetBar.Metro.MetroTilePanel
    Private WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents XReportTile As DevComponents.DotNetBar.Metro.MetroTileItem
    Private WithEvents ZReportTile As DevComponents.DotNetBar.Metro.MetroTileItem

    Private WithEvents Status As DevComponents.DotNetBar.Metro.MetroStatusBar
    Private WithEvents StatusLb As DevComponents.DotNetBar.LabelItem
    Private WithEvents LbEmpre As DevComponents.DotNetBar.LabelX

    Private WithEvents lbModelo As DevComponents.DotNetBar.LabelX
    Private WithEvents lbSerial As DevComponents.DotNetBar.LabelX
    Private WithEvents LBID As DevComponents.DotNetBar.LabelX

    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents ZNumberInput As DevComponents.Editors.IntegerInput
    Private WithEvents ZNumberButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Private WithEvents FechaA As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Private WithEvents ZDayButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Private WithEvents intDesde As DevComponents.Editors.IntegerInput
    Private WithEvents intHasta As DevComponents.Editors.IntegerInput
    Private WithEvents NumberButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents TxLeer As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents BTGuardarZ As DevComponents.DotNetBar.ButtonX
    Private WithEvents BTZSaver As DevComponents.DotNetBar.ButtonX
    Private WithEvents btLibroExcel As DevComponents.DotNetBar.ButtonX
    Private WithEvents lbVeriZ As DevComponents.DotNetBar.LabelX
End Class
End Namespace
