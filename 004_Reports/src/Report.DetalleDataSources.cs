/*
 * Gives report expressions typed, read-only access to the columns of three Stimulsoft SQL data
 * sources nested in the Report class. Each property reads the raw value of the current row by
 * column name through the source's indexer. It passes that value to StiReport.ChangeType, which
 * converts it to the declared type before the cast unboxes it. Two of the sources bind in their
 * constructors to the same named connection and timeout. The properties are read against whatever
 * row the engine has positioned the source on, so they are only meaningful while that source is
 * being iterated.
 */
using System;
using Stimulsoft.Controls;
using Stimulsoft.Report;
using Stimulsoft.Report.Dialogs;

namespace Reports
{
    public partial class Report : Stimulsoft.Report.StiReport
    {
        public partial class addFrigMovAnimalDetalleDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Each column name in the indexer must match the SQL result column exactly for the
            /// property to read that column.
            /// </summary>
            public virtual decimal kgsinicial
            {
                get
                {
                    // ChangeType runs before the cast because the cast is an unboxing, which
                    // succeeds only if the boxed object is exactly decimal. Without the
                    // conversion, a double or int coming from the driver would throw. The final
                    // true asks ChangeType to turn null into the type's default, so an empty
                    // kgsinicial reads as 0.
                    return (decimal)(StiReport.ChangeType((this)["kgsinicial"], typeof(decimal), true));
                }

            }

            /// <summary>
            /// Nothing here computes totalinicial from kgsinicial and precioinicial, so the three
            /// values are only as consistent as the query that fills them.
            /// </summary>
            public virtual decimal precioinicial
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["precioinicial"], typeof(decimal), true));
                }

            }

            public virtual decimal totalinicial
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["totalinicial"], typeof(decimal), true));
                }

            }

            /// <summary>
            /// Strings go through the same conversion, so a numeric column would come back as its
            /// text form rather than failing the cast.
            /// </summary>
            public virtual string codigointerno
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["codigointerno"], typeof(string), true));
                }

            }

            /// <summary>
            /// kgstotal is read from its own column, not summed here from kgsizquierdo and
            /// kgsderecho.
            /// </summary>
            public virtual decimal kgsizquierdo
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["kgsizquierdo"], typeof(decimal), true));
                }

            }

            public virtual decimal kgsderecho
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["kgsderecho"], typeof(decimal), true));
                }

            }

            public virtual decimal kgstotal
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["kgstotal"], typeof(decimal), true));
                }

            }

            /// <summary>
            /// These columns are declared long, so ChangeType widens a smaller database integer
            /// before unboxing. Declaring int instead would need every value to fit in 32 bits.
            /// </summary>
            public virtual long categoria
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["categoria"], typeof(long), true));
                }

            }

            /// <summary>
            /// Document numbers and their types are read as separate properties, and nothing here
            /// checks that a document number has a matching type.
            /// </summary>
            public virtual long tipodocizquierdo
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["tipodocizquierdo"], typeof(long), true));
                }

            }

            public virtual long docizquierdo
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["docizquierdo"], typeof(long), true));
                }

            }

            public virtual long tipodocderecho
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["tipodocderecho"], typeof(long), true));
                }

            }

            public virtual long docderecho
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["docderecho"], typeof(long), true));
                }

            }

            public virtual long tipodoctotal
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["tipodoctotal"], typeof(long), true));
                }

            }

            public virtual long doctotal
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["doctotal"], typeof(long), true));
                }

            }

            public virtual long tiposaneamiento
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["tiposaneamiento"], typeof(long), true));
                }

            }

            public virtual long docsaneamiento
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["docsaneamiento"], typeof(long), true));
                }

            }

            public virtual long saneamiento
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["saneamiento"], typeof(long), true));
                }

            }

            public virtual long decomiso
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["decomiso"], typeof(long), true));
                }

            }

            public virtual string obsingreso
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["obsingreso"], typeof(string), true));
                }

            }

            public virtual string obsproceso
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["obsproceso"], typeof(string), true));
                }

            }

            public virtual string certificacion
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["certificacion"], typeof(string), true));
                }

            }

            public virtual long clase
            {
                get
                {
                    return (long)(StiReport.ChangeType((this)["clase"], typeof(long), true));
                }

            }

            public virtual string loging
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["loging"], typeof(string), true));
                }

            }

            /// <summary>
            /// A null date converts to default(DateTime), that is DateTime.MinValue, so expressions
            /// should test for that value rather than for null.
            /// </summary>
            public virtual System.DateTime fecing
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType((this)["fecing"], typeof(System.DateTime), true));
                }

            }

            public virtual string logmod
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["logmod"], typeof(string), true));
                }

            }

            public virtual System.DateTime fecmod
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType((this)["fecmod"], typeof(System.DateTime), true));
                }

            }

            public virtual System.DateTime fechafaena
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType((this)["fechafaena"], typeof(System.DateTime), true));
                }

            }

            /// <summary>
            /// totlineas and sumalinea are int, not long, so a 64-bit count from the query is
            /// narrowed by ChangeType before unboxing.
            /// </summary>
            public virtual int totlineas
            {
                get
                {
                    return (int)(StiReport.ChangeType((this)["totlineas"], typeof(int), true));
                }

            }

            public virtual int sumalinea
            {
                get
                {
                    return (int)(StiReport.ChangeType((this)["sumalinea"], typeof(int), true));
                }

            }
        }

        /// <summary>
        /// Reads a two-column result, a date and a description, through the source named
        /// FechasFaena.
        /// </summary>
        public class FechasFaenaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Binds to the connection named "CONECCIONPELVINEX"; this name must match a connection
            /// registered in the report dictionary or the source cannot open. The final argument is
            /// the command timeout in seconds, here 30.
            /// </summary>
            public FechasFaenaDataSource() : 
                    base("CONECCIONPELVINEX", "FechasFaena", "FechasFaena", "", true, false, 30)
            {
            }

            /// <summary>
            /// This fechafaena belongs to a separate source from the detail one, so the two line up
            /// only where the report relates them.
            /// </summary>
            public virtual System.DateTime fechafaena
            {
                get
                {
                    return (System.DateTime)(StiReport.ChangeType((this)["fechafaena"], typeof(System.DateTime), true));
                }

            }

            public virtual string descripcion
            {
                get
                {
                    return (string)(StiReport.ChangeType((this)["descripcion"], typeof(string), true));
                }

            }
        }

        /// <summary>
        /// Uses the same connection name and timeout as FechasFaenaDataSource, so renaming that
        /// connection means changing both constructors.
        /// </summary>
        public class addFrigMovAnimalDetalleTotalDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public addFrigMovAnimalDetalleTotalDataSource() : 
                    base("CONECCIONPELVINEX", "addFrigMovAnimalDetalleTotal", "addFrigMovAnimalDetalleTotal", "", true, false, 30)
            {
            }

            /// <summary>
            /// totlineas has the same int type here as in the detail source, so expressions can
            /// compare the two without a conversion.
            /// </summary>
            public virtual int totlineas
            {
                get
                {
                    return (int)(StiReport.ChangeType((this)["totlineas"], typeof(int), true));
                }

            }

            /// <summary>
            /// totalkilos is decimal like the per-row weights, so a sum of kgstotal can be compared
            /// with it without floating-point rounding.
            /// </summary>
            public virtual decimal totalkilos
            {
                get
                {
                    return (decimal)(StiReport.ChangeType((this)["totalkilos"], typeof(decimal), true));
                }

            }
        }
    }
}
