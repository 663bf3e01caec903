' Brings the database schema up to date by sending SQL through SharedServices.ConnectorPrimary.
' Upgrade compares the stored program version with the running one. When the stored one is lower,
' it builds the customer and sales tables and then records the new version. The column additions
' that follow run on every call, whatever the version. Each step writes its SQL text into the
' shared SharedServices.ConnectionString field before passing that field to Ejecutar, so
' afterwards the field holds the last statement run.
Imports MiveZa
Namespace Global.App
Module DatabaseUpgrader

    ''' <summary>
    ''' Entry point for the schema work. The table builders run first and the version is saved after
    ''' them. The ALTER steps run last, even when nothing else ran.
    ''' </summary>
    Public Sub Upgrade()
        ' Compares as Double. CDbl parses the version string with the current culture. Example:
        ' stored 1.4, program "1.5" gives 1.4 < 1.5, so the block runs. A stored value equal to or
        ' above 1.5 skips it.
        If SharedServices.ConnectorPrimary.getVersionPrograma(ProgramSettings.ProgramInfo) < CDbl(ProgramSettings.ProgramInfo.Version) Then
            CreateCustomerTables()
            CreateSalesTables()
            ' The version is written only after both builders return. If an exception escapes
            ' either builder, the stored version stays old and the next call repeats the whole
            ' block.
            Dim GRA = SharedServices.ConnectorPrimary.putVersionPrograma(ProgramSettings.ProgramInfo)
        End If
        ' These ALTER statements are issued on every call, so on later runs the columns may
        ' already exist. Whatever Ejecutar returns is kept in a local and not inspected.
        AddStickerColumns()
        AddOrderDateColumn()
    End Sub

    Private Sub AddStickerColumns()
        ' SQL text is staged in the shared ConnectionString field, then that same field is handed
        ' to Ejecutar. Each statement overwrites the one before.
        SharedServices.ConnectionString = "ALTER TABLE STICKERSSENIAT ADD UNICO VARCHAR(20)"
        Dim GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        SharedServices.ConnectionString = "ALTER TABLE STICKERSSENIATLINEAS ADD UNICO VARCHAR(20)"
        GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
    End Sub

    Private Sub AddOrderDateColumn()
        ' Adds a ten-character FECHA column to COMANDAS on every call, like the sticker columns.
        SharedServices.ConnectionString = "ALTER TABLE COMANDAS ADD FECHA VARCHAR(10)"
        Dim GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
    End Sub


    ''' <summary>
    ''' Builds the customer and purchase-side tables. Every run drops and recreates CLIENTES. Most
    ''' other tables are created only when absent.
    ''' </summary>
    Private Sub CreateCustomerTables()
        ' CLIENTES is dropped before it is created, so any existing rows are discarded on each
        ' version upgrade.
        If SharedServices.ConnectorPrimary.ExisteTabla("CLIENTES") Then
            SharedServices.ConnectionString = "DROP TABLE CLIENTES"
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If
        SharedServices.ConnectionString = "CREATE TABLE [CLIENTES] ( 
                    [DOCUMENTO] VARCHAR(30), 
                    [DOC_SENIAT] VARCHAR(30), 
                    [NOMBRE] VARCHAR(160), 
                    [TIPODOC] VARCHAR(1), 
                    [CLIENTEESP] VARCHAR(1)
                    CONSTRAINT [] PRIMARY KEY([DOCUMENTO] )
                    );"
        Dim GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ' Passes the new table name and its key column DOCUMENTO, with False, to putRBDiccionario.
        GRABO = SharedServices.ConnectorPrimary.putRBDiccionario("CLIENTES", "DOCUMENTO", False)

        'Factrura
        If Not SharedServices.ConnectorPrimary.ExisteTabla("FACTURAPRO") Then
            ' Created only when missing, so existing FACTURAPRO rows survive an upgrade. INTERNO
            ' is the primary key.
            SharedServices.ConnectionString = "CREATE TABLE [FACTURAPRO] ( 
                    [RIF] VARCHAR(20), 
                    [INTERNO] INTEGER, 
                    [FECHAE] DATE, 
                    [TIPO] VARCHAR(1), 
                    [NFACTURA] VARCHAR(20), 
                    [FACTURA] VARCHAR(20), 
                    [TOTAL] DOUBLE, 
                    [BASE] DOUBLE, 
                    [IVA] DOUBLE, 
                    [RETIVA] DOUBLE, 
                    [IGTF] DOUBLE, 
                    [EXENTO] DOUBLE,
                    [CONTROL] VARCHAR(20), 
                    [NFISCAL] VARCHAR(20), 
                    [DESCUENTO] DOUBLE, 
                    [RETENCION] DOUBLE, 
                    [RETISLR] DOUBLE, 
                    [INCREMENTO] DOUBLE, 
                    [SERVICIO] DOUBLE, 
                    [STATUS] VARCHAR(1), 
                    [NUMREPORTE] VARCHAR(20), 
                    [FECHAR] DATE, 
                    [TASA] DOUBLE, 
                    [VENDEDOR] VARCHAR (15), 
                    [VENDEDORN] VARCHAR (100), 
                    [EXTRAS] VARCHAR(254), 
                    [FORMAP] INTEGER, 
                    [CLIENTE] VARCHAR(30), 
                    [DOC_SENIAT] VARCHAR(30), 
                    [NOMBRE] VARCHAR(160), 
                    [DIRECCION] VARCHAR(254), 
                    [TELEFONO] VARCHAR(30), 
                    [CONTRIBUYENTE] VARCHAR(1), 
                    [OTRO] VARCHAR(1),
                    [NUMNOTACR] VARCHAR(20), 
                    [NUMNOTADEB] VARCHAR(20), 
                    [PORCDESP] VARCHAR(40), 
                    [PORCRECA] VARCHAR(40), 
                    [MONTODESP] DOUBLE,
                    [MONTORECA] DOUBLE, 
                    [BASEDESP] DOUBLE,
                    [BASERECA] DOUBLE,
                    [MONTOIVADESP] DOUBLE,
                    [MONTOIVARECA] DOUBLE,
                    [TOTALDESP] DOUBLE,
                    [TOTALRECA] DOUBLE,
                    [FACTURAAFEC] VARCHAR(20)  
                    CONSTRAINT [] PRIMARY KEY([INTERNO] )
                    );"
            GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If

        'Items
        If Not SharedServices.ConnectorPrimary.ExisteTabla("ITEMSPRO") Then
            ' ITEMSPRO has no primary key. It carries the same RIF and INTERNO columns as
            ' FACTURAPRO.
            SharedServices.ConnectionString = "CREATE TABLE [ITEMSPRO] ( 
                    [RIF] VARCHAR(20),
                    [INTERNO] INTEGER,
                    [CODIGO] VARCHAR(30),
                    [DESCRIPCION] VARCHAR(86),
                    [CANTIDAD] DOUBLE,
                    [PRECIO] DOUBLE, 
                    [TOTAL] DOUBLE
                    );"
            GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If

        'Retenciones
        If Not SharedServices.ConnectorPrimary.ExisteTabla("RETENCIONPRO") Then
            SharedServices.ConnectionString = "CREATE TABLE [RETENCIONPRO] ( 
                    [RIF] VARCHAR(20),
                    [INTERNO] INTEGER,
                    [RETENCION] VARCHAR(20),
                    [FECHAE] DATE,
                    [DESCRIPCION] VARCHAR(60),
                    [BASEIMP] DOUBLE,
                    [IVA] DOUBLE,
                    [RETIVA] DOUBLE,
                    [RETISLR] DOUBLE,
                    [CODISLR] VARCHAR(20),
                    [PORCRETISLR] Double
                    );"
            GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If

        ' The table name and its create statement both come from EmbeddedStrings. The check and
        ' the create follow the same pattern as the tables above.
        If Not SharedServices.ConnectorPrimary.ExisteTabla(EmbeddedStrings.ReadString(412026)) Then
            SharedServices.ConnectionString = EmbeddedStrings.ReadString(412059)
            GRABO = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If


        ' The two retention tables exist only when the loaded configuration has ClietesReten set.
        ' Turning the flag on later creates them on the next version upgrade.
        If ConfigStore.LoadConfig().ClietesReten Then
            If Not SharedServices.ConnectorPrimary.ExisteTabla("CLIENTES_RETEN") Then
                SharedServices.ConnectionString = "CREATE TABLE [CLIENTES_RETEN] ( 
                    [RIF] VARCHAR(20),
                    [INTERNO] INTEGER,
                    [DESCRIPCION] VARCHAR(50),
                    [PORCENTAJE] DOUBLE
                    );"
                SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
            End If
            If Not SharedServices.ConnectorPrimary.ExisteTabla("CLIENTES_RETEN_ITEM") Then
                SharedServices.ConnectionString = "CREATE TABLE [CLIENTES_RETEN_ITEM] ( 
                    [RIF] VARCHAR(20),
                    [INTERNO] INTEGER,
                    [ITEM] VARCHAR(30),
                    [DESCRIPCION] VARCHAR(50),
                    [PRECIO] DOUBLE,
                    [CANTIDAD] DOUBLE
                    );"
                SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the sales and fiscal tables. Only VENTASPRO is guarded by an existence check.
    ''' </summary>
    Private Sub CreateSalesTables()
        If Not SharedServices.ConnectorPrimary.ExisteTabla("VENTASPRO") Then
            SharedServices.ConnectionString = "CREATE TABLE [VENTASPRO] (
                    [FECHAE] DATE, 
                    [FACTURA] VARCHAR(20), 
                    [TOTAL] DOUBLE, 
                    [BASE] DOUBLE, 
                    [IVA] DOUBLE, 
                    [RETIVA] DOUBLE, 
                    [IGTF] DOUBLE,                     
                    [EXENTO] DOUBLE,
                    [CONTROL] VARCHAR(20), 
                    [NFISCAL] VARCHAR(20), 
                    [DESCUENTO] DOUBLE, 
                    [RETENCION] DOUBLE, 
                    [RETISLR] DOUBLE, 
                    [INCREMENTO] DOUBLE, 
                    [SERVICIO] DOUBLE, 
                    [STATUS] VARCHAR(1), 
                    [NUMREPORTE] VARCHAR(20), 
                    [FECHAR] DATE, 
                    [TASA] DOUBLE, 
                    [VENDEDOR] VARCHAR (15) 
                    );"
            SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        End If

        'Fiscal
        SharedServices.ConnectionString = "CREATE TABLE [FISCALPRO] ( 
                    [RIF] VARCHAR(20), 
                    [RAZON] VARCHAR(50), 
                    [DIRECCION] VARCHAR(60), 
                    [TELEFONO] VARCHAR(30), 
                    [CONTADOR] INTEGER, 
                    [MONTO] Double, 
                    [CMONTO] INTEGER, 
                    [CODFACT] VARCHAR(10), 
                    [UPSALE] Double, 
                    [DOWNSALE] Double
                    );"
        ' FISCALPRO is sent as CREATE TABLE on every version upgrade, with no ExisteTabla check,
        ' and the result is only stored.
        Dim GRABOD = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
        ' A further statement read from EmbeddedStrings runs straight after, also unconditionally.
        SharedServices.ConnectionString = EmbeddedStrings.ReadString(414598)
        Dim GRABOT = SharedServices.ConnectorPrimary.Ejecutar(SharedServices.ConnectionString)
    End Sub

End Module
End Namespace
