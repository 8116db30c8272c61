using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;
using DORVOLIO.Models.Dto;
using DORVOLIO.TicketBAI.Modelo;
using Newtonsoft.Json;

// E-invoice (TicketBAI) request and answer objects. They travel as JSON to and from the TicketBAI
// web API (/factura/alta, /factura/anulacion, /factura/datos, /verificacion_presencial,
// /comprobar_nif); the property names are the field names of that API. E_Invoice keeps a request
// and its answer as JSON columns.
namespace DORVOLIO.TicketBAI
{
    /// <summary>
    /// The issuer sent with every call: its NIF and the API key (codigo).
    /// </summary>
    public class Titular
    {
        public string nif { get; set; }
        public string codigo { get; set; }
    }

    /// <summary>
    /// Register an invoice (/factura/alta). With titular, factura (serie, numero, fecha) and
    /// sujetoFactura only, the same object asks for the annulment of that invoice
    /// (/factura/anulacion).
    /// </summary>
    public class FacturasAlta
    {
        public CabeceraInfo cabecera { get; set; }
        public Titular titular { get; set; }
        public SujetoFactura sujetoFactura { get; set; }
        public FacturaInfo factura { get; set; }
        /// <summary>
        /// The invoice lines. With detalles_con_iva 1 the amounts include VAT.
        /// </summary>
        public List<Detalle> detalles { get; set; }
        /// <summary>
        /// The recipient; only a standard (not simplified) invoice carries one.
        /// </summary>
        public Destinatario destinatario { get; set; }
        public List<Destinatario> destinatarios { get; set; }

        public enum FacturaTipo
        {
            Estandar,
            Simplificada
        }

        public class FacturaInfo
        {
            public FacturaInfoCabecera cabecera { get; set; }
            public string serie { get; set; }
            public int numero { get; set; }
            /// <summary>
            /// Issue date, dd-MM-yyyy.
            /// </summary>
            public string fecha { get; set; }
            public FacturaTipo FacturaTipo { get; set; }
            /// <summary>
            /// 1 when the line amounts include VAT.
            /// </summary>
            public int detalles_con_iva { get; set; }
            public string email { get; set; }
        }

        /// <summary>
        /// The invoice part of a new registration.
        /// </summary>
        public class Factura : FacturaInfo
        {
        }

        public class Destinatario
        {
            public int CustomerID { get; set; }
            public int Tipo { get; set; }
            public TaxType TaxType { get; set; }
            public string nombre { get; set; }
            public string nif { get; set; }
            public string domicilio { get; set; }
            public string codigo_postal { get; set; }
            public string localidad { get; set; }
            public string provincia { get; set; }
            /// <summary>
            /// 1 when the recipient pays the equivalence surcharge (recargo de equivalencia).
            /// </summary>
            public int re { get; set; }
            public int detalles_con_iva { get; set; }
        }

        public class Detalle
        {
            public string detalle { get; set; }
            public decimal cantidad { get; set; }
            public decimal importe_unitario { get; set; }
            /// <summary>
            /// cantidad x importe_unitario, before the discount.
            /// </summary>
            public decimal importe_bruto { get; set; }
            public decimal descuento { get; set; }
            public decimal descuento_porcentaje { get; set; }
            public decimal importe_total { get; set; }
            /// <summary>
            /// VAT rate in percent (21 for 21%).
            /// </summary>
            public float iva_tipo { get; set; }
            /// <summary>
            /// Set on a line not subject to (or exempt from) VAT.
            /// </summary>
            public NoSujeciones NoSujecion { get; set; }
        }

        public class NoSujeciones
        {
            public bool IGIC { get; set; }
            public bool IGICSpecified { get; set; }
            public bool IVA { get; set; }
            public bool IVAspecified { get; set; }
            public bool ExcentoEntregas { get; set; }
            public bool ExcentoExportacion { get; set; }
            public bool ExcentoIntracomunitarioOtro { get; set; }
            public bool ExcentoIntracomunitarioServicos { get; set; }
            public bool ExcentoIntracomunitarioVentas { get; set; }
            public int ExcentoIntracomunitarioVentas_Art { get; set; }
            public bool ExcentoLocalizacionDestinoServicios { get; set; }
            public bool SujetaSinInversionVenta { get; set; }
            public bool SujetaSinInversionVentaDestino { get; set; }
            public bool SujetaSinLocalizacion { get; set; }
            public bool ExcentoArt21 { get; set; }
            public bool ExcentoArt22 { get; set; }
            public bool ExcentoArt23 { get; set; }
            public bool ExcentoArt24 { get; set; }
            public bool ExcentoArt25 { get; set; }
            public string ExcentoArt21Desc { get; set; }
            public string ExcentoArt22Desc { get; set; }
            public string ExcentoArt23Desc { get; set; }
            public string ExcentoArt24Desc { get; set; }
            public string ExcentoArt25Desc { get; set; }
        }
    }

    /// <summary>
    /// Header of a registration: the format version, and the series and number the invoice is
    /// registered under.
    /// </summary>
    public class CabeceraInfo
    {
        public string IDVersionTBAI { get; set; }
        public string serie { get; set; }
        public string numero { get; set; }
    }

    /// <summary>
    /// The answer to /factura/alta (and the registered invoice inside a /factura/datos answer).
    /// ErrorCodigo 0 means accepted. ErrorCode/Error and Estado are the same values under the
    /// names other callers read; they are not sent, so each value has one field on the wire.
    /// </summary>
    public class FacturasRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
        [JsonIgnore]
        public int ErrorCode { get => ErrorCodigo; set => ErrorCodigo = value; }
        [JsonIgnore]
        public string Error { get => ErrorDescripcion; set => ErrorDescripcion = value; }
        /// <summary>
        /// State of the registration: "Correcto", or a text containing "Rechazado".
        /// </summary>
        public string estado { get; set; }
        [JsonIgnore]
        public string Estado { get => estado; set => estado = value; }
        public CabeceraRespone cabecera { get; set; }
        public FacturaRespone factura { get; set; }
        public List<DetalleRespone> detalles { get; set; }
        /// <summary>
        /// Totals by VAT rate.
        /// </summary>
        public List<Iva> ivas { get; set; }
        public List<RespuestaLinea> RespuestaLineas { get; set; }
        /// <summary>
        /// "serie/numero" and the e-mail the invoice went to.
        /// </summary>
        public ValueFR value { get; set; }
        public string enlaceQR { get; set; }
        public WeChatMPTicketBAI WeChatMP { get; set; }

        public class CabeceraRespone
        {
            public string serie { get; set; }
            public int numero { get; set; }
        }

        public class FacturaRespone
        {
            public string serie { get; set; }
            public int numero { get; set; }
            /// <summary>
            /// dd-MM-yyyy
            /// </summary>
            public string fecha { get; set; }
            /// <summary>
            /// HH:mm:ss
            /// </summary>
            public string hora { get; set; }
            public string zonahoraria { get; set; }
            public decimal? importe_total_factura { get; set; }
            public string estado { get; set; }
            /// <summary>
            /// "Prueba" when registered on the test environment.
            /// </summary>
            public string entorno { get; set; }
            /// <summary>
            /// The TicketBAI identifier of the invoice.
            /// </summary>
            public string tbai { get; set; }
            /// <summary>
            /// The text of the invoice's QR code (its check URL).
            /// </summary>
            public string qr { get; set; }
        }

        public class DetalleRespone
        {
            public decimal cantidad { get; set; }
        }

        public class Iva
        {
            /// <summary>
            /// VAT rate in percent.
            /// </summary>
            public decimal tipo_iva { get; set; }
            [JsonProperty("base")]
            public decimal _base { get; set; }
            public decimal cuota_iva { get; set; }
            public decimal tipo_re { get; set; }
            public decimal cuota_re { get; set; }
            public decimal total { get; set; }
        }

        public class RespuestaLinea
        {
            public string CodigoRespuesta { get; set; }
            public string Descripcion { get; set; }
        }
    }

    public class WeChatMPTicketBAI
    {
        public string mini_app_id { get; set; }
        public string page { get; set; }
    }

    /// <summary>
    /// A registration with its answer, as one invoice record of an order.
    /// </summary>
    public class InvoiceObject
    {
        public int orderID { get; set; }
        public string serie { get; set; }
        public string numero { get; set; }
        public FacturasAlta request { get; set; }
        public FacturasRespone response { get; set; }
    }

    /// <summary>
    /// Look up a registered invoice (/factura/datos).
    /// </summary>
    public class FacturaExist
    {
        public Titular titular { get; set; }
        public FacturasAlta.FacturaInfo factura { get; set; }
    }

    /// <summary>
    /// Look up a registered invoice (/factura/datos) by the values of a stored answer.
    /// </summary>
    public class FacturaExistQueryParam
    {
        public Titular titular { get; set; }
        public string serie { get; set; }
        public int numero { get; set; }
        public string fecha { get; set; }
        public string zonahoraria { get; set; }
    }

    /// <summary>
    /// The answer to /factura/datos: the registered invoice in rt, null when there is none.
    /// </summary>
    public class FacturaExistRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
        public string id { get; set; }
        public FacturasRespone rt { get; set; }
    }

    /// <summary>
    /// Annul a registered invoice (/factura/anulacion).
    /// </summary>
    public class FormatoRetorno
    {
        public Titular titular { get; set; }
        public FacturasAlta.FacturaInfo factura { get; set; }
    }

    /// <summary>
    /// The answer to /factura/anulacion: the annulled invoice and its new state.
    /// </summary>
    public class FormatoRetornoRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
        public FacturasRespone.FacturaRespone factura { get; set; }
    }

    /// <summary>
    /// Face-to-face check of the issuer's credentials (/verificacion_presencial).
    /// </summary>
    public class Verifications
    {
        public Titular titular { get; set; }
    }

    public class VerificationRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
    }

    /// <summary>
    /// The NIF and name to check.
    /// </summary>
    public class Comprobar
    {
        public string nif { get; set; }
        public string nombre { get; set; }
    }

    /// <summary>
    /// Check a customer's NIF (/comprobar_nif).
    /// </summary>
    public class VerificationNIF
    {
        public Titular titular { get; set; }
        public Comprobar comprobar { get; set; }
    }

    /// <summary>
    /// ErrorCodigo 0 when the NIF is valid.
    /// </summary>
    public class VerificationNIFRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
    }

    /// <summary>
    /// What a request asks of the service.
    /// </summary>
    public enum ProductType
    {
        FacturasAlta,
        FacturasAnulacion
    }

    /// <summary>
    /// F: full invoice to a recipient with a NIF; T: ticket (simplified invoice).
    /// </summary>
    public enum TipoFactura
    {
        F,
        T
    }

    public enum TaxType
    {
        StandartTax
    }

    public enum InvoiceFormat
    {
        正常
    }

    /// <summary>
    /// Kind of person in a recipient block (Destinatario.Tipo).
    /// </summary>
    public enum TipoPersonaDirDatosBloqueSoftware
    {
        Empresa
    }

    /// <summary>
    /// One invoice line kept as seven values.
    /// </summary>
    public class InvoiceLine<T1, T2, T3, T4, T5, T6, T7>
    {
    }

    /// <summary>
    /// A message for the user. There is no window toolkit in this library, so it is written to the
    /// console.
    /// </summary>
    public class MsgContent
    {
        private readonly string content;
        private readonly string title;

        public MsgContent(string content, string title, bool showCancel, object owner, int icon, double fontSize)
        {
            this.content = content;
            this.title = title;
        }

        public Task ShowAsync()
        {
            Console.WriteLine($"[{title}] {content}");
            return Task.CompletedTask;
        }
    }
}

namespace DORVOLIO.TicketBAI.Modelo
{
    /// <summary>
    /// Who the invoice is for, as the kind of invoice it makes.
    /// </summary>
    public class SujetoFactura
    {
        public DORVOLIO.TicketBAI.TipoFactura tipoFactura { get; set; }
    }
}

namespace DORVOLIO.TicketBAI
{
    // The other countries' e-invoice payloads. E_Invoice only stores them as JSON; no field of them
    // is read in this program.
    public class GuatemalaEInvoice
    {
        public class GuatemalaEInvoiceRespone
        {
        }
    }
}

namespace DORVOLIO.TicketBAI.EcuadorEInvoice
{
    public class EcuadorInvoice
    {
    }

    public class EcuadorEInvoiceRespone
    {
    }
}

namespace DORVOLIO.TicketBAI.PeruModels
{
    public class PeruInvoice
    {
    }

    public class PeruEInvoiceRespone
    {
    }
}

namespace DORVOLIO.TicketBAI.PortugalModels
{
    public class PortugalInvoice
    {
    }

    public class PortugalEInvoiceRespone
    {
    }
}

namespace DORVOLIO.TicketBAI.PanamaModels
{
    public class PanamaEInvoiceRespone
    {
    }
}

namespace TfhkaPaWebService
{
    public class DocumentoElectronico
    {
    }
}

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// Header of the invoice part: who issues it.
    /// </summary>
    public class FacturaInfoCabecera
    {
        public string IDEmisorFactura { get; set; }
    }

    /// <summary>
    /// The registered invoice as "serie/numero" (Valor) and the e-mail it was sent to.
    /// </summary>
    public class ValueFR
    {
        public string Valor { get; set; }
        public string EmailDestino { get; set; }
    }
}

namespace DG
{
    public static class BelretroSafeProgram
    {
        /// <summary>
        /// The day's key: the MD5 of the date (yyyyMMdd) as 32 lower-case hex digits. A link made
        /// today carries it, so the page it opens can check the link is of the same day.
        /// </summary>
        public static string GetMD5Key()
        {
            using (var md5 = MD5.Create())
            {
                var hash = md5.ComputeHash(Encoding.UTF8.GetBytes(DateTime.Now.ToString("yyyyMMdd")));
                var sb = new StringBuilder();
                foreach (var b in hash) sb.Append(b.ToString("x2"));
                return sb.ToString();
            }
        }
    }
}
