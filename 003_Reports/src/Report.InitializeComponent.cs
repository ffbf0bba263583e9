/*
 * Defines a two-page Stimulsoft report over sp_addFrigInformeFaenaSag, plus the lookup sources it
 * shares with the per-animal report. InitializeComponent builds the bands and text boxes through
 * NuevoTexto. It creates one StiSumDecimalFunctionService per running total and lists them all in
 * AggregateFunctions. It then attaches a Connecting handler to every data source. Each handler
 * writes its source's SqlCommand when the source connects, either from a report value with doubled
 * single quotes or by binding FECINI and FECFIN. FechasFaenaCopiar copies FechasFaena's command,
 * so its result depends on FechasFaena having connected first.
 */
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Events;

namespace Reports
{
    public partial class Report
    {
        /// <summary>
        /// Lays out the two pages: Principal lists the lots received in the period, one row per
        /// movement with its head count per class, from sp_addFrigInformeFaenaSag; Resumen adds
        /// them up by origin (fair or farm). Then it registers the data sources and their
        /// connection.
        /// </summary>
        private void InitializeComponent()
        {
            this.ReportName = "Informe Faena SAG";
            this.FECINI = System.DateTime.Today;
            this.FECFIN = System.DateTime.Today;
            this.Principal = new StiPage { Name = "Principal" };
            this.Principal_Watermark = new StiWatermark();
            this.Principal.Watermark = this.Principal_Watermark;
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1" };
            this.Text5 = NuevoTexto("Text5", this.Text5__GetValue);
            this.Text1 = NuevoTexto("Text1", this.Text1__GetValue);
            this.Text79 = NuevoTexto("Text79", this.Text79__GetValue);
            this.PageHeaderBand1.Components.AddRange(new StiComponent[] {
                this.Text5, this.Text1, this.Text79 });
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1" };
            this.Text36 = NuevoTexto("Text36", this.Text36__GetValue, new StiTimeFormatService("HH:mm:ss"));
            this.Text26 = NuevoTexto("Text26", this.Text26__GetValue);
            this.PageFooterBand1.Components.AddRange(new StiComponent[] {
                this.Text36, this.Text26 });
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1" };
            this.Text11 = NuevoTexto("Text11", this.Text11__GetValue);
            this.Text4 = NuevoTexto("Text4", this.Text4__GetValue);
            this.Text7 = NuevoTexto("Text7", this.Text7__GetValue);
            this.Text28 = NuevoTexto("Text28", this.Text28__GetValue);
            this.Text14 = NuevoTexto("Text14", this.Text14__GetValue);
            this.Text24 = NuevoTexto("Text24", this.Text24__GetValue);
            this.Text41 = NuevoTexto("Text41", this.Text41__GetValue);
            this.Text49 = NuevoTexto("Text49", this.Text49__GetValue);
            this.Text56 = NuevoTexto("Text56", this.Text56__GetValue);
            this.Text16 = NuevoTexto("Text16", this.Text16__GetValue);
            this.Text58 = NuevoTexto("Text58", this.Text58__GetValue);
            this.Text59 = NuevoTexto("Text59", this.Text59__GetValue);
            this.Text2 = NuevoTexto("Text2", this.Text2__GetValue);
            this.Text12 = NuevoTexto("Text12", this.Text12__GetValue);
            this.Text97 = NuevoTexto("Text97", this.Text97__GetValue);
            this.Text99 = NuevoTexto("Text99", this.Text99__GetValue);
            this.Text101 = NuevoTexto("Text101", this.Text101__GetValue);
            this.HeaderBand1.Components.AddRange(new StiComponent[] {
                this.Text11, this.Text4, this.Text7, this.Text28, this.Text14, this.Text24, this.Text41, this.Text49, this.Text56, this.Text16, this.Text58, this.Text59,
                this.Text2, this.Text12, this.Text97, this.Text99, this.Text101 });
            this.Datasp_addFrigInformeFaenaSag = new StiDataBand { Name = "Datasp_addFrigInformeFaenaSag", DataSourceName = "sp_addFrigInformeFaenaSag" };
            this.Datasp_addFrigInformeFaenaSag.Rendering += new System.EventHandler(this.Datasp_addFrigInformeFaenaSag__Rendering);
            this.Datasp_addFrigInformeFaenaSag.EndRender += new System.EventHandler(this.Datasp_addFrigInformeFaenaSag__EndRender);
            this.Text3 = NuevoTexto("Text3", this.Text3__GetValue);
            this.Text6 = NuevoTexto("Text6", this.Text6__GetValue);
            this.Text8 = NuevoTexto("Text8", this.Text8__GetValue);
            this.Text9 = NuevoTexto("Text9", this.Text9__GetValue);
            this.Text10 = NuevoTexto("Text10", this.Text10__GetValue);
            this.Text13 = NuevoTexto("Text13", this.Text13__GetValue);
            this.Text15 = NuevoTexto("Text15", this.Text15__GetValue);
            this.Text17 = NuevoTexto("Text17", this.Text17__GetValue);
            this.Text18 = NuevoTexto("Text18", this.Text18__GetValue);
            this.Text19 = NuevoTexto("Text19", this.Text19__GetValue);
            this.Text20 = NuevoTexto("Text20", this.Text20__GetValue);
            this.Text21 = NuevoTexto("Text21", this.Text21__GetValue);
            this.Text22 = NuevoTexto("Text22", this.Text22__GetValue);
            this.Text23 = NuevoTexto("Text23", this.Text23__GetValue);
            this.Text98 = NuevoTexto("Text98", this.Text98__GetValue);
            this.Text100 = NuevoTexto("Text100", this.Text100__GetValue);
            this.Text102 = NuevoTexto("Text102", this.Text102__GetValue);
            this.Datasp_addFrigInformeFaenaSag.Components.AddRange(new StiComponent[] {
                this.Text3, this.Text6, this.Text8, this.Text9, this.Text10, this.Text13, this.Text15, this.Text17, this.Text18, this.Text19, this.Text20, this.Text21,
                this.Text22, this.Text23, this.Text98, this.Text100, this.Text102 });
            this.FooterBand2 = new StiFooterBand { Name = "FooterBand2" };
            this.Text90 = NuevoTexto("Text90", this.Text90__GetValue);
            this.Text91 = NuevoTexto("Text91", this.Text91__GetValue);
            this.Text91_Sum = new StiSumDecimalFunctionService();
            this.Text81 = NuevoTexto("Text81", this.Text81__GetValue);
            this.Text81_Sum = new StiSumDecimalFunctionService();
            this.Text82 = NuevoTexto("Text82", this.Text82__GetValue);
            this.Text82_Sum = new StiSumDecimalFunctionService();
            this.Text83 = NuevoTexto("Text83", this.Text83__GetValue);
            this.Text83_Sum = new StiSumDecimalFunctionService();
            this.Text84 = NuevoTexto("Text84", this.Text84__GetValue);
            this.Text84_Sum = new StiSumDecimalFunctionService();
            this.Text85 = NuevoTexto("Text85", this.Text85__GetValue);
            this.Text85_Sum = new StiSumDecimalFunctionService();
            this.Text86 = NuevoTexto("Text86", this.Text86__GetValue);
            this.Text86_Sum = new StiSumDecimalFunctionService();
            this.Text87 = NuevoTexto("Text87", this.Text87__GetValue);
            this.Text87_Sum = new StiSumDecimalFunctionService();
            this.Text88 = NuevoTexto("Text88", this.Text88__GetValue);
            this.Text88_Sum = new StiSumDecimalFunctionService();
            this.Text89 = NuevoTexto("Text89", this.Text89__GetValue);
            this.Text89_Sum1 = new StiSumDecimalFunctionService();
            this.Text89_Sum2 = new StiSumDecimalFunctionService();
            this.Text89_Sum3 = new StiSumDecimalFunctionService();
            this.Text89_Sum4 = new StiSumDecimalFunctionService();
            this.Text89_Sum5 = new StiSumDecimalFunctionService();
            this.Text89_Sum6 = new StiSumDecimalFunctionService();
            this.Text89_Sum7 = new StiSumDecimalFunctionService();
            this.Text89_Sum8 = new StiSumDecimalFunctionService();
            this.Text89_Sum9 = new StiSumDecimalFunctionService();
            this.FooterBand2.Components.AddRange(new StiComponent[] {
                this.Text90, this.Text91, this.Text81, this.Text82, this.Text83, this.Text84, this.Text85, this.Text86, this.Text87, this.Text88, this.Text89 });
            this.Principal.Components.AddRange(new StiComponent[] { this.PageHeaderBand1, this.PageFooterBand1, this.HeaderBand1, this.Datasp_addFrigInformeFaenaSag, this.FooterBand2 });

            this.Resumen = new StiPage { Name = "Resumen" };
            this.Resumen_Watermark = new StiWatermark();
            this.Resumen.Watermark = this.Resumen_Watermark;
            this.PageHeaderBand2 = new StiPageHeaderBand { Name = "PageHeaderBand2" };
            this.Text31 = NuevoTexto("Text31", this.Text31__GetValue);
            this.Text32 = NuevoTexto("Text32", this.Text32__GetValue);
            this.Text95 = NuevoTexto("Text95", this.Text95__GetValue);
            this.PageHeaderBand2.Components.AddRange(new StiComponent[] {
                this.Text31, this.Text32, this.Text95 });
            this.PageFooterBand2 = new StiPageFooterBand { Name = "PageFooterBand2" };
            this.Text33 = NuevoTexto("Text33", this.Text33__GetValue, new StiTimeFormatService("HH:mm:ss"));
            this.Text34 = NuevoTexto("Text34", this.Text34__GetValue);
            this.PageFooterBand2.Components.AddRange(new StiComponent[] {
                this.Text33, this.Text34 });
            this.HeaderBand2 = new StiHeaderBand { Name = "HeaderBand2" };
            this.Text45 = NuevoTexto("Text45", this.Text45__GetValue);
            this.Text65 = NuevoTexto("Text65", this.Text65__GetValue);
            this.Text27 = NuevoTexto("Text27", this.Text27__GetValue);
            this.Text29 = NuevoTexto("Text29", this.Text29__GetValue);
            this.Text30 = NuevoTexto("Text30", this.Text30__GetValue);
            this.Text37 = NuevoTexto("Text37", this.Text37__GetValue);
            this.Text40 = NuevoTexto("Text40", this.Text40__GetValue);
            this.Text42 = NuevoTexto("Text42", this.Text42__GetValue);
            this.Text43 = NuevoTexto("Text43", this.Text43__GetValue);
            this.Text44 = NuevoTexto("Text44", this.Text44__GetValue);
            this.Text46 = NuevoTexto("Text46", this.Text46__GetValue);
            this.Text47 = NuevoTexto("Text47", this.Text47__GetValue);
            this.Text50 = NuevoTexto("Text50", this.Text50__GetValue);
            this.Text51 = NuevoTexto("Text51", this.Text51__GetValue);
            this.Text52 = NuevoTexto("Text52", this.Text52__GetValue);
            this.Text53 = NuevoTexto("Text53", this.Text53__GetValue);
            this.Text62 = NuevoTexto("Text62", this.Text62__GetValue);
            this.HeaderBand2.Components.AddRange(new StiComponent[] {
                this.Text45, this.Text65, this.Text27, this.Text29, this.Text30, this.Text37, this.Text40, this.Text42, this.Text43, this.Text44, this.Text46, this.Text47,
                this.Text50, this.Text51, this.Text52, this.Text53, this.Text62 });
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1" };
            this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
            this.Text48 = NuevoTexto("Text48", this.Text48__GetValue);
            this.Text25 = NuevoTexto("Text25", this.Text25__GetValue);
            this.Text25_Sum = new StiSumDecimalFunctionService();
            this.Text35 = NuevoTexto("Text35", this.Text35__GetValue);
            this.Text35_Sum = new StiSumDecimalFunctionService();
            this.Text38 = NuevoTexto("Text38", this.Text38__GetValue);
            this.Text38_Sum = new StiSumDecimalFunctionService();
            this.Text39 = NuevoTexto("Text39", this.Text39__GetValue);
            this.Text39_Sum = new StiSumDecimalFunctionService();
            this.Text54 = NuevoTexto("Text54", this.Text54__GetValue);
            this.Text54_Sum = new StiSumDecimalFunctionService();
            this.Text55 = NuevoTexto("Text55", this.Text55__GetValue);
            this.Text55_Sum = new StiSumDecimalFunctionService();
            this.Text57 = NuevoTexto("Text57", this.Text57__GetValue);
            this.Text57_Sum = new StiSumDecimalFunctionService();
            this.Text60 = NuevoTexto("Text60", this.Text60__GetValue);
            this.Text60_Sum = new StiSumDecimalFunctionService();
            this.Text61 = NuevoTexto("Text61", this.Text61__GetValue);
            this.Text61_Sum = new StiSumDecimalFunctionService();
            this.Text63 = NuevoTexto("Text63", this.Text63__GetValue);
            this.Text63_Sum = new StiSumDecimalFunctionService();
            this.Text64 = NuevoTexto("Text64", this.Text64__GetValue);
            this.Text64_Sum = new StiSumDecimalFunctionService();
            this.Text67 = NuevoTexto("Text67", this.Text67__GetValue);
            this.Text67_Sum = new StiSumDecimalFunctionService();
            this.Text66 = NuevoTexto("Text66", this.Text66__GetValue);
            this.Text66_Sum1 = new StiSumDecimalFunctionService();
            this.Text66_Sum2 = new StiSumDecimalFunctionService();
            this.Text66_Sum3 = new StiSumDecimalFunctionService();
            this.Text66_Sum4 = new StiSumDecimalFunctionService();
            this.GroupHeaderBand1.Components.AddRange(new StiComponent[] {
                this.Text48, this.Text25, this.Text35, this.Text38, this.Text39, this.Text54, this.Text55, this.Text57, this.Text60, this.Text61, this.Text63, this.Text64,
                this.Text67, this.Text66 });
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_addFrigInformeFaenaSag" };
            this.DataBand1.Rendering += new System.EventHandler(this.DataBand1__Rendering);
            this.DataBand1.EndRender += new System.EventHandler(this.DataBand1__EndRender);
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1" };
            this.Text68 = NuevoTexto("Text68", this.Text68__GetValue);
            this.Text74 = NuevoTexto("Text74", this.Text74__GetValue);
            this.Text74_Sum = new StiSumDecimalFunctionService();
            this.Text69 = NuevoTexto("Text69", this.Text69__GetValue);
            this.Text80 = NuevoTexto("Text80", this.Text80__GetValue);
            this.Text80_Sum = new StiSumDecimalFunctionService();
            this.Text70 = NuevoTexto("Text70", this.Text70__GetValue);
            this.Text76 = NuevoTexto("Text76", this.Text76__GetValue);
            this.Text76_Sum = new StiSumDecimalFunctionService();
            this.Text71 = NuevoTexto("Text71", this.Text71__GetValue);
            this.Text75 = NuevoTexto("Text75", this.Text75__GetValue);
            this.Text75_Sum = new StiSumDecimalFunctionService();
            this.Text72 = NuevoTexto("Text72", this.Text72__GetValue);
            this.Text77 = NuevoTexto("Text77", this.Text77__GetValue);
            this.Text77_Sum = new StiSumDecimalFunctionService();
            this.Text73 = NuevoTexto("Text73", this.Text73__GetValue);
            this.Text78 = NuevoTexto("Text78", this.Text78__GetValue);
            this.Text78_Sum = new StiSumDecimalFunctionService();
            this.Text92 = NuevoTexto("Text92", this.Text92__GetValue);
            this.Text93 = NuevoTexto("Text93", this.Text93__GetValue);
            this.Text93_Sum = new StiSumDecimalFunctionService();
            this.Text94 = NuevoTexto("Text94", this.Text94__GetValue);
            this.Text94_Sum = new StiSumDecimalFunctionService();
            this.Text96 = NuevoTexto("Text96", this.Text96__GetValue);
            this.Text96_Sum = new StiSumDecimalFunctionService();
            this.FooterBand1.Components.AddRange(new StiComponent[] {
                this.Text68, this.Text74, this.Text69, this.Text80, this.Text70, this.Text76, this.Text71, this.Text75, this.Text72, this.Text77, this.Text73, this.Text78,
                this.Text92, this.Text93, this.Text94, this.Text96 });
            this.Resumen.Components.AddRange(new StiComponent[] { this.PageHeaderBand2, this.PageFooterBand2, this.HeaderBand2, this.GroupHeaderBand1, this.DataBand1, this.FooterBand1 });
            this.AggregateFunctions = new object[] {
                this.Text91_Sum, this.Text81_Sum, this.Text82_Sum, this.Text83_Sum, this.Text84_Sum, this.Text85_Sum, this.Text86_Sum, this.Text87_Sum,
                this.Text88_Sum, this.Text89_Sum1, this.Text89_Sum2, this.Text89_Sum3, this.Text89_Sum4, this.Text89_Sum5, this.Text89_Sum6, this.Text89_Sum7,
                this.Text89_Sum8, this.Text89_Sum9, this.Text25_Sum, this.Text35_Sum, this.Text38_Sum, this.Text39_Sum, this.Text54_Sum, this.Text55_Sum,
                this.Text57_Sum, this.Text60_Sum, this.Text61_Sum, this.Text63_Sum, this.Text64_Sum, this.Text67_Sum, this.Text66_Sum1, this.Text66_Sum2,
                this.Text66_Sum3, this.Text66_Sum4, this.Text74_Sum, this.Text80_Sum, this.Text76_Sum, this.Text75_Sum, this.Text77_Sum, this.Text78_Sum,
                this.Text93_Sum, this.Text94_Sum, this.Text96_Sum };
            this.Pages.AddRange(new StiPage[] { this.Principal, this.Resumen });

            this.Report_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
            this.PrinterSettings = this.Report_PrinterSettings;
            this.StyleEstilo1 = new StiStyle { Name = "Estilo1" };
            this.StyleText11Style = new StiStyle { Name = "Text11Style" };
            this.Styles.AddRange(new StiBaseStyle[] { this.StyleEstilo1, this.StyleText11Style });
            this.EndRender += new System.EventHandler(this.ReportWordsToEnd__EndRender);

            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            this.DatosUnidadIni = new DatosUnidadIniDataSource();
            this.DatosUnidadIni.Connecting += new System.EventHandler(this.GetDatosUnidadIni_SqlCommand);
            this.DatosUnidadFin = new DatosUnidadFinDataSource();
            this.DatosUnidadFin.Connecting += new System.EventHandler(this.GetDatosUnidadFin_SqlCommand);
            this.venUnidad = new venUnidadDataSource();
            this.venUnidad.Connecting += new System.EventHandler(this.GetvenUnidad_SqlCommand);
            this.priSucursales = new priSucursalesDataSource();
            this.priSucursales.Connecting += new System.EventHandler(this.GetpriSucursales_SqlCommand);
            this.DatosSucursal = new DatosSucursalDataSource();
            this.DatosSucursal.Connecting += new System.EventHandler(this.GetDatosSucursal_SqlCommand);
            this.addFrigDeco = new addFrigDecoDataSource();
            this.addFrigDeco.Connecting += new System.EventHandler(this.GetaddFrigDeco_SqlCommand);
            this.FechasFaena = new FechasFaenaDataSource();
            this.FechasFaena.Connecting += new System.EventHandler(this.GetFechasFaena_SqlCommand);
            this.CuentasCorrientes = new CuentasCorrientesDataSource();
            this.CuentasCorrientes.Connecting += new System.EventHandler(this.GetCuentasCorrientes_SqlCommand);
            this.FechasFaenaCopiar = new FechasFaenaCopiarDataSource();
            this.FechasFaenaCopiar.Connecting += new System.EventHandler(this.GetFechasFaenaCopiar_SqlCommand);
            this.sp_addFrigInformeFaenaSag = new sp_addFrigInformeFaenaSagDataSource();
            this.sp_addFrigInformeFaenaSag.Parameters.AddRange(new StiDataParameter[] { new StiDataParameter("@fechai", 31, 0), new StiDataParameter("@fechaf", 31, 0) });
            this.sp_addFrigInformeFaenaSag.Type = StiSqlSourceType.StoredProcedure;
            this.sp_addFrigInformeFaenaSag.Connecting += new System.EventHandler(this.Getsp_addFrigInformeFaenaSag_SqlCommand);
            this.Dictionary.DataSources.Add(this.sp_Registro_Sel);
            this.Dictionary.DataSources.Add(this.DatosUnidadIni);
            this.Dictionary.DataSources.Add(this.DatosUnidadFin);
            this.Dictionary.DataSources.Add(this.venUnidad);
            this.Dictionary.DataSources.Add(this.priSucursales);
            this.Dictionary.DataSources.Add(this.DatosSucursal);
            this.Dictionary.DataSources.Add(this.addFrigDeco);
            this.Dictionary.DataSources.Add(this.FechasFaena);
            this.Dictionary.DataSources.Add(this.CuentasCorrientes);
            this.Dictionary.DataSources.Add(this.FechasFaenaCopiar);
            this.Dictionary.DataSources.Add(this.sp_addFrigInformeFaenaSag);
            this.Dictionary.Databases.Add(new StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=Peldarex_Empresa;Integrated Security=True;User ID=sa;Data Source=dbserver.example" +
                "\\INSTANCIA2012;Persist Security Info=False", false));
        }

        /// <summary>
        /// Builds a named text with an optional format and its GetValue handler. No text in this
        /// report passes a number or date format, and only the footer times use "HH:mm:ss".
        /// </summary>
        private static StiText NuevoTexto(string nombre, StiGetValueEventHandler valor, StiFormatService formato = null)
        {
            var texto = new StiText { Name = nombre, TextFormat = formato };
            texto.GetValue += valor;
            return texto;
        }

        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // Sends RutEmpresa as a quoted argument, doubling each single quote first. A value
            // like O'Neil becomes 'O''Neil'.
            sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel \'" + this.ToString(RutEmpresa).Replace("\'", "\'\'") + "\'");
        }

        public void GetDatosUnidadIni_SqlCommand(object sender, System.EventArgs e)
        {
            // Single-row lookup of the starting business unit, quoted as in sp_Registro_Sel.
            DatosUnidadIni.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\nFROM conUnidadNegocio where idUniNeg =\'" +
                this.ToString(UnidadIni).Replace("\'", "\'\'") + "\'");
        }

        public void GetDatosUnidadFin_SqlCommand(object sender, System.EventArgs e)
        {
            // Identical to DatosUnidadIni except that the key comes from UnidadFin.
            DatosUnidadFin.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\nFROM conUnidadNegocio where idUniNeg =\'" +
                this.ToString(UnidadFin).Replace("\'", "\'\'") + "\'");
        }

        public void GetvenUnidad_SqlCommand(object sender, System.EventArgs e)
        {
            venUnidad.SqlCommand = "SELECT 0 as idUniNeg, \'TODOS\' as descripcion\r\nUNION\r\nSELECT idUniNeg, descripcion\r\nFROM conUnidadNegocio";
        }

        public void GetpriSucursales_SqlCommand(object sender, System.EventArgs e)
        {
            // Branch list headed by code 0 'TODAS', built the same way as venUnidad.
            priSucursales.SqlCommand = "SELECT 0 AS codsuc, \'TODAS\' as nomsuc\r\nUNION\r\nSELECT codsuc,nomsuc FROM priSucursales";
        }

        public void GetDatosSucursal_SqlCommand(object sender, System.EventArgs e)
        {
            // Selects the branch matching Sucursales, with its quotes doubled.
            DatosSucursal.SqlCommand = ("select codsuc,nomsuc from priSucursales where codsuc = \'" + this.ToString(Sucursales).Replace("\'", "\'\'") + "\'");
        }

        public void GetaddFrigDeco_SqlCommand(object sender, System.EventArgs e)
        {
            // All addFrigDeco columns for movement idcorrelativo, read by name since no typed
            // getters are declared.
            addFrigDeco.SqlCommand = ("select * from addFrigDeco WHERE idcorrelativo = \'" + this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'");
        }

        public void GetFechasFaena_SqlCommand(object sender, System.EventArgs e)
        {
            FechasFaena.SqlCommand = ("SELECT  \'(TODO)\' AS descripcion,GETDATE() AS  fechafaena \r\nUNION \t\r\nselect CONVERT(VARCHAR,convert(date, fechafaena),105) as descripcion," +
                "convert(date, fechafaena) as fechafaena from addFrigMovAnimalDetalle \r\nWHERE idcorrelativo=\'" + this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'\r\ngroup by fechafaena");
        }

        /// <summary>
        /// The lots received from FECINI to FECFIN, one row per movement with its head count per
        /// class.
        /// </summary>
        public void Getsp_addFrigInformeFaenaSag_SqlCommand(object sender, System.EventArgs e)
        {
            // Parameter placeholders only; the values below are reassigned on every connect.
            sp_addFrigInformeFaenaSag.SqlCommand = "execute sp_addFrigInformeFaenaSag @fechai,@fechaf";
            // Both dates default to today in InitializeComponent, so an untouched report covers
            // one day.
            sp_addFrigInformeFaenaSag.Parameters["@fechai"].ParameterValue = FECINI;
            sp_addFrigInformeFaenaSag.Parameters["@fechaf"].ParameterValue = FECFIN;
        }

        public void GetCuentasCorrientes_SqlCommand(object sender, System.EventArgs e)
        {
            CuentasCorrientes.SqlCommand = "SELECT 0 AS rutcte, \'TODOS\' as nomcte\r\nUNION\r\nSELECT rutcte,nomcte FROM conCtacte";
        }

        public void GetFechasFaenaCopiar_SqlCommand(object sender, System.EventArgs e)
        {
            // Takes FechasFaena's current text as-is, so it repeats whatever idcorrelativo
            // FechasFaena last used.
            FechasFaenaCopiar.SqlCommand = FechasFaena.SqlCommand;
        }

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            /// <summary>
            /// The command text starts empty; Getsp_Registro_Sel_SqlCommand fills it on connect.
            /// </summary>
            public sp_Registro_SelDataSource() : base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }

            /// <summary>
            /// Current row's empresa column, converted to string by StiReport.ChangeType.
            /// </summary>
            public virtual string empresa { get { return (string)StiReport.ChangeType(this["empresa"], typeof(string), true); } }
        }

        public class DatosUnidadIniDataSource : StiSqlSource
        {
            public DatosUnidadIniDataSource() : base("CONECCIONAPRIXUS", "DatosUnidadIni", "DatosUnidadIni", "", true, false, 30) { }
        }

        public class DatosUnidadFinDataSource : StiSqlSource
        {
            public DatosUnidadFinDataSource() : base("CONECCIONAPRIXUS", "DatosUnidadFin", "DatosUnidadFin", "", true, false, 30) { }
        }

        public class venUnidadDataSource : StiSqlSource
        {
            public venUnidadDataSource() : base("CONECCIONAPRIXUS", "venUnidad", "venUnidad", "", true, false, 30) { }
        }

        public class priSucursalesDataSource : StiSqlSource
        {
            public priSucursalesDataSource() : base("CONECCIONAPRIXUS", "priSucursales", "priSucursales", "", true, false, 30) { }
        }

        public class DatosSucursalDataSource : StiSqlSource
        {
            public DatosSucursalDataSource() : base("CONECCIONAPRIXUS", "DatosSucursal", "DatosSucursal", "", true, false, 30) { }
        }

        public class addFrigDecoDataSource : StiSqlSource
        {
            public addFrigDecoDataSource() : base("CONECCIONAPRIXUS", "addFrigDeco", "addFrigDeco", "", true, false, 30) { }
        }

        public class FechasFaenaDataSource : StiSqlSource
        {
            public FechasFaenaDataSource() : base("CONECCIONAPRIXUS", "FechasFaena", "FechasFaena", "", true, false, 30) { }
        }

        public class CuentasCorrientesDataSource : StiSqlSource
        {
            public CuentasCorrientesDataSource() : base("CONECCIONAPRIXUS", "CuentasCorrientes", "CuentasCorrientes", "", true, false, 30) { }
        }

        public class FechasFaenaCopiarDataSource : StiSqlSource
        {
            public FechasFaenaCopiarDataSource() : base("CONECCIONAPRIXUS", "FechasFaenaCopiar", "FechasFaenaCopiar", "", true, false, 30) { }
        }

        /// <summary>One row per lot received: its origin, owner and documents, and its head count per class.</summary>
        public class sp_addFrigInformeFaenaSagDataSource : StiSqlSource
        {
            /// <summary>
            /// Its SqlCommand is empty until Getsp_addFrigInformeFaenaSag_SqlCommand runs on
            /// connect. Both the Principal data band and DataBand1 read it.
            /// </summary>
            public sp_addFrigInformeFaenaSagDataSource() : base("CONECCIONAPRIXUS", "sp_addFrigInformeFaenaSag", "sp_addFrigInformeFaenaSag", "", true, false, 30) { }

            /// <summary>
            /// Each getter converts its column of the current row with StiReport.ChangeType and
            /// casts the result to the declared type.
            /// </summary>
            public virtual long correlativo { get { return (long)StiReport.ChangeType(this["correlativo"], typeof(long), true); } }
            public virtual long tipoorigen { get { return (long)StiReport.ChangeType(this["tipoorigen"], typeof(long), true); } }
            public virtual string Predio_lugar { get { return (string)StiReport.ChangeType(this["Predio_lugar"], typeof(string), true); } }
            public virtual string GuiaL_transito { get { return (string)StiReport.ChangeType(this["GuiaL_transito"], typeof(string), true); } }
            public virtual string Comuna { get { return (string)StiReport.ChangeType(this["Comuna"], typeof(string), true); } }
            /// <summary>
            /// The customer number comes as int, with its check character held separately in digcte
            /// as a string.
            /// </summary>
            public virtual int rutcte { get { return (int)StiReport.ChangeType(this["rutcte"], typeof(int), true); } }
            public virtual string digcte { get { return (string)StiReport.ChangeType(this["digcte"], typeof(string), true); } }
            public virtual string guiafactura { get { return (string)StiReport.ChangeType(this["guiafactura"], typeof(string), true); } }
            public virtual string irecepcion { get { return (string)StiReport.ChangeType(this["irecepcion"], typeof(string), true); } }
            /// <summary>
            /// The per-class head counts are int columns. The footer and group texts total them
            /// through StiSumDecimalFunctionService instances.
            /// </summary>
            public virtual int Nov { get { return (int)StiReport.ChangeType(this["Nov"], typeof(int), true); } }
            public virtual int Vac { get { return (int)StiReport.ChangeType(this["Vac"], typeof(int), true); } }
            public virtual int Bue { get { return (int)StiReport.ChangeType(this["Bue"], typeof(int), true); } }
            public virtual int Tor { get { return (int)StiReport.ChangeType(this["Tor"], typeof(int), true); } }
            public virtual int Vaq { get { return (int)StiReport.ChangeType(this["Vaq"], typeof(int), true); } }
            public virtual int Ter { get { return (int)StiReport.ChangeType(this["Ter"], typeof(int), true); } }
            public virtual int Ovi { get { return (int)StiReport.ChangeType(this["Ovi"], typeof(int), true); } }
            public virtual int Equ { get { return (int)StiReport.ChangeType(this["Equ"], typeof(int), true); } }
            public virtual int Por { get { return (int)StiReport.ChangeType(this["Por"], typeof(int), true); } }
            public virtual int Cap { get { return (int)StiReport.ChangeType(this["Cap"], typeof(int), true); } }
            public virtual int Cor { get { return (int)StiReport.ChangeType(this["Cor"], typeof(int), true); } }
            /// <summary>
            /// The Tot columns are int as well. Text89 and Text66 each hold several sums, nine and
            /// four.
            /// </summary>
            public virtual int TotBov { get { return (int)StiReport.ChangeType(this["TotBov"], typeof(int), true); } }
            public virtual int TotEqu { get { return (int)StiReport.ChangeType(this["TotEqu"], typeof(int), true); } }
            public virtual int TotPor { get { return (int)StiReport.ChangeType(this["TotPor"], typeof(int), true); } }
            public virtual int TotCor { get { return (int)StiReport.ChangeType(this["TotCor"], typeof(int), true); } }
        }
    }
}
