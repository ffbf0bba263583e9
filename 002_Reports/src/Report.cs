/*
 * Produces a two-page Stimulsoft report. The Principal page lists one line per record of the
 * sp_addFrigInformeFaena data source under fixed column captions. The Resumen page groups those
 * same records by tipoanimal and shows unit counts and kilogram sums for each group and overall.
 * The engine calls the __GetValue handlers to fill each text component, mostly by formatting a
 * column of the current row or turning a numeric code into a label. Totals and page numbers take
 * two steps: a handler first stores a #%# placeholder with StoreToPrinted set, and an EndRender
 * handler later attaches an _End delegate that reads the finished value. For the totals,
 * BeginRender resets the count and sum services, Rendering feeds them one row at a time, and
 * EndRender hooks up the readers, in that order.
 */
using System;

namespace Reports
{
    #region StiReport1
    public partial class Report : Stimulsoft.Report.StiReport
    {
        #region Variables
        /// <summary>
        /// Report variables held as public fields so a caller can assign them before rendering;
        /// subtitulo is printed in the Principal page header by Text47.
        /// </summary>
        public DateTime FECINI;
        public DateTime FECFIN;
        public Int32 Sucursales;
        public Int32 UnidadIni;
        public Int32 UnidadFin;
        public String RutEmpresa;
        public Int32 Coddoc;
        public Int64 idcorrelativo;
        public String fechafaena;
        public Int32 totanimales;
        public Int32 cuentacorriente;
        public Int32 estado;
        public Int32 destino;
        public String numeroanimal;
        public String subtitulo;
        #endregion Variables

        #region Methods
        /// <summary>
        /// Title of the Principal page header; Text31 returns the same caption for Resumen, so
        /// changing one leaves the other as it was.
        /// </summary>
        public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Informe Faena";
        }

        public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Company name taken from the current sp_Registro_Sel row; Text32 repeats the same
            // expression on the Resumen header.
            e.Value = this.ToString(sender, this.sp_Registro_Sel.empresa, true);
        }

        public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, subtitulo, true);
        }

        public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Prints the report's Time through Text36's own TextFormat, so the date and time
            // pattern set on the component decides how it appears.
            e.Value = Text36.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }

        public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The page total M is not known until every page exists, so this stores the #%#
            // placeholder and marks it StoreToPrinted; ReportWordsToEnd__EndRender later attaches
            // Text26_GetValue_End to supply the real PageNofM text.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text26_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Called only through the delegate attached at the end of the report, when PageNofM
            // reflects the final page total: on page 3 of 7 the 7 is already known.
            return this.ToString(sender, this.PageNofM, true);
        }

        public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Column captions for the Principal header band; the embedded \r\n splits a caption
            // over two lines, here K. above POLLO, and captions ending in \r\n, such as Text7 and
            // Text12, get an empty second line.
            e.Value = "K.\r\nPOLLO";
        }

        public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "K.\r\nCOLA";
        }

        public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N°FAENA\r\n";
        }

        public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TIPO";
        }

        public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "K.\r\nTOTAL";
        }

        public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "#\r\n";
        }

        public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "C";
        }

        public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "CLASE";
        }

        public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "F.FAENA";
        }

        public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "MARCA";
        }

        public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "CERT.";
        }

        public void Text49__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "N°";
        }

        public void Text54__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "D";
        }

        public void Text56__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Cli./Prov.\r\n";
        }

        public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Text16, Text58 and Text59 each return their own copy of the FACT. caption, so
            // editing one leaves the other two unchanged.
            e.Value = "FACT.";
        }

        public void Text58__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "FACT.";
        }

        public void Text59__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "FACT.";
        }

        public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "DESC.LINEA";
        }

        public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Origen\r\n";
        }

        public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "F.M.A";
        }

        public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "G/FACT";
        }

        public void Text101__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "G.Recep.";
        }

        public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Each detail cell reads a column of the current sp_addFrigInformeFaena row, so its
            // value changes as the band moves from row to row.
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.codigointerno, true);
        }

        public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Left-side kilograms, formatted by Text9's TextFormat; Text10 does the same for
            // kgsderecho and Text15 for kgstotal.
            e.Value = Text9.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.kgsIzquierdo));
        }

        public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text10.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.kgsderecho));
        }

        public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Switch takes condition and value pairs and returns the value paired with the first
            // true condition. Here tipoanimal 2 gives CERDO and 5 gives the short CAB.Y YEG, while
            // Text73 on Resumen prints CABALLO Y YEGUAS for the same code, so both lists must be
            // edited together if codes change.
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.tipoanimal == 1, "VACUNO", this.sp_addFrigInformeFaena.tipoanimal == 2, "CERDO", this.sp_addFrigInformeFaena.tipoanimal == 3, "CORDERO", this.sp_addFrigInformeFaena.tipoanimal == 4, "OVEJAS", this.sp_addFrigInformeFaena.tipoanimal == 5, "CAB.Y YEG", this.sp_addFrigInformeFaena.tipoanimal == 6, "POTRONES Y POTRANCAS"), true);
        }

        public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text15.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.kgstotal));
        }

        public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.linea, true);
        }

        public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // categoria codes 1 to 5 map to the letters V, C, U, N and O in that order; for
            // example, categoria 3 prints U.
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.categoria == 1, "V", this.sp_addFrigInformeFaena.categoria == 2, "C", this.sp_addFrigInformeFaena.categoria == 3, "U", this.sp_addFrigInformeFaena.categoria == 4, "N", this.sp_addFrigInformeFaena.categoria == 5, "O"), true);
        }

        public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // clase codes 1 to 15 map to class names, and several codes share a label (3 and 7
            // both print VACA JOVEN, 4 and 8 NOVILLO, 6 and 12 TORO), so the printed text alone
            // does not tell which code the row holds.
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.clase == 1, "VAQUILLA", this.sp_addFrigInformeFaena.clase == 2, "NOVILLITO", this.sp_addFrigInformeFaena.clase == 3, "VACA JOVEN", this.sp_addFrigInformeFaena.clase == 4, "NOVILLO", this.sp_addFrigInformeFaena.clase == 5, "TORITO", this.sp_addFrigInformeFaena.clase == 6, "TORO", this.sp_addFrigInformeFaena.clase == 7, "VACA JOVEN", this.sp_addFrigInformeFaena.clase == 8, "NOVILLO", this.sp_addFrigInformeFaena.clase == 9, "VACA ADULTA", this.sp_addFrigInformeFaena.clase == 10, "VACA VIEJA", this.sp_addFrigInformeFaena.clase == 11, "BUEY", this.sp_addFrigInformeFaena.clase == 12, "TORO", this.sp_addFrigInformeFaena.clase == 13, "TORUNO", this.sp_addFrigInformeFaena.clase == 14, "TERNERO", this.sp_addFrigInformeFaena.clase == 15, "TERNERA"), true);
        }

        public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.codigoinicial, true);
        }

        public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.certificacion, true);
        }

        public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // fechafaena is passed through Text17's TextFormat, so its date pattern comes from the
            // component rather than from this code.
            e.Value = Text17.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.fechafaena));
        }

        public void Text50__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.correlativo, true);
        }

        public void Text51__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.tipoorigen == 1, "P", this.sp_addFrigInformeFaena.tipoorigen == 2, "F"), true);
        }

        public void Text52__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.destino == 1, "I", this.sp_addFrigInformeFaena.destino == 2, "C"), true);
        }

        public void Text53__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.nomcte, true);
        }

        public void Text53__GetToolTip(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tooltip shows the same nomcte column as the cell, but calls ToString with false
            // where the cell value passes true.
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.nomcte, false);
        }

        public void Text57__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // The tag joins the document type and number with " @ ": tipodocizquierdo F and
            // docizquierdo 1500 give "F @ 1500". Anything that reads the tag has to split on that
            // separator to get both parts back.
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.tipodocizquierdo, false) + " @ " + this.ToString(sender, this.sp_addFrigInformeFaena.docizquierdo, false);
        }

        public void Text57__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // The visible cell shows only docizquierdo, formatted by Text57's TextFormat; the
            // document type appears only in the tag.
            e.Value = Text57.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.docizquierdo));
        }

        public void Text60__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Same tag layout as Text57, built from the right-side document type and number.
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.tipodocderecho, false) + " @ " + this.ToString(sender, this.sp_addFrigInformeFaena.docderecho, false);
        }

        public void Text60__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text60.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.docderecho));
        }

        public void Text61__GetTag(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Same tag layout again, built from the total document type and number.
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.tipodoctotal, false) + " @ " + this.ToString(sender, this.sp_addFrigInformeFaena.doctotal, false);
        }

        public void Text61__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = Text61.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.doctotal));
        }

        public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // obsproceso is passed through Text3's TextFormat rather than ToString, so any format
            // set on that component applies to it.
            e.Value = Text3.TextFormat.Format(this.CheckExcelValue(sender, this.sp_addFrigInformeFaena.obsproceso));
        }

        public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.guialibretrans, true);
        }

        public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.guiafactura, true);
        }

        public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.desorigen, true);
        }

        public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Six spaces are concatenated in front of rut_completo, which shifts the value to the
            // right inside its cell.
            e.Value = "      " + this.ToString(sender, this.sp_addFrigInformeFaena.rut_completo, true);
        }

        public void Text102__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_addFrigInformeFaena.irecepcion, true);
        }

        public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Informe Faena";
        }

        public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = this.ToString(sender, this.sp_Registro_Sel.empresa, true);
        }

        public void Text95__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Resumen";
        }

        public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Resumen footer counterpart of Text36, printing Time through Text33's TextFormat.
            e.Value = Text33.TextFormat.Format(this.CheckExcelValue(sender, this.Time));
        }

        public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Same deferred page numbering as Text26, for Text34; its _End delegate is also
            // attached in ReportWordsToEnd__EndRender.
            e.Value = "#%#{PageNofM}";
            e.StoreToPrinted = true;
        }

        public string Text34_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            return this.ToString(sender, this.PageNofM, true);
        }

        public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Total Unidades";
        }

        public void Text65__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Tipo Animal\r\n";
        }

        public void Text70__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "Total Kilos\r\n";
        }

        public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
        {
            // Value the engine compares between rows to decide where a tipoanimal group starts;
            // the per-group count and sum are reset at each new group by
            // GroupHeaderBand1__BeginRender.
            e.Value = this.sp_addFrigInformeFaena.tipoanimal;
        }

        public void Text73__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Group caption on Resumen, using the same codes as Text8 but the long label for code
            // 5.
            e.Value = this.ToString(sender, Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch(this.sp_addFrigInformeFaena.tipoanimal == 1, "VACUNO", this.sp_addFrigInformeFaena.tipoanimal == 2, "CERDO", this.sp_addFrigInformeFaena.tipoanimal == 3, "CORDERO", this.sp_addFrigInformeFaena.tipoanimal == 4, "OVEJAS", this.sp_addFrigInformeFaena.tipoanimal == 5, "CABALLO Y YEGUAS", this.sp_addFrigInformeFaena.tipoanimal == 6, "POTRONES Y POTRANCAS"), true);
        }

        public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Per-group row count, deferred like the page number: the placeholder is stored now,
            // and GroupHeaderBand1__EndRender attaches Text35_GetValue_End once the group's rows
            // have been counted.
            e.Value = "#%#{Count(GroupHeaderBand1)}";
            e.StoreToPrinted = true;
        }

        public string Text35_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Reads Text35_Count, converts the result to Int64 through ChangeType and formats it
            // with Text35's TextFormat; a group holding three rows of one tipoanimal prints 3.
            return Text35.TextFormat.Format(this.CheckExcelValue(sender, (System.Int64)Stimulsoft.Report.StiReport.ChangeType(this.Text35_Count.GetValue(), typeof(System.Int64), true)));
        }

        public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Per-group kilogram sum, stored as a placeholder in the same way as Text35's count.
            e.Value = "#%#{Sum(GroupHeaderBand1,sp_addFrigInformeFaena.kgstotal)}";
            e.StoreToPrinted = true;
        }

        public string Text37_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Converts the running sum to Decimal before formatting, so fractional kilograms are
            // kept: rows of 120.5 and 130 in one group give 250.5, shown with Text37's format.
            return Text37.TextFormat.Format(this.CheckExcelValue(sender, (System.Decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text37_Sum.GetValue(), typeof(System.Decimal), true)));
        }

        public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            e.Value = "TOTAL";
        }

        public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Overall counterpart of Text35, counting every DataBand1 row instead of the rows of
            // one group.
            e.Value = "#%#{Count(DataBand1)}";
            e.StoreToPrinted = true;
        }

        public string Text39_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // With one group of 2 rows and another of 1 row, Text39_Count holds 3, and this
            // converts it to Int64 and formats it.
            return Text39.TextFormat.Format(this.CheckExcelValue(sender, (System.Int64)Stimulsoft.Report.StiReport.ChangeType(this.Text39_Count.GetValue(), typeof(System.Int64), true)));
        }

        public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
        {
            // Overall kilogram sum over DataBand1, deferred like the other totals.
            e.Value = "#%#{Sum(DataBand1,sp_addFrigInformeFaena.kgstotal)}";
            e.StoreToPrinted = true;
        }

        public string Text40_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
        {
            // Group sums of 250.5 and 80 give a grand total of 330.5, read from Text40_Sum as a
            // Decimal and formatted.
            return Text40.TextFormat.Format(this.CheckExcelValue(sender, (System.Decimal)Stimulsoft.Report.StiReport.ChangeType(this.Text40_Sum.GetValue(), typeof(System.Decimal), true)));
        }

        public void GroupHeaderBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Resets the group totals before the group's rows are fed in; without Init, the
            // previous group's count and kilos would carry over into this one. Clearing TextValue
            // drops the text left from the previous group.
            this.Text35_Count.Init();
            this.Text35.TextValue = "";
            this.Text37_Sum.Init();
            this.Text37.TextValue = "";
        }

        public void DataBand1__BeginRender(object sender, System.EventArgs e)
        {
            // Same reset for the overall totals when DataBand1 starts, so the grand count and sum
            // begin at zero.
            this.Text39_Count.Init();
            this.Text39.TextValue = "";
            this.Text40_Sum.Init();
            this.Text40.TextValue = "";
        }

        public void GroupHeaderBand1__EndRender(object sender, System.EventArgs e)
        {
            // Runs after the group has rendered, so the attached delegates read the finished count
            // and sum rather than the values at the moment the header was laid out.
            this.Text35.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text35_GetValue_End));
            this.Text37.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text37_GetValue_End));
        }

        public void DataBand1__EndRender(object sender, System.EventArgs e)
        {
            // Attaches the readers for the grand totals once DataBand1 has finished, after every
            // row has passed through DataBand1__Rendering.
            this.Text39.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text39_GetValue_End));
            this.Text40.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text40_GetValue_End));
        }

        public void GroupHeaderBand1__Rendering(object sender, System.EventArgs e)
        {
            // Feeds one row into the group totals: the count service gets null because it counts
            // calls rather than values, while the sum adds the row's kgstotal. This only gives
            // correct totals after BeginRender's Init for the same group.
            this.Text35_Count.CalcItem(null);
            this.Text37_Sum.CalcItem(this.sp_addFrigInformeFaena.kgstotal);
        }

        public void DataBand1__Rendering(object sender, System.EventArgs e)
        {
            // Each DataBand1 row adds one to the overall count and its kgstotal to the overall
            // sum; for rows of 120.5, 130 and 80 the sum reaches 330.5.
            this.Text39_Count.CalcItem(null);
            this.Text40_Sum.CalcItem(this.sp_addFrigInformeFaena.kgstotal);
        }

        public void ReportWordsToEnd__EndRender(object sender, System.EventArgs e)
        {
            // Attached only when the whole report has ended, because only then is the total page
            // count final; both Text26 and Text34 depend on this step.
            this.Text26.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text26_GetValue_End));
            this.Text34.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text34_GetValue_End));
        }
        #endregion Methods

        #region Fields
        /// <summary>
        /// Page and component objects that the handlers above read and write; Principal holds the
        /// detail listing and Resumen the grouped summary.
        /// </summary>
        public Stimulsoft.Report.Components.StiPage Principal;

        public Stimulsoft.Report.Components.StiPageHeaderBand PageHeaderBand1;

        public Stimulsoft.Report.Components.StiText Text5;

        public Stimulsoft.Report.Components.StiText Text1;

        public Stimulsoft.Report.Components.StiText Text47;

        public Stimulsoft.Report.Components.StiPageFooterBand PageFooterBand1;

        public Stimulsoft.Report.Components.StiText Text36;

        public Stimulsoft.Report.Components.StiText Text26;

        public Stimulsoft.Report.Components.StiHeaderBand HeaderBand1;

        public Stimulsoft.Report.Components.StiText Text11;

        public Stimulsoft.Report.Components.StiText Text4;

        public Stimulsoft.Report.Components.StiText Text7;

        public Stimulsoft.Report.Components.StiText Text28;

        public Stimulsoft.Report.Components.StiText Text14;

        public Stimulsoft.Report.Components.StiText Text19;

        public Stimulsoft.Report.Components.StiText Text24;

        public Stimulsoft.Report.Components.StiText Text25;

        public Stimulsoft.Report.Components.StiText Text29;

        public Stimulsoft.Report.Components.StiText Text41;

        public Stimulsoft.Report.Components.StiText Text44;

        public Stimulsoft.Report.Components.StiText Text49;

        public Stimulsoft.Report.Components.StiText Text54;

        public Stimulsoft.Report.Components.StiText Text56;

        public Stimulsoft.Report.Components.StiText Text16;

        public Stimulsoft.Report.Components.StiText Text58;

        public Stimulsoft.Report.Components.StiText Text59;

        public Stimulsoft.Report.Components.StiText Text2;

        public Stimulsoft.Report.Components.StiText Text12;

        public Stimulsoft.Report.Components.StiText Text21;

        public Stimulsoft.Report.Components.StiText Text23;

        public Stimulsoft.Report.Components.StiText Text101;

        public Stimulsoft.Report.Components.StiDataBand DataaddFrigMovAnimalDetalle;

        public Stimulsoft.Report.Components.StiText Text6;

        public Stimulsoft.Report.Components.StiText Text9;

        public Stimulsoft.Report.Components.StiText Text10;

        public Stimulsoft.Report.Components.StiText Text8;

        public Stimulsoft.Report.Components.StiText Text15;

        public Stimulsoft.Report.Components.StiText Text20;

        public Stimulsoft.Report.Components.StiText Text18;

        public Stimulsoft.Report.Components.StiText Text27;

        public Stimulsoft.Report.Components.StiText Text42;

        public Stimulsoft.Report.Components.StiText Text43;

        public Stimulsoft.Report.Components.StiText Text17;

        public Stimulsoft.Report.Components.StiText Text50;

        public Stimulsoft.Report.Components.StiText Text51;

        public Stimulsoft.Report.Components.StiText Text52;

        public Stimulsoft.Report.Components.StiText Text53;

        public Stimulsoft.Report.Components.StiText Text57;

        /// <summary>
        /// Interaction objects, one each for Text57, Text60 and Text61, the cells whose tags are
        /// built by the __GetTag handlers.
        /// </summary>
        public Stimulsoft.Report.Components.StiInteraction Text57_Interaction;

        public Stimulsoft.Report.Components.StiText Text60;

        public Stimulsoft.Report.Components.StiInteraction Text60_Interaction;

        public Stimulsoft.Report.Components.StiText Text61;

        public Stimulsoft.Report.Components.StiInteraction Text61_Interaction;

        public Stimulsoft.Report.Components.StiText Text3;

        public Stimulsoft.Report.Components.StiText Text22;

        public Stimulsoft.Report.Components.StiText Text30;

        public Stimulsoft.Report.Components.StiText Text13;

        public Stimulsoft.Report.Components.StiText Text46;

        public Stimulsoft.Report.Components.StiText Text102;

        public Stimulsoft.Report.Components.StiWatermark Principal_Watermark;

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

        public Stimulsoft.Report.Components.StiText Text70;

        public Stimulsoft.Report.Components.StiGroupHeaderBand GroupHeaderBand1;

        public Stimulsoft.Report.Components.StiText Text73;

        public Stimulsoft.Report.Components.StiText Text35;

        /// <summary>
        /// Aggregate services behind the deferred totals: Text35_Count and Text37_Sum keep
        /// per-group state, Text39_Count and Text40_Sum keep the overall state, and each one is
        /// reset, fed and read by the BeginRender, Rendering and _End handlers.
        /// </summary>
        public Stimulsoft.Report.Dictionary.StiCountFunctionService Text35_Count;

        public Stimulsoft.Report.Components.StiText Text37;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text37_Sum;

        public Stimulsoft.Report.Components.StiDataBand DataBand1;

        public Stimulsoft.Report.Components.StiFooterBand FooterBand1;

        public Stimulsoft.Report.Components.StiText Text38;

        public Stimulsoft.Report.Components.StiText Text39;

        public Stimulsoft.Report.Dictionary.StiCountFunctionService Text39_Count;

        public Stimulsoft.Report.Components.StiText Text40;

        public Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService Text40_Sum;

        public Stimulsoft.Report.Components.StiWatermark Resumen_Watermark;

        public Stimulsoft.Report.Print.StiPrinterSettings Report_PrinterSettings;

        public Stimulsoft.Report.StiStyle StyleEstilo1;

        public Stimulsoft.Report.StiStyle StyleText11Style;

        /// <summary>
        /// Data sources; sp_addFrigInformeFaena supplies the row columns used by the detail and
        /// summary bands, and sp_Registro_Sel supplies the company name shown in both page headers.
        /// </summary>
        public Reports.Report.sp_Registro_SelDataSource sp_Registro_Sel;

        public Reports.Report.DatosUnidadIniDataSource DatosUnidadIni;

        public Reports.Report.DatosUnidadFinDataSource DatosUnidadFin;

        public Reports.Report.venUnidadDataSource venUnidad;

        public Reports.Report.priSucursalesDataSource priSucursales;

        public Reports.Report.DatosSucursalDataSource DatosSucursal;

        public Reports.Report.addFrigDecoDataSource addFrigDeco;

        public Reports.Report.FechasFaenaDataSource FechasFaena;

        public Reports.Report.sp_addFrigInformeFaenaDataSource sp_addFrigInformeFaena;

        public Reports.Report.CuentasCorrientesDataSource CuentasCorrientes;

        public Reports.Report.FechasFaenaCopiarDataSource FechasFaenaCopiar;

        #endregion Fields

        #region Constructor
        public Report()
        {
            // InitializeComponent runs before anything else, so whatever setup it performs is in
            // place before a caller can assign variables or start rendering.
            this.InitializeComponent();
        }

        #endregion Constructor
    };
    #endregion StiReport1
}
