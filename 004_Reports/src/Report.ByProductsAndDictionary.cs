/*
 * Builds the by-product section of a Stimulsoft report page and declares the report's data
 * dictionary, all from code. It creates the caption, the count cells, the by-product data band, a
 * watermark, printer settings and two styles. It then sets each object's box, look and GetValue or
 * render hook, and only after that assigns Page and Parent and fills every band's Components list
 * so both views of the tree agree. The page Principal gets seven bands in print order, the report
 * gets one page and two styles, and twelve SQL sources are declared with their columns, parameters
 * and Connecting hooks. Events are attached with += and sources with Add, so the method should run
 * once per report instance.
 */
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;

namespace Reports
{
	public partial class Report : StiReport
	{	
		/// <summary>
		/// Builds the by-product section of the page: one header band and one data band, each with
		/// a row of fourteen count columns. It also wires both bands, the other page bands and the
		/// data sources into the page and the report dictionary. The property assignments further
		/// down expect every field created here to exist, so this runs before them.
		/// </summary>
		public void InitializeByProductsAndDictionary()
		{
            // The header and data cells are created in matching pairs with the same suffix. A
            // column added to one band needs its twin in the other, or the heading and the counts
            // no longer line up.
            this.HeaderaddFrigDeco_corazon = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_higado = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_guata = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_tripa = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_bazo = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_riñon = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_patas = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_lengua = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_lonco = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_librillo = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_potolin = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_chunchul = new Stimulsoft.Report.Components.StiText();
            this.HeaderaddFrigDeco_otro = new Stimulsoft.Report.Components.StiText();
            // Text16 is the one component of the by-product heading band that is not a count
            // heading. It is a caption box that sits above the heading row. It is the fifteenth
            // and last entry in HeaderaddFrigDeco's Components list, after the fourteen headings.
            // It is attached the same way they are, but it has its own handler, Text16__GetValue,
            // a larger font, no frame and no fill.
            this.Text16 = new Stimulsoft.Report.Components.StiText();
            // This band repeats once per row of the "addFrigDeco" source, which is set as its
            // DataSourceName further down.
            this.DataaddFrigDeco = new Stimulsoft.Report.Components.StiDataBand();
            // These fourteen data cells carry the names of the count columns that the addFrigDeco
            // source declares further down, from cabeza to otro, each with a Data prefix. Each one
            // is given its own __GetValue handler below. That source also declares idcorrelativo,
            // loging, fecing, logmod and fecmod, and no cell in this band is named after those
            // five.
            this.DataaddFrigDeco_cabeza = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_corazon = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_higado = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_guata = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_tripa = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_bazo = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_riñon = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_patas = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_lengua = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_lonco = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_librillo = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_potolin = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_chunchul = new Stimulsoft.Report.Components.StiText();
            this.DataaddFrigDeco_otro = new Stimulsoft.Report.Components.StiText();
            // The watermark is created here but is attached to the page only further down, through
            // Principal.Watermark.
            this.Principal_Watermark = new Stimulsoft.Report.Components.StiWatermark();
            // This is a fresh printer-settings object, and this method sets none of its
            // properties. It reaches the report only through the PrinterSettings assignment in the
            // middle of the method. Printing therefore uses whatever values a new
            // StiPrinterSettings starts with, unless code outside this method changes the field.
            this.Report_PrinterSettings = new Stimulsoft.Report.Print.StiPrinterSettings();
            // Both style objects start empty here and get their settings further down. They become
            // part of the report only through the Styles.AddRange call near the end of the layout
            // section. Components refer to a style by its Name string, not by these fields, so
            // renaming a field has no effect on which cells use the style.
            this.StyleEstilo1 = new Stimulsoft.Report.StiStyle();
            this.StyleText11Style = new Stimulsoft.Report.StiStyle();
            // 
            // HeaderaddFrigDeco_cabeza
            // 
            this.HeaderaddFrigDeco_cabeza.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            // This header cell gets only its margins and text settings here. Its position and
            // value hook are set outside this method, unlike the other header cells.
            this.HeaderaddFrigDeco_cabeza.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            // These text options match every other heading: the third flag is true, while on the
            // data cells and Text16 it is false. The TextBrush on the line above uses the same
            // ARGB value as the text of the other headings. Keep both settings when copying this
            // cell to make a new column, so the first heading looks like the rest.
            this.HeaderaddFrigDeco_cabeza.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_corazon
            // 
            this.HeaderaddFrigDeco_corazon.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(1.4D, 0.89D, 1.4D, 0.8D);
            // The "Text11Style" name must match the Name of StyleText11Style, which is registered
            // in Styles further down. The explicit border, brush, font and colours on the next
            // lines repeat that style, so changing only the style may not change how this cell
            // looks.
            this.HeaderaddFrigDeco_corazon.ComponentStyle = "Text11Style";
            // Centred horizontal alignment is also what Text11Style specifies, so the explicit
            // value and the style agree for now. If one is edited without the other, the heading
            // may not show the change that was expected. Change the alignment in both places
            // together.
            this.HeaderaddFrigDeco_corazon.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_corazon.Name = "HeaderaddFrigDeco_corazon";
            // The caption comes from the handler rather than a fixed Text, so any wording change
            // goes in HeaderaddFrigDeco_corazon__GetValue.
            this.HeaderaddFrigDeco_corazon.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_corazon__GetValue);
            // Headings are centred vertically in a box 0.8 high, twice the 0.4 height of a data
            // cell. Whatever the height of the heading text, it sits in the middle of the heading
            // row rather than against its top edge.
            this.HeaderaddFrigDeco_corazon.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            // The heading border is drawn on all four sides, in the same ARGB colour the TextBrush
            // uses for the lettering, so each heading is a boxed cell whose outline and text share
            // one colour. Every StiBorder in this method uses width 1 and a solid pen. Only the
            // sides and the colour change between headings, data cells, Text16, the data band and
            // Estilo1.
            this.HeaderaddFrigDeco_corazon.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            // The shaded fill is a second fixed colour, shared by each heading from corazon to
            // otro and by Text11Style. The data cells, Text16 and the data band all use a
            // transparent brush, so in the by-product section only the heading row is shaded.
            this.HeaderaddFrigDeco_corazon.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            // Headings use bold Arial 9. The counts below use Arial 9 without bold, so a heading
            // and its counts differ in weight only, not in face or size.
            this.HeaderaddFrigDeco_corazon.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            // Guid, Indicator and Interaction are set to null on every data cell and on each
            // heading from corazon to otro. A new column copied from one of these blocks should
            // keep all three null assignments so that it matches its neighbours.
            this.HeaderaddFrigDeco_corazon.Guid = null;
            this.HeaderaddFrigDeco_corazon.Indicator = null;
            this.HeaderaddFrigDeco_corazon.Interaction = null;
            // Zero inner margins let the centred heading use the full 1.4 width of its box. A
            // margin of 0.1 on each side, for example, would leave only 1.2 for the text, and a
            // long heading would then be cut sooner.
            this.HeaderaddFrigDeco_corazon.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_corazon.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_corazon.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_higado
            // 
            this.HeaderaddFrigDeco_higado.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(2.8D, 0.89D, 1.4D, 0.8D);
            // The header columns are 1.4 wide and step along by 1.4, from x = 0 for cabeza to 15.4
            // for potolin. Chunchul then starts at 16.8 with width 1.6, and otro starts at 18.4
            // with width 1.8, so the row ends at 20.2.
            this.HeaderaddFrigDeco_higado.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_higado.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            // The Name string matches the field name, and the handler attached on the next line is
            // that name plus a __GetValue suffix. Each cell in this method follows the same
            // pattern, so renaming a cell means changing the field, the Name, the handler and
            // every list that mentions it.
            this.HeaderaddFrigDeco_higado.Name = "HeaderaddFrigDeco_higado";
            this.HeaderaddFrigDeco_higado.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_higado__GetValue);
            this.HeaderaddFrigDeco_higado.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_higado.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_higado.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_higado.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_higado.Guid = null;
            this.HeaderaddFrigDeco_higado.Indicator = null;
            this.HeaderaddFrigDeco_higado.Interaction = null;
            this.HeaderaddFrigDeco_higado.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_higado.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_higado.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_guata
            // 
            this.HeaderaddFrigDeco_guata.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(4.2D, 0.89D, 1.4D, 0.8D);
            // Each heading from corazon to otro names Text11Style by string. A misspelt name still
            // compiles, because the link is resolved only by looking the name up among the
            // report's registered styles.
            this.HeaderaddFrigDeco_guata.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_guata.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_guata.Name = "HeaderaddFrigDeco_guata";
            this.HeaderaddFrigDeco_guata.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_guata__GetValue);
            this.HeaderaddFrigDeco_guata.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_guata.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_guata.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_guata.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_guata.Guid = null;
            this.HeaderaddFrigDeco_guata.Indicator = null;
            this.HeaderaddFrigDeco_guata.Interaction = null;
            this.HeaderaddFrigDeco_guata.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_guata.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_guata.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_tripa
            // 
            this.HeaderaddFrigDeco_tripa.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(5.6D, 0.89D, 1.4D, 0.8D);
            // Tripa's box runs from 5.6 to 5.6 + 1.4 = 7.0, exactly where bazo begins.
            // Neighbouring headings share an edge, so their all-sides borders fall on the same
            // line and no gap shows between cells.
            this.HeaderaddFrigDeco_tripa.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_tripa.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_tripa.Name = "HeaderaddFrigDeco_tripa";
            this.HeaderaddFrigDeco_tripa.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_tripa__GetValue);
            this.HeaderaddFrigDeco_tripa.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_tripa.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_tripa.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_tripa.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_tripa.Guid = null;
            this.HeaderaddFrigDeco_tripa.Indicator = null;
            this.HeaderaddFrigDeco_tripa.Interaction = null;
            this.HeaderaddFrigDeco_tripa.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_tripa.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_tripa.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_bazo
            // 
            this.HeaderaddFrigDeco_bazo.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(7D, 0.89D, 1.4D, 0.8D);
            // The rectangle above puts bazo at x = 7. That follows from corazon at 1 × 1.4 and
            // higado at 2 × 1.4: bazo is 5 × 1.4 = 7. Each heading up to potolin keeps this step,
            // so a column's x is its position times 1.4.
            this.HeaderaddFrigDeco_bazo.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_bazo.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_bazo.Name = "HeaderaddFrigDeco_bazo";
            this.HeaderaddFrigDeco_bazo.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_bazo__GetValue);
            this.HeaderaddFrigDeco_bazo.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_bazo.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_bazo.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_bazo.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_bazo.Guid = null;
            this.HeaderaddFrigDeco_bazo.Indicator = null;
            this.HeaderaddFrigDeco_bazo.Interaction = null;
            this.HeaderaddFrigDeco_bazo.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_bazo.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_bazo.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_riñon
            // 
            this.HeaderaddFrigDeco_riñon.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(8.4D, 0.89D, 1.4D, 0.8D);
            this.HeaderaddFrigDeco_riñon.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_riñon.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            // The ñ appears in the field, in this Name string, in the
            // HeaderaddFrigDeco_riñon__GetValue handler and in the "riñon" column that addFrigDeco
            // declares. Renaming any of them has to keep exactly the same character.
            this.HeaderaddFrigDeco_riñon.Name = "HeaderaddFrigDeco_riñon";
            this.HeaderaddFrigDeco_riñon.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_riñon__GetValue);
            this.HeaderaddFrigDeco_riñon.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_riñon.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_riñon.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_riñon.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_riñon.Guid = null;
            this.HeaderaddFrigDeco_riñon.Indicator = null;
            this.HeaderaddFrigDeco_riñon.Interaction = null;
            this.HeaderaddFrigDeco_riñon.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_riñon.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_riñon.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_patas
            // 
            this.HeaderaddFrigDeco_patas.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(9.8D, 0.89D, 1.4D, 0.8D);
            // Each heading sits at y = 0.89 with height 0.8, so the heading row spans 0.89 to 1.69
            // inside its band. Text16 above spans 0.29 to 0.69, which leaves a 0.2 gap between the
            // caption and the headings.
            this.HeaderaddFrigDeco_patas.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_patas.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_patas.Name = "HeaderaddFrigDeco_patas";
            this.HeaderaddFrigDeco_patas.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_patas__GetValue);
            this.HeaderaddFrigDeco_patas.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_patas.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_patas.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_patas.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_patas.Guid = null;
            this.HeaderaddFrigDeco_patas.Indicator = null;
            this.HeaderaddFrigDeco_patas.Interaction = null;
            this.HeaderaddFrigDeco_patas.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_patas.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_patas.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_lengua
            // 
            this.HeaderaddFrigDeco_lengua.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(11.2D, 0.89D, 1.4D, 0.8D);
            // Lengua sits at 11.2 = 8 × 1.4 and ends at 12.6. Together with riñon at 8.4 and patas
            // at 9.8, it lies under Text16, whose box runs from 8.4 to 8.4 + 4.2 = 12.6, so the
            // caption covers exactly these three columns.
            this.HeaderaddFrigDeco_lengua.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_lengua.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_lengua.Name = "HeaderaddFrigDeco_lengua";
            this.HeaderaddFrigDeco_lengua.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_lengua__GetValue);
            this.HeaderaddFrigDeco_lengua.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_lengua.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_lengua.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_lengua.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_lengua.Guid = null;
            this.HeaderaddFrigDeco_lengua.Indicator = null;
            this.HeaderaddFrigDeco_lengua.Interaction = null;
            this.HeaderaddFrigDeco_lengua.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_lengua.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_lengua.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_lonco
            // 
            this.HeaderaddFrigDeco_lonco.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(12.6D, 0.89D, 1.4D, 0.8D);
            // Lonco begins at 12.6, the point where Text16 ends. If Text16 is widened past 4.2, it
            // reaches over lonco, and the caption no longer lines up with whole columns.
            this.HeaderaddFrigDeco_lonco.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_lonco.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_lonco.Name = "HeaderaddFrigDeco_lonco";
            this.HeaderaddFrigDeco_lonco.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_lonco__GetValue);
            this.HeaderaddFrigDeco_lonco.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_lonco.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_lonco.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_lonco.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_lonco.Guid = null;
            this.HeaderaddFrigDeco_lonco.Indicator = null;
            this.HeaderaddFrigDeco_lonco.Interaction = null;
            this.HeaderaddFrigDeco_lonco.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_lonco.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_lonco.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_librillo
            // 
            this.HeaderaddFrigDeco_librillo.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14D, 0.89D, 1.4D, 0.8D);
            // Librillo at 14 = 10 × 1.4 is the eleventh heading. Changing the width of any heading
            // shifts every later column. Each shifted heading then needs its data twin moved by
            // the same amount, or the counts drift away from their headings.
            this.HeaderaddFrigDeco_librillo.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_librillo.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_librillo.Name = "HeaderaddFrigDeco_librillo";
            this.HeaderaddFrigDeco_librillo.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_librillo__GetValue);
            this.HeaderaddFrigDeco_librillo.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_librillo.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_librillo.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_librillo.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_librillo.Guid = null;
            this.HeaderaddFrigDeco_librillo.Indicator = null;
            this.HeaderaddFrigDeco_librillo.Interaction = null;
            this.HeaderaddFrigDeco_librillo.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_librillo.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_librillo.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_potolin
            // 
            this.HeaderaddFrigDeco_potolin.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(15.4D, 0.89D, 1.4D, 0.8D);
            // Potolin is the last heading of width 1.4. It ends at 15.4 + 1.4 = 16.8, which is
            // exactly where chunchul starts, and from there the even spacing stops.
            this.HeaderaddFrigDeco_potolin.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_potolin.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_potolin.Name = "HeaderaddFrigDeco_potolin";
            this.HeaderaddFrigDeco_potolin.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_potolin__GetValue);
            this.HeaderaddFrigDeco_potolin.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_potolin.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_potolin.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_potolin.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_potolin.Guid = null;
            this.HeaderaddFrigDeco_potolin.Indicator = null;
            this.HeaderaddFrigDeco_potolin.Interaction = null;
            this.HeaderaddFrigDeco_potolin.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_potolin.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_potolin.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_chunchul
            // 
            this.HeaderaddFrigDeco_chunchul.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(16.8D, 0.89D, 1.6D, 0.8D);
            // Chunchul is 0.2 wider than the headings before it and ends at 16.8 + 1.6 = 18.4.
            // Otro therefore starts at 18.4, not at the 18.2 that one more step of 1.4 would give.
            this.HeaderaddFrigDeco_chunchul.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_chunchul.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_chunchul.Name = "HeaderaddFrigDeco_chunchul";
            this.HeaderaddFrigDeco_chunchul.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_chunchul__GetValue);
            this.HeaderaddFrigDeco_chunchul.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_chunchul.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_chunchul.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_chunchul.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_chunchul.Guid = null;
            this.HeaderaddFrigDeco_chunchul.Indicator = null;
            this.HeaderaddFrigDeco_chunchul.Interaction = null;
            this.HeaderaddFrigDeco_chunchul.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.HeaderaddFrigDeco_chunchul.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_chunchul.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco_otro
            // 
            this.HeaderaddFrigDeco_otro.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.4D, 0.89D, 1.8D, 0.8D);
            // Otro is the widest heading at 1.8 and closes the row at 18.4 + 1.8 = 20.2. The data
            // band declared further down is 20.6 wide, so the last 0.4 at the right of each
            // by-product row holds no cell.
            this.HeaderaddFrigDeco_otro.ComponentStyle = "Text11Style";
            this.HeaderaddFrigDeco_otro.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.HeaderaddFrigDeco_otro.Name = "HeaderaddFrigDeco_otro";
            this.HeaderaddFrigDeco_otro.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.HeaderaddFrigDeco_otro__GetValue);
            this.HeaderaddFrigDeco_otro.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.HeaderaddFrigDeco_otro.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.HeaderaddFrigDeco_otro.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.HeaderaddFrigDeco_otro.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.HeaderaddFrigDeco_otro.Guid = null;
            this.HeaderaddFrigDeco_otro.Indicator = null;
            this.HeaderaddFrigDeco_otro.Interaction = null;
            this.HeaderaddFrigDeco_otro.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            // The heading text uses the same ARGB value as this cell's border. That colour is
            // repeated in each heading block and again in Text11Style, so changing it means
            // editing every copy.
            this.HeaderaddFrigDeco_otro.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            this.HeaderaddFrigDeco_otro.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // Text16
            // 
            this.Text16.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(8.4D, 0.29D, 4.2D, 0.4D);
            // This is the only component in the method with a fixed Guid; all the others have Guid
            // set to null.
            this.Text16.Guid = "5b49a237abf1436faf06d89b5fab8629";
            // The caption is centred inside its own 4.2-wide box, not across the whole row. The
            // box's middle is at 8.4 + 2.1 = 10.5, while the heading row from 0 to 20.2 has its
            // middle at 10.1, so the caption sits 0.4 to the right of the row's centre.
            this.Text16.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            this.Text16.Name = "Text16";
            this.Text16.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.Text16__GetValue);
            // As a system-variables text, its content comes from Text16__GetValue and can include
            // report variables, not only fixed text.
            this.Text16.Type = Stimulsoft.Report.Components.StiSystemTextType.SystemVariables;
            // Text16 has StiBorderSides.None, so no outline is drawn around the caption even
            // though a colour and a width are passed. In this method only the headings have framed
            // boxes.
            this.Text16.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.Text16.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            // At 10 point bold, the caption is one point larger than the 9-point headings. Its box
            // is only 0.4 high, against 0.8 for the headings, so a caption that needs two lines
            // has less room than a heading does.
            this.Text16.Font = new System.Drawing.Font("Arial", 10F, System.Drawing.FontStyle.Bold);
            this.Text16.Indicator = null;
            this.Text16.Interaction = null;
            this.Text16.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.Text16.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            // The third TextOptions flag is false here and on the data cells, but true on the
            // header cells. This is the only difference in text options between the caption and
            // headings.
            this.Text16.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // HeaderaddFrigDeco
            // 
            this.HeaderaddFrigDeco.Guid = null;
            this.HeaderaddFrigDeco.Interaction = null;
            // 
            // DataaddFrigDeco
            // 
            this.DataaddFrigDeco.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 11.2D, 20.6D, 0.6D);
            // The band looks up its rows by this string, which must equal the Name that the
            // addFrigDeco source carries in the dictionary. The C# field name of the source plays
            // no part in the match, so a rename on either side has to keep the two strings the
            // same.
            this.DataaddFrigDeco.DataSourceName = "addFrigDeco";
            this.DataaddFrigDeco.Name = "DataaddFrigDeco";
            // An empty sort array keeps rows in the order the data source returns them.
            this.DataaddFrigDeco.Sort = new string[0];
            // The band has no border and a transparent fill. The only visible content of a
            // by-product row is therefore the right-aligned text of its fourteen cells, with
            // nothing drawn between the columns.
            this.DataaddFrigDeco.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            // No business object is attached to the band. Its rows come only from the SQL source
            // named in DataSourceName.
            this.DataaddFrigDeco.BusinessObjectGuid = null;
            this.DataaddFrigDeco.Guid = null;
            this.DataaddFrigDeco.Interaction = null;
            // With no master component, this band is not linked row-by-row to the animal detail
            // band. It lists every row of addFrigDeco on its own.
            this.DataaddFrigDeco.MasterComponent = null;
            // 
            // DataaddFrigDeco_cabeza
            // 
            this.DataaddFrigDeco_cabeza.CanGrow = true;
            // Each data cell uses the same x and width as the header cell with the same suffix.
            // For example, corazon is at 1.4 with width 1.4 in both bands.
            this.DataaddFrigDeco_cabeza.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(0D, 0.09D, 1.4D, 0.4D);
            // Counts are right-aligned so the digits line up within each column, while the
            // headings above are centred.
            this.DataaddFrigDeco_cabeza.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            // Each data cell's name mirrors its heading's name, with Data in place of Header. That
            // shared suffix is how the two members of a pair are found when a column is edited,
            // moved or removed in both bands.
            this.DataaddFrigDeco_cabeza.Name = "DataaddFrigDeco_cabeza";
            // DataaddFrigDeco_cabeza__GetValue produces the text shown for each row of
            // addFrigDeco. This method gives the cell no Text of its own, so the handler is the
            // only source of its content.
            this.DataaddFrigDeco_cabeza.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_cabeza__GetValue);
            // Vertical centring keeps one line of digits in the middle of the 0.4-high box. When
            // CanGrow makes the cell taller, the text stays centred in the larger box.
            this.DataaddFrigDeco_cabeza.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_cabeza.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_cabeza.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_cabeza.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_cabeza.Guid = null;
            this.DataaddFrigDeco_cabeza.Indicator = null;
            this.DataaddFrigDeco_cabeza.Interaction = null;
            // With zero margins and right alignment, cabeza's last digit ends exactly at x = 1.4,
            // the edge where corazon's cell begins. Data cells have no borders, so large numbers
            // in neighbouring columns can appear run together.
            this.DataaddFrigDeco_cabeza.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_cabeza.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            // The third TextOptions flag is false on each data cell, as on Text16, and true on the
            // headings. A new data cell should copy the value used here, not the one used in a
            // heading block.
            this.DataaddFrigDeco_cabeza.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_corazon
            // 
            this.DataaddFrigDeco_corazon.CanGrow = true;
            // Corazon sits at x = 1.4, y = 0.09, with width 1.4 and height 0.4, matching its
            // heading in x and width. Inside the 0.6-high band, the cell's bottom is at 0.09 + 0.4
            // = 0.49, which leaves 0.11 below the text and 0.09 above it.
            this.DataaddFrigDeco_corazon.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(1.4D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_corazon.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_corazon.Name = "DataaddFrigDeco_corazon";
            this.DataaddFrigDeco_corazon.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_corazon__GetValue);
            this.DataaddFrigDeco_corazon.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_corazon.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_corazon.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_corazon.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_corazon.Guid = null;
            this.DataaddFrigDeco_corazon.Indicator = null;
            this.DataaddFrigDeco_corazon.Interaction = null;
            this.DataaddFrigDeco_corazon.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_corazon.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_corazon.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_higado
            // 
            this.DataaddFrigDeco_higado.CanGrow = true;
            // Higado at 2.8 = 2 × 1.4 repeats its heading's x and width exactly. Only x and width
            // have to agree between the two bands; the heights differ, 0.4 here against 0.8 for
            // the headings.
            this.DataaddFrigDeco_higado.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(2.8D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_higado.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_higado.Name = "DataaddFrigDeco_higado";
            this.DataaddFrigDeco_higado.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_higado__GetValue);
            this.DataaddFrigDeco_higado.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_higado.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_higado.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_higado.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_higado.Guid = null;
            this.DataaddFrigDeco_higado.Indicator = null;
            this.DataaddFrigDeco_higado.Interaction = null;
            this.DataaddFrigDeco_higado.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_higado.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_higado.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_guata
            // 
            this.DataaddFrigDeco_guata.CanGrow = true;
            // Guata at 4.2 spans 4.2 to 5.6, as in the heading row. The right edge of each data
            // cell is always the left edge of the next, from cabeza at 0 to otro ending at 20.2,
            // so there is no gap between count columns.
            this.DataaddFrigDeco_guata.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(4.2D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_guata.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_guata.Name = "DataaddFrigDeco_guata";
            this.DataaddFrigDeco_guata.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_guata__GetValue);
            this.DataaddFrigDeco_guata.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_guata.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_guata.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_guata.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_guata.Guid = null;
            this.DataaddFrigDeco_guata.Indicator = null;
            this.DataaddFrigDeco_guata.Interaction = null;
            this.DataaddFrigDeco_guata.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_guata.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_guata.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_tripa
            // 
            this.DataaddFrigDeco_tripa.CanGrow = true;
            // CanGrow, set just above as on every data cell, lets the cell become taller than its
            // set 0.4 when its content needs more room, instead of keeping the fixed height.
            this.DataaddFrigDeco_tripa.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(5.6D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_tripa.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_tripa.Name = "DataaddFrigDeco_tripa";
            this.DataaddFrigDeco_tripa.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_tripa__GetValue);
            this.DataaddFrigDeco_tripa.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_tripa.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_tripa.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_tripa.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_tripa.Guid = null;
            this.DataaddFrigDeco_tripa.Indicator = null;
            this.DataaddFrigDeco_tripa.Interaction = null;
            this.DataaddFrigDeco_tripa.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_tripa.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_tripa.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_bazo
            // 
            this.DataaddFrigDeco_bazo.CanGrow = true;
            // Bazo spans 7 to 8.4, the same as its heading. Moving one data cell without its
            // heading, or the other way round, shifts only that column, and its counts then appear
            // under the wrong heading.
            this.DataaddFrigDeco_bazo.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(7D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_bazo.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_bazo.Name = "DataaddFrigDeco_bazo";
            this.DataaddFrigDeco_bazo.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_bazo__GetValue);
            this.DataaddFrigDeco_bazo.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_bazo.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_bazo.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_bazo.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_bazo.Guid = null;
            this.DataaddFrigDeco_bazo.Indicator = null;
            this.DataaddFrigDeco_bazo.Interaction = null;
            this.DataaddFrigDeco_bazo.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_bazo.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_bazo.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_riñon
            // 
            this.DataaddFrigDeco_riñon.CanGrow = true;
            // Riñon at 8.4 is the first of the three data columns lying under the Text16 caption
            // box, which spans 8.4 to 12.6 in the heading band. The ñ must match the heading's
            // spelling.
            this.DataaddFrigDeco_riñon.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(8.4D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_riñon.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_riñon.Name = "DataaddFrigDeco_riñon";
            this.DataaddFrigDeco_riñon.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_riñon__GetValue);
            this.DataaddFrigDeco_riñon.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_riñon.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_riñon.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_riñon.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_riñon.Guid = null;
            this.DataaddFrigDeco_riñon.Indicator = null;
            this.DataaddFrigDeco_riñon.Interaction = null;
            this.DataaddFrigDeco_riñon.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_riñon.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_riñon.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_patas
            // 
            this.DataaddFrigDeco_patas.CanGrow = true;
            // Patas at 9.8 = 7 × 1.4 is the eighth column, and its edges line up with the heading
            // of the same suffix.
            this.DataaddFrigDeco_patas.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(9.8D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_patas.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_patas.Name = "DataaddFrigDeco_patas";
            this.DataaddFrigDeco_patas.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_patas__GetValue);
            this.DataaddFrigDeco_patas.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_patas.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_patas.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_patas.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_patas.Guid = null;
            this.DataaddFrigDeco_patas.Indicator = null;
            this.DataaddFrigDeco_patas.Interaction = null;
            this.DataaddFrigDeco_patas.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_patas.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_patas.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_lengua
            // 
            this.DataaddFrigDeco_lengua.CanGrow = true;
            // Lengua spans 11.2 to 12.6, the last column under the caption's range. Lonco starts
            // right after it, at 12.6.
            this.DataaddFrigDeco_lengua.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(11.2D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_lengua.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_lengua.Name = "DataaddFrigDeco_lengua";
            this.DataaddFrigDeco_lengua.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_lengua__GetValue);
            this.DataaddFrigDeco_lengua.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_lengua.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_lengua.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_lengua.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_lengua.Guid = null;
            this.DataaddFrigDeco_lengua.Indicator = null;
            this.DataaddFrigDeco_lengua.Interaction = null;
            this.DataaddFrigDeco_lengua.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_lengua.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_lengua.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_lonco
            // 
            this.DataaddFrigDeco_lonco.CanGrow = true;
            this.DataaddFrigDeco_lonco.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(12.6D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_lonco.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_lonco.Name = "DataaddFrigDeco_lonco";
            this.DataaddFrigDeco_lonco.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_lonco__GetValue);
            this.DataaddFrigDeco_lonco.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_lonco.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_lonco.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_lonco.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_lonco.Guid = null;
            this.DataaddFrigDeco_lonco.Indicator = null;
            this.DataaddFrigDeco_lonco.Interaction = null;
            this.DataaddFrigDeco_lonco.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_lonco.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_lonco.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_librillo
            // 
            this.DataaddFrigDeco_librillo.CanGrow = true;
            // Librillo at 14 ends at 15.4, where potolin begins. The cell keeps the 1.4 width that
            // applies to each column before chunchul.
            this.DataaddFrigDeco_librillo.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(14D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_librillo.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_librillo.Name = "DataaddFrigDeco_librillo";
            this.DataaddFrigDeco_librillo.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_librillo__GetValue);
            this.DataaddFrigDeco_librillo.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_librillo.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_librillo.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_librillo.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_librillo.Guid = null;
            this.DataaddFrigDeco_librillo.Indicator = null;
            this.DataaddFrigDeco_librillo.Interaction = null;
            this.DataaddFrigDeco_librillo.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_librillo.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_librillo.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_potolin
            // 
            this.DataaddFrigDeco_potolin.CanGrow = true;
            // Potolin at 15.4 ends at 16.8. It is the last data cell 1.4 wide, matching the end of
            // the even spacing in the heading row.
            this.DataaddFrigDeco_potolin.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(15.4D, 0.09D, 1.4D, 0.4D);
            this.DataaddFrigDeco_potolin.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_potolin.Name = "DataaddFrigDeco_potolin";
            this.DataaddFrigDeco_potolin.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_potolin__GetValue);
            this.DataaddFrigDeco_potolin.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_potolin.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_potolin.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_potolin.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_potolin.Guid = null;
            this.DataaddFrigDeco_potolin.Indicator = null;
            this.DataaddFrigDeco_potolin.Interaction = null;
            this.DataaddFrigDeco_potolin.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_potolin.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_potolin.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_chunchul
            // 
            this.DataaddFrigDeco_chunchul.CanGrow = true;
            // This width of 1.6 must stay equal to HeaderaddFrigDeco_chunchul, or the counts drift
            // away from their heading.
            this.DataaddFrigDeco_chunchul.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(16.8D, 0.09D, 1.6D, 0.4D);
            this.DataaddFrigDeco_chunchul.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_chunchul.Name = "DataaddFrigDeco_chunchul";
            this.DataaddFrigDeco_chunchul.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_chunchul__GetValue);
            this.DataaddFrigDeco_chunchul.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_chunchul.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_chunchul.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_chunchul.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_chunchul.Guid = null;
            this.DataaddFrigDeco_chunchul.Indicator = null;
            this.DataaddFrigDeco_chunchul.Interaction = null;
            this.DataaddFrigDeco_chunchul.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_chunchul.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_chunchul.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // DataaddFrigDeco_otro
            // 
            this.DataaddFrigDeco_otro.CanGrow = true;
            // This width of 1.8 must stay equal to HeaderaddFrigDeco_otro, for the same reason.
            this.DataaddFrigDeco_otro.ClientRectangle = new Stimulsoft.Base.Drawing.RectangleD(18.4D, 0.09D, 1.8D, 0.4D);
            // As the last cell, otro ends at 18.4 + 1.8 = 20.2. Right-aligned counts in this
            // column finish there, 0.4 inside the band's right edge at 20.6.
            this.DataaddFrigDeco_otro.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Right;
            this.DataaddFrigDeco_otro.Name = "DataaddFrigDeco_otro";
            this.DataaddFrigDeco_otro.GetValue += new Stimulsoft.Report.Events.StiGetValueEventHandler(this.DataaddFrigDeco_otro__GetValue);
            this.DataaddFrigDeco_otro.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.DataaddFrigDeco_otro.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.DataaddFrigDeco_otro.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.DataaddFrigDeco_otro.Font = new System.Drawing.Font("Arial", 9F);
            this.DataaddFrigDeco_otro.Guid = null;
            this.DataaddFrigDeco_otro.Indicator = null;
            this.DataaddFrigDeco_otro.Interaction = null;
            this.DataaddFrigDeco_otro.Margins = new Stimulsoft.Report.Components.StiMargins(0D, 0D, 0D, 0D);
            this.DataaddFrigDeco_otro.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            this.DataaddFrigDeco_otro.TextOptions = new Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0F, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None);
            // 
            // Principal
            // 
            this.Principal.ExcelSheetValue = null;
            // The page itself has no Interaction set, like the components inside it, and
            // ExcelSheetValue on the line above is also left null.
            this.Principal.Interaction = null;
            // The page has a 0.5 margin on all four sides, so the bands lay out inside the
            // remaining width.
            this.Principal.Margins = new Stimulsoft.Report.Components.StiMargins(0.5D, 0.5D, 0.5D, 0.5D);
            this.Principal.Watermark = this.Principal_Watermark;
            // These column render hooks run for each page column. Principal__ColumnBeginRender and
            // Principal__ColumnEndRender hold that logic.
            this.Principal.ColumnBeginRender += new System.EventHandler(this.Principal__ColumnBeginRender);
            this.Principal.ColumnEndRender += new System.EventHandler(this.Principal__ColumnEndRender);
            // 
            // Principal_Watermark
            // 
            this.Principal_Watermark.Font = new System.Drawing.Font("Arial", 100F);
            // The watermark has no image. The only settings made on it in this method are its
            // 100-point Arial font and the mostly transparent text brush below, and no watermark
            // text is set here.
            this.Principal_Watermark.Image = null;
            // The first ARGB byte is 50 out of 255, so the watermark text is drawn mostly
            // transparent, at about 20% opacity.
            this.Principal_Watermark.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(50)), ((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(0))));
            // 
            // DataaddFrigMovAnimalDetalle
            // 
            this.DataaddFrigMovAnimalDetalle.Rendering += new System.EventHandler(this.DataaddFrigMovAnimalDetalle__Rendering);
            // 
            // Report_PrinterSettings
            // 
            this.PrinterSettings = this.Report_PrinterSettings;
            // 
            // StyleEstilo1
            // 
            this.StyleEstilo1.Description = "";
            // Components refer to this style by the name "Estilo1", not by the field name.
            this.StyleEstilo1.Name = "Estilo1";
            // Estilo1 uses no border, a transparent fill, black text and Arial 8. No component
            // configured in this method names Estilo1 in ComponentStyle, so editing this style
            // leaves the by-product cells unchanged.
            this.StyleEstilo1.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Drawing.Color.Black, 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleEstilo1.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent);
            this.StyleEstilo1.Font = new System.Drawing.Font("Arial", 8F);
            this.StyleEstilo1.Image = null;
            this.StyleEstilo1.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black);
            // 
            // StyleText11Style
            // 
            this.StyleText11Style.Description = "Style based on formating of \'Text11\' component";
            this.StyleText11Style.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center;
            // "Text11Style" is the name the header cells use in ComponentStyle. Renaming it here
            // breaks that link unless every ComponentStyle string changes too.
            this.StyleText11Style.Name = "Text11Style";
            // The style's vertical and horizontal centring matches the explicit alignments on the
            // headings. Keep the two in agreement when changing either one.
            this.StyleText11Style.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center;
            this.StyleText11Style.Border = new Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.All, System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))), 1D, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Black), false);
            this.StyleText11Style.Brush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(242)), ((System.Byte)(234)), ((System.Byte)(221))));
            this.StyleText11Style.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.StyleText11Style.Image = null;
            // The style's text brush uses the same ARGB value as its border on the line above,
            // mirroring the headings, where lettering and frame share one colour.
            this.StyleText11Style.TextBrush = new Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(193)), ((System.Byte)(152)), ((System.Byte)(89))));
            // 
            // Principal
            // 
            this.Principal.Report = this;
            // The page header band is a direct child of the page, and its texts take the band as
            // Parent. Each Page/Parent pair set here must agree with the Components.AddRange lists
            // further down: a text listed in a band's Components should have that band as its
            // Parent.
            this.PageHeaderBand1.Page = this.Principal;
            this.PageHeaderBand1.Parent = this.Principal;
            this.Text5.Page = this.Principal;
            this.Text5.Parent = this.PageHeaderBand1;
            this.Text1.Page = this.Principal;
            this.Text1.Parent = this.PageHeaderBand1;
            this.Text2.Page = this.Principal;
            this.Text2.Parent = this.PageHeaderBand1;
            this.Text3.Page = this.Principal;
            this.Text3.Parent = this.PageHeaderBand1;
            this.Text12.Page = this.Principal;
            this.Text12.Parent = this.PageHeaderBand1;
            this.Text13.Page = this.Principal;
            this.Text13.Parent = this.PageHeaderBand1;
            this.Text21.Page = this.Principal;
            this.Text21.Parent = this.PageHeaderBand1;
            this.Text23.Page = this.Principal;
            this.Text23.Parent = this.PageHeaderBand1;
            this.Text30.Page = this.Principal;
            this.Text30.Parent = this.PageHeaderBand1;
            this.Text31.Page = this.Principal;
            this.Text31.Parent = this.PageHeaderBand1;
            this.Text37.Page = this.Principal;
            this.Text37.Parent = this.PageHeaderBand1;
            this.Text38.Page = this.Principal;
            this.Text38.Parent = this.PageHeaderBand1;
            this.Text39.Page = this.Principal;
            this.Text39.Parent = this.PageHeaderBand1;
            this.Text40.Page = this.Principal;
            this.Text40.Parent = this.PageHeaderBand1;
            this.Text32.Page = this.Principal;
            this.Text32.Parent = this.PageHeaderBand1;
            this.Text33.Page = this.Principal;
            this.Text33.Parent = this.PageHeaderBand1;
            this.Text34.Page = this.Principal;
            this.Text34.Parent = this.PageHeaderBand1;
            this.Text35.Page = this.Principal;
            this.Text35.Parent = this.PageHeaderBand1;
            this.Text45.Page = this.Principal;
            this.Text45.Parent = this.PageHeaderBand1;
            this.Text22.Page = this.Principal;
            this.Text22.Parent = this.PageHeaderBand1;
            this.Text48.Page = this.Principal;
            this.Text48.Parent = this.PageHeaderBand1;
            this.Text46.Page = this.Principal;
            this.Text46.Parent = this.PageHeaderBand1;
            this.Text47.Page = this.Principal;
            this.Text47.Parent = this.PageHeaderBand1;
            // The page footer band is another direct child of the page. It holds two texts, Text36
            // and Text26, and both appear in its Components list below in the same order.
            this.PageFooterBand1.Page = this.Principal;
            this.PageFooterBand1.Parent = this.Principal;
            this.Text36.Page = this.Principal;
            this.Text36.Parent = this.PageFooterBand1;
            this.Text26.Page = this.Principal;
            this.Text26.Parent = this.PageFooterBand1;
            // GroupHeaderBand1 gets a page and a parent here, but this method builds no Components
            // list for it. It is placed on the page without any children being attached in this
            // method.
            this.GroupHeaderBand1.Page = this.Principal;
            this.GroupHeaderBand1.Parent = this.Principal;
            // HeaderBand1 is the column-heading band for the animal rows. Its eleven texts are
            // parented here and listed again, in the same order, in its Components list below.
            this.HeaderBand1.Page = this.Principal;
            this.HeaderBand1.Parent = this.Principal;
            this.Text11.Page = this.Principal;
            this.Text11.Parent = this.HeaderBand1;
            this.Text4.Page = this.Principal;
            this.Text4.Parent = this.HeaderBand1;
            this.Text7.Page = this.Principal;
            this.Text7.Parent = this.HeaderBand1;
            this.Text28.Page = this.Principal;
            this.Text28.Parent = this.HeaderBand1;
            this.Text14.Page = this.Principal;
            this.Text14.Parent = this.HeaderBand1;
            this.Text19.Page = this.Principal;
            this.Text19.Parent = this.HeaderBand1;
            this.Text24.Page = this.Principal;
            this.Text24.Parent = this.HeaderBand1;
            this.Text25.Page = this.Principal;
            this.Text25.Parent = this.HeaderBand1;
            this.Text29.Page = this.Principal;
            this.Text29.Parent = this.HeaderBand1;
            this.Text41.Page = this.Principal;
            this.Text41.Parent = this.HeaderBand1;
            this.Text44.Page = this.Principal;
            this.Text44.Parent = this.HeaderBand1;
            // The animal detail band, whose Rendering hook is attached earlier in the method, is a
            // direct child of the page. Its eleven texts take it as their Parent.
            this.DataaddFrigMovAnimalDetalle.Page = this.Principal;
            this.DataaddFrigMovAnimalDetalle.Parent = this.Principal;
            this.Text6.Page = this.Principal;
            this.Text6.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text9.Page = this.Principal;
            this.Text9.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text10.Page = this.Principal;
            this.Text10.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text8.Page = this.Principal;
            this.Text8.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text15.Page = this.Principal;
            this.Text15.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text20.Page = this.Principal;
            this.Text20.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text18.Page = this.Principal;
            this.Text18.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text27.Page = this.Principal;
            this.Text27.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text42.Page = this.Principal;
            this.Text42.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text43.Page = this.Principal;
            this.Text43.Parent = this.DataaddFrigMovAnimalDetalle;
            this.Text17.Page = this.Principal;
            this.Text17.Parent = this.DataaddFrigMovAnimalDetalle;
            // Both by-product bands are children of the page itself, not nested inside the animal
            // detail band.
            this.HeaderaddFrigDeco.Page = this.Principal;
            this.HeaderaddFrigDeco.Parent = this.Principal;
            // The by-product headings are parented in the same order in which they appear in
            // HeaderaddFrigDeco's Components list: cabeza first, then left to right across the
            // row, with Text16 last.
            this.HeaderaddFrigDeco_cabeza.Page = this.Principal;
            this.HeaderaddFrigDeco_cabeza.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_corazon.Page = this.Principal;
            this.HeaderaddFrigDeco_corazon.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_higado.Page = this.Principal;
            this.HeaderaddFrigDeco_higado.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_guata.Page = this.Principal;
            this.HeaderaddFrigDeco_guata.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_tripa.Page = this.Principal;
            this.HeaderaddFrigDeco_tripa.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_bazo.Page = this.Principal;
            this.HeaderaddFrigDeco_bazo.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_riñon.Page = this.Principal;
            this.HeaderaddFrigDeco_riñon.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_patas.Page = this.Principal;
            this.HeaderaddFrigDeco_patas.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_lengua.Page = this.Principal;
            this.HeaderaddFrigDeco_lengua.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_lonco.Page = this.Principal;
            this.HeaderaddFrigDeco_lonco.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_librillo.Page = this.Principal;
            this.HeaderaddFrigDeco_librillo.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_potolin.Page = this.Principal;
            this.HeaderaddFrigDeco_potolin.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_chunchul.Page = this.Principal;
            this.HeaderaddFrigDeco_chunchul.Parent = this.HeaderaddFrigDeco;
            this.HeaderaddFrigDeco_otro.Page = this.Principal;
            this.HeaderaddFrigDeco_otro.Parent = this.HeaderaddFrigDeco;
            // Text16 belongs to the heading band, not to the page header, so it prints with the
            // by-product headings wherever that band falls on the page.
            this.Text16.Page = this.Principal;
            this.Text16.Parent = this.HeaderaddFrigDeco;
            // The data band is a direct child of the page, and each of its fourteen cells takes
            // the band as Parent, in the same left-to-right order used for the headings.
            this.DataaddFrigDeco.Page = this.Principal;
            this.DataaddFrigDeco.Parent = this.Principal;
            this.DataaddFrigDeco_cabeza.Page = this.Principal;
            this.DataaddFrigDeco_cabeza.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_corazon.Page = this.Principal;
            this.DataaddFrigDeco_corazon.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_higado.Page = this.Principal;
            this.DataaddFrigDeco_higado.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_guata.Page = this.Principal;
            this.DataaddFrigDeco_guata.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_tripa.Page = this.Principal;
            this.DataaddFrigDeco_tripa.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_bazo.Page = this.Principal;
            this.DataaddFrigDeco_bazo.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_riñon.Page = this.Principal;
            this.DataaddFrigDeco_riñon.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_patas.Page = this.Principal;
            this.DataaddFrigDeco_patas.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_lengua.Page = this.Principal;
            this.DataaddFrigDeco_lengua.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_lonco.Page = this.Principal;
            this.DataaddFrigDeco_lonco.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_librillo.Page = this.Principal;
            this.DataaddFrigDeco_librillo.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_potolin.Page = this.Principal;
            this.DataaddFrigDeco_potolin.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_chunchul.Page = this.Principal;
            this.DataaddFrigDeco_chunchul.Parent = this.DataaddFrigDeco;
            this.DataaddFrigDeco_otro.Page = this.Principal;
            this.DataaddFrigDeco_otro.Parent = this.DataaddFrigDeco;
            // 
            // ReportWordsToEnd
            // 
            this.EndRender += new System.EventHandler(this.ReportWordsToEnd__EndRender);
            // 
            // Text23
            // 
            this.AggregateFunctions = new object[] {
            this.Text23_Min1,
            this.Text23_Max2};
            // 
            // PageHeaderBand1
            // 
            this.PageHeaderBand1.Components.Clear();
            // Each band's list is cleared before AddRange, so running this code again leaves one
            // copy of each child rather than two. The 23 texts here are the same ones parented to
            // PageHeaderBand1 above, in the same order. Text23 is among them, and the
            // AggregateFunctions assignment just above replaces the report's whole aggregate array
            // with Text23_Min1 and Text23_Max2. The EndRender hook above runs
            // ReportWordsToEnd__EndRender when the report finishes rendering.
            this.PageHeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text5,
            this.Text1,
            this.Text2,
            this.Text3,
            this.Text12,
            this.Text13,
            this.Text21,
            this.Text23,
            this.Text30,
            this.Text31,
            this.Text37,
            this.Text38,
            this.Text39,
            this.Text40,
            this.Text32,
            this.Text33,
            this.Text34,
            this.Text35,
            this.Text45,
            this.Text22,
            this.Text48,
            this.Text46,
            this.Text47});
            // 
            // PageFooterBand1
            // 
            this.PageFooterBand1.Components.Clear();
            // The footer holds just Text36 and Text26. Clearing the list first means that any
            // footer component not named here is dropped from the band.
            this.PageFooterBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text36,
            this.Text26});
            // 
            // HeaderBand1
            // 
            this.HeaderBand1.Components.Clear();
            // The eleven texts of the column-heading band match the eleven Parent assignments made
            // for HeaderBand1 above.
            this.HeaderBand1.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text11,
            this.Text4,
            this.Text7,
            this.Text28,
            this.Text14,
            this.Text19,
            this.Text24,
            this.Text25,
            this.Text29,
            this.Text41,
            this.Text44});
            // 
            // DataaddFrigMovAnimalDetalle
            // 
            this.DataaddFrigMovAnimalDetalle.Components.Clear();
            // The animal detail band gets its eleven texts here, the same set that was parented to
            // it above. These texts repeat with each row of that band.
            this.DataaddFrigMovAnimalDetalle.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.Text6,
            this.Text9,
            this.Text10,
            this.Text8,
            this.Text15,
            this.Text20,
            this.Text18,
            this.Text27,
            this.Text42,
            this.Text43,
            this.Text17});
            // 
            // HeaderaddFrigDeco
            // 
            this.HeaderaddFrigDeco.Components.Clear();
            // The heading band holds fifteen components: fourteen count headings in left-to-right
            // order, then Text16. Because the list follows x position, a new column is easy to
            // insert between its correct neighbours here and in the data band's list below.
            this.HeaderaddFrigDeco.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.HeaderaddFrigDeco_cabeza,
            this.HeaderaddFrigDeco_corazon,
            this.HeaderaddFrigDeco_higado,
            this.HeaderaddFrigDeco_guata,
            this.HeaderaddFrigDeco_tripa,
            this.HeaderaddFrigDeco_bazo,
            this.HeaderaddFrigDeco_riñon,
            this.HeaderaddFrigDeco_patas,
            this.HeaderaddFrigDeco_lengua,
            this.HeaderaddFrigDeco_lonco,
            this.HeaderaddFrigDeco_librillo,
            this.HeaderaddFrigDeco_potolin,
            this.HeaderaddFrigDeco_chunchul,
            this.HeaderaddFrigDeco_otro,
            this.Text16});
            // 
            // DataaddFrigDeco
            // 
            this.DataaddFrigDeco.Components.Clear();
            // The fourteen data cells appear in the same left-to-right order as the headings.
            // There is one entry fewer than in the heading band, because the data band has no
            // caption.
            this.DataaddFrigDeco.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.DataaddFrigDeco_cabeza,
            this.DataaddFrigDeco_corazon,
            this.DataaddFrigDeco_higado,
            this.DataaddFrigDeco_guata,
            this.DataaddFrigDeco_tripa,
            this.DataaddFrigDeco_bazo,
            this.DataaddFrigDeco_riñon,
            this.DataaddFrigDeco_patas,
            this.DataaddFrigDeco_lengua,
            this.DataaddFrigDeco_lonco,
            this.DataaddFrigDeco_librillo,
            this.DataaddFrigDeco_potolin,
            this.DataaddFrigDeco_chunchul,
            this.DataaddFrigDeco_otro});
            // 
            // Principal
            // 
            this.Principal.Components.Clear();
            // The order here sets the band order on the page. It runs page header and footer,
            // group header, column header, animal rows, then the by-product header and rows.
            // Moving HeaderaddFrigDeco or DataaddFrigDeco in this list moves where the by-products
            // print.
            this.Principal.Components.AddRange(new Stimulsoft.Report.Components.StiComponent[] {
            this.PageHeaderBand1,
            this.PageFooterBand1,
            this.GroupHeaderBand1,
            this.HeaderBand1,
            this.DataaddFrigMovAnimalDetalle,
            this.HeaderaddFrigDeco,
            this.DataaddFrigDeco});
            // 
            // Pages
            // 
            this.Pages.Clear();
            // After this call, the report holds exactly one page, Principal. Any page added
            // earlier is removed by the Clear.
            this.Pages.AddRange(new Stimulsoft.Report.Components.StiPage[] {
            this.Principal});
            // 
            // Styles
            // 
            this.Styles.Clear();
            // After this call, exactly these two styles exist. Text11Style must stay in this list
            // for the headings' ComponentStyle string to find a style.
            this.Styles.AddRange(new Stimulsoft.Report.StiBaseStyle[] {
            this.StyleEstilo1,
            this.StyleText11Style});
            // 
            // sp_Registro_Sel
            // 
            this.sp_Registro_Sel.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idcomuna", "idcomuna", "idcomuna", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("empresa", "empresa", "empresa", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutemp", "rutemp", "rutemp", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digemp", "digemp", "digemp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("diremp", "diremp", "diremp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("regemp", "regemp", "regemp", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("ciudad", "ciudad", "ciudad", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fonemp1", "fonemp1", "fonemp1", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("faxemp1", "faxemp1", "faxemp1", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("emaemp", "emaemp", "emaemp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("giremp", "giremp", "giremp", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Comuna", "Comuna", "Comuna", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("imagen1", "imagen1", "imagen1", typeof(byte[]))});
            // Column names and types must match what the SQL command returns by name. A column
            // missing from the result cannot be bound, and a mismatched type can fail at
            // conversion.
            this.Dictionary.DataSources.Add(this.sp_Registro_Sel);
            // 
            // DatosUnidadIni
            // 
            this.DatosUnidadIni.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
            // DatosUnidadIni, DatosUnidadFin and venUnidad declare the same two columns: idUniNeg
            // as int and descripcion as string. An expression written against one reads the others
            // the same way; in this method the three differ only in name and Connecting handler.
            this.Dictionary.DataSources.Add(this.DatosUnidadIni);
            // 
            // DatosUnidadFin
            // 
            this.DatosUnidadFin.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
            // Columns and data sources are appended without a Clear, unlike the band Components
            // lists above. Running this code twice would declare idUniNeg and descripcion twice on
            // this source and register the source twice in the dictionary.
            this.Dictionary.DataSources.Add(this.DatosUnidadFin);
            // 
            // venUnidad
            // 
            this.venUnidad.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idUniNeg", "idUniNeg", "idUniNeg", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
            this.Dictionary.DataSources.Add(this.venUnidad);
            // 
            // priSucursales
            // 
            this.priSucursales.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc", "codsuc", "codsuc", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc", "nomsuc", "nomsuc", typeof(string))});
            // PriSucursales and DatosSucursal share the codsuc and nomsuc pair. Codsuc is declared
            // as long, while the unit sources declare idUniNeg as int, so the two kinds of key
            // have different .NET types.
            this.Dictionary.DataSources.Add(this.priSucursales);
            // 
            // DatosSucursal
            // 
            this.DatosSucursal.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("codsuc", "codsuc", "codsuc", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomsuc", "nomsuc", "nomsuc", typeof(string))});
            this.Dictionary.DataSources.Add(this.DatosSucursal);
            // 
            // sp_conLibro_Venta
            // 
            this.sp_conLibro_Venta.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipo_documento", "tipo_documento", "tipo_documento", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("alias_doc", "alias_doc", "alias_doc", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomdoc", "nomdoc", "nomdoc", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("libro", "libro", "libro", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("num_documento", "num_documento", "num_documento", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecha_ing", "fecha_ing", "fecha_ing", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutcte", "rutcte", "rutcte", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digcte", "digcte", "digcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomcte", "nomcte", "nomcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Neto", "Neto", "Neto", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Exento", "Exento", "Exento", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Subtotal", "Subtotal", "Subtotal", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Iva", "Iva", "Iva", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("Total", "Total", "Total", typeof(decimal))});
            // These four parameters are sent in this order to a stored procedure, as set by the
            // Type on the next lines. Their names must match the procedure's parameter names.
            this.sp_conLibro_Venta.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@fechai", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@fechaf", 31, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codunidesde", 8, 0),
            new Stimulsoft.Report.Dictionary.StiDataParameter("@codunihasta", 8, 0)});
            // The two date parameters share the numeric arguments 31 and 0, and the two unit-code
            // parameters share 8 and 0, so the two ends of each range are declared alike. The
            // columns above include rutcte as decimal, a different type from the int rutcte that
            // addFrigMovAnimalEnc declares.
            this.Dictionary.DataSources.Add(this.sp_conLibro_Venta);
            // This is the only source marked as a stored procedure, so its command text is a
            // procedure name rather than a query.
            this.sp_conLibro_Venta.Type = Stimulsoft.Report.Dictionary.StiSqlSourceType.StoredProcedure;
            // 
            // addFrigDeco
            // 
            this.addFrigDeco.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idcorrelativo", "idcorrelativo", "idcorrelativo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("cabeza", "cabeza", "cabeza", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("corazon", "corazon", "corazon", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("higado", "higado", "higado", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("guata", "guata", "guata", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tripa", "tripa", "tripa", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("bazo", "bazo", "bazo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("riñon", "riñon", "riñon", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("patas", "patas", "patas", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("lengua", "lengua", "lengua", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("lonco", "lonco", "lonco", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("librillo", "librillo", "librillo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("potolin", "potolin", "potolin", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("chunchul", "chunchul", "chunchul", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("otro", "otro", "otro", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime))});
            // This is the source behind DataaddFrigDeco. It declares fourteen long count columns,
            // cabeza to otro, between idcorrelativo and the four columns loging, fecing, logmod
            // and fecmod: nineteen columns in all. A count returned as a different numeric type
            // has to convert to long when it is bound.
            this.Dictionary.DataSources.Add(this.addFrigDeco);
            // 
            // addFrigMovAnimalEnc
            // 
            this.addFrigMovAnimalEnc.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("correlativo", "correlativo", "correlativo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("destino", "destino", "destino", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rut", "rut", "rut", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("sucursal", "sucursal", "sucursal", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("contacto", "contacto", "contacto", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fechaingreso", "fechaingreso", "fechaingreso", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipoorigen", "tipoorigen", "tipoorigen", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("origen", "origen", "origen", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("comuna", "comuna", "comuna", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("ciudad", "ciudad", "ciudad", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("irecepcion", "irecepcion", "irecepcion", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("guiafactura", "guiafactura", "guiafactura", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("guialibretrans", "guialibretrans", "guialibretrans", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("observaciones", "observaciones", "observaciones", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("parteentrada", "parteentrada", "parteentrada", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("estado", "estado", "estado", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tiporeferencia", "tiporeferencia", "tiporeferencia", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("rutcte", "rutcte", "rutcte", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("digcte", "digcte", "digcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("nomcte", "nomcte", "nomcte", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("predioferia", "predioferia", "predioferia", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descomuna", "descomuna", "descomuna", typeof(string))});
            // AddFrigMovAnimalEnc declares 27 columns. Its rutcte is int, while sp_conLibro_Venta
            // declares rutcte as decimal. Values from the two sources under the same column name
            // are therefore different .NET types, and comparing them in an expression needs a
            // conversion.
            this.Dictionary.DataSources.Add(this.addFrigMovAnimalEnc);
            // 
            // addFrigMovAnimalDetalle
            // 
            this.addFrigMovAnimalDetalle.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("idcorrelativo", "idcorrelativo", "idcorrelativo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("linea", "linea", "linea", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipoanimal", "tipoanimal", "tipoanimal", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codigoinicial", "codigoinicial", "codigoinicial", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("kgsinicial", "kgsinicial", "kgsinicial", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("precioinicial", "precioinicial", "precioinicial", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("totalinicial", "totalinicial", "totalinicial", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("codigointerno", "codigointerno", "codigointerno", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("kgsizquierdo", "kgsizquierdo", "kgsizquierdo", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("kgsderecho", "kgsderecho", "kgsderecho", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("kgstotal", "kgstotal", "kgstotal", typeof(decimal)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("categoria", "categoria", "categoria", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipodocizquierdo", "tipodocizquierdo", "tipodocizquierdo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("docizquierdo", "docizquierdo", "docizquierdo", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipodocderecho", "tipodocderecho", "tipodocderecho", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("docderecho", "docderecho", "docderecho", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tipodoctotal", "tipodoctotal", "tipodoctotal", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("doctotal", "doctotal", "doctotal", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("tiposaneamiento", "tiposaneamiento", "tiposaneamiento", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("docsaneamiento", "docsaneamiento", "docsaneamiento", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("saneamiento", "saneamiento", "saneamiento", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("decomiso", "decomiso", "decomiso", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("obsingreso", "obsingreso", "obsingreso", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("obsproceso", "obsproceso", "obsproceso", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("certificacion", "certificacion", "certificacion", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("clase", "clase", "clase", typeof(long)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("loging", "loging", "loging", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecing", "fecing", "fecing", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("logmod", "logmod", "logmod", typeof(string)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fecmod", "fecmod", "fecmod", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("fechafaena", "fechafaena", "fechafaena", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("totlineas", "totlineas", "totlineas", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("sumalinea", "sumalinea", "sumalinea", typeof(int))});
            // This is the slaughter-date parameter that chooses which animals are listed. The
            // totals source further down takes a parameter with the same name but different
            // numeric arguments.
            this.addFrigMovAnimalDetalle.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@fechafaena", 23, 20)});
            // The detail source's 33 columns include fechafaena, the same name as its parameter,
            // and totlineas and sumalinea as int. Like addFrigDeco, it has an idcorrelativo
            // column, but this method declares no relation between the two sources.
            this.Dictionary.DataSources.Add(this.addFrigMovAnimalDetalle);
            // 
            // FechasFaena
            // 
            this.FechasFaena.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("fechafaena", "fechafaena", "fechafaena", typeof(System.DateTime)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("descripcion", "descripcion", "descripcion", typeof(string))});
            // FechasFaena pairs a fechafaena date with a descripcion string. It has the same
            // two-column shape as the unit and branch sources, but its key is a DateTime instead
            // of a number.
            this.Dictionary.DataSources.Add(this.FechasFaena);
            // 
            // addFrigMovAnimalDetalleTotal
            // 
            this.addFrigMovAnimalDetalleTotal.Columns.AddRange(new Stimulsoft.Report.Dictionary.StiDataColumn[] {
            new Stimulsoft.Report.Dictionary.StiDataColumn("totlineas", "totlineas", "totlineas", typeof(int)),
            new Stimulsoft.Report.Dictionary.StiDataColumn("totalkilos", "totalkilos", "totalkilos", typeof(decimal))});
            // This takes the same @fechafaena as the detail source. The totals only match the
            // listed rows if both sources receive the same date.
            this.addFrigMovAnimalDetalleTotal.Parameters.AddRange(new Stimulsoft.Report.Dictionary.StiDataParameter[] {
            new Stimulsoft.Report.Dictionary.StiDataParameter("@fechafaena", 22, 50)});
            // Totlineas is int in both this source and the detail source, and totalkilos is
            // decimal like kgstotal, so totals and per-row values compare without any type
            // conversion. After this line, the SQL connection is added to Dictionary.Databases and
            // each of the twelve sources gets its Connecting handler. This method sets no command
            // text for any source, so each Get…_SqlCommand handler runs when its source connects.
            this.Dictionary.DataSources.Add(this.addFrigMovAnimalDetalleTotal);
            // 
            // Dictionary
            // 
            this.Dictionary.Databases.Add(new Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONAPRIXUS", "CONECCIONAPRIXUS", "Initial Catalog=Peldarex_Empresa;Integrated Security=True;User ID=sa;Data Source=dbserver.example" +
            "\\INSTANCIA2012;Persist Security Info=False", false));
            // 
            // sp_Registro_Sel
            // 
            this.sp_Registro_Sel.Connecting += new System.EventHandler(this.Getsp_Registro_Sel_SqlCommand);
            // 
            // DatosUnidadIni
            // 
            this.DatosUnidadIni.Connecting += new System.EventHandler(this.GetDatosUnidadIni_SqlCommand);
            // 
            // DatosUnidadFin
            // 
            this.DatosUnidadFin.Connecting += new System.EventHandler(this.GetDatosUnidadFin_SqlCommand);
            // 
            // venUnidad
            // 
            this.venUnidad.Connecting += new System.EventHandler(this.GetvenUnidad_SqlCommand);
            // 
            // priSucursales
            // 
            this.priSucursales.Connecting += new System.EventHandler(this.GetpriSucursales_SqlCommand);
            // 
            // DatosSucursal
            // 
            this.DatosSucursal.Connecting += new System.EventHandler(this.GetDatosSucursal_SqlCommand);
            // 
            // sp_conLibro_Venta
            // 
            this.sp_conLibro_Venta.Connecting += new System.EventHandler(this.Getsp_conLibro_Venta_SqlCommand);
            // 
            // addFrigDeco
            // 
            this.addFrigDeco.Connecting += new System.EventHandler(this.GetaddFrigDeco_SqlCommand);
            // 
            // addFrigMovAnimalEnc
            // 
            this.addFrigMovAnimalEnc.Connecting += new System.EventHandler(this.GetaddFrigMovAnimalEnc_SqlCommand);
            // 
            // addFrigMovAnimalDetalle
            // 
            this.addFrigMovAnimalDetalle.Connecting += new System.EventHandler(this.GetaddFrigMovAnimalDetalle_SqlCommand);
            // 
            // FechasFaena
            // 
            this.FechasFaena.Connecting += new System.EventHandler(this.GetFechasFaena_SqlCommand);
            // 
            // addFrigMovAnimalDetalleTotal
            // 
            this.addFrigMovAnimalDetalleTotal.Connecting += new System.EventHandler(this.GetaddFrigMovAnimalDetalleTotal_SqlCommand);

        }
	}
}
