<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, Handles clauses bind through the field itself.
    ''' Assigning a different control to one of them moves its handlers from the old control to the
    ''' new one.
    ''' </summary>
    Friend WithEvents skipErrorNotificationCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' This is the standard Windows Forms DataGridView, not a DotNetBar control, so DotNetBar
    ''' styling applied to the other controls does not reach it.
    ''' </summary>
    Friend WithEvents stationsGrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Friend makes this and every other control field here reachable from any code in the same
    ''' assembly, so other forms can read or set them directly. Each field stays Nothing until a
    ''' control is assigned to it, and a Handles clause on it fires only after that.
    ''' </summary>
    Friend WithEvents maxItStLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' IntegerInput is an integer editor from the DotNetBar Editors namespace, so code reads a
    ''' number from it instead of parsing text. The same type backs the range, copies and decimals
    ''' inputs further down.
    ''' </summary>
    Friend WithEvents maxItStInput As DevComponents.Editors.IntegerInput
    Friend WithEvents correlativeCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents todayDocumentCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' printerList and windowsPrinterComboBox are two separate controls, so a choice made in one is
    ''' not reflected in the other unless code copies it across.
    ''' </summary>
    Friend WithEvents printerList As DevComponents.DotNetBar.ListBoxAdv
    Friend WithEvents printerLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents stationViewCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents stationLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' portComboBox, like the other ComboBoxEx fields, reports its choice through the selected item
    ''' or index, and the index is -1 while nothing is chosen, so readers must allow for that case.
    ''' </summary>
    Friend WithEvents portComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents stationTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents portLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents bemaInfoLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents superviseCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents firmwareUpdateCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents licenseButton As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' The credential fields come in pairs numbered 0 to 14, one LabelX and one TextBoxX each, but
    ''' they are declared out of numeric order, for example 3 before 0. Code that matches a label to
    ''' its box must go by name, not by position in this list.
    ''' </summary>
    Friend WithEvents credential3Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential3TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents testCreditNoteButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents testInvoiceButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents createTestsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents windowsPrinterComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents electronicInvoiceTestCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents countryComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents credential2Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential2TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents saveButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents branchComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents printerNameLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents branchLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' One set of prefix, initial, next and final labels is declared, while the matching inputs
    ''' come in two sets, one for invoices and one for credit notes, so each label heads both rows.
    ''' </summary>
    Friend WithEvents initialLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents finalLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents nextLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents prefixLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents invoicePrefixTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' The from, next and to numbers live in three independent controls, so any relation among
    ''' them, such as next lying between from and to, is kept only by the code that reads or writes
    ''' them.
    ''' </summary>
    Friend WithEvents invoiceFromInput As DevComponents.Editors.IntegerInput
    Friend WithEvents invoiceNextInput As DevComponents.Editors.IntegerInput
    Friend WithEvents invoiceToInput As DevComponents.Editors.IntegerInput
    ''' <summary>
    ''' The credit note row repeats the invoice layout: one prefix text box followed by three
    ''' integer inputs for from, next and to.
    ''' </summary>
    Friend WithEvents creditNotePrefixTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents creditNoteFromInput As DevComponents.Editors.IntegerInput
    Friend WithEvents creditNoteNextInput As DevComponents.Editors.IntegerInput
    Friend WithEvents creditNoteToInput As DevComponents.Editors.IntegerInput
    Friend WithEvents creditNoteFenLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents invoiceFenLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents fiscalProviderComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents providerFenLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential1Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential0Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential1TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential0TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' PanelEx is a container, so controls placed in it belong to its own Controls collection.
    ''' Controls is not recursive, so a walk over the form's Controls alone stops at each panel and
    ''' must descend into it to reach the fields inside.
    ''' </summary>
    Friend WithEvents printersPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents electronicInvoicePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents adjustTransactionCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents label1 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' electronicCopiesInput and invoiceCopiesInput are separate counts, so changing one leaves the
    ''' other untouched.
    ''' </summary>
    Friend WithEvents electronicCopiesInput As DevComponents.Editors.IntegerInput
    Friend WithEvents label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents invoiceCopiesInput As DevComponents.Editors.IntegerInput
    Friend WithEvents multiplyFactorCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents credential5Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential5TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential4TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential4Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential6Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential6TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents reprintTransactionCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' The services fields come as six numbered label and text box pairs, 0 through 5, declared out
    ''' of numeric order like the credentials, so they too must be matched by name.
    ''' </summary>
    Friend WithEvents servicesPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents services5Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents services5TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services4TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services4Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents dataSourcesComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents services0Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents services3Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents sourceLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents services0TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services3TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services1TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services2TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents services1Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents services2Label As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' CheckBoxX exposes its state through Checked, a Boolean, so code reads this and the other
    ''' check boxes as plain true or false values.
    ''' </summary>
    Friend WithEvents useServiceCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents servicesInfoLabel As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' services00Button and services10Button are ButtonX controls and raise Click like ordinary
    ''' buttons, unlike services01ButtonItem declared between them.
    ''' </summary>
    Friend WithEvents services00Button As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' A DotNetBar ButtonItem is an item, not a Control, so walking a container's Controls
    ''' collection will never find it.
    ''' </summary>
    Friend WithEvents services01ButtonItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents services10Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents servicesInfo1Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents label3 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' graphicRepresentationComboBox is read through its selected item or index like the other
    ''' ComboBoxEx fields, so code must handle the -1 index that means no choice.
    ''' </summary>
    Friend WithEvents graphicRepresentationComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents trueAmountCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents credential7Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential7TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential8Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential8TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents skipAppExecutionCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents credential9Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential9TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' credentialsPanel is one more PanelEx container, so the credential controls placed inside it
    ''' are reached through its Controls collection rather than through the form's collection
    ''' directly.
    ''' </summary>
    Friend WithEvents credentialsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents stopPendingSendCheck As DevComponents.DotNetBar.Controls.CheckBoxX
    ''' <summary>
    ''' The tooltip shows a hint only for controls that were given text through SetToolTip.
    ''' </summary>
    Friend WithEvents hintTooltips As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' credential10 through credential14 follow the same label and text box pairing as 0 through 9.
    ''' The text boxes hold plain strings, so any number or format check on their contents falls to
    ''' the code that reads them.
    ''' </summary>
    Friend WithEvents credential10Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential10TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents label4 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' decimalsInput is an IntegerInput, so the count of decimal places comes back as a whole
    ''' number, limited by the control's own minimum and maximum settings.
    ''' </summary>
    Friend WithEvents decimalsInput As DevComponents.Editors.IntegerInput
    Friend WithEvents credential14Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential13Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential12Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential11Label As DevComponents.DotNetBar.LabelX
    Friend WithEvents credential14TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential13TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents credential12TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' Both the labels and the text boxes for credentials 11 to 14 are declared from 14 down to 11,
    ''' the reverse of their numbering, which is one more reason to pair them by name.
    ''' </summary>
    Friend WithEvents credential11TextBox As DevComponents.DotNetBar.Controls.TextBoxX
    ''' <summary>
    ''' This is a plain Windows Forms LinkLabel, so clicks arrive through LinkClicked rather than a
    ''' DotNetBar click event.
    ''' </summary>
    Friend WithEvents getManualLink As System.Windows.Forms.LinkLabel

End Class
