/*
 * Turns a restaurant order into an electronic invoice request, sends it, and stores the result.
 * The file can also send an order ticket to a printer. Factura reads the order's customer and
 * detail lines and maps each line to an invoice detail. It decides between a standard and a
 * simplified invoice from the customer's tax number, stores an E_Invoice row, posts the request
 * through FacturaAlta, and writes the reply back to both the E_Invoice row and the ResOrders row.
 * Factura reports failures as a FacturasRespone with ErrorCode 1 instead of throwing. OrderPrint
 * picks a printer from category settings and retries once on a different known printer.
 */
using DORVOLIO.EnumsRes;
using DORVOLIO.Models;
using DORVOLIO.Models.Base;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Restaurant;
using DORVOLIO.TicketBAI;
using Densen.DataAcces;
using FreeSql;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {

        /// <summary>
        /// taxNumber selects the issuer through GetTitular. defaultTax is the percentage used for
        /// detail lines whose Tax is null.
        /// </summary>
        public async Task<FacturasRespone> Factura(int OrderID, string taxNumber, float defaultTax = 10.0f)
        {

            try
            {
                // Starts with only the order ID. It gets its database ID after the insert and its
                // response fields after the API call.
                var e_Invoice = new E_Invoice() { OrderID = OrderID }; 

                // Projects the order's customer into the invoice recipient. First() throws when no
                // order matches, and the outer catch turns that into an ErrorCode 1 response.
                var destinatario = fsql.Select<ResOrders>()
                    .Where(a => a.OrderID == OrderID)
                    .Include(a => a.Customers)
                    .Take(1)
                    .ToList(a => new FacturasAlta.Destinatario
                    {
                        CustomerID = 1,
                        nombre = a.Customers.CompanyName,
                        nif = a.Customers.TaxNumber,
                        domicilio = a.Customers.Address,
                        codigo_postal = a.Customers.PostalCode,
                        localidad = a.Customers.City,
                        provincia = a.Customers.Region,
                        re = 0,
                        detalles_con_iva = 1,
                        TaxType = TaxType.StandartTax
                    }).First();

                bool isTaxFree = false;

                var orderLines = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == (int?)OrderID);
                           
                // Tax is stored as a fraction and scaled to a percentage, so 0.10 becomes 10.
                // DiscountedPrice is the per-unit discount amount: UnitPrice 20 with Discount 15
                // gives 3.
                var lines = orderLines.ToList(a => new
                {
                    Quantity = a.Quantity ?? 0,
                    ProductName = a.ProductName,
                    UnitPrice = a.UnitPrice, // PVP
                    PriceBase = a.PriceBase,
                    Discount = Convert.ToDecimal(a.Discount),
                    DiscountedPrice = a.UnitPrice * Convert.ToDecimal(a.Discount) / 100,
                    Tax = a.Tax != null ? a.Tax.Value * 100f : defaultTax // iva
                });
                

                List<FacturasAlta.Detalle> detalles = new List<FacturasAlta.Detalle>();
                lines.ForEach(a => {
                    // A line named "DM2" in any letter case with a negative unit price becomes a
                    // non-taxable detail. It has no discount and no iva_tipo. The return only ends
                    // this lambda call, so ForEach moves on to the next line.
                    if(a.ProductName!= null && new string[] { "DM2" }.Contains(a.ProductName.ToUpper()) && a.UnitPrice < 0)
                    {
                        // A tax of exactly 7 marks the line as IGIC. Any other rate marks it as
                        // IVA, with the article 21–25 exemption flags and their "Operación
                        // exenta." descriptions.
                        var isIgic = a.Tax == 7f;
                        isTaxFree = true;
                        var e_InvoiceTaxes = new DORVOLIO.TicketBAI.FacturasAlta.NoSujeciones()
                        {
                            IGIC = isIgic,
                            IGICSpecified = isIgic,
                            IVAspecified = !isIgic,
                            IVA = !isIgic,
                            ExcentoEntregas = false,
                            ExcentoExportacion = true,
                            ExcentoIntracomunitarioOtro = false,
                            ExcentoIntracomunitarioServicos = false,
                            ExcentoIntracomunitarioVentas = false,
                            ExcentoIntracomunitarioVentas_Art = 0,
                            ExcentoLocalizacionDestinoServicios = false,
                            SujetaSinInversionVenta = false,
                            SujetaSinInversionVentaDestino = false,
                            SujetaSinLocalizacion = false,
                            ExcentoArt21 = !isIgic,
                            ExcentoArt22 = !isIgic,
                            ExcentoArt23 = !isIgic,
                            ExcentoArt24 = !isIgic,
                            ExcentoArt25 = !isIgic,
                            ExcentoArt21Desc = !isIgic? "Operación exenta." : null,
                            ExcentoArt22Desc = !isIgic ? "Operación exenta." : null,
                            ExcentoArt23Desc = !isIgic ? "Operación exenta." : null,
                            ExcentoArt24Desc = !isIgic ? "Operación exenta." : null,
                            ExcentoArt25Desc = !isIgic ? "Operación exenta." : null,    
                        };

                        detalles.Add(new FacturasAlta.Detalle
                        {

                            cantidad = a.Quantity,
                            detalle = a.ProductName,
                            importe_unitario = a.UnitPrice,
                            importe_total = a.UnitPrice,
                            importe_bruto = a.UnitPrice,
                            descuento = 0,
                            descuento_porcentaje = 0,
                            NoSujecion = e_InvoiceTaxes,
                        });

                        return;
                    }

                    // Regular lines subtract the per-unit discount from the total: 20 − 3 gives
                    // importe_total 17. The same Discount value fills both descuento and
                    // descuento_porcentaje.
                    detalles.Add(new FacturasAlta.Detalle
                    {

                        cantidad = a.Quantity,
                        detalle = a.ProductName,
                        importe_unitario = a.UnitPrice,
                        importe_total = a.UnitPrice - a.DiscountedPrice,
                        importe_bruto = a.UnitPrice,
                        descuento = a.Discount,
                        descuento_porcentaje = a.Discount,

                        iva_tipo = a.Tax,
                    });
                });

                FacturasAlta req = new FacturasAlta
                {

                    titular = GetTitular(taxNumber),

                    factura = new FacturasAlta.Factura(),
                    detalles = detalles,

                };
                // A tax number longer than five characters produces a standard invoice that
                // carries the recipient. For example, "B1234567" has eight characters. An empty or
                // shorter value produces a simplified invoice with no recipient, flagged as a
                // ticket.
                if (!string.IsNullOrEmpty(destinatario.nif) && destinatario.nif.Length > 5)
                {
                    req.factura.FacturaTipo = FacturasAlta.FacturaTipo.Estandar;
                    req.destinatario = destinatario;

                }
                else
                {
                    req.factura.FacturaTipo = FacturasAlta.FacturaTipo.Simplificada;
                    e_Invoice.IsTicket = true;
                }
                // The value comes from the recipient projection, where it is always 1.
                req.factura.detalles_con_iva = destinatario.detalles_con_iva;


                // The customer name is recorded even for simplified invoices, where the recipient
                // itself is not sent.
                e_Invoice.CustomerName = destinatario.nombre;
                e_Invoice.RequestTbai = req; 


                 
                // The order is marked with "0" before anything is sent. It keeps that value unless
                // a successful reply overwrites it with the real UUID.
                fsql.Update<ResOrders>().Set(a => a.EInvoiceUUID, "0").Where(a => a.OrderID == OrderID).ExecuteAffrows();


                try
                {

                    // The row is inserted before the API call so the catch below has an ID to
                    // attach the error message to.
                    var id = fsql.Insert<E_Invoice>().AppendData(e_Invoice).ExecuteIdentity();
                    e_Invoice.ID =(int)id;

                    var Json = JsonConvert.SerializeObject(req, setting);
                    var original = await FacturaAlta(Json);
                    var res = JsonConvert.DeserializeObject<FacturasRespone>(original);
                    // When the reply deserializes to null, this path returns without updating the
                    // stored invoice or the order.
                    if (res == null)
                    {
                        return new FacturasRespone { ErrorCode = 1, Error = "API return null" };
                    }



                    e_Invoice.ResponseTbai = res;

                    // In the test environment the series is prefixed. Entorno "Prueba" with serie
                    // "A" gives "Prueba-A", so the order number later reads "Prueba-A/15".
                    e_Invoice.serie = (res.factura.entorno == "Prueba" ? "Prueba-" : "")+ res.factura.serie;
                    e_Invoice.numero = res.factura.numero.ToString();
                    e_Invoice.UUID = res.factura.tbai;
                    e_Invoice.Url = res.factura.qr;

                    e_Invoice.Error = res.Error;


                    // SetSource updates the whole row from the object by its key. The next
                    // statement writes ResponseTbai again, matched by the inserted ID.
                    fsql.Update<E_Invoice>()
                        .SetSource(e_Invoice)
                        .ExecuteAffrows();


                    fsql.Update<E_Invoice>()
                        .Set(a => a.ResponseTbai == res)
                        .Where(a => a.ID == id)
                        .ExecuteAffrows();

                    // Copies the UUID, a "serie/numero" invoice number and any reply error onto
                    // the order.
                    fsql.Update<ResOrders>()
                        .Set(a => a.EInvoiceUUID, e_Invoice.UUID)
                        .Set(a => a.EInvoiceNumber, e_Invoice.serie + "/" + e_Invoice.numero)
                        .Set(a=>a.EInvoiceNote, res.Error)
                        .Where(a => a.OrderID == OrderID)
                        .ExecuteAffrows();


                    // Prints a summary to the console. It shows quantities summed from the reply
                    // details, and tax amount, base and rate summed over the reply's tax groups.
                    using (ColoredTextRegion.Create(s => s.Orange().Bright()))
                    {
                        Console.WriteLine("发票:");
                        Console.WriteLine("     ID: " + res.factura.numero + " ");
                        Console.WriteLine("     QR: " + res.factura.qr + " ");
                        Console.WriteLine("     TBAI: " + res.factura.tbai + " ");
                        Console.WriteLine($"     数量: {res.detalles.Sum(a => a.cantidad)} ");
                        Console.WriteLine($"     税: {res.ivas.Sum(a => a.cuota_iva)} ");
                        Console.WriteLine($"     _base: {res.ivas.Sum(a => a._base)} ");
                        Console.WriteLine($"     tipo_iva: {res.ivas.Sum(a => a.tipo_iva)} ");
                    };



                    return res;
                }
                catch (Exception ex)
                {
                    // A failure after the insert is written to both the invoice row and the order
                    // note before it is returned.
                    fsql.Update<E_Invoice>()
                       .Set(a => a.Error == ex.Message)
                       .Where(a => a.ID == e_Invoice.ID)
                       .ExecuteAffrows();

                    fsql.Update<ResOrders>()
                        .Set(a => a.EInvoiceNote == ex.Message)
                        .Where(a => a.OrderID == OrderID)
                        .ExecuteAffrows();

                    return new FacturasRespone { ErrorCode = 1, Error = ex.Message };
                }
            }
            catch (Exception ex)
            {

                // Covers failures before the invoice row exists, such as a missing order. Nothing
                // is written to the database on this path.
                return new FacturasRespone { ErrorCode = 1, Error = ex.Message };
            }

        }


        /// <summary>
        /// Picks a printer from the category settings and prints the order ticket. If that fails,
        /// it tries once more on another known printer.
        /// </summary>
        public async Task OrderPrint(int orderID, PrintType prntype)

        {
            // Builds the tree of visible categories with their products, rooted at parent 0.
            var distco = fsql.Select<ResCategories>()
                .Where(a => a.Visible == true)
                .Include(a => a.Products)
                .Include(a => a.ParentCategory).ToTree(a => a.Childs, ca => ca.ParentCategory, 0);


            var all = fsql.Select<ResOrderDetails>()
            .Where(a => a.OrderID == orderID)
            .ToList();

            var global_prnt = "";
            // Each category's path is looked up as a printer setting. A later matching category
            // overwrites an earlier one, so the last match decides.
            foreach (var category in distco)
            {
                var prnt = Others.GetString(category.path) ?? "";
                if (string.IsNullOrEmpty(prnt))
                    continue;

                // If the setting contains or equals a known printer, that printer is used.
                // Otherwise, if it mentions one of the category's product names, the raw setting
                // string is kept.
                if (normalprints.Where(b => prnt != "" && (prnt.Contains(b) || prnt == b)).Any())
                    global_prnt = normalprints.First(b => prnt.Contains(b) || prnt == b);
                else if (category.Products.Where(b => b.Name != null).Any(b => prnt.Contains(b.Name) || prnt == b.Name))
                    global_prnt = prnt;
            }
            // Falls back to the table consignment printer when no category gave a printer.
            if (string.IsNullOrEmpty(global_prnt))
                global_prnt = printsetting.TableConsignment;

            // Passes only a known printer equal to global_prnt. When global_prnt came from a
            // product-name match and is not in the known list, null is passed.
            bool printed = await Print.Task(prntype, orderID,
            normalprints.Where(a => (a).Equals(global_prnt)).FirstOrDefault());

            if (!printed)
            {
                // With no known printer other than global_prnt, there is nothing to retry on.
                if (normalprints.Any(a => a != global_prnt) == false)
                    return;

                // Chooses the first known printer that differs from the checkout printer, or from
                // global_prnt when no checkout printer is set. The retry's result is not checked.
                var nprint = normalprints.FirstOrDefault(a =>
                    a != (printsetting.CheckoutPrinter ?? global_prnt ?? ""));

                await Print.Task(prntype, orderID, nprint);
            }

            return;
        }




    }


}
