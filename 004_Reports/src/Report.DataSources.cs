/*
 * Supplies the SQL and typed row access for the report's data sources, all read through the
 * connection named CONECCIONAPRIXUS. Handler methods named Get…_SqlCommand each write the query
 * text into one source before it runs, pulling filter values from report variables such as
 * RutEmpresa, UnidadIni, UnidadFin, Sucursales, FECINI, FECFIN, idcorrelativo and fechafaena. Most
 * handlers put the value straight into the SQL text as a quoted literal. The sales-book and detail
 * queries instead pass values through named parameters that must already exist on the source. The
 * nested classes subclass StiSqlSource, and each property reads one column of the current row by
 * name and converts it to a fixed CLR type.
 */
namespace Reports
{
    using System;
    using Stimulsoft.Base.Drawing;
    using Stimulsoft.Report.Dictionary;
    using Stimulsoft.Report.Components;
    
    public partial class Report : Stimulsoft.Report.StiReport
    {
        /// <summary>
        /// Builds the call to sp_Registro_Sel from the current RutEmpresa value, so the text
        /// reflects whatever the variable holds when the handler is invoked.
        /// </summary>
        public void Getsp_Registro_Sel_SqlCommand(object sender, System.EventArgs e)
        {
            // The value is turned into text, and each single quote in it is doubled before it is
            // wrapped in quotes, so the whole value stays one T-SQL string literal; for example
            // a'b is sent as 'a''b'.
            sp_Registro_Sel.SqlCommand = ("execute sp_Registro_Sel \'" + this.ToString(RutEmpresa).Replace("\'", "\'\'") + "\'");
        }
        
        /// <summary>
        /// Sets the lookup for the starting business unit, returning its id and description for the
        /// value in UnidadIni.
        /// </summary>
        public void GetDatosUnidadIni_SqlCommand(object sender, System.EventArgs e)
        {
            // idUniNeg is compared against a quoted string even though DatosUnidadIniDataSource
            // reads it as int, so SQL Server's implicit conversion decides the match. A value that
            // does not exist gives an empty result, and the unit fields then have no row to show.
            DatosUnidadIni.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\n" +
                "FROM conUnidadNegocio where idUniNeg =\'" + 
                this.ToString(UnidadIni).Replace("\'", "\'\'") + "\'");
        }
        
        public void GetDatosUnidadFin_SqlCommand(object sender, System.EventArgs e)
        {
            DatosUnidadFin.SqlCommand = ("SELECT conUnidadNegocio.idUniNeg, conUnidadNegocio.descripcion\r\n" +
                "FROM conUnidadNegocio where idUniNeg =\'" + 
                this.ToString(UnidadFin).Replace("\'", "\'\'") + "\'");
        }
        
        /// <summary>
        /// Fills the unit picker list. It takes no variables, so the text is the same on every
        /// call.
        /// </summary>
        public void GetvenUnidad_SqlCommand(object sender, System.EventArgs e)
        {
            venUnidad.SqlCommand = "SELECT 0 as idUniNeg, \'TODOS\' as descripcion\r\nUNION\r\nSELECT idUniNeg, descripcion\r\nFROM conUni" +
                "dadNegocio";
        }
        
        /// <summary>
        /// Builds the branch list in the same way as venUnidad, with a leading row of code 0
        /// labelled TODAS.
        /// </summary>
        public void GetpriSucursales_SqlCommand(object sender, System.EventArgs e)
        {
            // The literal 0 and the codsuc column are combined by UNION, so the column type comes
            // from SQL Server's type rules. priSucursalesDataSource reads the result as long.
            priSucursales.SqlCommand = "SELECT 0 AS codsuc, \'TODAS\' as nomsuc\r\nUNION\r\nSELECT codsuc,nomsuc FROM priSucursales";
        }
        
        /// <summary>
        /// Looks up the single branch selected in Sucursales. When Sucursales holds 0 (the TODAS
        /// entry), the query finds a row only if priSucursales really contains code 0.
        /// </summary>
        public void GetDatosSucursal_SqlCommand(object sender, System.EventArgs e)
        {
            // Same quote doubling as the other literal filters, so the branch code is compared as
            // a string literal against codsuc.
            DatosSucursal.SqlCommand = ("select codsuc,nomsuc from priSucursales where codsuc = \'" + 
                this.ToString(Sucursales).Replace("\'", "\'\'") + "\'");
        }
        
        /// <summary>
        /// Unlike the other handlers, this one passes the date range and unit range as named
        /// parameters instead of building them into the text.
        /// </summary>
        public void Getsp_conLibro_Venta_SqlCommand(object sender, System.EventArgs e)
        {
            // The four @ names in this text must match the parameter entries looked up on the next
            // lines, because each value is bound by that exact key.
            sp_conLibro_Venta.SqlCommand = "execute sp_conLibro_Venta @fechai,@fechaf,@codunidesde,@codunihasta";
            // FECINI and FECFIN go to @fechai and @fechaf, and UnidadIni and UnidadFin go to
            // @codunidesde and @codunihasta. Only the values are assigned here; the parameter
            // types come from the source's own parameter definitions.
            sp_conLibro_Venta.Parameters["@fechai"].ParameterValue = FECINI;
            sp_conLibro_Venta.Parameters["@fechaf"].ParameterValue = FECFIN;
            sp_conLibro_Venta.Parameters["@codunidesde"].ParameterValue = UnidadIni;
            sp_conLibro_Venta.Parameters["@codunihasta"].ParameterValue = UnidadFin;
        }
        
        /// <summary>
        /// Loads the row of addFrigDeco whose idcorrelativo matches the report variable, which is
        /// the same key the movement header and detail queries filter on.
        /// </summary>
        public void GetaddFrigDeco_SqlCommand(object sender, System.EventArgs e)
        {
            // select * returns whatever columns the table has. addFrigDecoDataSource only exposes
            // the ones it names, and a column it names that is missing from the result would not
            // resolve.
            addFrigDeco.SqlCommand = ("select * from addFrigDeco WHERE idcorrelativo = \'" + 
                    this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'");
        }
        
        /// <summary>
        /// Loads one movement header, keyed by idcorrelativo, together with the names of its
        /// region, comuna, origin site and customer.
        /// </summary>
        public void GetaddFrigMovAnimalEnc_SqlCommand(object sender, System.EventArgs e)
        {
            // The joins nest: priRegion INNER JOIN priComuna gives comunas that have a region, and
            // that result is RIGHT OUTER JOINed to the header (itself LEFT JOINed to
            // addFrigPrediosFerias on both tipoorigen and origen). Every header row is therefore
            // kept, and the customer is LEFT JOINed by rut. A header with no matching comuna, site
            // or customer still returns one row, with those description and customer columns null.
            addFrigMovAnimalEnc.SqlCommand = ("SELECT        addFrigMovAnimalEnc.correlativo, addFrigMovAnimalEnc.destino, ad" +
                    "dFrigMovAnimalEnc.rut, addFrigMovAnimalEnc.sucursal, addFrigMovAnimalEnc.con" +
                    "tacto, \r\n\taddFrigMovAnimalEnc.fechaingreso, addFrigMovAnimalEnc.tipoorigen, ad" +
                    "dFrigMovAnimalEnc.origen, addFrigMovAnimalEnc.comuna, addFrigMovAnimalEnc.ciu" +
                    "dad, \r\n\taddFrigMovAnimalEnc.irecepcion, addFrigMovAnimalEnc.guiafactura, addF" +
                    "rigMovAnimalEnc.guialibretrans, addFrigMovAnimalEnc.observaciones, \r\n\taddFri" +
                    "gMovAnimalEnc.parteentrada, addFrigMovAnimalEnc.estado, addFrigMovAnimalEnc.t" +
                    "iporeferencia, addFrigMovAnimalEnc.loging, \r\n\taddFrigMovAnimalEnc.fecing, add" +
                    "FrigMovAnimalEnc.logmod, addFrigMovAnimalEnc.fecmod, conCtacte.rutcte, conCta" +
                    "cte.digcte, conCtacte.nomcte, \r\n\tpriRegion.descripcion, priComuna.descripcion" +
                    " AS descomuna, addFrigPrediosFerias.descripcion AS predioferia\r\n\tFROM        " +
                    "    priRegion INNER JOIN\r\n\tpriComuna ON priRegion.idRegion = priComuna.idRegi" +
                    "on RIGHT OUTER JOIN\r\n                         addFrigMovAnimalEnc LEFT OUTE" +
                    "R JOIN\r\n                         addFrigPrediosFerias ON addFrigMovAnimalEnc" +
                    ".tipoorigen = addFrigPrediosFerias.tipo AND addFrigMovAnimalEnc.origen = addF" +
                    "rigPrediosFerias.codigo ON \r\n                         priComuna.idComuna = add" +
                    "FrigMovAnimalEnc.comuna LEFT OUTER JOIN\r\n                         conCtacte ON" +
                    " addFrigMovAnimalEnc.rut = conCtacte.rutcte\r\nWHERE addFrigMovAnimalEnc" +
                    ".correlativo = \'" + 
                    this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'");
        }
        
        public void GetaddFrigMovAnimalDetalle_SqlCommand(object sender, System.EventArgs e)
        {
            addFrigMovAnimalDetalle.SqlCommand = ("select * ,1 as sumalinea from addFrigMovAnimalDetalle WHERE idcorrelativo = \'" + 
                    (this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'\r\nAND (CONVERT(VARCHAR,convert(date, fechafaena),105)  = @fechafaena or @fecha" +
                        "faena = \'(TODO)\')\r\n"));
            addFrigMovAnimalDetalle.Parameters["@fechafaena"].ParameterValue = fechafaena;
        }
        
        public void GetFechasFaena_SqlCommand(object sender, System.EventArgs e)
        {
            FechasFaena.SqlCommand = ("SELECT  \'(TODO)\' AS descripcion,GETDATE() AS  fechafaena \r\nUNION \t\r\nselect CONVERT(VA" +
                    "RCHAR,convert(date, fechafaena),105) as descripcion,convert(date, fechafaena) " +
                    "as fechafaena from addFrigMovAnimalDetalle \r\nWHERE idcorrelativo=\'" + 
                    (this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\'\r\ngroup by fechafaena"));
        }
        
        /// <summary>
        /// Returns one summary row for the same filter as the detail query: the number of lines and
        /// the sum of kilos.
        /// </summary>
        public void GetaddFrigMovAnimalDetalleTotal_SqlCommand(object sender, System.EventArgs e)
        {
            // COUNT(linea) counts only non-null linea values, and SUM(kgstotal) ignores nulls.
            // With no matching rows, totlineas is 0 and totalkilos is NULL. For example, rows with
            // kgstotal 10, 20 and NULL give totalkilos 30.
            addFrigMovAnimalDetalleTotal.SqlCommand = ("SELECT COUNT(linea) AS totlineas,sum(kgstotal) as totalkilos\r\n\tFROM  addFrigMov" +
                    "AnimalDetalle \r\nWHERE idcorrelativo=\'" + 
                    (this.ToString(idcorrelativo).Replace("\'", "\'\'") + "\' AND (CONVERT(VARCHAR,convert(date, fechafaena),105)  = @fechafaena or @fechafaena = \'(TODO)\')" +
                        "\r\n"));
            // Bound the same way as in GetaddFrigMovAnimalDetalle_SqlCommand, so the totals and
            // the listed lines use the same date filter when both read the same fechafaena.
            addFrigMovAnimalDetalleTotal.Parameters["@fechafaena"].ParameterValue = fechafaena;
        }
        
        /// <summary>
        /// Typed view of the company row returned by sp_Registro_Sel. Each property reads its
        /// column by name from the current row and converts it with StiReport.ChangeType.
        /// </summary>
        public class sp_Registro_SelDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The first argument selects the connection and the next two give the source's name
            /// and alias. The query text is left empty here and is set by
            /// Getsp_Registro_Sel_SqlCommand.
            /// </summary>
            public sp_Registro_SelDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_Registro_Sel", "sp_Registro_Sel", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// The column key in the indexer must match the name the procedure returns exactly, and
            /// the value is cast to int after conversion. The other properties follow the same
            /// pattern with their own types.
            /// </summary>
            public virtual int idcomuna
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idcomuna"], typeof(int), true)));
                }
            }
            
            public virtual string empresa
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["empresa"], typeof(string), true)));
                }
            }
            
            public virtual int rutemp
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rutemp"], typeof(int), true)));
                }
            }
            
            public virtual string digemp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digemp"], typeof(string), true)));
                }
            }
            
            public virtual string diremp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["diremp"], typeof(string), true)));
                }
            }
            
            public virtual int regemp
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["regemp"], typeof(int), true)));
                }
            }
            
            public virtual string ciudad
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            
            public virtual string fonemp1
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["fonemp1"], typeof(string), true)));
                }
            }
            
            public virtual string faxemp1
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["faxemp1"], typeof(string), true)));
                }
            }
            
            public virtual string emaemp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["emaemp"], typeof(string), true)));
                }
            }
            
            public virtual string giremp
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["giremp"], typeof(string), true)));
                }
            }
            
            public virtual string Comuna
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["Comuna"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// Binary column read as a byte array, for example image data. It holds raw bytes and
            /// is not converted to any image type here.
            /// </summary>
            public virtual byte[] imagen1
            {
                get
                {
                    return ((byte[])(Stimulsoft.Report.StiReport.ChangeType(this["imagen1"], typeof(byte[]), true)));
                }
            }
        }
        
        /// <summary>
        /// Typed row view for the starting-unit lookup. The query always filters on one idUniNeg,
        /// so at most the rows with that id appear.
        /// </summary>
        public class DatosUnidadIniDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The query text is left empty here and is set by GetDatosUnidadIni_SqlCommand.
            /// </summary>
            public DatosUnidadIniDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosUnidadIni", "DatosUnidadIni", "", true, false, 30)
            {
            }
            
            public virtual int idUniNeg
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idUniNeg"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Same two-column shape as DatosUnidadIniDataSource, but fed by the UnidadFin filter.
        /// </summary>
        public class DatosUnidadFinDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public DatosUnidadFinDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosUnidadFin", "DatosUnidadFin", "", true, false, 30)
            {
            }
            
            public virtual int idUniNeg
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idUniNeg"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        public class venUnidadDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public venUnidadDataSource() : 
                    base("CONECCIONAPRIXUS", "venUnidad", "venUnidad", "", true, false, 30)
            {
            }
            
            public virtual int idUniNeg
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["idUniNeg"], typeof(int), true)));
                }
            }
            
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Row view for the branch picker, including the synthetic code 0 TODAS row.
        /// </summary>
        public class priSucursalesDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public priSucursalesDataSource() : 
                    base("CONECCIONAPRIXUS", "priSucursales", "priSucursales", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// Read as long, while the unit sources read idUniNeg as int, so the key types differ
            /// between the two lookups.
            /// </summary>
            public virtual long codsuc
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc"], typeof(long), true)));
                }
            }
            
            public virtual string nomsuc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Row view for the single branch matched by the Sucursales filter. It has the same columns
        /// and types as priSucursalesDataSource.
        /// </summary>
        public class DatosSucursalDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public DatosSucursalDataSource() : 
                    base("CONECCIONAPRIXUS", "DatosSucursal", "DatosSucursal", "", true, false, 30)
            {
            }
            
            public virtual long codsuc
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["codsuc"], typeof(long), true)));
                }
            }
            
            public virtual string nomsuc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomsuc"], typeof(string), true)));
                }
            }
        }
        
        /// <summary>
        /// Typed view of the sales-book rows returned by sp_conLibro_Venta for the date and unit
        /// range bound in Getsp_conLibro_Venta_SqlCommand.
        /// </summary>
        public class sp_conLibro_VentaDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// Same empty query text as the other sources; the handler supplies both the command
            /// and the four parameter values.
            /// </summary>
            public sp_conLibro_VentaDataSource() : 
                    base("CONECCIONAPRIXUS", "sp_conLibro_Venta", "sp_conLibro_Venta", "", true, false, 30)
            {
            }
            
            public virtual int tipo_documento
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["tipo_documento"], typeof(int), true)));
                }
            }
            
            public virtual string alias_doc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["alias_doc"], typeof(string), true)));
                }
            }
            
            public virtual string nomdoc
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomdoc"], typeof(string), true)));
                }
            }
            
            public virtual string libro
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["libro"], typeof(string), true)));
                }
            }
            
            public virtual long num_documento
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["num_documento"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// Converted to DateTime, so the date and time parts are both available to the report.
            /// </summary>
            public virtual System.DateTime fecha_ing
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecha_ing"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// rutcte is read as decimal here, while addFrigMovAnimalEncDataSource reads a column
            /// of the same name as int, so values from the two sources do not share one CLR type.
            /// </summary>
            public virtual decimal rutcte
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["rutcte"], typeof(decimal), true)));
                }
            }
            
            public virtual string digcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digcte"], typeof(string), true)));
                }
            }
            
            public virtual string nomcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomcte"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// The amount columns (Neto, Exento, Subtotal, Iva, Total) are all read as decimal,
            /// which keeps exact base-10 values when the report sums them.
            /// </summary>
            public virtual decimal Neto
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["Neto"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal Exento
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["Exento"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal Subtotal
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["Subtotal"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal Iva
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["Iva"], typeof(decimal), true)));
                }
            }
            
            public virtual decimal Total
            {
                get
                {
                    return ((decimal)(Stimulsoft.Report.StiReport.ChangeType(this["Total"], typeof(decimal), true)));
                }
            }
        }

        /// <summary>
        /// Row view for addFrigDeco, keyed by idcorrelativo. The count columns are read as long.
        /// </summary>
        public class addFrigDecoDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The query text is left empty here and is set by GetaddFrigDeco_SqlCommand.
            /// </summary>
            public addFrigDecoDataSource() : 
                    base("CONECCIONAPRIXUS", "addFrigDeco", "addFrigDeco", "", true, false, 30)
            {
            }
            
            public virtual long idcorrelativo
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["idcorrelativo"], typeof(long), true)));
                }
            }
            
            public virtual long cabeza
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["cabeza"], typeof(long), true)));
                }
            }
            
            public virtual long corazon
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["corazon"], typeof(long), true)));
                }
            }
            
            public virtual long higado
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["higado"], typeof(long), true)));
                }
            }
            
            public virtual long guata
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["guata"], typeof(long), true)));
                }
            }
            
            public virtual long tripa
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["tripa"], typeof(long), true)));
                }
            }
            
            public virtual long bazo
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["bazo"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// The indexer key contains a non-ASCII letter, so it must match the column name in the
            /// result exactly, including that character.
            /// </summary>
            public virtual long riñon
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["riñon"], typeof(long), true)));
                }
            }
            
            public virtual long patas
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["patas"], typeof(long), true)));
                }
            }
            
            public virtual long lengua
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["lengua"], typeof(long), true)));
                }
            }
            
            public virtual long lonco
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["lonco"], typeof(long), true)));
                }
            }
            
            public virtual long librillo
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["librillo"], typeof(long), true)));
                }
            }
            
            public virtual long potolin
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["potolin"], typeof(long), true)));
                }
            }
            
            public virtual long chunchul
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["chunchul"], typeof(long), true)));
                }
            }
            
            public virtual long otro
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["otro"], typeof(long), true)));
                }
            }
            
            public virtual string loging
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// fecing and fecmod are read as DateTime, and loging and logmod as strings.
            /// </summary>
            public virtual System.DateTime fecing
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual string logmod
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["logmod"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true)));
                }
            }
        }
        
        /// <summary>
        /// Row view for the header query in GetaddFrigMovAnimalEnc_SqlCommand, covering the header
        /// columns plus the joined customer, region, comuna and site names.
        /// </summary>
        public class addFrigMovAnimalEncDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            /// <summary>
            /// The query text is left empty here and is set by GetaddFrigMovAnimalEnc_SqlCommand.
            /// </summary>
            public addFrigMovAnimalEncDataSource() : 
                    base("CONECCIONAPRIXUS", "addFrigMovAnimalEnc", "addFrigMovAnimalEnc", "", true, false, 30)
            {
            }
            
            public virtual long correlativo
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["correlativo"], typeof(long), true)));
                }
            }
            
            public virtual long destino
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["destino"], typeof(long), true)));
                }
            }
            
            public virtual long rut
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["rut"], typeof(long), true)));
                }
            }
            
            public virtual long sucursal
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["sucursal"], typeof(long), true)));
                }
            }
            
            public virtual string contacto
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["contacto"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fechaingreso
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fechaingreso"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual long tipoorigen
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["tipoorigen"], typeof(long), true)));
                }
            }
            
            public virtual long origen
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["origen"], typeof(long), true)));
                }
            }
            
            public virtual long comuna
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["comuna"], typeof(long), true)));
                }
            }
            
            public virtual string ciudad
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["ciudad"], typeof(string), true)));
                }
            }
            
            public virtual string irecepcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["irecepcion"], typeof(string), true)));
                }
            }
            
            public virtual string guiafactura
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["guiafactura"], typeof(string), true)));
                }
            }
            
            public virtual string guialibretrans
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["guialibretrans"], typeof(string), true)));
                }
            }
            
            public virtual string observaciones
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["observaciones"], typeof(string), true)));
                }
            }
            
            public virtual long parteentrada
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["parteentrada"], typeof(long), true)));
                }
            }
            
            public virtual long estado
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["estado"], typeof(long), true)));
                }
            }
            
            public virtual long tiporeferencia
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["tiporeferencia"], typeof(long), true)));
                }
            }
            
            public virtual string loging
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["loging"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecing
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecing"], typeof(System.DateTime), true)));
                }
            }
            
            public virtual string logmod
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["logmod"], typeof(string), true)));
                }
            }
            
            public virtual System.DateTime fecmod
            {
                get
                {
                    return ((System.DateTime)(Stimulsoft.Report.StiReport.ChangeType(this["fecmod"], typeof(System.DateTime), true)));
                }
            }
            
            /// <summary>
            /// Comes from the LEFT JOIN to conCtacte, so it is null in the result when no customer
            /// matches the header's rut.
            /// </summary>
            public virtual int rutcte
            {
                get
                {
                    return ((int)(Stimulsoft.Report.StiReport.ChangeType(this["rutcte"], typeof(int), true)));
                }
            }
            
            public virtual string digcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["digcte"], typeof(string), true)));
                }
            }
            
            public virtual string nomcte
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["nomcte"], typeof(string), true)));
                }
            }
            
            public virtual string predioferia
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["predioferia"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// Holds priRegion.descripcion, the only unaliased descripcion column in the header
            /// query; the comuna's description arrives separately as descomuna.
            /// </summary>
            public virtual string descripcion
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descripcion"], typeof(string), true)));
                }
            }
            
            /// <summary>
            /// Aliased in the SQL as descomuna, so it does not clash with the region's descripcion
            /// column.
            /// </summary>
            public virtual string descomuna
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["descomuna"], typeof(string), true)));
                }
            }
        }
        
        public partial class addFrigMovAnimalDetalleDataSource : Stimulsoft.Report.Dictionary.StiSqlSource
        {
            public addFrigMovAnimalDetalleDataSource() : 
                    base("CONECCIONAPRIXUS", "addFrigMovAnimalDetalle", "addFrigMovAnimalDetalle", "", true, false, 30)
            {
            }
            
            /// <summary>
            /// The key shared with the header's correlativo and with addFrigDeco.idcorrelativo; all
            /// three queries filter on the same idcorrelativo variable.
            /// </summary>
            public virtual long idcorrelativo
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["idcorrelativo"], typeof(long), true)));
                }
            }
            
            /// <summary>
            /// linea is the column that GetaddFrigMovAnimalDetalleTotal_SqlCommand counts to
            /// produce totlineas.
            /// </summary>
            public virtual long linea
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["linea"], typeof(long), true)));
                }
            }
            
            public virtual long tipoanimal
            {
                get
                {
                    return ((long)(Stimulsoft.Report.StiReport.ChangeType(this["tipoanimal"], typeof(long), true)));
                }
            }
            
            public virtual string codigoinicial
            {
                get
                {
                    return ((string)(Stimulsoft.Report.StiReport.ChangeType(this["codigoinicial"], typeof(string), true)));
                }
            }
        }
    }
}
