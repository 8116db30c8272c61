// The e-invoice helpers; they read the program's database through DORVOLIO.Restaurant.Startup.fsql().
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading.Tasks;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Restaurant;
using DORVOLIO.TicketBAI.Modelo;
using DORVOLIO.TicketBAI.Modelos;
using Newtonsoft.Json;
using static DORVOLIO.TicketBAI.Utils.Utils;

namespace DORVOLIO.TicketBAI
{
    /// <summary>
    /// Builds the TicketBAI requests for an order from the database. Rservice sends them.
    /// </summary>
    public static class Service_TicketBAI
    {
        /// <summary>
        /// The registration of the order's invoice. The order's invoice customer (ShipCustomerID)
        /// with a NIF of more than five characters makes a full invoice (series F) that carries
        /// the customer; otherwise it is a ticket (series T). The number is the next one in the
        /// series after those already stored in E_Invoice. Line amounts include VAT unless the
        /// order says TaxInclude false; a line without a rate takes defaultTax (a fraction such as
        /// 0.21, or a percent such as 21).
        /// </summary>
        public static FacturasAlta FacturasAlta_Generar(int OrderID, string taxNumber, float defaultTax)
        {
            var fsql = Startup.fsql();
            var order = fsql.Select<ResOrders>().Where(a => a.OrderID == OrderID).First();
            var customer = string.IsNullOrWhiteSpace(order.ShipCustomerID) ? null
                : fsql.Select<ResCustomers>().Where(a => a.CustomerID == order.ShipCustomerID).First();
            var tipo = (customer?.TaxNumber ?? "").Trim().Length > 5 ? TipoFactura.F : TipoFactura.T;
            var serie = tipo.ToString();
            var numero = fsql.Select<E_Invoice>().Where(a => a.serie == serie).ToList(a => a.numero)
                .Select(a => int.TryParse(a, out var n) ? n : 0).DefaultIfEmpty(0).Max() + 1;
            var conIva = order.TaxInclude == false ? 0 : 1;

            var detalles = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == OrderID).ToList().Select(a =>
            {
                var cantidad = a.Quantity ?? 0;
                var bruto = Math.Round(cantidad * a.UnitPrice, 2);
                var porcentaje = (decimal)(a.Discount ?? 0);
                var descuento = Math.Round(bruto * porcentaje / 100, 2);
                return new FacturasAlta.Detalle
                {
                    detalle = a.ProductName,
                    cantidad = cantidad,
                    importe_unitario = a.UnitPrice,
                    importe_bruto = bruto,
                    descuento = descuento,
                    descuento_porcentaje = porcentaje,
                    importe_total = bruto - descuento,
                    iva_tipo = Porcentaje(a.Tax ?? defaultTax),
                };
            }).ToList();

            return new FacturasAlta
            {
                cabecera = new CabeceraInfo { serie = serie, numero = numero.ToString() },
                titular = GetTitular(taxNumber),
                sujetoFactura = new SujetoFactura { tipoFactura = tipo },
                factura = new FacturasAlta.Factura
                {
                    serie = serie,
                    numero = numero,
                    fecha = Fecha(DateTime.Now),
                    FacturaTipo = tipo == TipoFactura.F ? FacturasAlta.FacturaTipo.Estandar : FacturasAlta.FacturaTipo.Simplificada,
                    detalles_con_iva = conIva,
                },
                detalles = detalles,
                destinatario = tipo == TipoFactura.T ? null : new FacturasAlta.Destinatario
                {
                    nombre = customer.CompanyName,
                    nif = customer.TaxNumber.Trim(),
                    domicilio = customer.Address,
                    codigo_postal = customer.PostalCode,
                    localidad = customer.City,
                    provincia = customer.Region,
                    detalles_con_iva = conIva,
                    TaxType = TaxType.StandartTax,
                },
            };
        }

        /// <summary>
        /// The request of the given kind for the order, issued with the configured NIF. For
        /// FacturasAnulacion: the annulment of the order's newest accepted invoice (its series,
        /// number and date); it throws when the order has none.
        /// </summary>
        public static FacturasAlta GenerarTicketBAI(int OrderID, ProductType productType)
        {
            if (productType != ProductType.FacturasAnulacion)
            {
                return FacturasAlta_Generar(OrderID, GetConfig("NIF"),
                    float.TryParse(GetConfig("IvaPercentageDefault"), NumberStyles.Float, CultureInfo.InvariantCulture, out var iva) ? iva : 10);
            }
            var invoice = Startup.fsql().Select<E_Invoice>().Where(a => a.OrderID == OrderID).OrderByDescending(a => a.ID).ToList()
                .FirstOrDefault(a => a.CustomerName != "Retorno" && a.ResponseTbai != null && a.ResponseTbai.ErrorCodigo == 0)
                ?? throw new InvalidOperationException($"OrderID {OrderID}: no registered invoice to annul");
            int.TryParse(invoice.numero, out var numero);
            return new FacturasAlta
            {
                cabecera = new CabeceraInfo { serie = invoice.serie, numero = invoice.numero },
                titular = GetTitular(GetConfig("NIF")),
                sujetoFactura = new SujetoFactura { tipoFactura = invoice.IsTicket ? TipoFactura.T : TipoFactura.F },
                factura = new FacturasAlta.FacturaInfo
                {
                    serie = invoice.serie,
                    numero = numero,
                    fecha = invoice.ResponseTbai.factura?.fecha,
                },
            };
        }
    }

    /// <summary>
    /// The VAT reports (informes de IVA) the TicketBAI API sums from the invoices it registered.
    /// </summary>
    public static class Service
    {
        /// <summary>
        /// One row per month and VAT rate in the period. Throws with the API's description when it
        /// answers an error.
        /// </summary>
        public static async Task<List<TicketBai_InformesDeIvaBase>> Get_InformesDeIvaRes(DateTime datestart, DateTime dateend, Titular titular)
        {
            var (_, respone) = await Informe(datestart, dateend, titular, "mes");
            return respone.detalles;
        }

        /// <summary>
        /// One row per day and VAT rate in the period, with the issuer's name and the number of
        /// invoices; info is the API's answer as text. Throws like Get_InformesDeIvaRes.
        /// </summary>
        public static async Task<(string info, TicketBai_InformesDeIva 报表数据)> Get_InformesDeIvaDay(DateTime datestart, DateTime dateend, Titular titular)
        {
            var (info, respone) = await Informe(datestart, dateend, titular, "dia");
            return (info, new TicketBai_InformesDeIva { Nombre = respone.nombre, N_facturas = respone.n_facturas, Detalles = respone.detalles });
        }

        static async Task<(string info, InformeIvaRespone respone)> Informe(DateTime datestart, DateTime dateend, Titular titular, string agrupacion)
        {
            var request = JsonConvert.SerializeObject(new InformeIva
            {
                titular = titular,
                desde = Fecha(datestart),
                hasta = Fecha(dateend),
                agrupacion = agrupacion,
            }, new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
            // An error answer carries its JSON body too, so the body is read whatever the status.
            var answer = await new DORVOLIO.API.AppResService(null).fetch(UrlApi + "/informe_iva", request, "POST", returnErrorBody: true);
            var respone = JsonConvert.DeserializeObject<InformeIvaRespone>(answer) ?? throw new Exception("API return null");
            if (respone.ErrorCodigo != 0) throw new Exception(respone.ErrorDescripcion);
            respone.detalles ??= new List<TicketBai_InformesDeIvaBase>();
            return (JsonConvert.SerializeObject(respone, Formatting.Indented), respone);
        }

        /// <summary>
        /// Totals of one VAT rate in one period (a month, yyyy-MM, or a day, dd-MM-yyyy).
        /// </summary>
        public class TicketBai_InformesDeIvaBase
        {
            [JsonProperty("periodo")]
            public string Periodo { get; set; }
            [JsonProperty("tipo_iva")]
            public decimal Tipo_iva { get; set; }
            [JsonProperty("base")]
            public decimal Base { get; set; }
            [JsonProperty("cuota_iva")]
            public decimal Cuota_iva { get; set; }
            [JsonProperty("cuota_re")]
            public decimal Cuota_re { get; set; }
            [JsonProperty("total")]
            public decimal Total { get; set; }
            [JsonProperty("n_facturas")]
            public int N_facturas { get; set; }
        }

        /// <summary>
        /// The daily report: the issuer's name, the number of invoices and the rows.
        /// </summary>
        public class TicketBai_InformesDeIva
        {
            public string Nombre { get; set; }
            public int N_facturas { get; set; }
            public List<TicketBai_InformesDeIvaBase> Detalles { get; set; } = new List<TicketBai_InformesDeIvaBase>();
        }
    }
}

namespace DORVOLIO.TicketBAI.Modelos
{
    /// <summary>
    /// Ask the API (/informe_iva) for the VAT report of a period (dates dd-MM-yyyy, both
    /// included), by month ("mes") or by day ("dia").
    /// </summary>
    public class InformeIva
    {
        public Titular titular { get; set; }
        public string desde { get; set; }
        public string hasta { get; set; }
        public string agrupacion { get; set; }
    }

    public class InformeIvaRespone
    {
        public int ErrorCodigo { get; set; }
        public string ErrorDescripcion { get; set; }
        public string nombre { get; set; }
        public int n_facturas { get; set; }
        public List<Service.TicketBai_InformesDeIvaBase> detalles { get; set; }
    }
}

namespace DORVOLIO.TicketBAI.Utils
{
    public static class Utils
    {
        /// <summary>
        /// A blank ticketbaiApi setting falls back to the public endpoint, as in Rservice.
        /// </summary>
        public static string UrlApi => string.IsNullOrWhiteSpace(GetConfig("ticketbaiApi")) ? "https://api.tbai.eu:5244" : GetConfig("ticketbaiApi");

        /// <summary>
        /// A configWeb value by key name, "" when missing.
        /// </summary>
        public static string GetConfig(string keyname) =>
            Startup.fsql().Select<ConfigWebLite>().ToList().FirstOrDefault(a => a.keyname == keyname)?.kevalue ?? "";

        /// <summary>
        /// The issuer, with the same fall-backs as Rservice: a blank or "demo" NIF is the demo
        /// NIF, a blank or "demo" API key the placeholder key.
        /// </summary>
        public static Titular GetTitular(string taxNumber)
        {
            var apiKey = GetConfig("ticketbaiApiKey");
            return new Titular
            {
                nif = string.IsNullOrWhiteSpace(taxNumber) || taxNumber == "demo" ? "X0000000T" : taxNumber,
                codigo = string.IsNullOrWhiteSpace(apiKey) || apiKey == "demo" ? "YOUR_TICKETBAI_API_KEY" : apiKey,
            };
        }

        /// <summary>
        /// A date as the API writes it, dd-MM-yyyy.
        /// </summary>
        public static string Fecha(DateTime date) => date.ToString("dd-MM-yyyy", CultureInfo.InvariantCulture);

        /// <summary>
        /// A VAT rate in percent: a fraction (0.21, as stored on order lines) becomes 21; a rate
        /// already in percent (21) stays.
        /// </summary>
        public static float Porcentaje(float tax) => tax > 1 ? tax : (float)Math.Round(tax * 100d, 2);
    }
}
