/*
 * Builds one printed record page set: a header filled from the addFrigMovAnimalEnc and
 * sp_Registro_Sel data sources, one detail row per addFrigMovAnimalDetalle record grouped by its
 * linea value, totals from addFrigMovAnimalDetalleTotal, and a row of addFrigDeco counts under
 * fixed column captions. Each StiText component gets its text from a matching __GetValue handler,
 * which either sets a constant caption or formats a field of the current row. Two values are
 * deferred: the Text23 code range is a min/max over the detail rows, and the Text26 page counter
 * needs the final page count. Both first store an expression placeholder, then have their text
 * replaced from a _GetValue_End method once rendering has reached far enough.
 */
using System;
using System.ComponentModel;
using Stimulsoft.Report;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Print;
using Stimulsoft.Report.Components;
using System.Data;

namespace Reports
{
	/// <summary>
	/// Summary description for Report.
	/// </summary>
	public partial class Report : Stimulsoft.Report.StiReport
	{
		public DateTime FECINI;
		public DateTime FECFIN;
		public int Sucursales;
		public int UnidadIni;
		public int UnidadFin;
		public string RutEmpresa;
		public int Coddoc;
		public long idcorrelativo;
		public string fechafaena;
		public int totanimales;
		public StiPage Principal;
		public StiPageHeaderBand PageHeaderBand1;
		public StiText Text5;
		public StiText Text1;
		public StiText Text2;
		public StiText Text3;
		public StiText Text12;
		public StiText Text13;
		public StiText Text21;
		public StiText Text23;
		/// <summary>
		/// Running minimum of codigointerno over the detail rows; Init in
		/// Principal__ColumnBeginRender resets it and CalcItem in
		/// DataaddFrigMovAnimalDetalle__Rendering feeds it one value per row.
		/// </summary>
		public StiMinDecimalFunctionService Text23_Min1;
		/// <summary>
		/// Running maximum paired with Text23_Min1, fed and reset at the same points so both cover
		/// exactly the same set of rows.
		/// </summary>
		public StiMaxDecimalFunctionService Text23_Max2;
		public StiText Text30;
		public StiText Text31;
		public StiText Text37;
		public StiText Text38;
		public StiText Text39;
		public StiText Text40;
		public StiText Text32;
		public StiText Text33;
		public StiText Text34;
		public StiText Text35;
		public StiText Text45;
		public StiText Text22;
		public StiText Text48;
		public StiText Text46;
		public StiText Text47;
		public StiPageFooterBand PageFooterBand1;
		public StiText Text36;
		public StiText Text26;
		public StiGroupHeaderBand GroupHeaderBand1;
		public StiHeaderBand HeaderBand1;
		public StiText Text11;
		public StiText Text4;
		public StiText Text7;
		public StiText Text28;
		public StiText Text14;
		public StiText Text19;
		public StiText Text24;
		public StiText Text25;
		public StiText Text29;
		public StiText Text41;
		public StiText Text44;
		/// <summary>
		/// Detail band whose Rendering event drives the Text23 aggregates; its rows come from
		/// addFrigMovAnimalDetalle, whose current-row fields the Text6 to Text43 and Text17
		/// handlers read.
		/// </summary>
		public StiDataBand DataaddFrigMovAnimalDetalle;
		public StiText Text6;
		public StiText Text9;
		public StiText Text10;
		public StiText Text8;
		public StiText Text15;
		public StiText Text20;
		public StiText Text18;
		public StiText Text27;
		public StiText Text42;
		public StiText Text43;
		public StiText Text17;
		public StiHeaderBand HeaderaddFrigDeco;
		public StiText HeaderaddFrigDeco_cabeza;
		public StiText HeaderaddFrigDeco_corazon;
		public StiText HeaderaddFrigDeco_higado;
		public StiText HeaderaddFrigDeco_guata;
		public StiText HeaderaddFrigDeco_tripa;
		public StiText HeaderaddFrigDeco_bazo;
		public StiText HeaderaddFrigDeco_riñon;
		public StiText HeaderaddFrigDeco_patas;
		public StiText HeaderaddFrigDeco_lengua;
		public StiText HeaderaddFrigDeco_lonco;
		public StiText HeaderaddFrigDeco_librillo;
		public StiText HeaderaddFrigDeco_potolin;
		public StiText HeaderaddFrigDeco_chunchul;
		public StiText HeaderaddFrigDeco_otro;
		public StiText Text16;
		public StiDataBand DataaddFrigDeco;
		public StiText DataaddFrigDeco_cabeza;
		public StiText DataaddFrigDeco_corazon;
		public StiText DataaddFrigDeco_higado;
		public StiText DataaddFrigDeco_guata;
		public StiText DataaddFrigDeco_tripa;
		public StiText DataaddFrigDeco_bazo;
		public StiText DataaddFrigDeco_riñon;
		public StiText DataaddFrigDeco_patas;
		public StiText DataaddFrigDeco_lengua;
		public StiText DataaddFrigDeco_lonco;
		public StiText DataaddFrigDeco_librillo;
		public StiText DataaddFrigDeco_potolin;
		public StiText DataaddFrigDeco_chunchul;
		public StiText DataaddFrigDeco_otro;
		public StiWatermark Principal_Watermark;
		public StiPrinterSettings Report_PrinterSettings;
		public StiStyle StyleEstilo1;
		public StiStyle StyleText11Style;
		public sp_Registro_SelDataSource sp_Registro_Sel;
		public DatosUnidadIniDataSource DatosUnidadIni;
		public DatosUnidadFinDataSource DatosUnidadFin;
		public venUnidadDataSource venUnidad;
		public priSucursalesDataSource priSucursales;
		public DatosSucursalDataSource DatosSucursal;
		public sp_conLibro_VentaDataSource sp_conLibro_Venta;
		public addFrigDecoDataSource addFrigDeco;
		public addFrigMovAnimalEncDataSource addFrigMovAnimalEnc;
		public addFrigMovAnimalDetalleDataSource addFrigMovAnimalDetalle;
		public FechasFaenaDataSource FechasFaena;
		/// <summary>
		/// Source of the totals row: Text48 reads totlineas and Text47 reads totalkilos from its
		/// current row.
		/// </summary>
		public addFrigMovAnimalDetalleTotalDataSource addFrigMovAnimalDetalleTotal;

		/// <summary>
		/// Runs the base StiReport constructor, then InitializeComponent; the handlers below
		/// dereference component and data-source fields, so those must be assigned before any
		/// rendering starts.
		/// </summary>
		public Report(): base()
		{
			this.InitializeComponent();
		}

		/// <summary>
		/// Prefixes the encabezado's correlativo with a fixed title; ToString with the sender
		/// applies the component's own conversion rules before concatenation.
		/// </summary>
		public void Text5__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{\"REGISTRO FAENA N° \"+addFrigMovAnimalEnc.correlativo}"
			e.Value = "REGISTRO FAENA N° " + this.ToString(sender,this.addFrigMovAnimalEnc.correlativo,true);

		}


		/// <summary>
		/// Prints the empresa column of whatever row sp_Registro_Sel is positioned on when the
		/// header renders.
		/// </summary>
		public void Text1__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{sp_Registro_Sel.empresa}"
			e.Value = this.ToString(sender,this.sp_Registro_Sel.empresa,true);
		}

		/// <summary>
		/// Formats the date through Text2's TextFormat rather than a string pattern in code, so
		/// changing the date layout is done on the component; the dd-MM-yyyy in the comment shows
		/// the intended pattern.
		/// </summary>
		public void Text2__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.fechaingreso|dd-MM-yyyy}"
			e.Value = this.Text2.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalEnc.fechaingreso));
		}

		/// <summary>
		/// Constant caption; the trailing CR LF adds an empty second line, which affects the height
		/// the text occupies, as in the other captions ending with a line break.
		/// </summary>
		public void Text3__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Fecha:\r\n";
		}

		public void Text12__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Propietario\r\n";
		}

		public void Text13__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.nomcte}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.nomcte,true);
		}

		public void Text21__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Lote\r\n";
		}

		/// <summary>
		/// Returns an expression string starting with #%# instead of a value; with StoreToPrinted
		/// set, the printed component keeps this placeholder and its final text is assigned later
		/// through Text23_GetValue_End.
		/// </summary>
		public void Text23__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{colMin(DataaddFrigMovAnimalDetalle,addFrigMovAnimalDetalle.codigointerno)}-{colMax(DataaddFrigMovAnimalDetalle,addFrigMovAnimalDetalle.codigointerno)}"
			e.Value = "#%#{\r\ncolMin(DataaddFrigMovAnimalDetalle,addFrigMovAnimalDetalle.codigointerno)\r\n}-{\r\ncolMax(DataaddFrigMovAnimalDetalle,addFrigMovAnimalDetalle.codigointerno)\r\n}\r\n";
			// Marks the value for storage on the printed copy so the later SetText in
			// Principal__ColumnEndRender has a rendered component to update.
			e.StoreToPrinted = true;
		}

		#region Text23.GetValue
		/// <summary>
		/// Builds the final range text from the two aggregates: both results are converted to
		/// decimal and joined with a hyphen. Example: rows with codigointerno 105, 101 and 110 give
		/// minimum 101 and maximum 110, printed as 101-110 followed by a line break.
		/// </summary>
		public string Text23_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
		{
			// ChangeType is called with its last argument true before the cast; each side is then
			// formatted with ToString against the same sender so both ends follow the component's
			// conversion rules.
			return this.ToString(sender,(decimal)StiReport.ChangeType(Text23_Min1.GetValue(), typeof(decimal),true),true)+"-"+this.ToString(sender,(decimal)StiReport.ChangeType(Text23_Max2.GetValue(), typeof(decimal),true),true)+"\r\n";
		}

		#endregion Text23.GetValue
		/// <summary>
		/// Maps tipoorigen through Switch pairs: 1 prints PREDIO and 2 prints FERIA. Only these two
		/// codes appear among the pairs.
		/// </summary>
		public void Text30__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = this.ToString(sender,Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch((this.addFrigMovAnimalEnc.tipoorigen==1), "PREDIO", (this.addFrigMovAnimalEnc.tipoorigen==2), "FERIA"),true);

		}

		public void Text31__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Origen:";
		}

		public void Text37__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.irecepcion}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.irecepcion,true);
		}

		public void Text38__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Nro.Recepción";
		}

		public void Text39__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.guiafactura}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.guiafactura,true);
		}

		/// <summary>
		/// Maps tiporeferencia 1 to 4 onto GUIA, FACTURA, DECLARACIóN and OTRO, then appends a
		/// colon and two line breaks so the caption sits above the guiafactura value printed by
		/// Text39.
		/// </summary>
		public void Text40__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = this.ToString(sender,Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch((this.addFrigMovAnimalEnc.tiporeferencia==1), "GUIA", (this.addFrigMovAnimalEnc.tiporeferencia==2), "FACTURA", (this.addFrigMovAnimalEnc.tiporeferencia==3), "DECLARACIóN", (this.addFrigMovAnimalEnc.tiporeferencia==4), "OTRO"),true)+":\r\n\r\n";
		}

		public void Text32__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.descomuna}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.descomuna,true);
		}

		public void Text33__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Comuna:";
		}

		public void Text34__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.guialibretrans}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.guialibretrans,true);
		}

		public void Text35__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "F.M.A:";
		}

		public void Text45__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalEnc.predioferia}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalEnc.predioferia,true);
		}

		public void Text22__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Total Animales:\r\n";
		}

		/// <summary>
		/// Total row count from the totals data source, formatted by Text48's TextFormat, which the
		/// comment gives as a thousands-separated integer such as 1,250.
		/// </summary>
		public void Text48__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalleTotal.totlineas|#,##0}"
			e.Value = this.Text48.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalleTotal.totlineas));
		}

		public void Text46__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "Total Kilos:\r\n";
		}

		/// <summary>
		/// Same approach as Text48 for totalkilos; with the #,##0 pattern in the comment, a total
		/// of 12345.6 would be rounded and shown as 12,346.
		/// </summary>
		public void Text47__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalleTotal.totalkilos|#,##0}"
			e.Value = this.Text47.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalleTotal.totalkilos));
		}

		/// <summary>
		/// Prints the report's Time property through Text36's TextFormat; the comment shows
		/// HH:mm:ss as the pattern.
		/// </summary>
		public void Text36__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{Time|HH:mm:ss}"
			e.Value = this.Text36.TextFormat.Format(this.CheckExcelValue(sender,this.Time));
		}

		/// <summary>
		/// PageNofM cannot be known until every page exists, so only the #%# expression is stored
		/// here and the real text is set from Text26_GetValue_End in ReportWordsToEnd__EndRender.
		/// </summary>
		public void Text26__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "#%#{PageNofM}"+""
			e.Value = "#%#{PageNofM}"+"";
			// Keeps the placeholder on each printed copy of the footer so every page's counter can
			// be filled in afterwards.
			e.StoreToPrinted = true;
		}

		#region Text26.GetValue
		/// <summary>
		/// Evaluated after rendering ends, when PageNofM reflects the full page count for the page
		/// being filled.
		/// </summary>
		public string Text26_GetValue_End(Stimulsoft.Report.Components.StiComponent sender)
		{
			return this.ToString(sender,this.PageNofM,true)+"";
		}

		#endregion Text26.GetValue
		/// <summary>
		/// Supplies the group condition: consecutive detail rows with the same linea value stay
		/// under one group header, and a change in linea starts a new group. Rows are grouped only
		/// as they arrive, so equal values that are not adjacent form separate groups.
		/// </summary>
		public void GroupHeaderBand1__GetValue(object sender, Stimulsoft.Report.Events.StiValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.linea}"
			e.Value = this.addFrigMovAnimalDetalle.linea;
		}

		/// <summary>
		/// Constant column captions for the detail table follow; each handler sets a fixed string
		/// and reads no data.
		/// </summary>
		public void Text11__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "KG POLLO";
		}

		public void Text4__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "KG COLA";
		}

		public void Text7__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "N° FAENA\r\n";
		}

		public void Text28__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "TIPO";
		}

		public void Text14__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "KG TOTAL";
		}

		public void Text19__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "#\r\n";
		}

		public void Text24__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "CAT.";
		}

		public void Text25__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "CLASE";
		}

		public void Text29__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "FECHA FAENA";
		}

		public void Text41__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "MARCA";
		}

		public void Text44__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "CERT.";
		}

		/// <summary>
		/// Prints the codigointerno of the current detail row; the same field feeds the min/max
		/// aggregates behind Text23.
		/// </summary>
		public void Text6__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.codigointerno}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalDetalle.codigointerno,true);
		}

		/// <summary>
		/// Left weight formatted by Text9's TextFormat; the #,##0.0 pattern in the comment shows
		/// one decimal, so 123.45 appears as 123.5.
		/// </summary>
		public void Text9__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.kgsizquierdo|#,##0.0}"
			e.Value = this.Text9.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalle.kgsizquierdo));
		}

		public void Text10__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.kgsderecho|#,##0.0}"
			e.Value = this.Text10.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalle.kgsderecho));
		}

		/// <summary>
		/// Maps tipoanimal codes 1 to 6 onto fixed names through Switch condition/result pairs,
		/// checked in order; codes outside 1 to 6 match no pair.
		/// </summary>
		public void Text8__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = this.ToString(sender,Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch((this.addFrigMovAnimalDetalle.tipoanimal==1), "VACUNO", (this.addFrigMovAnimalDetalle.tipoanimal==2), "CERDO", (this.addFrigMovAnimalDetalle.tipoanimal==3), "CORDERO", (this.addFrigMovAnimalDetalle.tipoanimal==4), "OVEJAS", (this.addFrigMovAnimalDetalle.tipoanimal==5), "CABALLO Y YEGUAS", (this.addFrigMovAnimalDetalle.tipoanimal==6), "POTRONES Y POTRANCAS"),true);
		}

		public void Text15__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.kgstotal|#,##0.0}"
			e.Value = this.Text15.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalle.kgstotal));
		}

		public void Text20__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.linea}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalDetalle.linea,true);
		}

		/// <summary>
		/// Maps categoria 1 to 5 onto single letters V, C, U, N and O.
		/// </summary>
		public void Text18__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = ""+this.ToString(sender,Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch((this.addFrigMovAnimalDetalle.categoria==1), "V", (this.addFrigMovAnimalDetalle.categoria==2), "C", (this.addFrigMovAnimalDetalle.categoria==3), "U", (this.addFrigMovAnimalDetalle.categoria==4), "N", (this.addFrigMovAnimalDetalle.categoria==5), "O"),true);
		}

		/// <summary>
		/// Maps clase through Switch pairs covering 1 to 6 and 8 to 15, then appends two line
		/// breaks. Several codes share a label: 4 and 8 both print NOVILLO, and 6 and 12 both print
		/// TORO.
		/// </summary>
		public void Text27__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = ""+this.ToString(sender,Stimulsoft.Report.Dictionary.StiFunctionsProgrammingShortcut.Switch((this.addFrigMovAnimalDetalle.clase==1), "VAQUILLA", (this.addFrigMovAnimalDetalle.clase==2), "NOVILLITO", (this.addFrigMovAnimalDetalle.clase==3), "VACA JOVEN", (this.addFrigMovAnimalDetalle.clase==4), "NOVILLO", (this.addFrigMovAnimalDetalle.clase==5), "TORITO", (this.addFrigMovAnimalDetalle.clase==6), "TORO", (this.addFrigMovAnimalDetalle.clase==8), "NOVILLO", (this.addFrigMovAnimalDetalle.clase==9), "VACA ADULTA", (this.addFrigMovAnimalDetalle.clase==10), "VACA VIEJA", (this.addFrigMovAnimalDetalle.clase==11), "BUEY", (this.addFrigMovAnimalDetalle.clase==12), "TORO", (this.addFrigMovAnimalDetalle.clase==13), "TORUNO", (this.addFrigMovAnimalDetalle.clase==14), "TERNERO", (this.addFrigMovAnimalDetalle.clase==15), "TERNERA"),true)+""+"\r\n\r\n";
		}

		public void Text42__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.codigoinicial}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalDetalle.codigoinicial,true);
		}

		public void Text43__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.certificacion}"
			e.Value = this.ToString(sender,this.addFrigMovAnimalDetalle.certificacion,true);
		}

		/// <summary>
		/// Per-row date through Text17's TextFormat, using the same dd-MM-yyyy pattern as the
		/// header date in Text2.
		/// </summary>
		public void Text17__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigMovAnimalDetalle.fechafaena|dd-MM-yyyy}"
			e.Value = this.Text17.TextFormat.Format(this.CheckExcelValue(sender,this.addFrigMovAnimalDetalle.fechafaena));
		}

		/// <summary>
		/// Constant headers for the addFrigDeco table follow, one per column, each matching the
		/// field read by the DataaddFrigDeco handler of the same suffix.
		/// </summary>
		public void HeaderaddFrigDeco_cabeza__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "cabeza";
		}

		public void HeaderaddFrigDeco_corazon__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "corazon";
		}

		public void HeaderaddFrigDeco_higado__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "higado";
		}

		public void HeaderaddFrigDeco_guata__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "guata";
		}

		public void HeaderaddFrigDeco_tripa__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "tripa";
		}

		public void HeaderaddFrigDeco_bazo__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "bazo";
		}

		public void HeaderaddFrigDeco_riñon__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "riñon";
		}

		public void HeaderaddFrigDeco_patas__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "patas";
		}

		public void HeaderaddFrigDeco_lengua__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "lengua";
		}

		public void HeaderaddFrigDeco_lonco__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "lonco";
		}

		public void HeaderaddFrigDeco_librillo__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "librillo";
		}

		public void HeaderaddFrigDeco_potolin__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "potolin";
		}

		public void HeaderaddFrigDeco_chunchul__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "chunchul";
		}

		public void HeaderaddFrigDeco_otro__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "otro";
		}

		/// <summary>
		/// Title over the addFrigDeco table; the trailing line break adds a blank second line.
		/// </summary>
		public void Text16__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			e.Value = "DECOMISOS\r\n";
		}

		/// <summary>
		/// Count handlers follow, one per addFrigDeco column; each prints the named field of the
		/// current addFrigDeco row through ToString with the sender.
		/// </summary>
		public void DataaddFrigDeco_cabeza__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.cabeza}"
			e.Value = this.ToString(sender,this.addFrigDeco.cabeza,true);
		}

		public void DataaddFrigDeco_corazon__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.corazon}"
			e.Value = this.ToString(sender,this.addFrigDeco.corazon,true);
		}

		public void DataaddFrigDeco_higado__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.higado}"
			e.Value = this.ToString(sender,this.addFrigDeco.higado,true);
		}

		public void DataaddFrigDeco_guata__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.guata}"
			e.Value = this.ToString(sender,this.addFrigDeco.guata,true);
		}

		public void DataaddFrigDeco_tripa__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.tripa}"
			e.Value = this.ToString(sender,this.addFrigDeco.tripa,true);
		}

		public void DataaddFrigDeco_bazo__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.bazo}"
			e.Value = this.ToString(sender,this.addFrigDeco.bazo,true);
		}

		public void DataaddFrigDeco_riñon__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.riñon}"
			e.Value = this.ToString(sender,this.addFrigDeco.riñon,true);
		}

		public void DataaddFrigDeco_patas__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.patas}"
			e.Value = this.ToString(sender,this.addFrigDeco.patas,true);
		}

		public void DataaddFrigDeco_lengua__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.lengua}"
			e.Value = this.ToString(sender,this.addFrigDeco.lengua,true);
		}

		public void DataaddFrigDeco_lonco__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.lonco}"
			e.Value = this.ToString(sender,this.addFrigDeco.lonco,true);
		}

		public void DataaddFrigDeco_librillo__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.librillo}"
			e.Value = this.ToString(sender,this.addFrigDeco.librillo,true);
		}

		public void DataaddFrigDeco_potolin__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.potolin}"
			e.Value = this.ToString(sender,this.addFrigDeco.potolin,true);
		}

		public void DataaddFrigDeco_chunchul__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.chunchul}"
			e.Value = this.ToString(sender,this.addFrigDeco.chunchul,true);
		}

		public void DataaddFrigDeco_otro__GetValue(object sender, Stimulsoft.Report.Events.StiGetValueEventArgs e)
		{
			// Se podria utilizar el siguiente formato : "{addFrigDeco.otro}"
			e.Value = this.ToString(sender,this.addFrigDeco.otro,true);
		}

		#region Events
		#region Methods.Script
		#region Page.Events
		#region Principal.Events
		/// <summary>
		/// Resets both aggregates at the start of each page column so the Text23 range covers only
		/// rows rendered in that column; clearing TextValue removes any text left from a previous
		/// pass.
		/// </summary>
		public void Principal__ColumnBeginRender(object sender, EventArgs e)
		{
			// Init must come before the detail band renders, otherwise values from an earlier
			// column would widen the range.
			this.Text23_Min1.Init();
			this.Text23.TextValue = "";
			this.Text23_Max2.Init();
			this.Text23.TextValue = "";
		}

		/// <summary>
		/// Runs after the column's detail rows have been fed to the aggregates, so the delegate set
		/// here reads the complete minimum and maximum.
		/// </summary>
		public void Principal__ColumnEndRender(object sender, EventArgs e)
		{
			// Replaces the stored #%# placeholder of Text23 with the text returned by
			// Text23_GetValue_End.
			this.Text23.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text23_GetValue_End));
		}
		#endregion Principal.Events
		#endregion Page.Events
		#region Component.Events
		#region DataaddFrigMovAnimalDetalle.Events
		/// <summary>
		/// Called for each detail row as it renders; it is the only point that feeds the Text23
		/// aggregates.
		/// </summary>
		public void DataaddFrigMovAnimalDetalle__Rendering(object sender, EventArgs e)
		{
			// Both aggregates receive the same codigointerno so the printed range always comes
			// from one set of rows.
			this.Text23_Min1.CalcItem(this.addFrigMovAnimalDetalle.codigointerno);
			this.Text23_Max2.CalcItem(this.addFrigMovAnimalDetalle.codigointerno);
		}
		#endregion DataaddFrigMovAnimalDetalle.Events
		#region ReportWordsToEnd.Events
		/// <summary>
		/// Runs once rendering is complete, when the total page count exists, and fills each stored
		/// Text26 placeholder.
		/// </summary>
		public void ReportWordsToEnd__EndRender(object sender, EventArgs e)
		{
			// Binds Text26 to Text26_GetValue_End so its stored placeholder becomes the final page
			// counter text.
			this.Text26.SetText(new Stimulsoft.Report.Components.StiGetValue(this.Text26_GetValue_End));
		}
		#endregion ReportWordsToEnd.Events
		#endregion Component.Events
		#endregion Methods.Script
		#endregion Events
	}
}
