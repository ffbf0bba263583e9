/*
 * Adds fields of the current sp_addFrigInformeFaenaSag row into aggregate fields named TextNN_Sum,
 * and later points text components at methods that supply their final values. Each Rendering
 * handler passes row fields to CalcItem, some only when tipoorigen is 1 or 2. Each EndRender
 * handler calls SetText with a StiGetValue delegate, mostly for the texts whose aggregates the
 * matching Rendering handler feeds. The aggregates are the state the two share, so they hold every
 * row of a band only after that band's Rendering calls have run.
 */
using Stimulsoft.Base;
using Stimulsoft.Report;
using Stimulsoft.Report.Components;
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.Windows.Forms;
namespace Reports
{
    public partial class Report : StiReport
    {
        /// <summary>
        /// Links the thirteen texts fed by GroupHeaderBand1__Rendering to their _GetValue_End
        /// methods. It passes a delegate rather than a value, so each text comes from calling that
        /// method and is not computed here.
        /// </summary>
        public void GroupHeaderBand1__EndRender(object sender, EventArgs e)
        {
            this.Text25.SetText(new StiGetValue(this.Text25_GetValue_End));
            this.Text67.SetText(new StiGetValue(this.Text67_GetValue_End));
            this.Text64.SetText(new StiGetValue(this.Text64_GetValue_End));
            this.Text63.SetText(new StiGetValue(this.Text63_GetValue_End));
            this.Text61.SetText(new StiGetValue(this.Text61_GetValue_End));
            this.Text66.SetText(new StiGetValue(this.Text66_GetValue_End));
            this.Text60.SetText(new StiGetValue(this.Text60_GetValue_End));
            this.Text57.SetText(new StiGetValue(this.Text57_GetValue_End));
            this.Text55.SetText(new StiGetValue(this.Text55_GetValue_End));
            this.Text54.SetText(new StiGetValue(this.Text54_GetValue_End));
            this.Text39.SetText(new StiGetValue(this.Text39_GetValue_End));
            this.Text38.SetText(new StiGetValue(this.Text38_GetValue_End));
            this.Text35.SetText(new StiGetValue(this.Text35_GetValue_End));
        }
        /// <summary>
        /// Links the nine texts fed by DataBand1__Rendering to their _GetValue_End methods. The
        /// calls run in a different order from the feeding order, and each call touches only its
        /// own text.
        /// </summary>
        public void DataBand1__EndRender(object sender, EventArgs e)
        {
            this.Text74.SetText(new StiGetValue(this.Text74_GetValue_End));
            this.Text96.SetText(new StiGetValue(this.Text96_GetValue_End));
            this.Text94.SetText(new StiGetValue(this.Text94_GetValue_End));
            this.Text93.SetText(new StiGetValue(this.Text93_GetValue_End));
            this.Text78.SetText(new StiGetValue(this.Text78_GetValue_End));
            this.Text77.SetText(new StiGetValue(this.Text77_GetValue_End));
            this.Text75.SetText(new StiGetValue(this.Text75_GetValue_End));
            this.Text76.SetText(new StiGetValue(this.Text76_GetValue_End));
            this.Text80.SetText(new StiGetValue(this.Text80_GetValue_End));
        }
        /// <summary>
        /// The lots' band is over: its column totals Text91 to Text88 and the grand total Text89
        /// are complete.
        /// </summary>
        public void Datasp_addFrigInformeFaenaSag__EndRender(object sender, EventArgs e)
        {
            this.Text91.SetText(new StiGetValue(this.Text91_GetValue_End));
            this.Text81.SetText(new StiGetValue(this.Text81_GetValue_End));
            this.Text82.SetText(new StiGetValue(this.Text82_GetValue_End));
            this.Text83.SetText(new StiGetValue(this.Text83_GetValue_End));
            this.Text84.SetText(new StiGetValue(this.Text84_GetValue_End));
            this.Text85.SetText(new StiGetValue(this.Text85_GetValue_End));
            this.Text86.SetText(new StiGetValue(this.Text86_GetValue_End));
            this.Text87.SetText(new StiGetValue(this.Text87_GetValue_End));
            this.Text88.SetText(new StiGetValue(this.Text88_GetValue_End));
            this.Text89.SetText(new StiGetValue(this.Text89_GetValue_End));
        }
        /// <summary>
        /// Runs per row. Each of the nine fields Nov to Por is added twice: once to its own column
        /// aggregate and once to one of Text89's nine parts, so Text89 collects every column.
        /// Example: a row with Nov 3 and Por 2 adds 3 to Text91_Sum and Text89_Sum1, and 2 to
        /// Text88_Sum and Text89_Sum9.
        /// </summary>
        public void Datasp_addFrigInformeFaenaSag__Rendering(object sender, EventArgs e)
        {
            this.Text91_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Nov);
            this.Text81_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Vac);
            this.Text82_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Bue);
            this.Text83_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Tor);
            this.Text84_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Vaq);
            this.Text85_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Ter);
            this.Text86_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Ovi);
            this.Text87_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Equ);
            this.Text88_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Por);
            this.Text89_Sum1.CalcItem(this.sp_addFrigInformeFaenaSag.Nov);
            this.Text89_Sum2.CalcItem(this.sp_addFrigInformeFaenaSag.Vac);
            this.Text89_Sum3.CalcItem(this.sp_addFrigInformeFaenaSag.Bue);
            this.Text89_Sum4.CalcItem(this.sp_addFrigInformeFaenaSag.Tor);
            this.Text89_Sum5.CalcItem(this.sp_addFrigInformeFaenaSag.Vaq);
            this.Text89_Sum6.CalcItem(this.sp_addFrigInformeFaenaSag.Ter);
            this.Text89_Sum7.CalcItem(this.sp_addFrigInformeFaenaSag.Ovi);
            this.Text89_Sum8.CalcItem(this.sp_addFrigInformeFaenaSag.Equ);
            this.Text89_Sum9.CalcItem(this.sp_addFrigInformeFaenaSag.Por);
        }
        public void GroupHeaderBand1__Rendering(object sender, EventArgs e)
        {
            // Rows are split by tipoorigen. Value 2 feeds Text25, Text35, Text38 and Text39, value
            // 1 feeds Text54, Text55, Text57 and Text60, and any other value feeds neither set.
            // The test is repeated for each field, so changing the condition means changing every
            // block.
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text25_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text35_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Equ);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text38_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            }
            // Origin 2, sheep column: TotCor, as Text66_Sum4 takes.
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text39_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotCor);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text54_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text55_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Equ);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text57_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            }
            // Origin 1 sheep column, fed from TotCor. After this, Text66_Sum1 to Text66_Sum4 take
            // the Tot* fields for every row, and Text61/63/64/67 repeat the per-column fields for
            // every row without any origin test.
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text60_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotCor);
            }
            // Example: a row with tipoorigen 1 and TotBov 10 adds 10 to Text54_Sum, Text66_Sum1
            // and Text61_Sum and leaves Text25_Sum unchanged. A row with tipoorigen 3 would reach
            // only these last eight calls.
            this.Text66_Sum1.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            this.Text66_Sum2.CalcItem(this.sp_addFrigInformeFaenaSag.TotEqu);
            this.Text66_Sum3.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            this.Text66_Sum4.CalcItem(this.sp_addFrigInformeFaenaSag.TotCor);
            this.Text61_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            this.Text63_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.Equ);
            this.Text64_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            this.Text67_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotCor);
        }
        public void DataBand1__Rendering(object sender, EventArgs e)
        {
            // This band uses the same split on three fields. Origin 2 feeds Text74 from TotBov,
            // Text80 from TotPor and Text76 from TotEqu. Origin 1 feeds Text75, Text77 and Text78
            // from those same fields in that order.
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text74_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text80_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 2)
            {
                this.Text76_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotEqu);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text75_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text77_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            }
            if (this.sp_addFrigInformeFaenaSag.tipoorigen == 1)
            {
                this.Text78_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotEqu);
            }
            // These calls run for every row. Each of these aggregates receives every value its
            // origin-1 and origin-2 counterparts receive, plus those of rows with any other
            // origin. Example: one origin-2 row with TotPor 4 and one origin-1 row with TotPor 6
            // give Text80_Sum 4, Text77_Sum 6 and Text94_Sum both values.
            this.Text93_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotBov);
            this.Text94_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotPor);
            this.Text96_Sum.CalcItem(this.sp_addFrigInformeFaenaSag.TotEqu);
        }
        /// <summary>
        /// Only these two texts get a delegate here, and no aggregate above is fed for them, so
        /// their values come entirely from Text26_GetValue_End and Text34_GetValue_End.
        /// </summary>
        public void ReportWordsToEnd__EndRender(object sender, EventArgs e)
        {
            this.Text26.SetText(new StiGetValue(this.Text26_GetValue_End));
            this.Text34.SetText(new StiGetValue(this.Text34_GetValue_End));
        }
    }
}
