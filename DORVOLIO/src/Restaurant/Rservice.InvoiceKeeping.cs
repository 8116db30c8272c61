using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.TicketBAI;
using static DORVOLIO.TicketBAI.FacturasAlta;

namespace DORVOLIO.Restaurant
{
    /// <summary>
    /// The TicketBAI invoice of an order: filling the registration request, and keeping the invoice.
    /// </summary>
    public partial class Rservice
    {
        /// <summary>The e-invoice module of the product: dates kept in the settings and the annulment request.</summary>
        private readonly ProductModules product = new ProductModules();

        /// <summary>
        /// Fills the request from the order: series and number, date, lines and, for a full invoice, the
        /// customer it is made out to (Service_TicketBAI reads the order).
        /// </summary>
        private void GetInvoiceFromOrder(FacturasAlta fAlta, Destinatario destinatario, List<InvoiceLine<decimal, string, decimal, decimal?, decimal, decimal, float>> InvoiceDetails, int OrderID, float defaultTax, InvoiceFormat invoiceFormat)
        {
            var generated = Service_TicketBAI.FacturasAlta_Generar(OrderID, fAlta.factura.cabecera.IDEmisorFactura, defaultTax);
            fAlta.titular = generated.titular;
            fAlta.sujetoFactura = generated.sujetoFactura;
            fAlta.detalles = generated.detalles;
            fAlta.cabecera.serie = generated.cabecera.serie;
            fAlta.cabecera.numero = generated.cabecera.numero;
            generated.factura.cabecera = fAlta.factura.cabecera;
            fAlta.factura = generated.factura;
            var customer = generated.destinatario;
            if (customer == null) return;
            destinatario.nombre = customer.nombre;
            destinatario.nif = customer.nif;
            destinatario.domicilio = customer.domicilio;
            destinatario.codigo_postal = customer.codigo_postal;
            destinatario.localidad = customer.localidad;
            destinatario.provincia = customer.provincia;
            destinatario.detalles_con_iva = customer.detalles_con_iva;
            destinatario.TaxType = customer.TaxType;
        }

        /// <summary>The shop's side of the request: the issuer (its NIF and API key) when the order gave none.</summary>
        private void GetInvoiceFromTable(string taxNumber, FacturasAlta fAlta, Destinatario destinatario)
        {
            fAlta.titular ??= DORVOLIO.TicketBAI.Utils.Utils.GetTitular(taxNumber);
        }

        /// <summary>
        /// Keeps a registered invoice in E_Invoice and marks the order with it: the TicketBAI identifier
        /// (Orders.EInvoiceUUID), the number and the QR link printed on the ticket.
        /// </summary>
        private void SaveInvoice(InvoiceObject obj)
        {
            var order = fsql.Select<ResOrders>().Where(a => a.OrderID == obj.orderID).First();
            var uuid = obj.response.factura?.tbai ?? $"{obj.serie}/{obj.numero}";
            fsql.Insert(new E_Invoice
            {
                OrderID = obj.orderID,
                serie = obj.serie,
                numero = obj.numero,
                IsTicket = obj.request.sujetoFactura?.tipoFactura == TipoFactura.T,
                CustomerID = order?.ShipCustomerID,
                CustomerName = obj.request.destinatario?.nombre ?? order?.CustomerName,
                UUID = uuid,
                Url = obj.response.factura?.qr ?? obj.response.enlaceQR,
                RequestTbai = obj.request,
                ResponseTbai = obj.response,
                TipoFactura = ProductType.FacturasAlta.ToString(),
                status = obj.response.ErrorCodigo == 0 ? "Signed" : "Rejected",
                taxNumber = obj.request.titular?.nif,
                OperationDate = DateTime.Now,
                AmountTotal = obj.response.factura?.importe_total_factura ?? 0,
            }).ExecuteAffrows();
            if (obj.response.ErrorCodigo == 0)
                fsql.Update<ResOrders>().Set(a => a.EInvoiceUUID, uuid).Set(a => a.EInvoiceNumber, $"{obj.serie}/{obj.numero}")
                    .Where(a => a.OrderID == obj.orderID).ExecuteAffrows();
        }

        /// <summary>Puts the customer's e-mail into the stored requests of the order's invoices.</summary>
        private void UpdateInvoiceEmail(string orderID, string email)
        {
            var id = Convert.ToInt32(orderID);
            foreach (var invoice in fsql.Select<E_Invoice>().Where(a => a.OrderID == id).ToList())
            {
                if (invoice.RequestTbai?.factura == null) continue;
                invoice.RequestTbai.factura.email = email;
                fsql.Update<E_Invoice>().Set(a => a.RequestTbai, invoice.RequestTbai).Where(a => a.ID == invoice.ID).ExecuteAffrows();
            }
        }

        public class ProductModules
        {
            public TicketBAIModule TicketBAI { get; } = new TicketBAIModule();

            /// <summary>
            /// The date kept in the setting <paramref name="keyname"/>; a setting that holds no date is
            /// given the date of <paramref name="getDate"/>, which is stored and returned.
            /// </summary>
            public DateTime? GetSetFromConfig(string keyname, Func<DateTime> getDate)
            {
                var fsql = Startup.fsql();
                var value = fsql.Select<ConfigWeb>().Where(a => a.keyname == keyname).First(a => a.kevalue);
                if (DateTime.TryParse(value, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out var date)) return date;
                date = getDate();
                var text = date.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture);
                if (value == null) fsql.Insert(new ConfigWeb { keyname = keyname, kevalue = text, Descr = keyname }).ExecuteAffrows();
                else fsql.Update<ConfigWeb>().Set(a => a.kevalue, text).Where(a => a.keyname == keyname).ExecuteAffrows();
                return date;
            }
        }

        public class TicketBAIModule
        {
            /// <summary>The annulment request of the order's newest accepted invoice, issued with <paramref name="taxNumber"/>.</summary>
            public Task<FormatoRetorno> 删除发票(int OrderID, string taxNumber)
            {
                var request = Service_TicketBAI.GenerarTicketBAI(OrderID, ProductType.FacturasAnulacion);
                return Task.FromResult(new FormatoRetorno { titular = DORVOLIO.TicketBAI.Utils.Utils.GetTitular(taxNumber), factura = request.factura });
            }
        }
    }
}
