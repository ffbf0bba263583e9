/*
 * Every text box goes through NuevoTexto, which ties together a component name, its value handler
 * and an optional date, time or number format.
 */
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Events;

namespace Reports
{
    public partial class Report : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Creates the page, the bands, the header and detail texts, the lot-range aggregates and
        /// the data sources that InitializeByProductsAndDictionary lays out, binds their handlers,
        /// and then calls InitializeByProductsAndDictionary for the by-product section and the
        /// dictionary.
        /// </summary>
        private void InitializeComponent()
        {
            this.ReportName = "Registro Faena";
            this.FECINI = System.DateTime.Today;
            this.FECFIN = System.DateTime.Today;
            this.fechafaena = "(TODO)";
            this.Principal = new StiPage { Name = "Principal" };
            this.PageHeaderBand1 = new StiPageHeaderBand { Name = "PageHeaderBand1" };
            this.Text5 = NuevoTexto("Text5", this.Text5__GetValue);
            this.Text1 = NuevoTexto("Text1", this.Text1__GetValue);
            this.Text2 = NuevoTexto("Text2", this.Text2__GetValue, new StiDateFormatService("dd-MM-yyyy"));
            this.Text3 = NuevoTexto("Text3", this.Text3__GetValue);
            this.Text12 = NuevoTexto("Text12", this.Text12__GetValue);
            this.Text13 = NuevoTexto("Text13", this.Text13__GetValue);
            this.Text21 = NuevoTexto("Text21", this.Text21__GetValue);
            this.Text23 = NuevoTexto("Text23", this.Text23__GetValue);
            this.Text23_Min1 = new StiMinDecimalFunctionService();
            this.Text23_Max2 = new StiMaxDecimalFunctionService();
            this.Text30 = NuevoTexto("Text30", this.Text30__GetValue);
            this.Text31 = NuevoTexto("Text31", this.Text31__GetValue);
            this.Text37 = NuevoTexto("Text37", this.Text37__GetValue);
            this.Text38 = NuevoTexto("Text38", this.Text38__GetValue);
            this.Text39 = NuevoTexto("Text39", this.Text39__GetValue);
            this.Text40 = NuevoTexto("Text40", this.Text40__GetValue);
            this.Text32 = NuevoTexto("Text32", this.Text32__GetValue);
            this.Text33 = NuevoTexto("Text33", this.Text33__GetValue);
            this.Text34 = NuevoTexto("Text34", this.Text34__GetValue);
            this.Text35 = NuevoTexto("Text35", this.Text35__GetValue);
            this.Text45 = NuevoTexto("Text45", this.Text45__GetValue);
            this.Text22 = NuevoTexto("Text22", this.Text22__GetValue);
            this.Text48 = NuevoTexto("Text48", this.Text48__GetValue, new StiNumberFormatService("#,##0"));
            this.Text46 = NuevoTexto("Text46", this.Text46__GetValue);
            this.Text47 = NuevoTexto("Text47", this.Text47__GetValue, new StiNumberFormatService("#,##0"));
            this.PageFooterBand1 = new StiPageFooterBand { Name = "PageFooterBand1" };
            this.Text36 = NuevoTexto("Text36", this.Text36__GetValue, new StiTimeFormatService("HH:mm:ss"));
            this.Text26 = NuevoTexto("Text26", this.Text26__GetValue);
            this.GroupHeaderBand1 = new StiGroupHeaderBand { Name = "GroupHeaderBand1" };
            this.GroupHeaderBand1.GetValue += new StiValueEventHandler(this.GroupHeaderBand1__GetValue);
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
            this.DataaddFrigMovAnimalDetalle = new StiDataBand { Name = "DataaddFrigMovAnimalDetalle", DataSourceName = "addFrigMovAnimalDetalle" };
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
            this.HeaderaddFrigDeco = new StiHeaderBand { Name = "HeaderaddFrigDeco" };
            this.HeaderaddFrigDeco_cabeza = NuevoTexto("HeaderaddFrigDeco_cabeza", this.HeaderaddFrigDeco_cabeza__GetValue);
            this.sp_Registro_Sel = new sp_Registro_SelDataSource();
            this.DatosUnidadIni = new DatosUnidadIniDataSource();
            this.DatosUnidadFin = new DatosUnidadFinDataSource();
            this.venUnidad = new venUnidadDataSource();
            this.priSucursales = new priSucursalesDataSource();
            this.DatosSucursal = new DatosSucursalDataSource();
            this.sp_conLibro_Venta = new sp_conLibro_VentaDataSource();
            this.addFrigDeco = new addFrigDecoDataSource();
            this.addFrigMovAnimalEnc = new addFrigMovAnimalEncDataSource();
            this.addFrigMovAnimalDetalle = new addFrigMovAnimalDetalleDataSource();
            this.FechasFaena = new FechasFaenaDataSource();
            this.addFrigMovAnimalDetalleTotal = new addFrigMovAnimalDetalleTotalDataSource();
            this.InitializeByProductsAndDictionary();
        }

        private static StiText NuevoTexto(string nombre, StiGetValueEventHandler valor, StiFormatService formato = null)
        {
            var texto = new StiText { Name = nombre, TextFormat = formato };
            // Subscribing with += makes the engine call this handler each time it needs the text's
            // value while rendering.
            texto.GetValue += valor;
            return texto;
        }
    }
}
