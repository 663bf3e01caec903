Partial Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Friend WithEvents txCredencial0 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelExImpresoras As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelExFactElectronica As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ckAjustarTransaccion As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents iiNroCopiasFE As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents iiNroCopiasIF As DevComponents.Editors.IntegerInput
    Friend WithEvents ckMultiplicarFactor As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbCredencial5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial5 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txCredencial4 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbCredencial4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbCredencial6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial6 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ckReImpTransaccion As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PanelServicios As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbServicios5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txServicios5 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txServicios4 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbServicios4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbFuentesDatos As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lbServicios0 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbServicios3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbFuente As DevComponents.DotNetBar.LabelX
    Friend WithEvents txServicios0 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txServicios3 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txServicios1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txServicios2 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbServicios1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbServicios2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ckUsarServicio As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbServiciosInfo As DevComponents.DotNetBar.LabelX
    Friend WithEvents btServicios00 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btServicios01 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btServicios10 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbServiciosInfo1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbRepresentacionGrafica As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ckMontoVerdadero As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbCredencial7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial7 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbCredencial8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial8 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ckNoVerificarEjecucionApp As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbCredencial9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial9 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelCredenciales As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ckDetenerEnvioTransPendientes As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lbCredencial10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txCredencial10 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents iiDecimales As DevComponents.Editors.IntegerInput
    ' The container the designer's components use (the English-named copy, frmPanelConfiguracion.vb, is left out of the build).
    Private _components As System.ComponentModel.IContainer
End Class
