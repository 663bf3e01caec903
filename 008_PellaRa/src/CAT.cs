/*
 * Builds an electronic invoice document from an ERP transfer and its configuration. get first
 * resolves the branch and billing point into the static sucursal field, then fills the
 * credentials, the signing configuration and the invoice body. getRFE assembles the body: getGDGEN
 * adds the header with issuer (getEmisor) and receiver (getReceptor), getGItems adds the lines,
 * and getTot adds the totals. Because getGDGEN and getEmisor read sucursal, the builders only work
 * after get has set it. The credentials list is read by position up to index 9, so it needs at
 * least ten entries or indexing throws.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra.Extensiones;

namespace PellaRa
{
	class CAT
	{
		/// <summary>
		/// Credential entries 0 to 2 become user, password and QR.
		/// </summary>
		private static PellaRa.Torrinia.cPAC getPAC(CydeTra.cConfig oConfig)
		{
			List<string> lCred = oConfig.oFactElec.Credenciales;
			return new Torrinia.cPAC() { usuario = lCred[0], pass = lCred[1], QR = lCred[2] };
		}

		private static PellaRa.Torrinia.cConf getConf(CydeTra.cConfig oConfig)
		{
			List<string> lCred = oConfig.oFactElec.Credenciales;

			// Password comes from credential entry 3; the certificate comes from the
			// additional-info value keyed "LICENCIA DGI".
			return new Torrinia.cConf() { pass = lCred[3], cer = oConfig.getValueInfoAdd("LICENCIA DGI") };
		}

		private static PellaRa.Torrinia.cRfe getRFE(CydeTra.cCydeTra oTransfer)
		{
			CydeTra.cTransERP ot = oTransfer.oTransERP;
			return new Torrinia.cRfe()
			{
				dVerForm = "1.00"
				,
				gDGen = getGDGEN(oTransfer)
				,
				gItem = getGItems(ot)
				,
				gTot = getTot(ot)
			};
		}

		private static PellaRa.Torrinia.cGdgen getGDGEN(CydeTra.cCydeTra oTransfer)
		{
			CydeTra.cTransERP ot = oTransfer.oTransERP;
			PellaRa.Torrinia.cGdgen oGDG = new Torrinia.cGdgen();
			// Test mode sends environment "2", otherwise "1".
			oGDG.iAmb = oTransfer.oConfig.oFactElec.Testeo? "2" : "1";
			oGDG.iTpEmis = "01";
			// TipoFac "J" maps to document type "01"; any other value maps to "05".
			oGDG.iDoc = ot.TipoFac == "J" ? "01" : "05";
			// Pads to ten digits, e.g. "123" becomes "0000000123"; longer numbers are left as they
			// are.
			oGDG.dNroDF = ot.NumeroD.PadLeft(10, '0');
			oGDG.dPtoFacDF = sucursal.PuntoFacturacion;
			oGDG.dSeg = 999999999;
			oGDG.dFechaEm = DateTime.Now.ToString("s");
			oGDG.iNatOp = "01";
			oGDG.iTipoOp = "2";
			oGDG.iDest = "2";
			oGDG.iFormCAFE = "2";
			oGDG.iEntCAFE = "2";
			oGDG.dEnvFE = "2";
			oGDG.iProGen = "2";
			oGDG.iTipoTranVenta = "2";
			
			oGDG.gEmis = getEmisor(oTransfer);
			oGDG.gDatRec = getReceptor(ot);

			return oGDG;
		}

		/// <summary>
		/// Set by get and read by getGDGEN and getEmisor; it is shared by every call and keeps the
		/// value from the latest get.
		/// </summary>
		static PellaRa.cSucursalFEL sucursal;

		private static PellaRa.Torrinia.cGemis getEmisor(CydeTra.cCydeTra oTransfer)
		{
			CydeTra.cConfig oConf = oTransfer.oConfig;
			List<string> lCred = oConf.oFactElec.Credenciales;

			PellaRa.Torrinia.cGemis oEMI = new Torrinia.cGemis();

			string RUC = lCred[5];
			// The RUC is dot-separated, e.g. "2.12345.67" gives type "2", RUC "12345" and check
			// digit "67"; missing parts become empty strings.
			string[] arrRuc = RUC.Split('.');

			string dTipoRuc = arrRuc.Length > 0 ? arrRuc[0] : "";
			string dRuc = arrRuc.Length > 1 ? arrRuc[1] : "";
			string dDV = arrRuc.Length > 2 ? arrRuc[2] : "";

			oEMI.gRucEmi = new Torrinia.cGRUCemi() { dTipoRuc = dTipoRuc, dRuc = dRuc, dDV = dDV };
			oEMI.dNombEm = lCred[4];
			oEMI.dSucEm = sucursal.Cod;
			oEMI.dCoordEm = "0; 0";
			oEMI.dDirecEm = lCred[7];

			oEMI.gUbiEm = new Torrinia.cGubiem() { dCodUbi = "01", dCorreg = "01", dDistr = "01", dProv = "01" };
			oEMI.dTfnEm = new List<string>() { lCred[9] };
			oEMI.dCorElectEmi = new List<string>() { lCred[8] };

			// In test mode the issuer name and email are overridden, whatever the credentials say.
			if(oConf.oFactElec.Testeo)
			{
				oEMI.dNombEm = "FE DE PRUEBA PRUEBA PRUEBA";
				oEMI.dCorElectEmi = new List<string>() { "pruebas@example.com" };
			}

			return oEMI;
		}

		private static PellaRa.Torrinia.cGDatrec getReceptor(CydeTra.cTransERP ot)
		{
            CydeTra.cClient oC = ot.oClient;
			PellaRa.Torrinia.cGDatrec oGRE = new Torrinia.cGDatrec();

			string iTipoRec = "2";
            string dDV = null;

			// TipoID3 1 gives "01", anything else "02"; case 2 below clears it.
			string dTipoRuc = ot.oClient.TipoID3 == 1 ? "01" : "02";

			int CiudadCom = 1;
			// Keeps the last three digits, e.g. code 12005 gives "005", parsed to 5; codes shorter
			// than three digits fall back to 1.
			if (oC.CiudadCod.ToString().Length >= 3) CiudadCom = int.Parse(oC.CiudadCod.ToString().Substring(oC.CiudadCod.ToString().Length - 3, 3));
			int MunicipioCom = 1;
			if (oC.MunicipioCod.ToString().Length >= 3) MunicipioCom = int.Parse(oC.MunicipioCod.ToString().Substring(oC.MunicipioCod.ToString().Length - 3, 3));

			// E.g. EstadoCod 8, city 12005 and a two-digit municipio code give "8-5-1".
			string dCodUbi = String.Format("{0}-{1}-{2}", oC.EstadoCod, CiudadCom, MunicipioCom);

			// TipoCli 0 and 4 give receiver type "1" with a check digit, 1 gives "2" without one,
			// 2 gives "4" and drops RUC type and location code, 3 gives "3" with a check digit;
			// other values keep "2" and no check digit.
			switch (ot.oClient.TipoCli)
			{
				case 0:
				case 4:
					iTipoRec = "1";
                    // Two-digit check digit, e.g. 7 becomes "07".
                    dDV = oC.DigitoVerificador.ToString("00");
					break;

				case 1:
					iTipoRec = "2";
					break;

				case 2:
					iTipoRec = "4";
                    dTipoRuc = null;
                    dCodUbi = null;
					break;

				case 3:
					iTipoRec = "3";
					dDV = oC.DigitoVerificador.ToString("00");
					break;
			}

			oGRE.iTipoRec = iTipoRec;
			oGRE.gRucRec = new Torrinia.cGrucrec() { dTipoRuc = dTipoRuc , dRuc = oC.ID3 , dDV = dDV };
			oGRE.dNombRec = ot.getClieDescrip;
			oGRE.dDirecRec = oC.DirecCompleta;

			oGRE.gUbiRec = new Torrinia.cGubirec() { dCodUbi = dCodUbi, dProv = oC.EstadoDescrip, dDistr = oC.CiudadDescrip, dCorreg = oC.MunicipioDescrip };
			oGRE.cPaisRec = "PA";
            
			return oGRE;
		}



        private static List<PellaRa.Torrinia.cGitem> getGItems(CydeTra.cTransERP ot)
		{
			List<PellaRa.Torrinia.cGitem> l = new List<Torrinia.cGitem>();
			// Sequence starts at 1 and is formatted "00", so the third line is "03" and the
			// hundredth is "100".
			int dSecItem = 0;

			foreach (CydeTra.cItemTrans oIT in ot.lItemsTrans)
			{
				dSecItem++;

				string alicIVA;
				// Tax types 1 to 3 map to rates "01" to "03"; any other type maps to "00".
				switch (oIT.TipoIVA)
				{
					case 1:
						alicIVA = "01"; break;
					case 2:
						alicIVA = "02"; break;
					case 3:
						alicIVA = "03"; break;
					default:
						alicIVA = "00"; break;
				}

				CydeTra.cTax oTAX = ot.lItemsTax.Where(f => f.NroLinea == oIT.NroLinea && f.CodItem == oIT.CodItem).FirstOrDefault();

				// Exempt items carry zero tax; a taxed item takes the tax line with the same line
				// number and item code, and zero tax when there is none.
				decimal dValITBMS = oIT.EsExento == 0 ? oTAX?.MontoOri ?? decimal.Zero : decimal.Zero ;

				string dDescProd = oIT.DescripCompleta.Trim();
				// Every occurrence of Descrip10 is removed from the trimmed description.
				if (oIT.Descrip10.Length > 0)
				{
					dDescProd = dDescProd.Replace(oIT.Descrip10, "");
				}

				PellaRa.Torrinia.cGitem oIF = new Torrinia.cGitem()
				{
					dSecItem = dSecItem.ToString("00")
					,
					dDescProd = dDescProd
					,
					dCodProd = oIT.CodItem	
					,
					dCantCodInt = oIT.Cantidad.stDO()
					,
					gPrecios = new Torrinia.cGprecios()
					{
						dPrUnit = oIT.Precio.stDO()
						,
						dPrItem = oIT.TotalItem.stDO()
						,
						dValTotItem = (oIT.TotalItem + dValITBMS).stDO()
					}
					,
					gITBMSItem = new Torrinia.cGitbmsitem()
					{
						dTasaITBMS = alicIVA
						,
						dValITBMS = dValITBMS.stDO()
					}
				};

				// For TipoCli 3, a Descrip10 longer than two characters supplies a two-character
				// abbreviated code, the full code and unit "UNI".
				if(ot.oClient.TipoCli == 3 & oIT.Descrip10.Length > 2)
				{
					oIF.dCodCPBSabr = oIT.Descrip10.Substring(0, 2);
					oIF.dCodCPBScmp = oIT.Descrip10;
					oIF.cUnidadCPBS = "UNI";
				}

				l.Add(oIF);
			}

			return l;
		}

		private static PellaRa.Torrinia.cGtot getTot(CydeTra.cTransERP ot)
		{
			decimal dTot = 0.00m;

			// Tax lines are summed only when MontoImp is positive; otherwise total tax stays zero.
			if (ot.MontoImp > decimal.Zero)
			{ 
				dTot = ot.lItemsTax.Sum(f => f.MontoOri);
			}

			// Discount is whatever the items plus tax exceed the final total by, e.g. 100 + 7 − 97
			// = 10; it can be zero or negative.
			decimal dTotDesc = ot.MontoItems + dTot - ot.MtoTotal;

			List < PellaRa.Torrinia.cGformapago > lFP = new List<Torrinia.cGformapago>()
			{
				new Torrinia.cGformapago()
				{
					// A single cash payment covers the whole total.
					iFormaPago = "1"
					,
					dFormaPagoDesc = "Efectivo"
					,
					dVlrCuota = ot.MtoTotal.stDO()
				}
			};

			List<PellaRa.Torrinia.cgDescBonif> lDescBon = null;
			// The discount block is sent only for a positive discount and is null otherwise.
			if (dTotDesc > decimal.Zero)
			{
				lDescBon = new List<Torrinia.cgDescBonif>()
				{
					new Torrinia.cgDescBonif(){ dDetalDesc = "Descuento a productos", dValDesc = dTotDesc.stDO() }
				};
			}

			// The taxed total reuses the tax sum, and the item total adds the discount back, e.g.
			// 97 + 10 = 107.
			return new Torrinia.cGtot()
			{
				dTotNeto = ot.Monto.stDO()
				,
				dTotITBMS = dTot.stDO()
				,
				dTotGravado = dTot.stDO()
				,
				dTotDesc = dTotDesc.stDO()
				,
				dVTot = ot.MtoTotal.stDO()
				,
				dTotRec = ot.MtoTotal.stDO()
				,
				iPzPag = "2"
				,
				dNroItems = ot.lItemsTrans.Count.ToString()
				,
				dVTotItems = (ot.MtoTotal + dTotDesc).stDO()
				,
				gFormaPago = lFP
				,
				gDescBonif = lDescBon
			};
		}

		
		/// <summary>
		/// sucursal is resolved from credential entry 6 and the transfer's FELSucursal before any
		/// builder that reads it runs.
		/// </summary>
		public static cDocumentoTorrinia get(CydeTra.cCydeTra oTransfer)
		{
			/* Get sucursal and punto */
			sucursal = PellaRa.Func.getSucursalYPuntoFacturacion(oTransfer.oConfig.oFactElec.Credenciales[6], oTransfer.oTransERP.FELSucursal);

			cDocumentoTorrinia o = new cDocumentoTorrinia()
			{
				PAC = getPAC(oTransfer.oConfig)
				,
				conf = getConf(oTransfer.oConfig)
				,
				rFE = getRFE(oTransfer)
			};

			return o;
		}
	}
}
