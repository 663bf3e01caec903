''' <summary>
''' Supplies fixed fiscal lookup data through shared functions: lists built from the app's embedded
''' string table, limits and text lengths per model, a retention payment, and a parser that turns a
''' dot-separated fiscal string into a client object. Nothing is cached, so each call builds new
''' lists and objects. Several functions share keys: getPaises lists the country keys that
''' getProveedoresGeneral switches on, and getVENImpDigital filters one of those provider lists.
''' getTopes and getMaxSt switch on the same model keys. getLImpDetalle and getLImpCierre name ids
''' that getLImprimir builds and then merges with the overrides held in the configuration.
''' </summary>
Public Class FiscalCatalog


    ''' <summary>
    ''' Builds a new two-entry list of anonymous objects, each pairing an embedded string with 0 or
    ''' 1. The element type is Object, so callers can reach the members only through late binding or
    ''' reflection.
    ''' </summary>
    Public Shared Function getClientesTipoID3() As List(Of Object)
        ' Assigning to the function name sets the return value, so the list filled below is what
        ' the caller receives at End Function.
        getClientesTipoID3 = New List(Of Object)

        getClientesTipoID3.Add(New With {.s = App.EmbeddedStrings.ReadString(209719), .i = 0})
        getClientesTipoID3.Add(New With {.s = App.EmbeddedStrings.ReadString(209736), .i = 1})

    End Function

    ''' <summary>
    ''' Returns four cItem entries, each made from a pair of embedded strings, in the fixed order
    ''' shown.
    ''' </summary>
    Public Shared Function getTipoRepresentacionGraficas() As List(Of cItem)
        Return New List(Of cItem) From {
        cItem.Create(App.EmbeddedStrings.ReadString(209751), App.EmbeddedStrings.ReadString(209756)),
        cItem.Create(App.EmbeddedStrings.ReadString(209771), App.EmbeddedStrings.ReadString(209778)),
        cItem.Create(App.EmbeddedStrings.ReadString(209793), App.EmbeddedStrings.ReadString(209802)),
        cItem.Create(App.EmbeddedStrings.ReadString(209829), App.EmbeddedStrings.ReadString(209844))
    }
    End Function

    ''' <summary>
    ''' The first values come from keys 30950 and 30953, which are the same keys getPrefijoSerial
    ''' returns for two of its provider codes.
    ''' </summary>
    Public Shared Function getTiposTransaccion() As List(Of TalteRex.cItemGenerico)
        Return New List(Of TalteRex.cItemGenerico) From {
           TalteRex.cItemGenerico.ctr(App.EmbeddedStrings.ReadString(30950), App.EmbeddedStrings.ReadString(137728)),
           TalteRex.cItemGenerico.ctr(App.EmbeddedStrings.ReadString(30953), App.EmbeddedStrings.ReadString(209883))
       }

    End Function


    ''' <summary>
    ''' Takes the providers of country key 109803, keeps those whose descrip contains a fixed
    ''' embedded substring, and returns their codes. String.Contains is an ordinal, case-sensitive
    ''' match, so when no description matches the result is an empty list, not Nothing.
    ''' </summary>
    Public Shared Function getVENImpDigital() As List(Of String)

        Return (From x In getProveedoresGeneral(App.EmbeddedStrings.ReadString(109803))
                Where x.descrip.Contains(App.EmbeddedStrings.ReadString(418752))
                Select x.cod).ToList
    End Function


    ''' <summary>
    ''' Parses a dot-separated fiscal string by position into a client, filling defaults for missing
    ''' parts and fixed location fields. The try block turns any failure into a default client
    ''' instead of an exception.
    ''' </summary>
    Public Shared Function getClienteDatosFiscalesPan(sDatosFiscal As String) As CydeTra.cClient


        Try

            ' Fields are positional, so a dot inside any value shifts every later field. Parts
            ' after the fifth are ignored.
            Dim datosCliente = sDatosFiscal.Split(New Char() {"."c}) 'Separator Point (.)

            ' A missing first part falls back to key 8961, which is also one of the Case values
            ' below, so the result is TipoCli 0 and TipoID3 1.
            Dim sTipoID3 As String = If(datosCliente.Length > 0, datosCliente(0), App.EmbeddedStrings.ReadString(8961))
            Dim sNroID3 As String = If(datosCliente.Length > 1, datosCliente(1), App.EmbeddedStrings.ReadString(150257))
            ' The third part first has every match of an embedded regex pattern removed and is
            ' then parsed. When the part is missing, an embedded default is parsed instead.
            ' TryParse writes into sDigVer ByRef before If picks it, and any parse failure yields
            ' -1. For example, a third part that parses cleanly to 7 gives DigitoVerificador 7.
            Dim sDigVer As Integer = If(Integer.TryParse(If(datosCliente.Length > 2, Text.RegularExpressions.Regex.Replace(datosCliente(2), App.EmbeddedStrings.ReadString(137643), ""), App.EmbeddedStrings.ReadString(178923)), sDigVer), sDigVer, -1)
            Dim sRazConsu As String = If(datosCliente.Length > 3, datosCliente(3), "")
            ' InfoAdd is an embedded prefix joined to the fifth part. With fewer than five parts
            ' it stays Nothing, not an empty string.
            Dim sInforAdd As String = If(datosCliente.Length > 4, App.EmbeddedStrings.ReadString(141026) & datosCliente(4), Nothing)
            Dim iTipoCli = 0
            Dim iTipoID3 = 0

            ' The first matching Case wins. A type found in none of them gives TipoCli 3 and
            ' leaves TipoID3 at 0, the same as the explicit last Case.
            Select Case sTipoID3

                Case App.EmbeddedStrings.ReadString(8958)
                    iTipoCli = 0
                Case App.EmbeddedStrings.ReadString(8961)
                    iTipoCli = 0
                    iTipoID3 = 1
                Case App.EmbeddedStrings.ReadString(8964)
                    iTipoCli = 1
                    iTipoID3 = 1
                Case App.EmbeddedStrings.ReadString(8967)
                    iTipoCli = 2
                Case App.EmbeddedStrings.ReadString(8970)
                    iTipoCli = 3
                Case Else
                    iTipoCli = 3

            End Select

            ' EstadoCod 8, CiudadCod 8008 and MunicipioCod 8008021 and their descriptions are
            ' fixed here whatever the input says.
            Return New CydeTra.cClient With {.TipoID3 = iTipoID3, .TipoCli = iTipoCli, .ID3 = sNroID3, .DigitoVerificador = sDigVer,
                   .Clase = sRazConsu, .EstadoCod = 8, .EstadoDescrip = App.EmbeddedStrings.ReadString(109748),
                   .CiudadCod = 8008, .CiudadDescrip = App.EmbeddedStrings.ReadString(109748),
                   .MunicipioCod = 8008021, .MunicipioDescrip = App.EmbeddedStrings.ReadString(109761), .InfoAdd = sInforAdd}

        Catch ex As Exception
            ' Any exception is logged with its message instead of being rethrown. A Nothing input
            ' also ends up here, because calling Split on it throws.
            App.SharedServices.TextLogger.TXTLogJson(String.Format(App.EmbeddedStrings.ReadString(209916), ex.Message))
            ' The fallback keeps the same fixed location as the success path, with an empty ID3
            ' and Clase, zero type codes, check digit -1 and no InfoAdd.
            Return New CydeTra.cClient With {.ID3 = "", .Clase = "", .TipoID3 = 0, .TipoCli = 0, .DigitoVerificador = -1, .EstadoCod = 8, .EstadoDescrip = App.EmbeddedStrings.ReadString(109748), .CiudadCod = 8008, .CiudadDescrip = App.EmbeddedStrings.ReadString(109748), .MunicipioCod = 8008021, .MunicipioDescrip = App.EmbeddedStrings.ReadString(109761)}
        End Try

    End Function


    ''' <summary>
    ''' The parameters are untyped, so they are Object and compared and divided through late
    ''' binding. The result is Nothing unless both values are above zero.
    ''' </summary>
    Public Shared Function getRetencionImpuestoPAN(iRetencion, dMontoTAX) As CydeTra.cPay

        If iRetencion > 0 And dMontoTAX > 0 Then
            Dim dMontoPago As Decimal = 0.00
            Select Case iRetencion
                ' Codes 1 and 3 take the whole tax, rounded to four decimals with Math.Round's
                ' default to-even rule. For example, 7.5 gives 7.5.
                Case 1, 3
                    dMontoPago = Math.Round(dMontoTAX, 4)
                ' Codes 2, 4 and 5 take half the tax, so 7.5 gives 3.75. A positive code outside 1
                ' to 5 matches no Case, and the payment keeps an amount of 0.
                Case 2, 4, 5
                    dMontoPago = Math.Round(dMontoTAX / 2, 4) 'IVA Mitad
            End Select
            ' PagoCod is an embedded format filled with the retention code, and TipoIns is always
            ' -7.
            Return New CydeTra.cPay With {.PagoCod = String.Format(App.EmbeddedStrings.ReadString(150409), iRetencion), .PagoMonto = dMontoPago, .TipoIns = -7}
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns 15 entries, each with two embedded strings and a third value of 1D or 0D. The second
    ''' and thirteenth entries use the same key for both strings.
    ''' </summary>
    Public Shared Function getFuentesDatos() As List(Of TalteRex.cItemGenericoPlus)
        Return New List(Of TalteRex.cItemGenericoPlus) From {
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5614), App.EmbeddedStrings.ReadString(209987), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5605), App.EmbeddedStrings.ReadString(5605), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5635), App.EmbeddedStrings.ReadString(210012), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5642), App.EmbeddedStrings.ReadString(210047), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5649), App.EmbeddedStrings.ReadString(210084), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5662), App.EmbeddedStrings.ReadString(210103), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(109792), App.EmbeddedStrings.ReadString(210130), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5717), App.EmbeddedStrings.ReadString(210155), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5698), App.EmbeddedStrings.ReadString(210200), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5728), App.EmbeddedStrings.ReadString(123834), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(31021), App.EmbeddedStrings.ReadString(210229), 0D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5749), App.EmbeddedStrings.ReadString(210246), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(5679), App.EmbeddedStrings.ReadString(5679), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(109810), App.EmbeddedStrings.ReadString(210275), 1D),
            TalteRex.cItemGenericoPlus.ctr(App.EmbeddedStrings.ReadString(210290), App.EmbeddedStrings.ReadString(210299), 0D)
            }
    End Function


    ''' <summary>
    ''' Picks three limits by model key. The first Case list that contains the key decides the
    ''' result, and an unknown model gets 99000000 for all three.
    ''' </summary>
    Public Shared Function getTopes(sModel As String, oaConf As CydeTra.cConfig) As CydeTra.cTopes
        'Tope Cajero , Tope CallCenter , Tope Supervisor
        Dim oTope As New CydeTra.cTopes


        Select Case sModel

            ' These eight model keys get the widest limit in all three positions.
            Case App.EmbeddedStrings.ReadString(210332), App.EmbeddedStrings.ReadString(210395), App.EmbeddedStrings.ReadString(210347), App.EmbeddedStrings.ReadString(210372), App.EmbeddedStrings.ReadString(210406), App.EmbeddedStrings.ReadString(210423), App.EmbeddedStrings.ReadString(210430), App.EmbeddedStrings.ReadString(210445)
                Return CydeTra.cTopes.ctr(99999999999999.9D, 99999999999999.9D, 99999999999999.9D)
            Case App.EmbeddedStrings.ReadString(210462), App.EmbeddedStrings.ReadString(210485), App.EmbeddedStrings.ReadString(210498), App.EmbeddedStrings.ReadString(210507), App.EmbeddedStrings.ReadString(210522)
                Return CydeTra.cTopes.ctr(9999999999.99D, 9999999999.99D, 9999999999.99D)
            Case App.EmbeddedStrings.ReadString(210537), App.EmbeddedStrings.ReadString(210552)
                Return CydeTra.cTopes.ctr(99000000D, 99000000D, 99000000D)
            Case App.EmbeddedStrings.ReadString(210573)
                ' This is the only model whose first limit, 9000000, is higher than the other two,
                ' 199999.99.
                Return CydeTra.cTopes.ctr(9000000D, 199999.99D, 199999.99D)
            Case App.EmbeddedStrings.ReadString(210584), App.EmbeddedStrings.ReadString(210597)
                ' Here, and for key 210628 below, the third limit is lower than the first two.
                Return CydeTra.cTopes.ctr(99999999999999.9D, 99999999999999.9D, 999999999.99D)
            Case App.EmbeddedStrings.ReadString(210610)
                Return CydeTra.cTopes.ctr(99999999999D, 99999999999D, 9999999999.99D)
            Case App.EmbeddedStrings.ReadString(210619)
                Return CydeTra.cTopes.ctr(999999999999.99D, 999999999999.99D, 9999999999.99D)
            Case App.EmbeddedStrings.ReadString(210628)
                Return CydeTra.cTopes.ctr(99999999999999.9D, 99999999999999.9D, 999999999.99D)
            Case Else
                Return CydeTra.cTopes.ctr(99000000D, 99000000D, 99000000D)
        End Select

    End Function


    ''' <summary>
    ''' Builds five anonymous objects numbered 0 to 4 in order, with the same late-binding caveat as
    ''' getClientesTipoID3.
    ''' </summary>
    Public Shared Function getLClientesTipo() As List(Of Object)
        getLClientesTipo = New List(Of Object)

        getLClientesTipo.Add(New With {.s = App.EmbeddedStrings.ReadString(210637), .i = 0})
        getLClientesTipo.Add(New With {.s = App.EmbeddedStrings.ReadString(210664), .i = 1})
        getLClientesTipo.Add(New With {.s = App.EmbeddedStrings.ReadString(210697), .i = 2})
        getLClientesTipo.Add(New With {.s = App.EmbeddedStrings.ReadString(210720), .i = 3})
        getLClientesTipo.Add(New With {.s = App.EmbeddedStrings.ReadString(210759), .i = 4})


    End Function


    ''' <summary>
    ''' The parameter is Object, so Select Case compares it with each string through late binding.
    ''' The three codes matched here are the first three provider codes of country key 74762 in
    ''' getProveedoresGeneral. Any other value, including Nothing or another country's code, gets
    ''' key 210835.
    ''' </summary>
    Public Shared Function getPrefijoSerial(sCodProveedor As Object) As String


        Select Case sCodProveedor

            Case App.EmbeddedStrings.ReadString(210804)
                Return App.EmbeddedStrings.ReadString(30950)
            Case App.EmbeddedStrings.ReadString(210813)
                Return App.EmbeddedStrings.ReadString(30953)
            Case App.EmbeddedStrings.ReadString(210826)
                Return App.EmbeddedStrings.ReadString(30956)
            Case Else
                Return App.EmbeddedStrings.ReadString(210835)

        End Select


    End Function


    ''' <summary>
    ''' Builds the default print options, lets the configuration's LImp switch each one on or off by
    ''' id, and optionally keeps only the active ones.
    ''' </summary>
    Public Shared Function getLImprimir(oaConf As CydeTra.cConfig, Optional bVTA As Boolean = False) As List(Of CydeTra.cImprimir)

        ' Each entry holds an id, a description and a default act flag. Only the entries with ids
        ' from keys 210914 and 213548 start active.
        Dim lista As New List(Of CydeTra.cImprimir)

        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(210838), .Descrip = App.EmbeddedStrings.ReadString(210855), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(210914), .Descrip = App.EmbeddedStrings.ReadString(210921), .act = True})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(210952), .Descrip = App.EmbeddedStrings.ReadString(210963), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211020), .Descrip = App.EmbeddedStrings.ReadString(211031), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211088), .Descrip = App.EmbeddedStrings.ReadString(211099), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211154), .Descrip = App.EmbeddedStrings.ReadString(211165), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211220), .Descrip = App.EmbeddedStrings.ReadString(211231), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211284), .Descrip = App.EmbeddedStrings.ReadString(211295), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211352), .Descrip = App.EmbeddedStrings.ReadString(211363), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211418), .Descrip = App.EmbeddedStrings.ReadString(211429), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211484), .Descrip = App.EmbeddedStrings.ReadString(211497), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211552), .Descrip = App.EmbeddedStrings.ReadString(211565), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211602), .Descrip = App.EmbeddedStrings.ReadString(211615), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211650), .Descrip = App.EmbeddedStrings.ReadString(211663), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211702), .Descrip = App.EmbeddedStrings.ReadString(211711), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211738), .Descrip = App.EmbeddedStrings.ReadString(211753), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211826), .Descrip = App.EmbeddedStrings.ReadString(211839), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211870), .Descrip = App.EmbeddedStrings.ReadString(211885), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211924), .Descrip = App.EmbeddedStrings.ReadString(211933), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(211968), .Descrip = App.EmbeddedStrings.ReadString(211981), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212012), .Descrip = App.EmbeddedStrings.ReadString(212033), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212132), .Descrip = App.EmbeddedStrings.ReadString(212153), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212252), .Descrip = App.EmbeddedStrings.ReadString(212271), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212380), .Descrip = App.EmbeddedStrings.ReadString(212399), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212508), .Descrip = App.EmbeddedStrings.ReadString(212525), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212628), .Descrip = App.EmbeddedStrings.ReadString(212641), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212666), .Descrip = App.EmbeddedStrings.ReadString(212679), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212704), .Descrip = App.EmbeddedStrings.ReadString(212717), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212742), .Descrip = App.EmbeddedStrings.ReadString(212755), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212780), .Descrip = App.EmbeddedStrings.ReadString(212793), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212818), .Descrip = App.EmbeddedStrings.ReadString(212831), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212856), .Descrip = App.EmbeddedStrings.ReadString(212869), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212894), .Descrip = App.EmbeddedStrings.ReadString(212907), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212932), .Descrip = App.EmbeddedStrings.ReadString(212945), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(212970), .Descrip = App.EmbeddedStrings.ReadString(212985), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213012), .Descrip = App.EmbeddedStrings.ReadString(213035), .act = False})

        ' MaxAmount is formatted into the description on each call, so a change to it shows up the
        ' next time the list is built.
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213076), .Descrip = String.Format(App.EmbeddedStrings.ReadString(213089), App.FiscalGlobals.MaxAmount), .act = False})

        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213150), .Descrip = String.Format(App.EmbeddedStrings.ReadString(213163), App.FiscalGlobals.MaxAmount), .act = False})

        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213220), .Descrip = App.EmbeddedStrings.ReadString(213239), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213352), .Descrip = App.EmbeddedStrings.ReadString(213373), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(111524), .Descrip = App.EmbeddedStrings.ReadString(213478), .act = False})
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(111420), .Descrip = App.EmbeddedStrings.ReadString(213515), .act = False})

        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213548), .Descrip = App.EmbeddedStrings.ReadString(213563), .act = True}) 'Detalle Items
        lista.Add(New CydeTra.cImprimir With {.id = App.EmbeddedStrings.ReadString(213600), .Descrip = App.EmbeddedStrings.ReadString(213617), .act = False})


        'Reglas para la Impresora Fiscal

        Dim lImpPrinter As New List(Of CydeTra.cImprimir)
        ' oaConf itself must not be Nothing, or this line throws. When LImp is Nothing, the empty
        ' list here leaves every default flag unchanged.
        If Not IsNothing(oaConf.LImp) Then lImpPrinter = oaConf.LImp

        Dim lImpFiscal As New List(Of CydeTra.cImprimir)

        ' Left outer join on id: every default appears exactly once, in default order. When the
        ' configuration holds an entry with the same id, its act replaces the default and
        ' FirstOrDefault takes the first one. Configuration ids missing from the defaults are
        ' dropped, and Descrip always comes from the defaults. For example, a configured entry
        ' with the 213548 id and act False turns that entry off. New objects are built, so neither
        ' source list is changed.
        lImpFiscal = (From a In lista
                      Group Join c In lImpPrinter On a.id Equals c.id Into b = Group
                      Let d = b.FirstOrDefault
                      Select New CydeTra.cImprimir() With {.id = a.id, .Descrip = a.Descrip, .act = If(d IsNot Nothing, d.act, a.act)}).ToList


        ' With bVTA set, only active entries are returned. Otherwise all entries come back with
        ' their merged flags.
        If bVTA Then
            Return (From x In lImpFiscal Where x.act).ToList
        Else
            Return lImpFiscal
        End If


    End Function

    ''' <summary>
    ''' Returns 18 ids, each one built in getLImprimir. None of them appears in getLImpCierre, and
    ''' one of them, from key 210914, is active by default.
    ''' </summary>
    Public Shared Function getLImpDetalle() As String()
        Return {App.EmbeddedStrings.ReadString(210914), App.EmbeddedStrings.ReadString(210952), App.EmbeddedStrings.ReadString(211020), App.EmbeddedStrings.ReadString(211088), App.EmbeddedStrings.ReadString(211154),
                App.EmbeddedStrings.ReadString(211220), App.EmbeddedStrings.ReadString(211284), App.EmbeddedStrings.ReadString(211352), App.EmbeddedStrings.ReadString(211418), App.EmbeddedStrings.ReadString(211484),
                App.EmbeddedStrings.ReadString(211552), App.EmbeddedStrings.ReadString(211650), App.EmbeddedStrings.ReadString(211702), App.EmbeddedStrings.ReadString(211826), App.EmbeddedStrings.ReadString(211870),
                App.EmbeddedStrings.ReadString(211602), App.EmbeddedStrings.ReadString(211924), App.EmbeddedStrings.ReadString(211968)}
    End Function

    ''' <summary>
    ''' Returns 25 ids. Every key except 213678 matches an id that getLImprimir builds, including
    ''' the default-active one from key 213548.
    ''' </summary>
    Public Shared Function getLImpCierre() As String()
        Return {App.EmbeddedStrings.ReadString(212628), App.EmbeddedStrings.ReadString(212666), App.EmbeddedStrings.ReadString(212704), App.EmbeddedStrings.ReadString(212742), App.EmbeddedStrings.ReadString(212780), App.EmbeddedStrings.ReadString(212818),
            App.EmbeddedStrings.ReadString(212856), App.EmbeddedStrings.ReadString(212894), App.EmbeddedStrings.ReadString(212932), App.EmbeddedStrings.ReadString(212970), App.EmbeddedStrings.ReadString(213548), App.EmbeddedStrings.ReadString(213600),
            App.EmbeddedStrings.ReadString(111524), App.EmbeddedStrings.ReadString(213220), App.EmbeddedStrings.ReadString(213076), App.EmbeddedStrings.ReadString(213150), App.EmbeddedStrings.ReadString(111420), App.EmbeddedStrings.ReadString(213678),
            App.EmbeddedStrings.ReadString(210838), App.EmbeddedStrings.ReadString(213012), App.EmbeddedStrings.ReadString(212012), App.EmbeddedStrings.ReadString(212132), App.EmbeddedStrings.ReadString(212252), App.EmbeddedStrings.ReadString(212380),
            App.EmbeddedStrings.ReadString(212508)}
    End Function


    ''' <summary>
    ''' Picks three maximum text lengths by model key, using the same keys as getTopes. The first
    ''' matching Case wins, and an unknown model gets 40 for each length.
    ''' </summary>
    Public Shared Function getMaxSt(sModel As String, oAConf As CydeTra.cConfig) As CydeTra.cMaxString

        Dim oMstr As New CydeTra.cMaxString

        Select Case sModel
            Case App.EmbeddedStrings.ReadString(210332) _
                       , App.EmbeddedStrings.ReadString(210395) _
                       , App.EmbeddedStrings.ReadString(210347) _
                       , App.EmbeddedStrings.ReadString(210372)
                oMstr.iRazonSocial = 39
                oMstr.iComentario = 39
                oMstr.iItem = 127
            Case App.EmbeddedStrings.ReadString(210423) _
                       , App.EmbeddedStrings.ReadString(210507) _
                       , App.EmbeddedStrings.ReadString(210498) _
                       , App.EmbeddedStrings.ReadString(210445)
                oMstr.iRazonSocial = 34
                oMstr.iComentario = 40
                oMstr.iItem = 120
            Case App.EmbeddedStrings.ReadString(210522)
                oMstr.iRazonSocial = 39
                oMstr.iComentario = 39
                oMstr.iItem = 36
            Case App.EmbeddedStrings.ReadString(210485)
                oMstr.iRazonSocial = 40
                oMstr.iComentario = 40
                oMstr.iItem = 116


            Case App.EmbeddedStrings.ReadString(210462)
                oMstr.iRazonSocial = 38
                oMstr.iComentario = 39
                oMstr.iItem = 118

            Case App.EmbeddedStrings.ReadString(210537)
                oMstr.iRazonSocial = 31
                oMstr.iComentario = 39
                oMstr.iItem = 26
            Case App.EmbeddedStrings.ReadString(210552)
                oMstr.iRazonSocial = 26
                oMstr.iComentario = 40
                oMstr.iItem = 105

            Case App.EmbeddedStrings.ReadString(210573)
                oMstr.iRazonSocial = 19
                oMstr.iComentario = 31
                oMstr.iItem = 33

            Case App.EmbeddedStrings.ReadString(210406)
                oMstr.iRazonSocial = 40
                oMstr.iComentario = 40
                oMstr.iItem = 120
            Case Else
                oMstr.iRazonSocial = 40
                oMstr.iComentario = 40
                oMstr.iItem = 40
        End Select

        ' The configured MaxItSt can only lower the item length: it is used when it is above 0 and
        ' below the model value. For example, a model value of 127 with MaxItSt 60 gives 60, while
        ' MaxItSt 200 or 0 keeps 127.
        oMstr.iItem = If(oAConf.MaxItSt > 0 And oAConf.MaxItSt < oMstr.iItem, oAConf.MaxItSt, oMstr.iItem) 'Overwriting Max String Items if Config > 0

        Return oMstr

    End Function

    ''' <summary>
    ''' Returns six country entries whose code keys match the six Case values in
    ''' getProveedoresGeneral, in the same set but not the same order.
    ''' </summary>
    Public Shared Function getPaises() As List(Of cItem)

        Return New List(Of cItem) From {
            cItem.Create(App.EmbeddedStrings.ReadString(109803), App.EmbeddedStrings.ReadString(213693)),
            cItem.Create(App.EmbeddedStrings.ReadString(48932), App.EmbeddedStrings.ReadString(74786)),
            cItem.Create(App.EmbeddedStrings.ReadString(74762), App.EmbeddedStrings.ReadString(74822)),
            cItem.Create(App.EmbeddedStrings.ReadString(61951), App.EmbeddedStrings.ReadString(213712)),
            cItem.Create(App.EmbeddedStrings.ReadString(74757), App.EmbeddedStrings.ReadString(213753)),
            cItem.Create(App.EmbeddedStrings.ReadString(213774), App.EmbeddedStrings.ReadString(213781))
            }
    End Function

    ''' <summary>
    ''' Returns the fiscal providers for a country key, each with a code, a description, two flags
    ''' and a number. An unknown key returns the empty list created below, not Nothing.
    ''' </summary>
    Public Shared Function getProveedoresGeneral(CodPais As String) As List(Of cProveedoresFiscales)

        Dim lProvsFiscales As New List(Of cProveedoresFiscales)

        Select Case CodPais

            ' getVENImpDigital reads this list and filters it by description.
            Case App.EmbeddedStrings.ReadString(109803)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213800), App.EmbeddedStrings.ReadString(213809), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213840), App.EmbeddedStrings.ReadString(213853), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213870), App.EmbeddedStrings.ReadString(213881), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213912), App.EmbeddedStrings.ReadString(213925), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213940), App.EmbeddedStrings.ReadString(213953), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(213962), App.EmbeddedStrings.ReadString(213979), True, False, 2),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214036), App.EmbeddedStrings.ReadString(214057), True, False, 3),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(13294), App.EmbeddedStrings.ReadString(214104), True, False, 0)
                }
            Case App.EmbeddedStrings.ReadString(48932)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214145), App.EmbeddedStrings.ReadString(213809), False, False, 2),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214160), App.EmbeddedStrings.ReadString(214175), False, False, 3),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214192), App.EmbeddedStrings.ReadString(214205), False, False, 3),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214236), App.EmbeddedStrings.ReadString(214247), False, False, 4),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214270), App.EmbeddedStrings.ReadString(214283), False, False, 4)
                }
            ' The first three codes here are the ones getPrefijoSerial maps to serial prefixes.
            ' Four countries reuse description key 213809 for their first provider.
            Case App.EmbeddedStrings.ReadString(74762)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(210804), App.EmbeddedStrings.ReadString(213809), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(210813), App.EmbeddedStrings.ReadString(213853), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(210826), App.EmbeddedStrings.ReadString(214322), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214337), App.EmbeddedStrings.ReadString(214352), True, False, 2),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214405), App.EmbeddedStrings.ReadString(214422), True, False, 2),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214495), App.EmbeddedStrings.ReadString(214520), True, False, 3),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214547), App.EmbeddedStrings.ReadString(214564), True, False, 10),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214577), App.EmbeddedStrings.ReadString(214598), True, False, 4),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214617), App.EmbeddedStrings.ReadString(214634), True, False, 7),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214651), App.EmbeddedStrings.ReadString(214658), True, False, 7)
                }
            Case App.EmbeddedStrings.ReadString(61951)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214689), App.EmbeddedStrings.ReadString(213809), False, True, 0),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214698), App.EmbeddedStrings.ReadString(214715), True, False, 7)
                }
            ' This single provider uses the same key for both its code and its description, as do
            ' the two providers in the next Case.
            Case App.EmbeddedStrings.ReadString(213774)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214770), App.EmbeddedStrings.ReadString(214770), True, False, 0)
                }
            Case App.EmbeddedStrings.ReadString(74757)
                lProvsFiscales = New List(Of cProveedoresFiscales) From {
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214779), App.EmbeddedStrings.ReadString(214779), False, False, 2),
                    cProveedoresFiscales.Create(App.EmbeddedStrings.ReadString(214798), App.EmbeddedStrings.ReadString(214817), False, False, 7)
                }
        End Select

        ' The list is built inside each Case on every call, so callers get their own copy and may
        ' change it.
        Return lProvsFiscales


    End Function


End Class
