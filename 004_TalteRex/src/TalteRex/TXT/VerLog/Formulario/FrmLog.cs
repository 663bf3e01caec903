/*
 * Shows one program's daily JSON log files in a grid, one date at a time. On load it scans the log
 * folder for files with the shared name prefix and fills the combo box with their distinct dates,
 * newest first. Picking a date reads that file into a LogEntry list, which is bound to the grid
 * through a BindingSource. Clicking a column header re-sorts the list in memory and rebinds it.
 * The link label holds the current file path, and both the upload button and the link handler read
 * it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using App.Resources;
using System.Diagnostics;
using System.Net;
using System.IO;
using System.Linq;


namespace TalteRex.TXT.VerLog.Formulario
{
    public class FrmLog : Form
    {
        /// <summary>
        /// Set by the caller before showing the form. If it contains one of the listed dates, that
        /// date is chosen on load.
        /// </summary>
        public string sArchivoVer;
        /// <summary>
        /// Sort toggle for column 0: false means the next header click sorts descending.
        /// </summary>
        private bool FechaOrden = false;
        /// <summary>
        /// Sort toggle for column 1, kept apart from FechaOrden, so clicking one column never
        /// resets the other.
        /// </summary>
        private bool MensajeOrden = false;

        private System.ComponentModel.IContainer components;
        internal DataGridView entriesGrid;
        internal Button uploadButton;
        private LinkLabel linkLabel1;
        internal Button closeButton;
        private ComboBox comboBox1;

        /// <summary>
        /// Replaced as a whole on each date change and each sort, so _BindingSource.DataSource must
        /// be pointed at the new list every time.
        /// </summary>
        List<LogEntry> _ColLog = new List<LogEntry>();
        BindingSource _BindingSource = new BindingSource();

        public FrmLog() { InitializeComponent(); }

        static string sExeCall = DatosExe.GetExeCall;
        // The daily JSON logs that Txt.TXTLogJson writes: <log folder>log_ExeUtilities.<program>.<yyyy-MM-dd>.txt
        string sNombre = "log_ExeUtilities." + sExeCall + ".";
        /// <summary>
        /// Folder that is searched for the log files; it is also the link label's first text.
        /// </summary>
        static string sExe = new Txt().sRutaLog;

        private void FrmLog_Load(object sender, EventArgs e)
        {
            this.Icon = LogoResources.LogoGarnoVioIcon;

            linkLabel1.Text = sExe;
            
            this.Height = Screen.PrimaryScreen.WorkingArea.Height;
            this.CenterToScreen();

            string sFechaNomTxt = string.Empty;

            // If sArchivoVer is unset, no date matches later, so FindIndex gives -1 and Math.Max
            // turns it into 0, the newest date.
            if (sArchivoVer != null && sArchivoVer.Length > 0)
            { 
                sFechaNomTxt = sArchivoVer;
            }

            //JSON guardados
            List<string> lLista = Directory.EnumerateFiles(sExe, "*.txt")
               .Where(sT => Path.GetFileName(sT).StartsWith(sNombre)).Select(sT => Path.GetFileName(sT))
               .Select(sT => sT.Substring(sNombre.Length, 10)).Distinct().OrderByDescending(sT => sT).ToList();

            // Each date comes from the 10 characters right after the prefix, i.e. the yyyy-MM-dd
            // part. Dates in that form sort in time order as plain text, so OrderByDescending puts
            // the newest first.
            comboBox1.Items.AddRange(lLista.ToArray());

            // Setting the index raises SelectedIndexChanged, which loads the first date's file.
            // With no matching files nothing is selected and the grid stays empty.
            // The file TXTLogVer was given (or its date) is shown; otherwise the newest.
            if (comboBox1.Items.Count > 0) comboBox1.SelectedIndex = Math.Max(0, lLista.FindIndex(sT => sFechaNomTxt.Contains(sT)));
        }

        private void ArchivoCombobox_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The chosen date is matched against file names with Contains, and the first matching
            // file is used.
            string sFechaNomTxt = comboBox1.SelectedItem.ToString();

            string sNombreArchivo = Directory.EnumerateFiles(sExe, "*.txt")
                .Where(sT => Path.GetFileName(sT).Contains(sNombre + sFechaNomTxt)).FirstOrDefault();

            if (sNombreArchivo != null)
            {
                linkLabel1.Text = sNombreArchivo;

                // The whole file is read as one JSON array of LogEntry.
                _ColLog = new Txt().jsonFiles2Objeto<List<LogEntry>>(sNombreArchivo);

                _BindingSource.DataSource = _ColLog;

                DataGridFormato(entriesGrid, _BindingSource);
            }
            else
            {
                // Leaves a text that is not a path, so the link click shows a message and an
                // upload would get this text as its file name.
                linkLabel1.Text = "No existe";
            }
        }

        private void btnCopiarLog_Click(object sender, EventArgs e)
        {
            // Uploads whatever path the link label currently shows.
            CrearTXTCopiarLog(linkLabel1.Text);
        }
        
        private void CrearTXTCopiarLog(string sLogTxtNombre)
        {
            // The host comes from the app setting when present, otherwise the built-in default is
            // used.
            string sFtpHost = System.Configuration.ConfigurationManager.AppSettings["TalteRex.FrmLog.FtpHost"] ?? @"ftp://203.0.113.10";
            string sUsuario = "<FTP_USER>";
            string sPass = "<FTP_PASSWORD>";

            try
            {
                WebClient client = new WebClient();

                client.Credentials = new NetworkCredential(sUsuario, sPass);

                // Whatever date is shown, the upload goes to the same remote name, TXT_JSON.txt,
                // in a folder named after the program.
                byte[] bResponse = client.UploadFile(sFtpHost + "/" + sExeCall + @"/TXT_JSON.txt", sLogTxtNombre);

                DialogResult DialogResult = MessageBox.Show(@"Copiado en ruta: " + sExeCall + @"/TXT_JSON.txt", "INFORMACION");

            }
            catch (Exception eX)
            {
                // Any upload error is caught and shown with its exception message instead of being
                // passed on.
                DialogResult DialogResult = MessageBox.Show(@"Copiado en ruta: " + sExeCall + @"/TXT_JSON.txt ERROR DE CONEXIÓN: " + eX.Message, "INFORMACION");
            }
        }

        /// <summary>
        /// Relies on the generated columns putting the date first and the message second, as the
        /// sort handler does too.
        /// </summary>
        private void DataGridFormato(DataGridView dGDataGridView, object GridSource)
        {

            dGDataGridView.Visible = false;
            dGDataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells;
            // Clearing the source first makes the grid build its columns again from the new
            // source.
            dGDataGridView.DataSource = null;

            dGDataGridView.DataSource = GridSource;
            
            //Fecha
            DataGridViewColumn ColFecha = dGDataGridView.Columns[0];
            ColFecha.HeaderText = "Fecha";
            ColFecha.Width = 130;
            ColFecha.DefaultCellStyle.Format = StringTable.DecodeString(32053);
            ColFecha.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;


            //Mensaje
            DataGridViewColumn ColMensaje = dGDataGridView.Columns[1];
            ColMensaje.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            ColMensaje.HeaderText = "Mensaje";
            ColMensaje.Width = 585;
            ColMensaje.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;

            //Columnas Ocultas
            for (int i = 2; i <= dGDataGridView.ColumnCount - 1; i++)
            {
                DataGridViewColumn dtCol = dGDataGridView.Columns[i];
                dtCol.Width = 0;
                dtCol.Visible = false;
            }


            dGDataGridView.CellBorderStyle = DataGridViewCellBorderStyle.None;
            dGDataGridView.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 96, 2);
            dGDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

            dGDataGridView.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            dGDataGridView.EnableHeadersVisualStyles = false;
            dGDataGridView.RowHeadersVisible = false;

            dGDataGridView.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None;
            dGDataGridView.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None;

            // Header colours are set per cell because EnableHeadersVisualStyles is off. Every
            // column is made read-only.
            for (int i = 0; i <= dGDataGridView.ColumnCount - 1; i++)
            {
                dGDataGridView.Columns[i].HeaderCell.Style.BackColor = Color.FromArgb(2, 70, 135);
                dGDataGridView.Columns[i].HeaderCell.Style.ForeColor = Color.White;
                dGDataGridView.Columns[i].ReadOnly = true;
            }

            dGDataGridView.Visible = true;
            // Leaves no row highlighted after binding.
            dGDataGridView.ClearSelection();
        }

        /// <summary>
        /// RowIndex -1 is the header row. For example, the first click on Fecha sorts newest first
        /// and the second sorts oldest first; clicks on other columns do nothing.
        /// </summary>
        private void dataGridView1_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            //Ordenamiento
            if (e.RowIndex == -1)
            {
                switch (e.ColumnIndex)
                {
                    case 0:
                        if (FechaOrden == false)
                        {
                            _ColLog = _ColLog.OrderByDescending(d => d.Fecha).ToList();
                            FechaOrden = true;
                        }
                        else
                        {
                            _ColLog = _ColLog.OrderBy(d => d.Fecha).ToList();
                            FechaOrden = false;
                        }
                        break;
                    case 1:
                        if (MensajeOrden == false)
                        {
                            _ColLog = _ColLog.OrderByDescending(d => d.Mensaje).ToList();
                            MensajeOrden = true;
                        }
                        else
                        {
                            _ColLog = _ColLog.OrderBy(d => d.Mensaje).ToList();
                            MensajeOrden = false;
                        }
                        
                        break;
                }
                _BindingSource.DataSource = _ColLog;
            }
        }

        private void linkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            string sPath = linkLabel1.Text;

            // Text such as "No existe" is not a file, so the message branch runs.
            if (System.IO.File.Exists(sPath))
            {
                // open file explorer with the file selected
                Process.Start("explorer.exe", string.Format("/select,\"{0}\"", sPath));
            }
            else
                MessageBox.Show(".." + sExeCall + @"\Log JSON", "NO EXISTE");
        }

        private void btnCerrarLog_Click(object sender, EventArgs e)
        {
            Txt txt = new Txt();

            // Only this button calls TXTLogJsonBorrar. Closing from the window frame skips it.
            txt.TXTLogJsonBorrar();
            Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the controls and attaches every handler, including FrmLog_Load, so the
        /// constructor must call it before the form is shown.
        /// </summary>
        private void InitializeComponent()
        {
            this.entriesGrid = new DataGridView();
            this.uploadButton = new Button();
            this.linkLabel1 = new LinkLabel();
            this.closeButton = new Button();
            this.comboBox1 = new ComboBox();
            ((System.ComponentModel.ISupportInitialize)(this.entriesGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // entriesGrid
            // 
            this.entriesGrid.AllowUserToAddRows = false;
            this.entriesGrid.AllowUserToDeleteRows = false;
            this.entriesGrid.AllowUserToOrderColumns = true;
            this.entriesGrid.AllowUserToResizeColumns = false;
            this.entriesGrid.AllowUserToResizeRows = false;
            this.entriesGrid.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left;
            this.entriesGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
            this.entriesGrid.BackgroundColor = Color.White;
            this.entriesGrid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None;
            this.entriesGrid.ColumnHeadersHeight = 29;
            this.entriesGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.entriesGrid.EditMode = DataGridViewEditMode.EditProgrammatically;
            this.entriesGrid.GridColor = Color.FromArgb(240, 240, 240);
            this.entriesGrid.Location = new Point(4, 12);
            this.entriesGrid.MultiSelect = false;
            this.entriesGrid.Name = "entriesGrid";
            this.entriesGrid.RowHeadersWidth = 51;
            this.entriesGrid.ScrollBars = ScrollBars.Vertical;
            this.entriesGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.entriesGrid.Size = new Size(728, 479);
            this.entriesGrid.TabIndex = 137;
            this.entriesGrid.CellClick += new DataGridViewCellEventHandler(this.dataGridView1_CellClick);
            // 
            // uploadButton
            // 
            this.uploadButton.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.uploadButton.FlatStyle = FlatStyle.Flat;
            this.uploadButton.Font = new Font(StringTable.DecodeString(30940), 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
            this.uploadButton.Location = new Point(566, 510);
            this.uploadButton.Name = "uploadButton";
            this.uploadButton.Size = new Size(80, 25);
            this.uploadButton.TabIndex = 145;
            this.uploadButton.Text = StringTable.DecodeString(32263);
            this.uploadButton.UseVisualStyleBackColor = true;
            this.uploadButton.Click += new EventHandler(this.btnCopiarLog_Click);
            // 
            // linkLabel1
            // 
            this.linkLabel1.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.linkLabel1.AutoSize = true;
            this.linkLabel1.Location = new Point(4, 494);
            this.linkLabel1.Name = "linkLabel1";
            this.linkLabel1.Size = new Size(16, 13);
            this.linkLabel1.TabIndex = 146;
            this.linkLabel1.TabStop = true;
            this.linkLabel1.Text = StringTable.DecodeString(32297);
            this.linkLabel1.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkLabel1_LinkClicked);
            // 
            // closeButton
            // 
            this.closeButton.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.closeButton.FlatStyle = FlatStyle.Flat;
            this.closeButton.Font = new Font(StringTable.DecodeString(30940), 8.25F, FontStyle.Bold, GraphicsUnit.Point, 0);
            this.closeButton.Location = new Point(652, 510);
            this.closeButton.Name = "closeButton";
            this.closeButton.Size = new Size(80, 25);
            this.closeButton.TabIndex = 147;
            this.closeButton.Text = StringTable.DecodeString(32327);
            this.closeButton.UseVisualStyleBackColor = true;
            this.closeButton.Click += new EventHandler(this.btnCerrarLog_Click);
            // 
            // comboBox1
            // 
            this.comboBox1.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.comboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
            this.comboBox1.FlatStyle = FlatStyle.Flat;
            this.comboBox1.Font = new Font(StringTable.DecodeString(30940), 8.25F, FontStyle.Bold);
            this.comboBox1.FormattingEnabled = true;
            this.comboBox1.Location = new Point(7, 514);
            this.comboBox1.Name = "comboBox1";
            this.comboBox1.Size = new Size(121, 21);
            this.comboBox1.TabIndex = 148;
            this.comboBox1.SelectedIndexChanged += new EventHandler(this.ArchivoCombobox_SelectedIndexChanged);
            // 
            // FrmLog
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(737, 547);
            this.Controls.Add(this.comboBox1);
            this.Controls.Add(this.closeButton);
            this.Controls.Add(this.linkLabel1);
            this.Controls.Add(this.uploadButton);
            this.Controls.Add(this.entriesGrid);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "FrmLog";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = StringTable.DecodeString(32374);
            this.Load += new EventHandler(this.FrmLog_Load);
            ((System.ComponentModel.ISupportInitialize)(this.entriesGrid)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
