/*
 * Issues, checks and annuls the invoice for one order against an external invoicing service. Each
 * method builds a request object, serializes it with Newtonsoft, logs it, awaits a service call
 * (FacturaAlta, VerificarFactura or FacturaAnulacion) and deserializes the reply. A reply that
 * deserializes to null, and a caught exception, become an ErrorCodigo 1 response; the exception is
 * a 500 reply in 发票开票, whose own body is returned. 发票开票 first reuses a stored invoice from
 * 查询TicketBAI; otherwise it fills the request from order and table data, submits it and stores the
 * outcome with SaveInvoice. Checking and annulling need a stored record from 查询TicketBAI_不含退单
 * whose ResponseTbai has ErrorCode 0, and reuse its serie, numero and fecha.
 */
using System;
using DORVOLIO.Models.Entity;
using DORVOLIO.TicketBAI;
using static DORVOLIO.TicketBAI.FacturasAlta;
using Newtonsoft.Json;
using System.Threading.Tasks;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Security.Policy;
using System.Security.Cryptography;
using DORVOLIO.Restaurant;
namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 新建一个发票对象，验证发票号对账, 对应原来的Alta
        /// </summary>
        /// <param name="OrderID"></param>
        /// <param name="DefaultTax"></param>
        /// <returns></returns>
        public async Task<FacturasRespone> 发票开票(int OrderID, string taxNumber, float defaultTax)
        {
            try
            {
                #region === 变量 ===
                Destinatario destinatario;
                List<InvoiceLine<decimal, string, decimal, decimal?, decimal, decimal, float>> InvoiceDetails;
                FacturasAlta fAlta;
                InvoiceFormat invoiceFormat = InvoiceFormat.正常;
                String activejson, activejson2;
                #endregion

                #region === 获取后台数据计算 ===
                // The request version depends only on defaultTax: 91 gives "1.2", while 90 or less
                // gives "1.1".
                fAlta = new FacturasAlta()
                {
                    cabecera = new DORVOLIO.TicketBAI.CabeceraInfo()
                    {
                        IDVersionTBAI = defaultTax > 90 ? "1.2" : "1.1"
                    },
                    factura = new DORVOLIO.TicketBAI.FacturasAlta.FacturaInfo()
                    {
                        cabecera = new Models.Dto.FacturaInfoCabecera()
                        {
                            IDEmisorFactura = taxNumber,
                        }
                    }
                };
                destinatario = new Destinatario();

                // Only version 1.2 requests mark the recipient as Empresa; for 1.1 Tipo keeps
                // whatever value a new Destinatario starts with.
                if (fAlta.cabecera.IDVersionTBAI == "1.2")
                {
                    destinatario.Tipo = (int)TipoPersonaDirDatosBloqueSoftware.Empresa;
                }

           

                InvoiceDetails = new List<InvoiceLine<decimal, string, decimal, decimal?, decimal, decimal, float>>();

                #endregion
                #region === 查询发票是否已有生成记录 ===
                // Reuse needs a record with a positive AmountTotal, estado "Correcto" and
                // ErrorCode 0; a null result from 查询TicketBAI also falls through to issuing a new
                // invoice.
                var invoice = 查询TicketBAI(OrderID)?.FirstOrDefault(t => t.AmountTotal > 0 && t.ResponseTbai.estado == "Correcto" && t.ResponseTbai.ErrorCode == 0);
                if (invoice != null)
                {
                    //已有发票，返回
                    DORVOLIO.TicketBAI.FacturasAlta.FacturaInfo factura = new DORVOLIO.TicketBAI.FacturasAlta.FacturaInfo()
                    {
                        serie = invoice.serie,
                        numero = Convert.ToInt32(invoice.numero),
                    };
                    // The customer id is turned into a string and its single quotes are doubled
                    // before it goes inside the SQL literal.
                    var email = SQL_quiry1($"SELECT [Email] FROM [person] where [custid]='{(Convert.ToString(invoice.CustomerID) ?? "").Replace("'", "''")}'");
                    // A blank or whitespace email is stored as null, so EmailDestino comes back
                    // null rather than empty.
                    factura.email = !string.IsNullOrWhiteSpace(email) ? email : null;
                    if (!string.IsNullOrWhiteSpace(factura.email))
                    {
                        // The stored invoice's email is updated only when a non-blank address was
                        // found.
                        UpdateInvoiceEmail(invoice.OrderID.ToString(), factura.email);
                    }

                    // The reply is rebuilt from the stored record without calling the service;
                    // numero passes through Convert.ToInt32, so serie "A" with numero "007" yields
                    // Valor "A/7".
                    FacturasRespone existFr = new FacturasRespone()
                    {                      
                        value = new Models.Dto.ValueFR()
                        {
                            EmailDestino = factura.email,
                            Valor = $"{factura.serie}/{factura.numero}"
                        },
                        enlaceQR = invoice.ResponseTbai.enlaceQR,
                    };
                    Console.WriteLine(JsonConvert.SerializeObject(existFr, Formatting.Indented).Orange());
                    return existFr;
                }
                #endregion

                #region === 发票数据 ===
                // Both helpers receive the request, the recipient and the empty line list created
                // above, along with the order id, default tax, format and tax number.
                GetInvoiceFromOrder(fAlta, destinatario, InvoiceDetails, OrderID, defaultTax, invoiceFormat);
                GetInvoiceFromTable(taxNumber, fAlta, destinatario);

                // The recipient becomes the only entry in the list once both helpers have run.
                fAlta.destinatarios = new List<Destinatario>()
                {
                    destinatario
                };
                // Two serializations of the same request: activejson leaves out null properties
                // and is the one submitted, while activejson2 keeps them and is only logged.
                JsonSerializerSettings settings = new JsonSerializerSettings();
                JsonSerializerSettings settings2 = new JsonSerializerSettings();
                settings.NullValueHandling = NullValueHandling.Ignore;
                settings2.NullValueHandling = NullValueHandling.Include;
                activejson = JsonConvert.SerializeObject(fAlta, settings);
                activejson2 = JsonConvert.SerializeObject(fAlta, settings2);

                Console.WriteLine(activejson2.Green());
                #endregion

                //向服务提交发票数据
                var responJson = await FacturaAlta(activejson);
                // A null result here means the reply body held no object, and a generic failure is
                // returned without storing anything.
                FacturasRespone fr = JsonConvert.DeserializeObject<FacturasRespone>(responJson);
                if (fr == null) 
                {
                    fr = new FacturasRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = "La operación falló, verifique la información. 操作失败,请检查."
                    };
                    return fr;
                }
                // The reply is serialized again only to log it indented.
                responJson = JsonConvert.SerializeObject(fr, Formatting.Indented);
                Console.WriteLine(responJson.Orange());

                // The rejection path is taken only when value is present and Estado contains
                // "Rechazado"; every other reply, including one with a null value, goes to the
                // accepted branch.
                if (fr.value != null && fr.Estado.Contains("Rechazado"))
                {
                    //重试不行，需要向国税系统查询发票是否存在，存在则更新入库
                    if (IsNumeric(fr.RespuestaLineas[0].CodigoRespuesta))
                    {
                        //如果发票已存在，查询该发票,更新记录
                        var existModel = new FacturaExist
                        {
                            titular = GetTitular(taxNumber),
                            factura = new FacturasAlta.FacturaInfo
                            {
                                serie = fAlta.factura.serie,
                                numero = fAlta.factura.numero,
                                fecha = fAlta.factura.fecha,
                            }
                        };
                        // The existence check reuses the serie, numero and fecha of the request
                        // just submitted, with the holder data from GetTitular for the same tax
                        // number.
                        var FactExist = await VerificarFactura(JsonConvert.SerializeObject(existModel, settings));
                        FacturaExistRespone fr1 = JsonConvert.DeserializeObject<FacturaExistRespone>(FactExist);
                        // A check answered with ErrorCodigo 0 counts as proof that the invoice
                        // exists, so the rejected submission is stored.
                        if (fr1 != null && fr1.ErrorCodigo == 0)
                        {
                            // serie and numero are split from Valor at the slash: "A/15" gives
                            // serie "A" and numero "15".
                            var obj = new InvoiceObject()
                            {
                                orderID = OrderID,
                                serie = fr.value.Valor.Split('/')[0],
                                numero = fr.value.Valor.Split('/')[1],
                                request = fAlta,
                                response = fr,
                            };
                            SaveInvoice(obj);
                            // The rejected response is stored and returned as is once the
                            // existence check answers without an error code.
                            return fr;
                        }
                        else 
                        {
                            // A failed or empty check discards the rejection details and returns
                            // the generic failure.
                            fr = new FacturasRespone()
                            {
                                ErrorCodigo = 1,
                                ErrorDescripcion = "La operación falló, verifique la información. 操作失败,请检查."
                            };
                            return fr;
                        }
                    }
                    else 
                    {
                        // When the first response line's code is not numeric, the rejected reply
                        // is returned without being stored.
                        return fr;
                    }

                }
                else
                {
                    // Accepted invoices get a mini-program page path carrying the order id and the
                    // key from GetMD5Key; mini_app_id is left empty.
                    fr.WeChatMP = new WeChatMPTicketBAI
                    {
                        mini_app_id = "",
                        page = $".../pages/_QR/_QR?OrderID={OrderID}&sn={DG.BelretroSafeProgram.GetMD5Key()}",
                    };
                    var obj = new InvoiceObject()
                    {
                        orderID = OrderID,
                        serie = fr.value.Valor.Split('/')[0],
                        numero = fr.value.Valor.Split('/')[1],
                        request = fAlta,
                        response = fr,
                    };
                    // The request and the reply are stored together under the order id and the
                    // serie/numero split from Valor.
                    SaveInvoice(obj);
                }

                return fr;
            }
            catch (WebException ex)
            {
                Console.WriteLine(ex.Message);
                // Any status other than 500, including a WebException with no HTTP response,
                // returns a generic error with the exception message and the order id.
                if ((ex.Response as HttpWebResponse)?.StatusCode != HttpStatusCode.InternalServerError) 
                {
                    return new FacturasRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = string.Format("OrderID：{0}， 发票没有写入, Error: {1}", OrderID, ex.Message)
                    };
                }

                //报错信息要直接放在ErrorDescripcion 中
                try
                {
                    // A 500 reply carries a JSON body of the same shape; the first response line's
                    // Descripcion is copied into ErrorDescripcion so the caller sees the service's
                    // reason.
                    var respon = ((HttpWebResponse)ex.Response).Ext_ToString(true);
                    var fa = JsonConvert.DeserializeObject<FacturasRespone>(respon);
                    fa.ErrorDescripcion = fa.RespuestaLineas[0].Descripcion;
                    return fa;
                }
                catch (Exception ex2)
                {
                    // If the 500 body cannot be read or parsed, or has no response lines, the
                    // error text comes from this second exception.
                    return new FacturasRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = string.Format("OrderID：{0}， 发票没有写入, Error: {1}", OrderID, ex2.Message)
                    };
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
                return new FacturasRespone()
                {
                    ErrorCodigo = 1,
                    ErrorDescripcion = string.Format("OrderID：{0}， 发票没有写入, Error: {1}", OrderID, ex.Message)
                };
            }
        }
        /// <summary>
        /// 查询发票, 对应原来的Sujetos
        /// </summary>
        /// <param name="OrderID"></param>
        /// <returns></returns>
        public async Task<FacturaExistRespone> 查询发票(int OrderID, string taxNumber)
        {
            try
            {
                // A missing record, a missing ResponseTbai or a nonzero ErrorCode returns
                // ErrorCodigo 1 with the literal text "null" and makes no service call.
                var invoice = 查询TicketBAI_不含退单(OrderID);
                if (invoice?.ResponseTbai == null || invoice?.ResponseTbai.ErrorCode != 0)
                {
                    return new FacturaExistRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = "null"
                    };
                }

                // fecha comes from the stored service response, not from the local record, so the
                // check names the invoice exactly as the service accepted it.
                var model = new FacturaExist
                {
                    titular = GetTitular(taxNumber),
                    factura = new FacturasAlta.FacturaInfo
                    {
                        serie = invoice.serie,
                        numero = Convert.ToInt32(invoice.numero),
                        fecha = invoice.ResponseTbai.factura.fecha,
                    }
                };

                // setting and setting2 are class fields; the first serialization is sent and the
                // second is only logged.
                var activeJson = JsonConvert.SerializeObject(model, setting);
                var activeJson2 = JsonConvert.SerializeObject(model, setting2);
                Console.WriteLine(activeJson2.Green());

                var responJson = await VerificarFactura(activeJson);
                FacturaExistRespone fr = JsonConvert.DeserializeObject<FacturaExistRespone>(responJson);
                if (fr == null)
                {
                    fr = new FacturaExistRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = "La operación falló, verifique la información. 操作失败,请检查."
                    };
                    return fr;
                }
                var joActivejson = JsonConvert.SerializeObject(fr, Formatting.Indented);
                Console.WriteLine(joActivejson.Orange());

                return fr;
            }
            catch (Exception ex)
            {
                // Unlike 发票开票, the error text here is the bare exception message, without the
                // order id.
                return new FacturaExistRespone()
                {
                    ErrorCodigo = 1,
                    ErrorDescripcion = ex.Message
                };
            }
        }
        /// <summary>
        /// 申请发票退单, 对应原来的AnulacionFactura
        /// </summary>
        /// <param name="OrderID"></param>
        /// <returns></returns>
        public async Task<FormatoRetornoRespone> 申请发票退单(int OrderID, string taxNumber)
        {
            try
            {
                // Annulment uses the same lookup and the same guard as 查询发票, so an order without a
                // stored successful invoice is refused with "null".
                var invoice = 查询TicketBAI_不含退单(OrderID);
                if (invoice?.ResponseTbai == null || invoice?.ResponseTbai.ErrorCode != 0)
                {
                    return new FormatoRetornoRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = "null"
                    };
                }

                // The annulment request has the same holder and invoice fields as the existence
                // check.
                FormatoRetorno model = new FormatoRetorno
                {
                    titular = GetTitular(taxNumber),
                    factura = new FacturasAlta.FacturaInfo
                    {
                        serie = invoice.serie,
                        numero = Convert.ToInt32(invoice.numero),
                        fecha = invoice.ResponseTbai.factura.fecha,
                    }
                };

                string activejson = JsonConvert.SerializeObject(model, setting);
                string activejson2 = JsonConvert.SerializeObject(model, setting2);

                Console.WriteLine(activejson2.Green());

                var responjson = await FacturaAnulacion(activejson);

                FormatoRetornoRespone fr = JsonConvert.DeserializeObject<FormatoRetornoRespone>(responjson);
                if (fr == null)
                {
                    fr = new FormatoRetornoRespone()
                    {
                        ErrorCodigo = 1,
                        ErrorDescripcion = "La operación falló, verifique la información. 操作失败,请检查."
                    };
                    return fr;
                }
                var joactivejson = JsonConvert.SerializeObject(fr, Formatting.Indented);

                // The annulment is recorded as its own E_Invoice row, marked by CustomerName
                // "Retorno", with serie defaulting to "" and the returned estado kept in Error.
                E_Invoice invoice1 = new E_Invoice
                {
                    OrderID = OrderID,
                    CustomerName = "Retorno",
                    serie = fr.factura.serie ?? "",  
                    numero = fr.factura.numero.ToString(),
                    Error = fr.factura.estado
                };
                // The row is inserted for any non-null reply, whatever estado says; a failed
                // insert goes to the catch below, so the reply is then neither logged nor
                // returned.
                long resultInsert = fsql.Insert<E_Invoice>().AppendData(invoice1).ExecuteIdentity();

                Console.WriteLine(joactivejson.Orange());

                return fr;
            }
            catch (Exception ex)
            {
                // Exceptions return ErrorCodigo 1 with the bare exception message.
                return new FormatoRetornoRespone()
                {
                    ErrorCodigo = 1,
                    ErrorDescripcion = ex.Message
                };
            }
        }
    }
}
