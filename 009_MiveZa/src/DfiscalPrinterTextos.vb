Imports App

''' <summary>
''' The texts and print-option ids DfiscalPrinter names, which exist nowhere else under these names. The option ids
''' are the ones FiscalCatalog.getLImpDetalle / getLImpCierre list and FiscalPrinterService2 (the other VE driver)
''' prints the same fields under; the marker joins reference values as there. StOK is the ready status the spooler
''' compares with ("0").
''' </summary>
Partial Public Class DfiscalPrinter
    ''' <summary>
    ''' Both status texts are Strings, so a reply has to be compared with them as text: an integer 0
    ''' must be converted before the comparison.
    ''' </summary>
    Private Const StOK As String = "0"
    Private Const StError As String = "1"
    Private Const StTxtVacio As String = ""
    ''' <summary>
    ''' StTxtSerial and StTxtRIF take one argument ({0}), and each StTxtErr pattern takes two ({0}
    ''' and {1}). String.Format must be given both, or the {1} placeholder throws a FormatException.
    ''' </summary>
    Private Const StTxtSerial As String = "Serial: {0}"
    ''' <summary>
    ''' Each of StTxtErr5 to StTxtErr10 names the stage that failed: communication, features,
    ''' status, last transaction, X report and Z report. All of them begin with the same "Dfiscal:"
    ''' prefix.
    ''' </summary>
    Private Const StTxtErr5 As String = "Dfiscal: error de comunicación {0} - {1}"
    Private Const StTxtErr6 As String = "Dfiscal: error al leer las características {0} - {1}"
    Private Const StTxtErr7 As String = "Dfiscal: error al leer el estado {0} - {1}"
    Private Const StTxtErr8 As String = "Dfiscal: error al leer la última transacción {0} - {1}"
    Private Const StTxtErr9 As String = "Dfiscal: error en el reporte X {0} - {1}"
    Private Const StTxtErr10 As String = "Dfiscal: error en el reporte Z {0} - {1}"
    ''' <summary>
    ''' These plain literals are fixed when the code is compiled, unlike the Shared ReadOnly fields
    ''' below.
    ''' </summary>
    Private Const StTxtAFConsult As String = "AF CONSULT"
    Private Const StTxtRIF As String = "RIF: {0}"
    Private Const StTxtPrueba As String = "PRUEBA"
    Private Const StTxtNFiscal As String = "NO FISCAL"
    Private Const StTxtCredito As String = "CREDITO"
    ''' <summary>
    ''' These are Shared ReadOnly rather than Const because their values come from
    ''' EmbeddedStrings.ReadString at run time. The calls run once, in the order the fields are
    ''' declared, when DfiscalPrinter is first initialized, and every instance shares the results.
    ''' An exception in ReadString at that point surfaces as a TypeInitializationException on the
    ''' first use of the class.
    ''' </summary>
    Private Shared ReadOnly StTxtMarcador As String = EmbeddedStrings.ReadString(141002)
    Private Shared ReadOnly StTipoFacF As String = EmbeddedStrings.ReadString(30950)
    Private Shared ReadOnly StTipoFacNC As String = EmbeddedStrings.ReadString(30953)
    ''' <summary>
    ''' The vendor line has two ids, the item description lines are numbered 4 to 10 and the notes
    ''' lines F1 to F10. Each field reads its own id, so a new field needs a new declaration here
    ''' with its own id.
    ''' </summary>
    Private Shared ReadOnly StIdLinUsVend As String = EmbeddedStrings.ReadString(213548)
    Private Shared ReadOnly StIdLinUsVend2 As String = EmbeddedStrings.ReadString(213600)
    Private Shared ReadOnly StIdLinItemLote As String = EmbeddedStrings.ReadString(210952)
    Private Shared ReadOnly StIdLinItemSeri As String = EmbeddedStrings.ReadString(211020)
    Private Shared ReadOnly StIdLinItemDescri4 As String = EmbeddedStrings.ReadString(211088)
    Private Shared ReadOnly StIdLinItemDescri5 As String = EmbeddedStrings.ReadString(211154)
    Private Shared ReadOnly StIdLinItemDescri6 As String = EmbeddedStrings.ReadString(211220)
    Private Shared ReadOnly StIdLinItemDescri7 As String = EmbeddedStrings.ReadString(211284)
    Private Shared ReadOnly StIdLinItemDescri8 As String = EmbeddedStrings.ReadString(211352)
    Private Shared ReadOnly StIdLinItemDescri9 As String = EmbeddedStrings.ReadString(211418)
    Private Shared ReadOnly StIdLinItemDescri10 As String = EmbeddedStrings.ReadString(211484)
    Private Shared ReadOnly StIdLinItemDescDp As String = EmbeddedStrings.ReadString(211552)
    Private Shared ReadOnly StIdLinDatosEquip As String = EmbeddedStrings.ReadString(211650)
    Private Shared ReadOnly StIdLinnroDoc As String = EmbeddedStrings.ReadString(211702)
    Private Shared ReadOnly StIdLinItemPuesto As String = EmbeddedStrings.ReadString(211826)
    Private Shared ReadOnly StIdLinItemMeca As String = EmbeddedStrings.ReadString(211924)
    Private Shared ReadOnly StIdLinNotasF1 As String = EmbeddedStrings.ReadString(212628)
    Private Shared ReadOnly StIdLinNotasF2 As String = EmbeddedStrings.ReadString(212666)
    Private Shared ReadOnly StIdLinNotasF3 As String = EmbeddedStrings.ReadString(212704)
    Private Shared ReadOnly StIdLinNotasF4 As String = EmbeddedStrings.ReadString(212742)
    Private Shared ReadOnly StIdLinNotasF5 As String = EmbeddedStrings.ReadString(212780)
    Private Shared ReadOnly StIdLinNotasF6 As String = EmbeddedStrings.ReadString(212818)
    Private Shared ReadOnly StIdLinNotasF7 As String = EmbeddedStrings.ReadString(212856)
    Private Shared ReadOnly StIdLinNotasF8 As String = EmbeddedStrings.ReadString(212894)
    Private Shared ReadOnly StIdLinNotasF9 As String = EmbeddedStrings.ReadString(212932)
    Private Shared ReadOnly StIdLinNotasF10 As String = EmbeddedStrings.ReadString(212970)
End Class
