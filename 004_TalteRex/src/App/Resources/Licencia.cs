using System;
using System.Data;
using System.Linq;
using System.Drawing;
using System.Diagnostics;
using System.CodeDom.Compiler;
using Newtonsoft.Json;
using System.Windows.Forms;
using System.Collections.Generic;
using TalteRex.Licencias.Formulario;
using App.Resources;
namespace App.Resources
{
    [DebuggerNonUserCode()]
    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
    internal class LogoResources
    {

        private static System.Resources.ResourceManager resourceMan;

        private static System.Globalization.CultureInfo resourceCulture;

        internal LogoResources()
        {
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    System.Resources.ResourceManager temp = new System.Resources.ResourceManager("TalteRex.Resources.Resource1", typeof(LogoResources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }
        
        internal static System.Drawing.Bitmap LogoTotalAPP
        {
            get
            {
                object obj = ResourceManager.GetObject("LogoTotalAPP", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Icon LogoTotalAPPIcon
        {
            get
            {
                object obj = ResourceManager.GetObject("LogoTotalAPPIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }

        internal static System.Drawing.Icon LogoGarnoVioIcon
        {
            get
            {
                object obj = ResourceManager.GetObject("LogoGarnoVioIcon", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
    }
}
namespace TalteRex.Licencias
{
    public class cRespLicencia
    {
        private string country;
        public string Country
        {
            get
            {
                return country;
            }

            set
            {
                country = value;
            }
        }
        private string taData;
        public string TaData
        {
            get
            {
                return taData;
            }

            set
            {
                taData = value;
            }
        }
        private string razonSocial;
        public string RazonSocial
        {
            get
            {
                return razonSocial;
            }

            set
            {
                razonSocial = value;
            }
        }
        private bool isDemo;
        public bool IsDemo
        {
            get
            {
                return isDemo;
            }

            set
            {
                isDemo = value;
            }
        }
        private DateTime fechaVenc;
        public DateTime FechaVenc
        {
            get
            {
                return fechaVenc;
            }

            set
            {
                fechaVenc = value;
            }
        }
        private DateTime fechaCompilacion;
        public DateTime FechaCompilacion
        {
            get
            {
                return fechaCompilacion;
            }

            set
            {
                fechaCompilacion = value;
            }
        }
        private DateTime fechaReg;
        public DateTime FechaReg
        {
            get
            {
                return fechaReg;
            }

            set
            {
                fechaReg = value;
            }
        }
        private string licCountry;
        public string LicCountry
        {
            get
            {
                return licCountry;
            }

            set
            {
                licCountry = value;
            }
        }
        private Int32 diasLicencia;
        public Int32 DiasLicencia
        {
            get
            {
                return diasLicencia;
            }

            set
            {
                diasLicencia = value;
            }
        }
        private string licencia;
        public string Licencia
        {
            get
            {
                return licencia;
            }

            set
            {
                licencia = value;
            }
        }
        private string mensaje;
        public string Mensaje
        {
            get
            {
                return mensaje;
            }

            set
            {
                mensaje = value;
            }
        }
        private Int32 error;
        public Int32 Error
        {
            get
            {
                return error;
            }

            set
            {
                error = value;
            }
        }
        private bool isClose;

        public bool IsClose
        {
            get
            {
                return isClose;
            }

            set
            {
                isClose = value;
            }
        }
        private string datosCompletos;
        public string DatosCompletos
        {
            get
            {
                return datosCompletos;
            }

            set
            {
                datosCompletos = value;
            }
        }
        private Int32 stationQry;
        public Int32 StationQry
        {
            get
            {
                return stationQry;
            }

            set
            {
                stationQry = value;
            }
        }
        private List<string> stationListActive;
        public List<string> StationListActive
        {
            get
            {
                return stationListActive;
            }

            set
            {
                stationListActive = value;
            }
        }
        private List<string> stationListNotActive;
        public List<string> StationListNotActive
        {
            get
            {
                return stationListNotActive;
            }

            set
            {
                stationListNotActive = value;
            }
        }
    }


    public class cUpdateApp
    {
        private DateTime fechaUp;
        public DateTime FechaUp
        {
            get
            {
                return fechaUp;
            }

            set
            {
                fechaUp = value;
            }
        }
        private Int32 version;
        public Int32 Version
        {
            get
            {
                return version;
            }

            set
            {
                version = value;
            }
        }
    }

    public class cLicDat
    {
        public cDatosPrograma DatosProg;
        public string RazonSocial;
        public string sSerialIF;
        public string sDescrip;
        public string sId;
        public string sCodAC;
        public string sKeyAC;
        public string sCodSucu = "0";
        public bool bVeriLic = false;
        public cLicT3 oT3 = null;
    }

    public class cLicT3
    {
        public string Id;
        public string Descrip;
    }

    public class Licencia
    {
        public static BraneNix.TaLicense LicenseClient;
        public static BraneNix.TaLicense fnsendCodAliadoComercial(cLicDat LicD)
        {
            switch (LicD.DatosProg.Tipo_Licencia)
            {
                case 1:
                    LicenseClient.PostLicense(LicD.sCodAC);
                    break;
                case 2:
                    LicenseClient.PostLicense(LicD.sCodAC, LicD.sSerialIF, LicD.sId, LicD.sDescrip);
                    break;
                case 3:
                    LicenseClient.PostLicenseTa(LicD.sCodAC);
                    break;
            }
            return LicenseClient;
        }

        public static BraneNix.TaLicense fnsendKeyAliadoComercial(cLicDat LicD)
        {
            LicenseClient.PostKeyCode(LicD.sKeyAC, "");
            return LicenseClient;
        }

        public cRespLicencia fnObnoLiaLic(cLicDat LicD)
        {
            cRespLicencia oRespLic = new cRespLicencia();
            if (LicD.DatosProg.demo == false)
            {
                LicenseClient = new BraneNix.TaLicense(LicD.DatosProg.sConexObnolia, LicD.DatosProg.sApiKey, "", false);
                if (LicenseClient.Error == 0)
                {
                    return fnVeriLic(LicD);
                }
                else
                {
                    oRespLic.DiasLicencia = -1;
                    oRespLic.FechaVenc = DateTime.Now.AddDays(oRespLic.DiasLicencia);
                    DialogResult oRes = MessageBox.Show(string.Format(StringTable.DecodeString(32532), LicenseClient.Error, LicenseClient.Mensaje), LicD.DatosProg.sNombre + StringTable.DecodeString(32551));
                    System.Environment.Exit(0);
                }
            }
            else
            {
                oRespLic.DiasLicencia = Convert.ToInt32((LicD.DatosProg.FechaV - DateTime.Now).TotalDays);
                oRespLic.FechaVenc = DateTime.Now.AddDays(oRespLic.DiasLicencia);
                oRespLic.FechaCompilacion = getFechaCompilacion();
                oRespLic.DatosCompletos = getDatosCompletos(LicD, oRespLic);
                if ((oRespLic.DiasLicencia < 0) | (oRespLic.DiasLicencia > 45))
                {
                    var oRes = MessageBox.Show(StringTable.DecodeString(32582), LicD.DatosProg.sNombre + StringTable.DecodeString(32639));
                    oRespLic.DiasLicencia = 0;
                    oRespLic.FechaVenc = DateTime.Now.AddDays(oRespLic.DiasLicencia);
                }
                return (oRespLic);
            }
            return (oRespLic);
        }
        public cRespLicencia fnVeriLic(cLicDat oLicD)
        {
            switch (oLicD.DatosProg.Tipo_Licencia)
            {
                case 1:
                    LicenseClient.VerificarLicencia(oLicD.DatosProg.Tipo_Licencia, oLicD.DatosProg.ID_Programa, oLicD.DatosProg.Nombre_Programa, oLicD.DatosProg.Version, "", "", oLicD.bVeriLic, "", "", oLicD.sCodSucu, "");
                    break;
                case 2:
                    if (oLicD.sSerialIF.Length == 10)
                    {
                        LicenseClient.VerificarLicencia(oLicD.DatosProg.Tipo_Licencia, oLicD.DatosProg.ID_Programa, oLicD.DatosProg.Nombre_Programa, oLicD.DatosProg.Version, "", oLicD.sSerialIF, oLicD.bVeriLic, "", "", StringTable.DecodeString(32521), "");
                    }
                    break;
                case 3:
                    if (oLicD.oT3 != null && oLicD.oT3.Descrip.Length > 0 && oLicD.oT3.Id.Length > 0)
                    {
                        LicenseClient.VerificarLicencia(oLicD.DatosProg.Tipo_Licencia, oLicD.DatosProg.ID_Programa, oLicD.DatosProg.Nombre_Programa, oLicD.DatosProg.Version, oLicD.DatosProg.IniApp, "", oLicD.bVeriLic, oLicD.oT3.Id, oLicD.oT3.Descrip, StringTable.DecodeString(32521), "");
                    }
                    break;
            }
            cRespLicencia oRespLic;
            oRespLic = new cRespLicencia();
            oRespLic.Error = LicenseClient.Error;
            oRespLic.Mensaje = LicenseClient.Mensaje;
            oRespLic.Country = LicenseClient.Country;
            oRespLic.IsDemo = LicenseClient.IsDemo;
            oRespLic.Licencia = LicenseClient.Licencia;
            oRespLic.RazonSocial = LicenseClient.RazonSocial;
            oRespLic.TaData = LicenseClient.TaData;
            oRespLic.LicCountry = LicenseClient.LicCountry;
            oRespLic.FechaReg = LicenseClient.FechaReg;
            oRespLic.StationQry = LicenseClient.StationQty;
            oRespLic.StationListActive = (from p in LicenseClient.StationList where p.status == 1 select p.stationId).ToList();
            oRespLic.StationListNotActive = (from p in LicenseClient.StationList where p.status == 0 select p.stationId).ToList();

            oRespLic.DiasLicencia = 0;
            oRespLic.FechaVenc = DateTime.Now.AddDays(0);

            FrmLic oFrmLic = new FrmLic();
            switch (LicenseClient.Error)
            {
                case 0:
                    oRespLic.DiasLicencia = LicenseClient.DiasLicencia;
                    oRespLic.FechaVenc = DateTime.Now.AddDays(LicenseClient.DiasLicencia);
                    break;
                case 1:
                    if (oLicD.DatosProg.ActivarLicencia)
                    {
                        oLicD.RazonSocial = oRespLic.RazonSocial;
                        oFrmLic.dat = oLicD;
                        DialogResult oRes = oFrmLic.ShowDialog();
                        break;
                    }
                    break;
                case 2:
                    DialogResult oRes2 = MessageBox.Show(string.Format(StringTable.DecodeString(32686), LicenseClient.Error, LicenseClient.Mensaje, LicenseClient.RazonSocial), oLicD.DatosProg.sNombre + StringTable.DecodeString(32551));
                    break;
                default:
                    if (LicenseClient.Error < 0)
                    {
                        var oRes3 = MessageBox.Show(string.Format(StringTable.DecodeString(32715), LicenseClient.Error, LicenseClient.Mensaje, LicenseClient.RazonSocial, oLicD.DatosProg.sConexObnolia[3]), oLicD.DatosProg.sNombre + StringTable.DecodeString(32551));
                    };
                    break;
            }
            oRespLic.DatosCompletos = getDatosCompletos(oLicD, oRespLic);
            oRespLic.FechaCompilacion = getFechaCompilacion();
            return oRespLic;
        }
        public Int32 fPostEstaciones(string sEstacion, Int32 iEstado)
        {
            var stationid = sEstacion;
            TStationDetail_DTO oSta = new TStationDetail_DTO();
            List<TStationDetail_DTO> aSta = new List<TStationDetail_DTO>();

            oSta.StationCode = stationid;
            oSta.Status = iEstado;

            aSta.Add(oSta);
            LicenseClient.PostStationDetail(aSta);
            if (LicenseClient.Error == 0)
            {
                return LicenseClient.Error;
            }

            try
            {
                if (LicenseClient.StationList.Where(s => s.stationId == stationid).ToList().Count > 0)
                {
                    return 0;
                }
                else
                {
                    return LicenseClient.Error;
                }
            }
            catch (Exception)
            {
                return LicenseClient.Error;
            }
        }
        public Int32 fPutEstaciones(string sEstacion, Int32 iEstado)
        {
            TStationDetail_DTO oSta = new TStationDetail_DTO();
            List<TStationDetail_DTO> aSta = new List<TStationDetail_DTO>();
            oSta.StationCode = sEstacion;
            oSta.Status = iEstado;
            aSta.Add(oSta);
            var respSta = LicenseClient.PutStationDetail(aSta);
            return LicenseClient.Error;
        }
        public string getDatosCompletos(cLicDat LicD, cRespLicencia oRespLic)
        {
            var adicDatos = oRespLic.IsDemo ? StringTable.DecodeString(32756) : "";
            return string.Format(StringTable.DecodeString(32781), LicD.DatosProg.Version, getFechaCompilacion(), oRespLic.FechaVenc, oRespLic.DiasLicencia, adicDatos);
        }
        public DateTime getFechaCompilacion()
        {
            Version version = DatosExe.GetExecutingAssembly().GetName().Version;
            DateTime buildDate = new DateTime(2000, 1, 1).AddDays(version.Build).AddSeconds(version.Revision * 2);
            return buildDate;
        }
    }
}
