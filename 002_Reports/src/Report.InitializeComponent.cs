/*
 * Defines a two-page Stimulsoft report in code, along with the SQL data sources it reads.
 * InitializeComponent builds the pages, bands and text boxes, links each text box to its GetValue
 * handler through NuevoTexto, and hooks a Connecting handler onto every data source. When a source
 * connects, its handler writes its SqlCommand. Most handlers splice a report value such as
 * RutEmpresa, UnidadIni, Sucursales or idcorrelativo into the text; the stored procedure instead
 * gets FECINI and FECFIN bound to its parameters. The nested StiSqlSource subclasses tie each
 * source name to the CONECCIONAPRIXUS connection and expose typed column getters for the current
 * row.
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
        /// Lays out the two pages: Principal lists every slaughtered animal of the period from
        /// sp_addFrigInformeFaena, Resumen counts and weighs them per animal type (the rows come
        /// ordered by tipoanimal). Then it registers the data sources and their connection.
        /// </summary>
        private void InitializeComponent()
        {
            this.ReportName = "Informe Faena";
            this.FECINI = System.DateTime.Today;
            this.FECFIN = System.DateTime.Today;
            this.Principal = new StiPage { Name = "Principal" };
            this.Principal_Watermark = new StiWatermark();
            this.Principal.Watermark = this.Principal_Watermark;
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1" };
            this.Text5 = NuevoTexto("Text5", this.Text5__GetValue);
            this.Text1 = NuevoTexto("Text1", this.Text1__GetValue);
            this.Text47 = NuevoTexto("Text47", this.Text47__GetValue);
            this.PageHeaderBand1.Components.AddRange(new StiComponent[] { this.Text5, this.Text1, this.Text47 });
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1" };
            this.Text36 = NuevoTexto("Text36", this.Text36__GetValue, new StiTimeFormatService("HH:mm:ss"));
            this.Text26 = NuevoTexto("Text26", this.Text26__GetValue);
            this.PageFooterBand1.Components.AddRange(new StiComponent[] { this.Text36, this.Text26 });
            this.HeaderBand1 = new StiHeaderBand { Name = "HeaderBand1" };
            this.Text11 = NuevoTexto("Text11", this.Text11__GetValue);
            this.Text4 = NuevoTexto("Text4", this.Text4__GetValue);
            this.Text7 = NuevoTexto("Text7", this.Text7__GetValue);
            this.Text28 = NuevoTexto("Text28", this.Text28__GetValue);
            this.Text14 = NuevoTexto("Text14", this.Text14__GetValue);
            this.Text19 = NuevoTexto("Text19", this.Text19__GetValue);
            this.Text24 = NuevoTexto("Text24", this.Text24__GetValue);
            this.Text25 = NuevoTexto("Text25", this.Text25__GetValue);
            this.Text29 = NuevoTexto("Text29", this.Text29__GetValue);
            this.Text41 = NuevoTexto("Text41", this.Text41__GetValue);
            this.Text44 = NuevoTexto("Text44", this.Text44__GetValue);
            this.Text49 = NuevoTexto("Text49", this.Text49__GetValue);
            this.Text54 = NuevoTexto("Text54", this.Text54__GetValue);
            this.Text56 = NuevoTexto("Text56", this.Text56__GetValue);
            this.Text16 = NuevoTexto("Text16", this.Text16__GetValue);
            this.Text58 = NuevoTexto("Text58", this.Text58__GetValue);
            this.Text59 = NuevoTexto("Text59", this.Text59__GetValue);
            this.Text2 = NuevoTexto("Text2", this.Text2__GetValue);
            this.Text12 = NuevoTexto("Text12", this.Text12__GetValue);
            this.Text21 = NuevoTexto("Text21", this.Text21__GetValue);
            this.Text23 = NuevoTexto("Text23", this.Text23__GetValue);
            this.Text101 = NuevoTexto("Text101", this.Text101__GetValue);
            this.HeaderBand1.Components.AddRange(new StiComponent[] {
                this.Text11, this.Text4, this.Text7, this.Text28, this.Text14, this.Text19, this.Text24, this.Text25, this.Text29, this.Text41, this.Text44,
                this.Text49, this.Text54, this.Text56, this.Text16, this.Text58, this.Text59, this.Text2, this.Text12, this.Text21, this.Text23, this.Text101 });
            this.DataaddFrigMovAnimalDetalle = new StiDataBand { Name = "DataaddFrigMovAnimalDetalle", DataSourceName = "sp_addFrigInformeFaena" };
            this.Text6 = NuevoTexto("Text6", this.Text6__GetValue);
            this.Text9 = NuevoTexto("Text9", this.Text9__GetValue, new StiNumberFormatService("#,##0.0"));
            this.Text10 = NuevoTexto("Text10", this.Text10__GetValue, new StiNumberFormatService("#,##0.0"));
            this.Text8 = NuevoTexto("Text8", this.Text8__GetValue);
            this.Text15 = NuevoTexto("Text15", this.Text15__GetValue, new StiNumberFormatService("#,##0.0"));
            this.Text20 = NuevoTexto("Text20", this.Text20__GetValue);
            this.Text18 = NuevoTexto("Text18", this.Text18__GetValue);
            this.Text27 = NuevoTexto("Text27", this.Text27__GetValue);
            this.Text42 = NuevoTexto("Text42", this.Text42__GetValue);
            this.Text43 = NuevoTexto("Text43", this.Text43__GetValue);
            this.Text17 = NuevoTexto("Text17", this.Text17__GetValue, new StiDateFormatService("dd-MM-yyyy"));
            this.Text50 = NuevoTexto("Text50", this.Text50__GetValue);
            this.Text51 = NuevoTexto("Text51", this.Text51__GetValue);
            this.Text52 = NuevoTexto("Text52", this.Text52__GetValue);
            this.Text53 = NuevoTexto("Text53", this.Text53__GetValue);
            this.Text53.GetToolTip += new StiValueEventHandler(this.Text53__GetToolTip);
            this.Text57 = NuevoTexto("Text57", this.Text57__GetValue);
            this.Text57_Interaction = new StiInteraction();
            this.Text57.Interaction = this.Text57_Interaction;
            this.Text57.GetTag += new StiValueEventHandler(this.Text57__GetTag);
            this.Text60 = NuevoTexto("Text60", this.Text60__GetValue);
            this.Text60_Interaction = new StiInteraction();
            this.Text60.Interaction = this.Text60_Interaction;
            this.Text60.GetTag += new StiValueEventHandler(this.Text60__GetTag);
            this.Text61 = NuevoTexto("Text61", this.Text61__GetValue);
            this.Text61_Interaction = new StiInteraction();
            this.Text61.Interaction = this.Text61_Interaction;
            this.Text61.GetTag += new StiValueEventHandler(this.Text61__GetTag);
            this.Text3 = NuevoTexto("Text3", this.Text3__GetValue);
            this.Text22 = NuevoTexto("Text22", this.Text22__GetValue);
            this.Text30 = NuevoTexto("Text30", this.Text30__GetValue);
            this.Text13 = NuevoTexto("Text13", this.Text13__GetValue);
            this.Text46 = NuevoTexto("Text46", this.Text46__GetValue);
            this.Text102 = NuevoTexto("Text102", this.Text102__GetValue);
            this.DataaddFrigMovAnimalDetalle.Components.AddRange(new StiComponent[] {
                this.Text6, this.Text9, this.Text10, this.Text8, this.Text15, this.Text20, this.Text18, this.Text27, this.Text42, this.Text43, this.Text17, this.Text50,
                this.Text51, this.Text52, this.Text53, this.Text57, this.Text60, this.Text61, this.Text3, this.Text22, this.Text30, this.Text13, this.Text46, this.Text102 });
            this.Principal.Components.AddRange(new StiComponent[] { this.PageHeaderBand1, this.PageFooterBand1, this.HeaderBand1, this.DataaddFrigMovAnimalDetalle });

            this.Resumen = new StiPage { Name = "Resumen" };
            this.Resumen_Watermark = new StiWatermark();
            this.Resumen.Watermark = this.Resumen_Watermark;
            this.PageHeaderBand2 = new StiPageHeaderBand { Name = "PageHeaderBand2" };
            this.Text31 = NuevoTexto("Text31", this.Text31__GetValue);
            this.Text32 = NuevoTexto("Text32", this.Text32__GetValue);
            this.Text95 = NuevoTexto("Text95", this.Text95__GetValue);
            this.PageHeaderBand2.Components.AddRange(new StiComponent[] { this.Text31, this.Text32, this.Text95 });
            this.PageFooterBand2 = new StiPageFooterBand { Name = "PageFooterBand2" };
            this.Text33 = NuevoTexto("Text33", this.Text33__GetValue, new StiTimeFormatService("HH:mm:ss"));
            this.Text34 = NuevoTexto("Text34", this.Text34__GetValue);
            this.PageFooterBand2.Components.AddRange(new StiComponent[] { this.Text33, this.Text34 });
            this.HeaderBand2 = new StiHeaderBand { Name = "HeaderBand2" };
            this.Text45 = NuevoTexto("Text45", this.Text45__GetValue);
            this.Text65 = NuevoTexto("Text65", this.Text65__GetValue);
            this.Text70 = NuevoTexto("Text70", this.Text70__GetValue);
            this.HeaderBand2.Components.AddRange(new StiComponent[] { this.Text45, this.Text65, this.Text70 });
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1" };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
            this.GroupHeaderBand1.BeginRender += new System.EventHandler(this.GroupHeaderBand1__BeginRender);
            this.GroupHeaderBand1.Rendering += new System.EventHandler(this.GroupHeaderBand1__Rendering);
            this.GroupHeaderBand1.EndRender += new System.EventHandler(this.GroupHeaderBand1__EndRender);
            this.Text73 = NuevoTexto("Text73", this.Text73__GetValue);
            this.Text35 = NuevoTexto("Text35", this.Text35__GetValue, new StiNumberFormatService("#,##0"));
            this.Text35_Count = new StiCountFunctionService();
            this.Text37 = NuevoTexto("Text37", this.Text37__GetValue, new StiNumberFormatService("#,##0.0"));
            this.Text37_Sum = new StiSumDecimalFunctionService();
            this.GroupHeaderBand1.Components.AddRange(new StiComponent[] { this.Text73, this.Text35, this.Text37 });
            this.DataBand1 = new StiDataBand { Name = "DataBand1", DataSourceName = "sp_addFrigInformeFaena" };
            this.DataBand1.BeginRender += new System.EventHandler(this.DataBand1__BeginRender);
            this.DataBand1.Rendering += new System.EventHandler(this.DataBand1__Rendering);
            this.DataBand1.EndRender += new System.EventHandler(this.DataBand1__EndRender);
            this.FooterBand1 = new StiFooterBand { Name = "FooterBand1" };
            this.Text38 = NuevoTexto("Text38", this.Text38__GetValue);
            this.Text39 = NuevoTexto("Text39", this.Text39__GetValue, new StiNumberFormatService("#,##0"));
            this.Text39_Count = new StiCountFunctionService();
            this.Text40 = NuevoTexto("Text40", this.Text40__GetValue, new StiNumberFormatService("#,##0.0"));
            this.Text40_Sum = new StiSumDecimalFunctionService();
            this.FooterBand1.Components.AddRange(new StiComponent[] { this.Text38, this.Text39, this.Text40 });
            this.Resumen.Components.AddRange(new StiComponent[] { this.PageHeaderBand2, this.PageFooterBand2, this.HeaderBand2, this.GroupHeaderBand1, this.DataBand1, this.FooterBand1 });
            this.AggregateFunctions = new object[] { this.Text35_Count, this.Text37_Sum, this.Text39_Count, this.Text40_Sum };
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
            this.sp_addFrigInformeFaena = new sp_addFrigInformeFaenaDataSource();
            this.sp_addFrigInformeFaena.Parameters.AddRange(new StiDataParameter[] { new StiDataParameter("@fechai", 31, 0), new StiDataParameter("@fechaf", 31, 0) });
            this.sp_addFrigInformeFaena.Type = StiSqlSourceType.StoredProcedure;
            this.sp_addFrigInformeFaena.Connecting += new System.EventHandler(this.Getsp_addFrigInformeFaena_SqlCommand);
            this.CuentasCorrientes = new CuentasCorrientesDataSource();
            this.CuentasCorrientes.Connecting += new System.EventHandler(this.GetCuentasCorrientes_SqlCommand);
            this.FechasFaenaCopiar = new FechasFaenaCopiarDataSource();
            this.FechasFaenaCopiar.Connecting += new System.EventHandler(this.GetFechasFaenaCopiar_SqlCommand);
            this.Dictionary.DataSources.Add(this.sp_Registro_Sel);
            this.Dictionary.DataSources.Add(this.DatosUnidadIni);
            this.Dictionary.DataSources.Add(this.DatosUnidadFin);
            this.Dictionary.DataSources.Add(this.venUnidad);
            this.Dictionary.DataSources.Add(this.priSucursales);
            this.Dictionary.DataSources.Add(this.DatosSucursal);
            this.Dictionary.DataSources.Add(this.addFrigDeco);
            this.Dictionary.DataSources.Add(this.FechasFaena);
            this.Dictionary.DataSources.Add(this.sp_addFrigInformeFaena);
            this.Dictionary.DataSources.Add(this.CuentasCorrientes);
            this.Dictionary.DataSources.Add(this.FechasFaenaCopiar);
            this.Dictionary.Databases.Add(new StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=Peldarex_Empresa;Integrated Security=True;User ID=sa;Data Source=dbserver.example" +
                "\\INSTANCIA2012;Persist Security Info=False", false));
        }

        /// <summary>
        /// Creates a named text component, gives it the format and subscribes the value handler,
        /// ready for a band's Components list. Callers that omit formato leave TextFormat null, as
        /// the header and footer labels do, while weight columns pass "#,##0.0".
        /// </summary>
        private static StiText NuevoTexto(string nombre, StiGetValueEventHandler valor, StiFormatService formato = null)
        {
            var texto = new StiText { Name = nombre, TextFormat = formato };
            texto.GetValue += valor;
            return texto;
        }

        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // The value is turned into text with the report's ToString, and each single quote is
            // doubled so it stays inside the quoted argument. For example, O'Neil is sent as
            // 'O''Neil'.
            sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel \'" + this.ToString(RutEmpresa).Replace("\'", "\'\'") + "\'");
        }

        public void GetDatosUnidadIni_SqlCommand(object sender, System.EventArgs e)
        {
            // Looks up the starting business unit by idUniNeg. The quote doubling works as in the
            // sp_Registro_Sel command.
            DatosUnidadIni.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\nFROM conUnidadNegocio where idUniNeg =\'" +
                this.ToString(UnidadIni).Replace("\'", "\'\'") + "\'");
        }

        public void GetDatosUnidadFin_SqlCommand(object sender, System.EventArgs e)
        {
            // Same lookup as DatosUnidadIni, but keyed on UnidadFin for the ending unit.
            DatosUnidadFin.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\nFROM conUnidadNegocio where idUniNeg =\'" +
                this.ToString(UnidadFin).Replace("\'", "\'\'") + "\'");
        }

        public void GetvenUnidad_SqlCommand(object sender, System.EventArgs e)
        {
            venUnidad.SqlCommand = "SELECT 0 as idUniNeg, \'TODOS\' as descripcion\r\nUNION\r\nSELECT idUniNeg, descripcion\r\nFROM conUnidadNegocio";
        }

        public void GetpriSucursales_SqlCommand(object sender, System.EventArgs e)
        {
            // Same pattern as venUnidad, with code 0 labelled 'TODAS' ahead of the real branches.
            priSucursales.SqlCommand = "SELECT 0 AS codsuc, \'TODAS\' as nomsuc\r\nUNION\r\nSELECT codsuc,nomsuc FROM priSucursales";
        }

        public void GetDatosSucursal_SqlCommand(object sender, System.EventArgs e)
        {
            // Fetches the single branch whose codsuc equals the Sucursales value, quoted like the
            // other lookups.
            DatosSucursal.SqlCommand = ("select codsuc,nomsuc from priSucursales where codsuc = \'" + this.ToString(Sucursales).Replace("\'", "\'\'") + "\'");
        }

        public void GetaddFrigDeco_SqlCommand(object sender, System.EventArgs e)
        {
            // Every column of addFrigDeco for the movement idcorrelativo. This class declares no
            // typed getters for it, so its fields are read by name.
            addFrigDeco.SqlCommand = ("select * from addFrigDeco WHERE idcorrelativo = \'" + this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'");
        }

        public void GetFechasFaena_SqlCommand(object sender, System.EventArgs e)
        {
            FechasFaena.SqlCommand = ("SELECT  \'(TODO)\' AS descripcion,GETDATE() AS  fechafaena \r\nUNION \t\r\nselect CONVERT(VARCHAR,convert(date, fechafaena),105) as descripcion," +
                "convert(date, fechafaena) as fechafaena from addFrigMovAnimalDetalle \r\nWHERE idcorrelativo=\'" + this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'\r\ngroup by fechafaena");
        }

        /// <summary>
        /// The animals slaughtered from FECINI to FECFIN, ordered by animal type for the summary
        /// groups.
        /// </summary>
        public void Getsp_addFrigInformeFaena_SqlCommand(object sender, System.EventArgs e)
        {
            // The command only names the two parameters. Their values are set below each time the
            // source connects.
            sp_addFrigInformeFaena.SqlCommand = "execute sp_addFrigInformeFaena @fechai,@fechaf";
            // FECINI and FECFIN start as today in InitializeComponent, so by default the report
            // covers a single day. A change made before rendering is picked up here.
            sp_addFrigInformeFaena.Parameters["@fechai"].ParameterValue = FECINI;
            sp_addFrigInformeFaena.Parameters["@fechaf"].ParameterValue = FECFIN;
        }

        public void GetCuentasCorrientes_SqlCommand(object sender, System.EventArgs e)
        {
            CuentasCorrientes.SqlCommand = "SELECT 0 AS rutcte, \'TODOS\' as nomcte\r\nUNION\r\nSELECT rutcte,nomcte FROM conCtacte";
        }

        public void GetFechasFaenaCopiar_SqlCommand(object sender, System.EventArgs e)
        {
            // Copies whatever command FechasFaena holds when this source connects. If FechasFaena
            // has not connected yet, that is not its idcorrelativo-specific query.
            FechasFaenaCopiar.SqlCommand = FechasFaena.SqlCommand;
        }

        public class sp_Registro_SelDataSource : StiSqlSource
        {
            /// <summary>
            /// The empty command string is filled in later by the Connecting handler wired in
            /// InitializeComponent.
            /// </summary>
            public sp_Registro_SelDataSource() : base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30) { }

            /// <summary>
            /// Reads the empresa column of the current row through StiReport.ChangeType as a
            /// string.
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

        /// <summary>One row per slaughtered animal, with its movement's header, owner and documents.</summary>
        public class sp_addFrigInformeFaenaDataSource : StiSqlSource
        {
            /// <summary>
            /// Its command text is empty at construction; Getsp_addFrigInformeFaena_SqlCommand
            /// supplies it.
            /// </summary>
            public sp_addFrigInformeFaenaDataSource() : base("CONECCIONAPRIXUS", "sp_addFrigInformeFaena", "sp_addFrigInformeFaena", "", true, false, 30) { }

            /// <summary>
            /// Each getter fetches its column from the current row and casts the ChangeType result
            /// to the declared type. Both data bands on the two pages read these properties from
            /// the same source.
            /// </summary>
            public virtual long correlativo { get { return (long)StiReport.ChangeType(this["correlativo"], typeof(long), true); } }
            public virtual long linea { get { return (long)StiReport.ChangeType(this["linea"], typeof(long), true); } }
            public virtual long tipoanimal { get { return (long)StiReport.ChangeType(this["tipoanimal"], typeof(long), true); } }
            public virtual string codigoinicial { get { return (string)StiReport.ChangeType(this["codigoinicial"], typeof(string), true); } }
            public virtual string codigointerno { get { return (string)StiReport.ChangeType(this["codigointerno"], typeof(string), true); } }
            public virtual decimal kgsIzquierdo { get { return (decimal)StiReport.ChangeType(this["kgsIzquierdo"], typeof(decimal), true); } }
            public virtual decimal kgsderecho { get { return (decimal)StiReport.ChangeType(this["kgsderecho"], typeof(decimal), true); } }
            /// <summary>
            /// The three weight columns are decimal, and the per-animal texts show them with
            /// "#,##0.0". The Resumen totals use StiSumDecimalFunctionService.
            /// </summary>
            public virtual decimal kgstotal { get { return (decimal)StiReport.ChangeType(this["kgstotal"], typeof(decimal), true); } }
            public virtual long categoria { get { return (long)StiReport.ChangeType(this["categoria"], typeof(long), true); } }
            public virtual long clase { get { return (long)StiReport.ChangeType(this["clase"], typeof(long), true); } }
            public virtual string certificacion { get { return (string)StiReport.ChangeType(this["certificacion"], typeof(string), true); } }
            /// <summary>
            /// Returned as DateTime; the dd-MM-yyyy format on Text17 controls how a date is
            /// printed.
            /// </summary>
            public virtual System.DateTime fechafaena { get { return (System.DateTime)StiReport.ChangeType(this["fechafaena"], typeof(System.DateTime), true); } }
            public virtual long tipoorigen { get { return (long)StiReport.ChangeType(this["tipoorigen"], typeof(long), true); } }
            public virtual long destino { get { return (long)StiReport.ChangeType(this["destino"], typeof(long), true); } }
            public virtual string nomcte { get { return (string)StiReport.ChangeType(this["nomcte"], typeof(string), true); } }
            public virtual string rut_completo { get { return (string)StiReport.ChangeType(this["rut_completo"], typeof(string), true); } }
            public virtual long tipodocizquierdo { get { return (long)StiReport.ChangeType(this["tipodocizquierdo"], typeof(long), true); } }
            public virtual long docizquierdo { get { return (long)StiReport.ChangeType(this["docizquierdo"], typeof(long), true); } }
            public virtual long tipodocderecho { get { return (long)StiReport.ChangeType(this["tipodocderecho"], typeof(long), true); } }
            public virtual long docderecho { get { return (long)StiReport.ChangeType(this["docderecho"], typeof(long), true); } }
            public virtual long tipodoctotal { get { return (long)StiReport.ChangeType(this["tipodoctotal"], typeof(long), true); } }
            public virtual long doctotal { get { return (long)StiReport.ChangeType(this["doctotal"], typeof(long), true); } }
            public virtual string obsproceso { get { return (string)StiReport.ChangeType(this["obsproceso"], typeof(string), true); } }
            public virtual string guialibretrans { get { return (string)StiReport.ChangeType(this["guialibretrans"], typeof(string), true); } }
            public virtual string guiafactura { get { return (string)StiReport.ChangeType(this["guiafactura"], typeof(string), true); } }
            public virtual string irecepcion { get { return (string)StiReport.ChangeType(this["irecepcion"], typeof(string), true); } }
            public virtual string desorigen { get { return (string)StiReport.ChangeType(this["desorigen"], typeof(string), true); } }
        }
    }
}
