/*
 * Connects the restaurant service to a TicketBAI e-invoicing API and keeps local records of its
 * results. It also manages customer groups. Small wrappers POST JSON to the API endpoints, and
 * GetTitular supplies the issuer credentials for each request. 导出TicketBAI builds an invoice for
 * an order, sends it and stores request and response as an E_Invoice row. On success it also
 * writes the invoice identifier onto the order. VerificarTicketBAIFactura and 处理票号 later read
 * those stored rows: one checks whether the order already has a registered invoice, the other
 * prints the VAT summary on a receipt.
 */
using DORVOLIO.API;
using DORVOLIO.EnumsRes;
using FreeSql;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading.Tasks;
using DORVOLIO.Models.Entity;
using DORVOLIO.TicketBAI;
using DORVOLIO.Models.Restaurant;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        #region 客户群组

        /// <summary>
        /// 刷新客户群组
        /// </summary>
        /// <returns></returns>
        public List<CustomerGroupDto> CustomerGroupRefresh(int? PageLimit=null)
        {
            // Only customers whose group has a name are counted; a blank name or the name "隐藏"
            // keeps a group out of the list.
            var sql = fsql.Select<ResCustomersLite>().Include(a=>a.groupName).Where(a => a.groupName.CusGroupname != ""&&a.groupName.CusGroupname != "隐藏");
            var rt = sql
            .GroupBy(a => new { a.CusGroup, a.groupName.CusGroupname, a.groupName.UsePrice2 }).OrderBy(a => a.Key.CusGroup)
            .MaxLimit(PageLimit)
            .ToList(a => new CustomerGroupDto { CusGroup = a.Key.CusGroup ?? 0, UsePrice2=a.Key.UsePrice2 ?? false, CusGroupname = a.Key.CusGroupname ?? "" });
            // Groups that use the second price list get a "2:" prefix, so group "VIP" with
            // UsePrice2 set is shown as "2:VIP".
            rt.ForEach(a =>a.CusGroupname = (a.UsePrice2?"2:":"") + (a.CusGroupname ?? a.CusGroup.ToString()));
            return rt;
        }

        /// <summary>
        /// GetCusGroup returns the groups ordered by ID. The delete, add and edit members after it
        /// return the number of affected rows, and the edit updates the row matching the item's
        /// key.
        /// </summary>
        public List<CusGroupName> GetCusGroup() => fsql.Select<CusGroupName>().OrderBy(a => a.CusGroupID).ToList();
        public long DeleteCusGroupName(int CusGroupID) => fsql.Delete<CusGroupName>().Where(a => a.CusGroupID == CusGroupID).ExecuteAffrows();
        public long AddCusGroupName(CusGroupName item) => fsql.Insert<CusGroupName>().AppendData(item).ExecuteAffrows();
        public long EditCusGroupName(CusGroupName item) => fsql.Update<CusGroupName>().SetSource(item).ExecuteAffrows();
        #endregion
        #region API


        /// <summary>
        /// A non-blank ticketbaiApi config value replaces the built-in base address. The value is
        /// read again on each use, so a config change applies to the next request.
        /// </summary>
        private string urlTicketBAI => string.IsNullOrWhiteSpace(GetConfig(ConfigKey.ticketbaiApi))
                                ? "https://api.tbai.eu:5244" : GetConfig(ConfigKey.ticketbaiApi);
        /// <summary>
        /// 发票正向
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public async Task<string> FacturaAlta(string data)
        {
           // Each API wrapper posts the already serialized string to its path under urlTicketBAI
           // and returns the raw response body for the caller to deserialize.
           return await _restService.fetch($"{urlTicketBAI}/factura/alta", data, "POST", "application/json", "access-token", "", "Bearer", "", true, true, false);
        }
        /// <summary>
        /// 发票负向
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public async Task<string> FacturaAnulacion(string data)
        {
            return await _restService.fetch($"{urlTicketBAI}/factura/anulacion", data, "POST", "application/json", "access-token", "", "Bearer", "", true, true, false);
        }
        /// <summary>
        /// 资料验证
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public async Task<string> Verification(string data)
        {
            return await _restService.fetch($"{urlTicketBAI}/verificacion_presencial", data, "POST", "application/json", "access-token", "", "Bearer", "", true, true, false);
        }
        public async Task<string> VerificarFactura(string data)
        {
            return await _restService.fetch($"{urlTicketBAI}/factura/datos", data, "POST", "application/json", "access-token", "", "Bearer", "", true, true, false);
        }

        /// <summary>
        /// 客户验证
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public async Task<string> VerificationNIF(string data)
        {
            // Unlike the other wrappers, the NIF check is sent with a text/plain content type.
            return await _restService.fetch($"{urlTicketBAI}/comprobar_nif", data, "POST", "text/plain", "access-token", "", "Bearer", "", true, true, false);
        }

        #endregion API



        /// <summary>
        /// The newest non-"Retorno" invoice for the order, or null. An invoice without a customer name
        /// (a table's order has none) is no return.
        /// </summary>
        public E_Invoice 查询TicketBAI_不含退单(int OrderID) {
            return fsql.Select<E_Invoice>().Where(a=>a.OrderID==OrderID && (a.CustomerName == null || a.CustomerName != "Retorno")).OrderByDescending(a=>a.ID).First();
        }
        public List<E_Invoice> 查询TicketBAI(int OrderID) {
            return fsql.Select<E_Invoice>().Where(a => a.OrderID == OrderID).OrderBy(a => a.ID).ToList();
        }
        public string 查询电子发票EInvoiceUUID(int OrderID)
        {
            return fsql.Select<ResOrders>().Where(a => a.OrderID == OrderID).ToList(a => a.EInvoiceUUID).First();
        }

        #region ValidarClienteTicketBAI
        /// <summary>
        /// 验证客户TicketBAI
        /// </summary>
        /// <param name="CustomerID">客户ID</param>
        /// <param name="taxNumber">发行人的nif</param>
        /// <returns></returns>
        public async Task<VerificationNIFRespone> 验证客户TicketBAI(int CustomerID, string taxNumber)
        {
            try
            {
                // Customer 1 never reaches the API. The -666 code lets callers tell a plain ticket
                // apart from a real failure, which uses code 1.
                if (CustomerID == 1) { return new VerificationNIFRespone { ErrorCodigo = -666, ErrorDescripcion = "Es ticket" }; }
                // CustomerID is compared as a string. If no customer matches, First throws, and
                // the catch below turns that into an error response.
                var customer = fsql.Select<ResCustomers>().Where(a => a.CustomerID == CustomerID.ToString()).Take(1).ToList(a => new Comprobar() { nif = a.TaxNumber, nombre = a.CompanyName }).First();
                var datas = new VerificationNIF()
                {
                    titular = GetTitular(taxNumber),
                    comprobar = customer
                };
                // Only the string built with setting is sent to the API.
                string data_str = JsonConvert.SerializeObject(datas, setting);
                var json = JsonConvert.SerializeObject(datas, setting2);
                var result = await VerificationNIF(data_str);
                Console.WriteLine(result);
                // A null from deserialization is reported as error code 1, the same code used for
                // exceptions.
                var result_ = JsonConvert.DeserializeObject<VerificationNIFRespone>(result);
                if (result_ == null)
                {
                    return new VerificationNIFRespone { ErrorCodigo = 1, ErrorDescripcion = "API return null" };
                }
                json = JsonConvert.SerializeObject(result_, Newtonsoft.Json.Formatting.Indented);
                Console.WriteLine (json.Orange());
                return result_;
            }
            catch (Exception ex)
            {
                return new VerificationNIFRespone { ErrorCodigo = 1, ErrorDescripcion = ex.Message };
            }
        }
        #endregion

        #region ExportarFactura
        /// <summary>
        /// Shortcut that always registers a new invoice (FacturasAlta).
        /// </summary>
        public async Task<FacturasRespone?> 导出TicketBAI(int OrderID, string taxNumber, float defaultTax = 0.21f)
        {
            return await 导出TicketBAI(OrderID, ProductType.FacturasAlta, taxNumber, defaultTax);
        }
        public async Task<FacturasRespone?> 导出TicketBAI(int OrderID, ProductType productType, string taxNumber, float defaultTax = 0.21f)
        {
            // A missing order returns null before any invoice is built or sent.
            ResOrders order = fsql.Select<ResOrders>().Where(a => a.OrderID == OrderID).First();
            if (order == null) return null;
            // Only the alta path uses taxNumber and defaultTax; the anulación payload is built
            // from the order alone, and any other type falls back to alta.
            var datas = productType switch
            {
                ProductType.FacturasAlta => Service_TicketBAI.FacturasAlta_Generar(OrderID, taxNumber, defaultTax),
                ProductType.FacturasAnulacion => Service_TicketBAI.GenerarTicketBAI(OrderID, ProductType.FacturasAnulacion),
                _ => Service_TicketBAI.FacturasAlta_Generar(OrderID, taxNumber, defaultTax)
            };
            var data = JsonConvert.SerializeObject(datas, setting);

            var url = productType switch
            {
                ProductType.FacturasAlta => "/factura/alta",
                ProductType.FacturasAnulacion => "/factura/anulacion",
                _ => "/factura/alta"
            };
            Console.WriteLine(url + "  Data: " + data);

            // Failures of the request or of deserialization are outside the try below, so they
            // reach the caller as exceptions.
            string result = await this._restService.fetch(urlTicketBAI + url, data, "POST", "application/json", "access-token", "", "Bearer", "");

            FacturasRespone result_ = JsonConvert.DeserializeObject<FacturasRespone>(result);
            var json = JsonConvert.SerializeObject(result_, Newtonsoft.Json.Formatting.Indented);
            Console.WriteLine(json.Orange());
            // The try covers only storage. If saving fails, the API response is still returned,
            // since the invoice may already be registered remotely.
            try
            {
                // A row is written for every response, signed or rejected. A rejected one keeps
                // the order's existing EInvoiceUUID as its UUID.
                await fsql.Insert(new E_Invoice()
                {
                    MentionInvoice = order.Mentions,
                    OrderID = order.OrderID,
                    RequestTbai = datas,
                    ResponseTbai = result_,
                    IsTicket = datas.sujetoFactura.tipoFactura == TipoFactura.T,
                    TipoFactura = productType.ToString(),
                    InvoiceLang = order.InvoiceLang,
                    InvoiceTempFilePath = order.InvoiceTempFilePath,
                    InvoiceFilePath = order.InvoiceFilePath,
                    PrintLang = order.PrintLang,
                    serie = datas.cabecera.serie,
                    numero = datas.cabecera.numero,
                    // The identifier and the QR link of the registration; 处理票号 reads them back.
                    UUID = result_.ErrorCodigo == 0 ? result_.factura?.tbai : order.EInvoiceUUID,
                    Url = result_.factura?.qr,
                    status = result_.ErrorCodigo == 0 ? "Signed" : "Rejected",
                    CustomerName = order.CustomerName,
                    taxNumber = taxNumber,
                    OperationDate = product.GetSetFromConfig(productType.ToString(), () => DateTime.Now),
                    AmountTotal = result_.factura.importe_total_factura ?? 0,
                }).ExecuteAffrowsAsync();
                // The order is marked with its e-invoice, so a later print does not register it again.
                if (result_.ErrorCodigo == 0)
                    await fsql.Update<ResOrders>().Set(a => a.EInvoiceUUID, result_.factura.tbai).Where(a => a.OrderID == OrderID).ExecuteAffrowsAsync();
            }
            catch (Exception ex)
            {
                var message = ex.Message;
                // Save errors go to a message box on a task that is started but not awaited, so
                // the return is not held up. The message first has database wording stripped and
                // gets a line break after each ")".
                new Task(async () => await new MsgContent("保存发票出错\r\n" +
                "订单ID:" + OrderID + "\r\n\r\n" +
                message.ReplaceF("全局变量", "", "唯一键", "", "键约束", "", "'", "", "冲突", "", "obj DB2FreeSql", "").Replace(")", ")\r\n").Replace("值为", ""), "提示1", false, null, 1, 11.5)
                .ShowAsync()).Start();
            }
            return result_;
        }
        #endregion


        #region 删除发票
        /// <summary>
        /// Sends the cancellation payload built by product.TicketBAI and returns the parsed reply.
        /// No E_Invoice row is stored and the order is left unchanged.
        /// </summary>
        public async Task<FormatoRetornoRespone> 删除发票TicketBAI(int OrderID,string taxNumber)
        {
            var datas =await product.TicketBAI.删除发票(OrderID, taxNumber);
            var jsondata = JsonConvert.SerializeObject(datas, setting);
            Console.WriteLine("ProductType.FacturasAnulacion  Data: " + jsondata);
            string result = await _restService.fetch(urlTicketBAI + "/factura/anulacion", jsondata, "POST", "application/json", "access-token", "", "Bearer", "");
           
            return JsonConvert.DeserializeObject<FormatoRetornoRespone>(result);
        }

        #endregion

        #region VerificarFacturaTicketBAI

        /// <summary>
        /// Checks in two stages. An order whose EInvoiceUUID points to a stored signed response is
        /// answered locally. Otherwise the newest stored response for the order supplies the
        /// series, number, date and time zone for a query to the API.
        /// </summary>
        public async Task<FacturaExistRespone> VerificarTicketBAIFactura(int OrderID, string taxNumber)
        {
            try
            {
                var titular = GetTitular(taxNumber);
                var order = fsql.Select<ResOrders>().Where(a => a.OrderID == OrderID).ToOne(a => new { a.OrderID, a.EInvoiceUUID });
                FacturasRespone? rt;
                if (!string.IsNullOrWhiteSpace(order.EInvoiceUUID))
                {
                    rt = fsql.Select<E_Invoice>().Where(a => a.UUID == order.EInvoiceUUID).ToOne(a => a.ResponseTbai);
                    if (rt != null && rt.ErrorCodigo == 0) return new FacturaExistRespone { rt = rt };
                }

                rt = fsql.Select<E_Invoice>().Where(a => a.OrderID == OrderID).OrderByDescending(a => a.ID).ToOne(a => a.ResponseTbai);

                // An order with no stored invoice gives a null rt and makes no API call.
                if (rt == null) return new FacturaExistRespone { rt = null };
                var result = await VerificarFactura(JsonConvert.SerializeObject(new FacturaExistQueryParam { titular = titular, serie = rt.cabecera.serie, numero = rt.cabecera.numero, fecha = rt.factura.fecha, zonahoraria = rt.factura.zonahoraria }));
                return JsonConvert.DeserializeObject<FacturaExistRespone>(result);
            }
            catch (Exception ex)
            {
                // Any exception, including a failed lookup, returns a null rt with the message
                // placed in id.
                return new FacturaExistRespone { rt =null, id = ex.Message };
            }
        }
        #endregion

        #region 验证资料TicketBAI

        /// <summary>
        /// Checks the issuer's credentials with the API. A null reply gets a bilingual message
        /// asking the user to check the settings.
        /// </summary>
        public async Task<VerificationRespone> 验证资料TicketBAI(string taxNumber)
        {
            try
            {
                var datas = new Verifications()
                {
                    titular = GetTitular(taxNumber)
                };
                string data_str = JsonConvert.SerializeObject(datas, setting);
                var json = JsonConvert.SerializeObject(datas, setting2);

                var result = await Verification(data_str);

                var result_ = JsonConvert.DeserializeObject<VerificationRespone>(result);
                if (result_ == null)
                {
                    return new VerificationRespone { ErrorCodigo = 1, ErrorDescripcion = "La autenticación falló, verifique la configuración. 验证失败,请检查设置." };
                }
                json = JsonConvert.SerializeObject(result_, Newtonsoft.Json.Formatting.Indented);
                Console.WriteLine(json.Orange());
                return result_;
            }
            catch (Exception ex)
            {
                return new VerificationRespone { ErrorCodigo = 1, ErrorDescripcion = ex.Message };
            }
        }


        #endregion

        /// <summary>
        /// A blank tax number or "demo" becomes a fixed default NIF, and a blank or "demo"
        /// ticketbaiApiKey config value becomes a fixed default code. Any other values pass through
        /// unchanged.
        /// </summary>
        Titular GetTitular(string taxNumber)
        {
            var taxNumber_ = string.IsNullOrWhiteSpace(taxNumber) ? "X0000000T" : taxNumber is "demo" ? "X0000000T" : taxNumber;
            var apiKey_ = string.IsNullOrWhiteSpace(GetConfig(ConfigKey.ticketbaiApiKey)) ? "YOUR_TICKETBAI_API_KEY" : GetConfig(ConfigKey.ticketbaiApiKey) is "demo" ? "YOUR_TICKETBAI_API_KEY" : GetConfig(ConfigKey.ticketbaiApiKey);
            return new Titular() { nif = taxNumber_, codigo = apiKey_ };
        }


        /// <summary>
        /// Appends the registered invoice's summary to the receipt text and hands back its UUID and
        /// QR link through the ref parameters. Returns are skipped by the lookup.
        /// </summary>
        public  void 处理票号(ref string strOutputData, int OrderID, ref string qrUrl, ref string UUID, string? EInvoiceCertificationMark = null)
        {
            var invoice = 查询TicketBAI_不含退单(OrderID);
            // Only a stored response whose ErrorCode is 0 prints the summary; with no invoice or
            // an error response, strOutputData, qrUrl and UUID keep the caller's values.
            if (invoice?.ResponseTbai != null&& invoice?.ResponseTbai?.ErrorCode == 0)
            {
                UUID = invoice.UUID;
                qrUrl = invoice.Url;
                // IsTicket was set when the invoice type was T, so those print as a simplified
                // invoice.
                ObjectUtils.AddNewLine(ref strOutputData, invoice.IsTicket?" - Factura Simplificada - ":" - Factura - ", true);
                ObjectUtils.AddNewLine(ref strOutputData, "Numero de factura : " + invoice.serie + "/" + invoice.numero, true);
                ObjectUtils.AddNewLine(ref strOutputData, "Fecha de factura : " + invoice.ResponseTbai.factura.fecha + " " + invoice.ResponseTbai.factura.hora , true);
                ObjectUtils.AddNewBlankLine(ref strOutputData);
                // If no VAT line carries a recargo de equivalencia quota, four columns are
                // printed; otherwise two recargo columns are added.
                if (invoice.ResponseTbai.ivas.Sum(a=>a.cuota_re) == 0)
                {
                    ObjectUtils.AddNewLine(ref strOutputData, "Tipo" + "   Base ".PadLeft(8) + "   IVA  ".PadLeft(8) + $"   Total".PadLeft(10), true);
                    foreach (var item in invoice.ResponseTbai.ivas.OrderBy(a => a.tipo_iva))
                    {
                        // The widths 3+1+8+8+10 give 30 characters, matching the header's
                        // 4+8+8+10. For example, a 21% line with base 10, IVA 2.10 and total 12.10
                        // fills one row of that width.
                        ObjectUtils.AddNewLine(ref strOutputData, item.tipo_iva.Format2Num(3, 0) + "%" + item._base.Format2Num(8,2) + item.cuota_iva.Format2Num(8,2) +  item.total.Format2Num(10, 2), true);
                    }
                }
                else
                {

                    ObjectUtils.AddNewLine(ref strOutputData, $"Tipo" + "  Base ".PadLeft(8) + " IVA " .PadLeft(7) + " REQ " .PadLeft(7) + " C.REQ" .PadLeft(7) +" Total ".PadLeft(9), true);
                    foreach (var item in invoice.ResponseTbai.ivas.OrderBy(a => a.tipo_iva))
                    {
                        // Here the widths 3+1+8+7+7+7+9 give 42 characters, matching the header's
                        // 4+8+7+7+7+9.
                        ObjectUtils.AddNewLine(ref strOutputData, item.tipo_iva.Format2Num(3, 0) + "%" + item._base.Format2Num(8,2) + item.cuota_iva.Format2Num(7,2) + item.tipo_re.Format2Num(7, 2)  + item.cuota_re.Format2Num(7, 2)  + item.total.Format2Num(9, 2), true);
                    }
                }
                ObjectUtils.AddNewBlankLine(ref strOutputData);
                // The caller's certification mark closes the block, between blank lines.
                ObjectUtils.AddNewLine(ref strOutputData, EInvoiceCertificationMark, true);
                ObjectUtils.AddNewBlankLine(ref strOutputData);
            }
        }
    }
}
