/*
 * Runs a two-step activation dialog: a code is sent first, and the key field opens only when that
 * step succeeds. The caller must set dat before showing the form, because Load and both click
 * handlers read and write it. btnAC_Click stores the upper-cased code in dat and calls
 * Licencia.fnsendCodAliadoComercial. BTNAceKey_Click then stores the upper-cased key and calls
 * fnsendKeyAliadoComercial.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BraneNix;
using TalteRex.TXT;
using App.Resources;

namespace TalteRex.Licencias.Formulario
{
    public partial class FrmLic : Form
    {
        public cLicDat dat;
        public FrmLic()
        {
            InitializeComponent();
        }

        private void FrmLic_Load(object sender, EventArgs e)
        {
            this.Icon = LogoResources.LogoTotalAPPIcon;
            try
            {
                this.textCode.Enabled = true;
                this.buttonValidate.Enabled = true;
                this.textKey.Enabled = false;
                this.textKey.Text = "";
                this.buttonActivate.Enabled = false;
                // If dat is null, the exception from this line is swallowed. The control states
                // set just above still take effect.
                this.labelCompanyName.Text = dat.RazonSocial;
            }
            catch (Exception)
            { 
            }
        }

        private void btnAC_Click(object sender, EventArgs e)
        {
            dat.sCodAC = textCode.Text.ToUpper();
            TaLicense rs = TalteRex.Licencias.Licencia.fnsendCodAliadoComercial(dat);
            switch (rs.Error)
            {
                // Results 101 and 102 both count as success: the code step is locked and the key
                // step is unlocked.
                case 101:
                case 102:
                    textCode.Enabled = false;
                    buttonValidate.Enabled = false;
                    buttonActivate.Enabled = true;
                    textKey.Enabled = true;
                    textKey.Focus();
                    MessageBox.Show(rs.Mensaje, dat.DatosProg.sNombre + " - LICENCIAMIENTO");
                    break;
                default:
                    DialogResult SD = MessageBox.Show(string.Format("Error ({0}) Funcion3: {1}", rs.Error, rs.Mensaje), dat.DatosProg.sNombre + " - LICENCIAMIENTO");
                    break;
            }
        }

        private void BTNAceKey_Click(object sender, EventArgs e)
        {
            dat.sKeyAC = textKey.Text.ToUpper();
            TaLicense rs = TalteRex.Licencias.Licencia.fnsendKeyAliadoComercial(dat);
            switch (rs.Error)
            {
                // Only result 104 is accepted, and it leaves the form open with nothing more done.
                // Any other result is written to the log and then ends the whole application.
                case 104:                  
                    break;
                default:
                    //Guardar informacion de error
                    Txt dato = new Txt();
                    dato.TXTLogJson("Error (" + rs.Error + ")" + " " + "Mensaje:" + rs.Mensaje);
                    Application.Exit();
                    break;
            }
        }
    }
}
