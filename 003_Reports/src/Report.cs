/*
 * Builds a Stimulsoft report on animals brought in to a slaughterhouse between FECINI and FECFIN.
 * It has a detail page (Principal) and a summary page (Resumen). Fixed captions come from handlers
 * that return literal text. Row cells read the current record of sp_addFrigInformeFaenaSag, and
 * the header lines take the company from sp_Registro_Sel. Totals and page numbers are filled in
 * two steps: the __GetValue handler stores a "#%#{...}" placeholder and sets StoreToPrinted, and
 * the matching _GetValue_End method later returns the real text from an aggregate service or from
 * PageNofM.
 */
#pragma warning disable 1591

namespace Reports {
    using System;
    using System.Windows.Forms;
    using System.Data;
    using Stimulsoft.Controls;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Base;
    using Stimulsoft.Report;
    using Stimulsoft.Report.Dialogs;
    using Stimulsoft.Report.Components;
    
    
    public partial class Report : Stimulsoft.Report.StiReport {
        
        /// <summary>
        /// Start of the reporting period. Text79 prints it, together with FECFIN, using the
        /// dd.MM.yyyy pattern, so any time of day it carries never shows.
        /// </summary>
        public System.DateTime FECINI;

        /// <summary>
        /// End of the reporting period. Text79 prints it after "Hasta:" with the same dd.MM.yyyy
        /// pattern as FECINI.
        /// </summary>
        public System.DateTime FECFIN;

        public int Sucursales;

        public int UnidadIni;

        public int UnidadFin;

        public string RutEmpresa;

        public int Coddoc;

        public long idcorrelativo;

        public string fechafaena;

        public int destino;

        public int totanimales;

        public int cuentacorriente;

        public int estado;

        public string numeroanimal;

        /// <summary>
        /// Detail page. The bands and text boxes declared after it, down to Principal_Watermark,
        /// are the components whose values the handlers below supply.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Principal;

        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text5;
        
        public Stimulsoft.Report.Components.StiText Text1;
        
        public Stimulsoft.Report.Components.StiText Text79;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text36;
        
        public Stimulsoft.Report.Components.StiText Text26;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text11;
        
        public Stimulsoft.Report.Components.StiText Text4;
        
        public Stimulsoft.Report.Components.StiText Text7;
        
        public Stimulsoft.Report.Components.StiText Text28;
        
        public Stimulsoft.Report.Components.StiText Text14;
        
        public Stimulsoft.Report.Components.StiText Text24;
        
        public Stimulsoft.Report.Components.StiText Text41;
        
        public Stimulsoft.Report.Components.StiText Text49;
        
        public Stimulsoft.Report.Components.StiText Text56;
        
        public Stimulsoft.Report.Components.StiText Text16;
        
        public Stimulsoft.Report.Components.StiText Text58;
        
        public Stimulsoft.Report.Components.StiText Text59;
        
        public Stimulsoft.Report.Components.StiText Text2;
        
        public Stimulsoft.Report.Components.StiText Text12;
        
        public Stimulsoft.Report.Components.StiText Text97;
        
        public Stimulsoft.Report.Components.StiText Text99;
        
        public Stimulsoft.Report.Components.StiText Text101;

        /// <summary>
        /// Data band whose name is the scope of the footer sums in Text91 to Text89. Those totals
        /// cover the records this band renders.
        /// </summary>
        public Stimulsoft.Report.Components.StiDataBand Datasp_addFrigInformeFaenaSag;

        public Stimulsoft.Report.Components.StiText Text3;
        
        public Stimulsoft.Report.Components.StiText Text6;
        
        public Stimulsoft.Report.Components.StiText Text8;
        
        public Stimulsoft.Report.Components.StiText Text9;
        
        public Stimulsoft.Report.Components.StiText Text10;
        
        public Stimulsoft.Report.Components.StiText Text13;
        
        public Stimulsoft.Report.Components.StiText Text15;
        
        public Stimulsoft.Report.Components.StiText Text17;
        
        public Stimulsoft.Report.Components.StiText Text18;
        
        public Stimulsoft.Report.Components.StiText Text19;
        
        public Stimulsoft.Report.Components.StiText Text20;
        
        public Stimulsoft.Report.Components.StiText Text21;
        
        public Stimulsoft.Report.Components.StiText Text22;
        
        public Stimulsoft.Report.Components.StiText Text23;
        
        public Stimulsoft.Report.Components.StiText Text98;
        
        public Stimulsoft.Report.Components.StiText Text100;
        
        public Stimulsoft.Report.Components.StiText Text102;

        public Stimulsoft.Report.Components.StiFooterBand FooterBand2;
        
        public Stimulsoft.Report.Components.StiText Text91;

        /// <summary>
        /// Aggregator behind Text91. Text91_GetValue_End reads its value and converts it to
        /// decimal. Every field here named after a text box and ending in _Sum plays the same role
        /// for that box.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text91_Sum;

        public Stimulsoft.Report.Components.StiText Text81;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text81_Sum;

        public Stimulsoft.Report.Components.StiText Text82;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text82_Sum;

        public Stimulsoft.Report.Components.StiText Text83;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text83_Sum;

        public Stimulsoft.Report.Components.StiText Text84;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text84_Sum;

        public Stimulsoft.Report.Components.StiText Text85;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text85_Sum;

        public Stimulsoft.Report.Components.StiText Text86;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text86_Sum;

        public Stimulsoft.Report.Components.StiText Text87;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text87_Sum;

        public Stimulsoft.Report.Components.StiText Text88;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text88_Sum;

        public Stimulsoft.Report.Components.StiText Text89;

        /// <summary>
        /// Nine aggregators, one for each Sum term in Text89's placeholder expression.
        /// Text89_GetValue_End adds all nine.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum1;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum2;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum3;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum4;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum5;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum6;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum7;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum8;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text89_Sum9;
        
        public Stimulsoft.Report.Components.StiText Text90;

        public Stimulsoft.Report.Components.StiWatermark Principal_Watermark;

        /// <summary>
        /// Summary page. Its header repeats the title and company of the detail page through Text31
        /// and Text32, and adds the word "Resumen" through Text95.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Resumen;

        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text31;
        
        public Stimulsoft.Report.Components.StiText Text32;
        
        public Stimulsoft.Report.Components.StiText Text95;
        
        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand2;
        
        public Stimulsoft.Report.Components.StiText Text33;
        
        public Stimulsoft.Report.Components.StiText Text34;
        
        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand2;
        
        public Stimulsoft.Report.Components.StiText Text45;
        
        public Stimulsoft.Report.Components.StiText Text65;
        
        public Stimulsoft.Report.Components.StiText Text27;
        
        public Stimulsoft.Report.Components.StiText Text29;
        
        public Stimulsoft.Report.Components.StiText Text30;
        
        public Stimulsoft.Report.Components.StiText Text37;
        
        public Stimulsoft.Report.Components.StiText Text40;
        
        public Stimulsoft.Report.Components.StiText Text42;
        
        public Stimulsoft.Report.Components.StiText Text43;
        
        public Stimulsoft.Report.Components.StiText Text44;
        
        public Stimulsoft.Report.Components.StiText Text46;
        
        public Stimulsoft.Report.Components.StiText Text47;
        
        public Stimulsoft.Report.Components.StiText Text50;
        
        public Stimulsoft.Report.Components.StiText Text51;
        
        public Stimulsoft.Report.Components.StiText Text52;
        
        public Stimulsoft.Report.Components.StiText Text53;
        
        public Stimulsoft.Report.Components.StiText Text62;

        /// <summary>
        /// Group band whose name is the scope of the group totals Text25 to Text67. Each of those
        /// totals covers only the rows of the group currently being rendered.
        /// </summary>
        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;
        
        public Stimulsoft.Report.Components.StiText Text48;
        
        public Stimulsoft.Report.Components.StiText Text25;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text25_Sum;

        public Stimulsoft.Report.Components.StiText Text35;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text35_Sum;

        public Stimulsoft.Report.Components.StiText Text38;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text38_Sum;

        public Stimulsoft.Report.Components.StiText Text39;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text39_Sum;

        public Stimulsoft.Report.Components.StiText Text54;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text54_Sum;

        public Stimulsoft.Report.Components.StiText Text55;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text55_Sum;

        public Stimulsoft.Report.Components.StiText Text57;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text57_Sum;

        public Stimulsoft.Report.Components.StiText Text60;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text60_Sum;

        public Stimulsoft.Report.Components.StiText Text66;

        /// <summary>
        /// Four aggregators behind Text66, matching the four Sum terms of its expression over
        /// TotBov, TotEqu, TotPor and TotCor.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text66_Sum1;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text66_Sum2;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text66_Sum3;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text66_Sum4;

        public Stimulsoft.Report.Components.StiText Text61;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text61_Sum;

        public Stimulsoft.Report.Components.StiText Text63;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text63_Sum;

        public Stimulsoft.Report.Components.StiText Text64;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text64_Sum;

        public Stimulsoft.Report.Components.StiText Text67;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text67_Sum;

        /// <summary>
        /// Data band whose name is the scope of the summary footer sums Text74 to Text96. Those
        /// sums run over every row this band renders, not over one group.
        /// </summary>
        public Stimulsoft.Report.Components.StiDataBand DataBand1;
        
        public Stimulsoft.Report.Components.StiFooterBand FooterBand1;
        
        public Stimulsoft.Report.Components.StiText Text68;
        
        public Stimulsoft.Report.Components.StiText Text69;
        
        public Stimulsoft.Report.Components.StiText Text70;
        
        public Stimulsoft.Report.Components.StiText Text71;
        
        public Stimulsoft.Report.Components.StiText Text72;
        
        public Stimulsoft.Report.Components.StiText Text73;

        public Stimulsoft.Report.Components.StiText Text74;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text74_Sum;

        public Stimulsoft.Report.Components.StiText Text80;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text80_Sum;

        public Stimulsoft.Report.Components.StiText Text76;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text76_Sum;

        public Stimulsoft.Report.Components.StiText Text75;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text75_Sum;

        public Stimulsoft.Report.Components.StiText Text77;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text77_Sum;

        public Stimulsoft.Report.Components.StiText Text78;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text78_Sum;

        public Stimulsoft.Report.Components.StiText Text92;
        
        public Stimulsoft.Report.Components.StiText Text93;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text93_Sum;

        public Stimulsoft.Report.Components.StiText Text94;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text94_Sum;

        public Stimulsoft.Report.Components.StiText Text96;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text96_Sum;

        public Stimulsoft.Report.Components.StiWatermark Resumen_Watermark;

        public Stimulsoft.Report.Print.StiPrinterSettings Report_PrinterSettings;
        
        public Stimulsoft.Report.StiStyle StyleEstilo1;
        
        public Stimulsoft.Report.StiStyle StyleText11Style;
        
        /// <summary>
        /// Supplies the empresa value that Text1 and Text32 print in the page headers.
        /// </summary>
        public Report.sp_Registro_SelDataSource sp_Registro_Sel;
        
        public Report.DatosUnidadIniDataSource DatosUnidadIni;
        
        public Report.DatosUnidadFinDataSource DatosUnidadFin;
        
        public Report.venUnidadDataSource venUnidad;
        
        public Report.priSucursalesDataSource priSucursales;
        
        public Report.DatosSucursalDataSource DatosSucursal;
        
        public Report.addFrigDecoDataSource addFrigDeco;

        public Report.FechasFaenaDataSource FechasFaena;
        
        public Report.CuentasCorrientesDataSource CuentasCorrientes;
        
        public Report.FechasFaenaCopiarDataSource FechasFaenaCopiar;

        /// <summary>
        /// Source of every row-level value: the place, transit guide, commune, rutcte and digcte,
        /// the nine class counts, and the TotBov, TotEqu, TotPor, TotCor and Equ fields summed on
        /// the summary page.
        /// </summary>
        public Report.sp_addFrigInformeFaenaSagDataSource sp_addFrigInformeFaenaSag;
        
        public Report() {
            // The value handlers below read the component and data-source fields, for example
            // Text36.TextFormat and sp_Registro_Sel.empresa. They therefore rely on this call
            // having set those fields up before rendering starts.
            this.InitializeComponent();
        }
        
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Title of the detail page. Text31 returns the same string for the summary page, so a
            // wording change here has to be repeated there.
            e.Value = "INGRESO DE ANIMALES A MATADERO SEGUN SECTOR DE ORIGEN Y DESTINO";
        }
        
        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Reads empresa from sp_Registro_Sel at the moment the page header renders, and
            // converts it to text.
            e.Value = this.ToString(sender, sp_Registro_Sel.empresa, true);
        }
        
        public void Text79__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Builds "Desde: <FECINI> Hasta: <FECFIN>". Each date is formatted with dd.MM.yyyy,
            // which gives a two-digit day and month and a four-digit year joined by dots.
            e.Value = ("Desde: " + this.ToString(sender, this.Format("{0:dd.MM.yyyy}", FECINI), true) + " Hasta: " + this.ToString(sender, this.Format("{0:dd.MM.yyyy}", FECFIN), true));
        }
        
        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Time is the report's render time. It goes through CheckExcelValue and then the box's
            // own TextFormat, so editing that format changes how the time appears.
            e.Value = Text36.TextFormat.Format(this.CheckExcelValue(sender, Time));
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The page count is unknown while this page is being laid out. A placeholder is stored
            // instead, and StoreToPrinted keeps the component with the printed page so that
            // Text26_GetValue_End can supply the final text.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text26_GetValue_End(StiComponent sender) {
            // Runs once all pages exist, when PageNofM can give both the current page number and
            // the page count.
            return this.ToString(sender, PageNofM, true);
        }
        
        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Column captions of the detail table follow. Each is a fixed string; the values under
            // them come from the fields that Text3 to Text102 read.
            e.Value = "BUE";
        }
        
        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "VAQ";
        }
        
        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The caption ends in a CR LF pair, so the box holds a second, empty line. Text56 does
            // the same.
            e.Value = "VAC\r\n";
        }
        
        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Comuna";
        }
        
        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "OVI";
        }
        
        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "POR";
        }
        
        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "NOV";
        }
        
        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "F.M.A";
        }
        
        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Cli./Prov.\r\n";
        }
        
        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOR";
        }
        
        public void Text58__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TER";
        }
        
        public void Text59__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "EQU";
        }
        
        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL";
        }
        
        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Predio/Lugar";
        }
        
        public void Text97__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Corr.";
        }
        
        public void Text99__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Guia/Factura";
        }
        
        public void Text101__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "G.Recepcion";
        }
        
        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Detail cells from here on each read one field of the current
            // sp_addFrigInformeFaenaSag record as the data band renders it, and pass it through
            // ToString.
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Predio_lugar, true);
        }
        
        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.GuiaL_transito, true);
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Comuna, true);
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Joins rutcte and digcte with a hyphen, so values 1000 and 5 give "1000-5". The two
            // parts are converted separately, so an empty digcte still leaves the trailing hyphen.
            e.Value = (this.ToString(sender, sp_addFrigInformeFaenaSag.rutcte, true) + ("-" + this.ToString(sender, sp_addFrigInformeFaenaSag.digcte, true)));
        }
        
        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The nine class counts Nov to Por each get their own cell. Text23 adds them for the
            // row, and Text91 to Text89 total them in the footer.
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Nov, true);
        }
        
        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Vac, true);
        }
        
        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Bue, true);
        }
        
        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Tor, true);
        }
        
        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Vaq, true);
        }
        
        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Ter, true);
        }
        
        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Ovi, true);
        }
        
        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Equ, true);
        }
        
        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.Por, true);
        }
        
        /// <summary>
        /// The row total adds the nine class columns of the row, as the footer's grand total Text89
        /// does; Cap and Cor have no column here. The sum is taken on the field values before
        /// conversion to text, and a line break is appended after it.
        /// </summary>
        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Example: Nov 2, Vac 3, Bue 1 and the other six 0 give a cell showing 6 followed by a
            // CR LF line break.
            e.Value = (this.ToString(sender, sp_addFrigInformeFaenaSag.Nov + sp_addFrigInformeFaenaSag.Vac + sp_addFrigInformeFaenaSag.Bue + sp_addFrigInformeFaenaSag.Tor + sp_addFrigInformeFaenaSag.Vaq + sp_addFrigInformeFaenaSag.Ter + sp_addFrigInformeFaenaSag.Ovi + sp_addFrigInformeFaenaSag.Equ + sp_addFrigInformeFaenaSag.Por, true) + "\r\n");
        }
        
        public void Text98__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Reads correlativo of the current record. Text100 and Text102 likewise read
            // guiafactura and irecepcion.
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.correlativo, true);
        }
        
        public void Text100__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.guiafactura, true);
        }
        
        public void Text102__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_addFrigInformeFaenaSag.irecepcion, true);
        }

        public void Text91__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Footer total of Nov over all rows of Datasp_addFrigInformeFaenaSag. Because
            // StoreToPrinted is set, the placeholder stays with the printed component, and
            // Text91_GetValue_End replaces it once the sum is complete. The expression string
            // itself is not what gets printed.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Nov)}";
            e.StoreToPrinted = true;
        }

        public string Text91_GetValue_End(StiComponent sender) {
            // Text91_Sum's value goes through ChangeType to decimal, then CheckExcelValue, then
            // Text91's TextFormat. For example, rows with Nov 3, 4 and 0 give 7.
            return Text91.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text91_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text81__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same two-step total for Vac, through Text81_Sum and Text81_GetValue_End.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Vac)}";
            e.StoreToPrinted = true;
        }

        public string Text81_GetValue_End(StiComponent sender) {
            // Formats the Vac total in the same way Text91_GetValue_End formats the Nov total.
            return Text81.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text81_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text82__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Bue, resolved by Text82_GetValue_End from Text82_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Bue)}";
            e.StoreToPrinted = true;
        }

        public string Text82_GetValue_End(StiComponent sender) {
            return Text82.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text82_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text83__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Tor, resolved by Text83_GetValue_End from Text83_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Tor)}";
            e.StoreToPrinted = true;
        }

        public string Text83_GetValue_End(StiComponent sender) {
            return Text83.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text83_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text84__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Vaq, resolved by Text84_GetValue_End from Text84_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Vaq)}";
            e.StoreToPrinted = true;
        }

        public string Text84_GetValue_End(StiComponent sender) {
            return Text84.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text84_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text85__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Ter, resolved by Text85_GetValue_End from Text85_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Ter)}";
            e.StoreToPrinted = true;
        }

        public string Text85_GetValue_End(StiComponent sender) {
            return Text85.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text85_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text86__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Ovi, resolved by Text86_GetValue_End from Text86_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Ovi)}";
            e.StoreToPrinted = true;
        }

        public string Text86_GetValue_End(StiComponent sender) {
            return Text86.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text86_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text87__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Equ, resolved by Text87_GetValue_End from Text87_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Equ)}";
            e.StoreToPrinted = true;
        }

        public string Text87_GetValue_End(StiComponent sender) {
            return Text87.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text87_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text88__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Two-step footer total for Por, resolved by Text88_GetValue_End from Text88_Sum.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Por)}";
            e.StoreToPrinted = true;
        }

        public string Text88_GetValue_End(StiComponent sender) {
            return Text88.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text88_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text89__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Grand total of all nine class columns. The line breaks inside the braces only split
            // the placeholder text; the printed value comes from Text89_GetValue_End adding the
            // nine aggregators.
            e.Value = "#%#{Sum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Nov)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Vac)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Bue)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Tor)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Vaq)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Ter)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Ovi)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Equ)+\r\nSum(Datasp_addFrigInformeFaenaSag,sp_addFrigInformeFaenaSag.Por)\r\n}\r\n";
            e.StoreToPrinted = true;
        }

        public string Text89_GetValue_End(StiComponent sender) {
            // Each of Text89_Sum1 to Text89_Sum9 is converted to decimal and the results are
            // added. Appending "\r\n" then turns the sum into a string, so CheckExcelValue and
            // TextFormat receive text such as "25\r\n" rather than a decimal. For example, column
            // totals 7, 5, 3, 2, 4, 1, 0, 2 and 1 add up to 25.
            return Text89.TextFormat.Format(this.CheckExcelValue(sender, ((((decimal)(ChangeType(Text89_Sum1.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum2.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum3.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum4.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum5.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum6.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum7.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum8.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text89_Sum9.GetValue(), typeof(decimal), true))) + "\r\n"))));
        }

        public void Text90__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Caption of the totals footer. Unlike the other fixed captions, it is passed through
            // CheckExcelValue and the box's TextFormat.
            e.Value = Text90.TextFormat.Format(this.CheckExcelValue(sender, "TOTALES"));
        }
        
        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Summary page title, identical to Text5. Text32 below repeats Text1's company line.
            e.Value = "INGRESO DE ANIMALES A MATADERO SEGUN SECTOR DE ORIGEN Y DESTINO";
        }
        
        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = this.ToString(sender, sp_Registro_Sel.empresa, true);
        }
        
        public void Text95__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "Resumen";
        }
        
        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Render time for the summary page footer, formatted by the box's own TextFormat in
            // the same way as Text36.
            e.Value = Text33.TextFormat.Format(this.CheckExcelValue(sender, Time));
        }

        /// <summary>
        /// Same deferred page numbering as Text26, for the summary page footer.
        /// </summary>
        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text34_GetValue_End(StiComponent sender) {
            // Returns PageNofM once the page count is known, the same way Text26_GetValue_End
            // does.
            return this.ToString(sender, PageNofM, true);
        }

        /// <summary>
        /// Column captions of the summary: lots from fairs, from farms, and all of them, each split
        /// into cattle, horses, pigs and sheep.
        /// </summary>
        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "ORIGEN";
        }

        public void Text65__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Block captions follow: FERIA, PREDIO and TOTAL, each paired with the species codes
            // BOV, EQU, POR and COR.
            e.Value = "FERIA";
        }

        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "BOV";
        }

        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "EQU";
        }

        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "POR";
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "COR";
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "PREDIO";
        }

        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "BOV";
        }

        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "EQU";
        }

        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "POR";
        }

        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "COR";
        }

        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL";
        }

        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "BOV";
        }

        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "EQU";
        }

        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "POR";
        }

        public void Text53__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "COR";
        }

        public void Text62__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL";
        }

        public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Caption for the period-wide line of the summary.
            e.Value = "TOTAL PERIODO";
        }

        /// <summary>
        /// The group totals are deferred like the page totals: GroupHeaderBand1__Rendering feeds
        /// them row by row and GroupHeaderBand1__EndRender fills them in.
        /// </summary>
        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Sum of TotBov over the rows of the current GroupHeaderBand1 group. Text25_Sum holds
            // the running value that Text25_GetValue_End formats.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text25_GetValue_End(StiComponent sender) {
            // Converted to decimal and formatted with Text25's TextFormat. For example, a group
            // whose rows have TotBov 10 and 15 shows 25.
            return Text25.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text25_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Group total of the Equ field, held by Text35_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.Equ)}";
            e.StoreToPrinted = true;
        }

        public string Text35_GetValue_End(StiComponent sender) {
            return Text35.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text35_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Group total of TotPor, held by Text38_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text38_GetValue_End(StiComponent sender) {
            return Text38.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text38_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Group total of TotCor, held by Text39_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotCor)}";
            e.StoreToPrinted = true;
        }

        public string Text39_GetValue_End(StiComponent sender) {
            return Text39.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text39_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text54__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text25, evaluated by its own aggregator Text54_Sum, so it prints
            // the same group total of TotBov.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text54_GetValue_End(StiComponent sender) {
            return Text54.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text54_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text55__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text35, so it prints the same group total of Equ, through
            // Text55_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.Equ)}";
            e.StoreToPrinted = true;
        }

        public string Text55_GetValue_End(StiComponent sender) {
            return Text55.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text55_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text57__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text38, so it prints the same TotPor group total, through
            // Text57_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text57_GetValue_End(StiComponent sender) {
            return Text57.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text57_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text60__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text39, so it prints the same TotCor group total, through
            // Text60_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotCor)}";
            e.StoreToPrinted = true;
        }

        public string Text60_GetValue_End(StiComponent sender) {
            return Text60.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text60_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text61__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Third copy of the TotBov group sum, with its own aggregator Text61_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text61_GetValue_End(StiComponent sender) {
            return Text61.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text61_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text63__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Third copy of the Equ group sum, with its own aggregator Text63_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.Equ)}";
            e.StoreToPrinted = true;
        }

        public string Text63_GetValue_End(StiComponent sender) {
            return Text63.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text63_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text64__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Third copy of the TotPor group sum, with its own aggregator Text64_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text64_GetValue_End(StiComponent sender) {
            return Text64.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text64_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text67__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Third copy of the TotCor group sum, with its own aggregator Text67_Sum.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotCor)}";
            e.StoreToPrinted = true;
        }

        public string Text67_GetValue_End(StiComponent sender) {
            return Text67.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text67_Sum.GetValue(), typeof(decimal), true)))));
        }

        /// <summary>
        /// All animals of the group: the cattle, horse, pig and sheep totals added together.
        /// </summary>
        public void Text66__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The four group sums are written into the placeholder; the printed value comes from
            // Text66_GetValue_End.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotBov)+Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotEqu)+Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotPor)+Sum(GroupHeaderBand1,sp_addFrigInformeFaenaSag.TotCor)}";
            e.StoreToPrinted = true;
        }

        public string Text66_GetValue_End(StiComponent sender) {
            // Adds the four aggregators as decimals before formatting, so the value handed to
            // TextFormat stays numeric. For example, aggregator values 25, 3, 12 and 8 give 48.
            return Text66.TextFormat.Format(this.CheckExcelValue(sender, (decimal)(ChangeType(Text66_Sum1.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text66_Sum2.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text66_Sum3.GetValue(), typeof(decimal), true)) + (decimal)(ChangeType(Text66_Sum4.GetValue(), typeof(decimal), true))));
        }

        public void Text68__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Captions of the summary footer: fair and farm lines for BOV, POR and EQU, and the
            // overall line from Text92.
            e.Value = "FERIA BOV";
        }

        public void Text69__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "FERIA POR";
        }

        public void Text70__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "FERIA EQU";
        }

        public void Text71__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "PREDIO BOV";
        }

        public void Text72__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "PREDIO POR";
        }

        public void Text73__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "PREDIO EQU";
        }

        public void Text92__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            e.Value = "TOTAL BOV / POR / EQU";
        }

        public void Text74__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Total of TotBov over every row of DataBand1. It is not reset by group, and
            // Text74_Sum carries it to Text74_GetValue_End.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text74_GetValue_End(StiComponent sender) {
            // For example, rows with TotBov 25 and 30 give 55.
            return Text74.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text74_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text80__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Band-wide total of TotPor, through Text80_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text80_GetValue_End(StiComponent sender) {
            return Text80.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text80_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text76__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Band-wide total of TotEqu, through Text76_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotEqu)}";
            e.StoreToPrinted = true;
        }

        public string Text76_GetValue_End(StiComponent sender) {
            return Text76.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text76_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text75__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text74, with its own aggregator Text75_Sum, so it prints the same
            // band-wide TotBov total.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text75_GetValue_End(StiComponent sender) {
            return Text75.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text75_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text77__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text80, so it prints the same band-wide TotPor total, through
            // Text77_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text77_GetValue_End(StiComponent sender) {
            return Text77.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text77_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text78__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // Same expression as Text76, so it prints the same band-wide TotEqu total, through
            // Text78_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotEqu)}";
            e.StoreToPrinted = true;
        }

        public string Text78_GetValue_End(StiComponent sender) {
            return Text78.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text78_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text93__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // The overall line repeats the three DataBand1 sums of TotBov, TotPor and TotEqu, each
            // through its own aggregator. This one uses Text93_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotBov)}";
            e.StoreToPrinted = true;
        }

        public string Text93_GetValue_End(StiComponent sender) {
            return Text93.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text93_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text94__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // TotPor over DataBand1, through Text94_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotPor)}";
            e.StoreToPrinted = true;
        }

        public string Text94_GetValue_End(StiComponent sender) {
            return Text94.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text94_Sum.GetValue(), typeof(decimal), true)))));
        }

        public void Text96__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e) {
            // TotEqu over DataBand1, through Text96_Sum.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaenaSag.TotEqu)}";
            e.StoreToPrinted = true;
        }

        public string Text96_GetValue_End(StiComponent sender) {
            return Text96.TextFormat.Format(this.CheckExcelValue(sender, ((decimal)(ChangeType(Text96_Sum.GetValue(), typeof(decimal), true)))));
        }
    }
}

#pragma warning restore 1591
