/*
 * Holds one electronic invoice record tied to an order. It is a FreeSql table row that also tells
 * bound views when its values change and can be written to JSON. Plain columns carry the order
 * link, numbering, customer, file paths, status and totals. For Spain, Guatemala, Ecuador, Peru,
 * Portugal and Panama it keeps the request sent and the response received as whole objects, each
 * stored as JSON in one column. Each is paired with an unstored *Str property that rebuilds
 * indented JSON text from that object through ObjectToJsonIndented on every read.
 */
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.TicketBAI;
using DORVOLIO.TicketBAI.EcuadorEInvoice;
using DORVOLIO.TicketBAI.PanamaModels;
using DORVOLIO.TicketBAI.PeruModels;
using DORVOLIO.TicketBAI.PortugalModels;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity;

/// <summary>
/// Only members with JsonProperty are serialized. Orders has none, so the navigation is never
/// written out.
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class E_Invoice : DataTableBase
{
    /// <summary>
    /// Holds 0 on a new object until something assigns the key.
    /// </summary>
    private int _iD;
    /// <summary>
    /// Defaults to the moment the object is built, so a new row is dated even if the caller never
    /// sets it.
    /// </summary>
    private DateTime? _RequestDate = DateTime.Now;
    /// <summary>
    /// 0 is the int default, so a new record points at no order until OrderID is set.
    /// </summary>
    private int _orderID;
    private ResOrders? _orders;
    private string _serie;
    private bool _IsTicket;
    private string _customerName;
    private string _numero;
    private string _uUID;
    private string _url;
    private string _error;
    /// <summary>
    /// Request and response payload fields, one pair per country. The pairs are independent:
    /// setting one country's payload leaves every other pair as it was, so several may be filled at
    /// once.
    /// </summary>
    private FacturasAlta? _requestTbai;
    private FacturasRespone? _responseTbai;
    private GuatemalaEInvoice? _requestGuatemala;
    /// <summary>
    /// Shared scratch field for every *Str setter. No getter reads it, so the readable text always
    /// comes from the payload objects.
    /// </summary>
    private string? _blankStr;
    /// <summary>
    /// This response type is nested inside GuatemalaEInvoice rather than declared on its own.
    /// </summary>
    private GuatemalaEInvoice.GuatemalaEInvoiceRespone? _responseGuatemala;
    private EcuadorInvoice? _requestEcuador;
    private EcuadorEInvoiceRespone? _responseEcuador;
    private PeruInvoice? _requestPeru;
    private PeruEInvoiceRespone? _responsePeru;
    private PortugalInvoice? _requestPortugal;
    private PortugalEInvoiceRespone? _responsePortugal;
    private TfhkaPaWebService.DocumentoElectronico? _requestPanama;
    private PanamaEInvoiceRespone? _responsePanama;

    /// <summary>
    /// The database assigns the identity value on insert.
    /// </summary>
    [Column(IsPrimary = true, IsIdentity = true)]
    [JsonProperty]
    public int ID { get => _iD; set { if (_iD == value) return; _iD = value; OnPropertyChanged(nameof(ID)); } }
    /// <summary>
    /// DateTime.Now reads the local clock, so the default is local machine time, not UTC. Being
    /// nullable, a later assignment of null replaces that default.
    /// </summary>
    [JsonProperty]
    [DisplayName("日期")]
    public DateTime? RequestDate { get => _RequestDate; set { if (_RequestDate == value) return; _RequestDate = value; OnPropertyChanged(nameof(RequestDate)); } }
    [JsonProperty]
    [DisplayName("流水号")]
    public int OrderID { get => _orderID; set { if (_orderID == value) return; _orderID = value; OnPropertyChanged(nameof(OrderID)); } }
    /// <summary>
    /// Loaded by FreeSql through OrderID. Changing OrderID alone does not refresh this reference.
    /// </summary>
    [Navigate(nameof(OrderID))]
    public virtual ResOrders? Orders
    {
        get { return _orders; }
        // Equals here is object.Equals, so assigning the same instance, or null over null, returns
        // without a notice. Other pairs are compared by ResOrders' own Equals.
        set { if (Equals(_orders, value)) return; _orders = value; OnPropertyChanged(nameof(Orders)); }
    }
    /// <summary>
    /// serie and numero keep their lower-case spelling as JSON keys, since JsonProperty here gives
    /// no name.
    /// </summary>
    [DisplayName("前缀")]
    [JsonProperty]
    public string serie { get => _serie; set { if (_serie == value) return; _serie = value; OnPropertyChanged(nameof(serie)); } }
    /// <summary>
    /// A bool field starts false, so a new record is not marked as a ticket until set.
    /// </summary>
    [DisplayName("小票")]
    [JsonProperty]
    public bool IsTicket { get => _IsTicket; set { if (_IsTicket == value) return; _IsTicket = value; OnPropertyChanged(nameof(IsTicket)); } }
    /// <summary>
    /// string == compares text, so assigning a different string object with the same characters
    /// counts as equal and raises no PropertyChanged.
    /// </summary>
    [DisplayName("客户")]
    [JsonProperty]
    public string CustomerName { get => _customerName; set { if (_customerName == value) return; _customerName = value; OnPropertyChanged(nameof(CustomerName)); } }
    [DisplayName("发票号")]
    [JsonProperty]
    public string numero { get => _numero;
        set { if (_numero == value) return; _numero = value; OnPropertyChanged(nameof(numero)); } }
    [DisplayName("UUID")]
    [JsonProperty]
    public string UUID { get => _uUID; set { if (_uUID == value) return; _uUID = value; OnPropertyChanged(nameof(UUID)); } }
    [DisplayName("Url")]
    [JsonProperty]
    [Column(StringLength = -1)]
    public string Url { get => _url; set { if (_url == value) return; _url = value; OnPropertyChanged(nameof(Url)); } }
    /// <summary>
    /// Error shares the -2 length setting of the payload columns, while Url uses -1.
    /// </summary>
    [JsonProperty]
    [Column(StringLength = -2)]
    public string Error { get => _error; set { if (_error == value) return; _error = value; OnPropertyChanged(nameof(Error)); } }
    #region Spain

    /// <summary>
    /// JsonMap makes FreeSql store the whole object as JSON text in one column. The negative
    /// StringLength asks for an unbounded text type instead of a sized varchar.
    /// </summary>
    [JsonMap]
    [JsonProperty]
    
    [Column(StringLength = -2)]
    [DisplayName("发送数据")]
    public FacturasAlta? RequestTbai { get => _requestTbai; set { if (Equals(_requestTbai, value)) return; _requestTbai = value; OnPropertyChanged(nameof(RequestTbaiStr)); OnPropertyChanged(nameof(RequestTbai)); } }
    /// <summary>
    /// JsonProperty together with IsIgnore means this text is written to JSON output but never
    /// becomes a database column. When JSON is read back, this setter only touches _blankStr, so
    /// the payload itself is restored through RequestTbai, not from this text.
    /// </summary>
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据")]
    public string? RequestTbaiStr
    {
        // The null-conditional call yields null, not the text "null", when no payload is set. The
        // JSON is rebuilt on every read.
        get { return (RequestTbai as FacturasAlta)?.ObjectToJsonIndented(); }
        // The setter never changes what the getter returns; the text is always rebuilt from
        // RequestTbai. Assigning only raises a change notice. All the *Str setters share
        // _blankStr, so assigning a value equal to the last one given to any of them returns
        // without notifying.
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestTbaiStr)); }
    }

    /// <summary>
    /// Like every payload setter, this one raises the *Str notice before its own, so a view bound
    /// to the text rebuilds it as soon as the object is replaced. Editing fields inside the current
    /// payload raises nothing, although the text read next will show the edit.
    /// </summary>
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据")]
    public FacturasRespone? ResponseTbai { get => _responseTbai; set { if (Equals(_responseTbai, value)) return; _responseTbai = value; OnPropertyChanged(nameof(ResponseTbaiStr)); OnPropertyChanged(nameof(ResponseTbai)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据")]
    public string? ResponseTbaiStr
    {
        get { return (ResponseTbai as FacturasRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponseTbaiStr)); }
    }
    #endregion
    #region Guatemala
    //危地马拉中美洲
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("发送数据Guatemala")]
    public GuatemalaEInvoice? RequestGuatemala { get => _requestGuatemala; set { if (Equals(_requestGuatemala, value)) return; _requestGuatemala = value; OnPropertyChanged(nameof(RequestGuatemalaStr)); OnPropertyChanged(nameof(RequestGuatemala)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据Gua")]
    public string? RequestGuatemalaStr
    {
        // The as cast matches the property's declared type, so its only effect is that a null
        // payload gives a null result; any set payload passes through unchanged.
        get { return (RequestGuatemala as GuatemalaEInvoice)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestGuatemalaStr)); }
    }

    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据Guatemala")]
    public GuatemalaEInvoice.GuatemalaEInvoiceRespone? ResponseGuatemala { get => _responseGuatemala; set { if (Equals(_responseGuatemala, value)) return; _responseGuatemala= value; OnPropertyChanged(nameof(ResponseGuatemalaStr)); OnPropertyChanged(nameof(ResponseGuatemala)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据Gua")]
    public string? ResponseGuatemalaStr
    {
        get { return (ResponseGuatemala as GuatemalaEInvoice.GuatemalaEInvoiceRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponseGuatemalaStr)); }
    }
    #endregion
    #region Ecuador
    //厄瓜多尔
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("发送数据Ecuador")]
    public EcuadorInvoice? RequestEcuador { get => _requestEcuador; set { if (Equals(_requestEcuador, value)) return; _requestEcuador = value; OnPropertyChanged(nameof(RequestEcuadorStr)); OnPropertyChanged(nameof(RequestEcuador)); } }
    /// <summary>
    /// The display names of the *Str properties use shortened country labels (Ecua, Gua), unlike
    /// their payload properties, so a view that lists columns by DisplayName shows different
    /// headings for the object and its text.
    /// </summary>
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据Ecua")]
    public string? RequestEcuadorStr
    {
        get { return (RequestEcuador as EcuadorInvoice)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestEcuadorStr)); }
    }

    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据Ecuador")]
    public EcuadorEInvoiceRespone? ResponseEcuador { get => _responseEcuador; set { if (Equals(_responseEcuador, value)) return; _responseEcuador = value; OnPropertyChanged(nameof(ResponseEcuadorStr)); OnPropertyChanged(nameof(ResponseEcuador)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据Ecua")]
    public string? ResponseEcuadorStr
    {
        get { return (ResponseEcuador as EcuadorEInvoiceRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponseEcuadorStr)); }
    }
    #endregion

    #region Peru
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("发送数据Peru")]
    public PeruInvoice? RequestPeru { get => _requestPeru; set { if (Equals(_requestPeru, value)) return; _requestPeru = value; OnPropertyChanged(nameof(RequestPeruStr)); OnPropertyChanged(nameof(RequestPeru)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据Peru")]
    public string? RequestPeruStr
    {
        get { return (RequestPeru as PeruInvoice)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestPeruStr)); }
    }

    /// <summary>
    /// Replacing the response with an object that is Equal to the current one returns early, so
    /// neither ResponsePeru nor ResponsePeruStr is announced.
    /// </summary>
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据Peru")]
    public PeruEInvoiceRespone? ResponsePeru { get => _responsePeru; set { if (Equals(_responsePeru, value)) return; _responsePeru = value; OnPropertyChanged(nameof(ResponsePeruStr)); OnPropertyChanged(nameof(ResponsePeru)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据Peru")]
    public string? ResponsePeruStr
    {
        get { return (ResponsePeru as PeruEInvoiceRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponsePeruStr)); }
    }
    #endregion

    #region Portugal

    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("发送数据Portugal")]
    public PortugalInvoice? RequestPortugal { get => _requestPortugal; set { if (Equals(_requestPortugal, value)) return; _requestPortugal = value; OnPropertyChanged(nameof(RequestPortugalStr)); OnPropertyChanged(nameof(RequestPortugal)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据Portugal")]
    public string? RequestPortugalStr
    {
        get { return (RequestPortugal as PortugalInvoice)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestPortugalStr)); }
    }

    /// <summary>
    /// Both Portugal payloads are stored in their own unbounded JSON columns, independent of the
    /// other countries.
    /// </summary>
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据Portugal")]
    public PortugalEInvoiceRespone? ResponsePortugal { get => _responsePortugal; set { if (Equals(_responsePortugal, value)) return; _responsePortugal = value; OnPropertyChanged(nameof(ResponsePortugalStr)); OnPropertyChanged(nameof(ResponsePortugal)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据Portugal")]
    public string? ResponsePortugalStr
    {
        get { return (ResponsePortugal as PortugalEInvoiceRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponsePortugalStr)); }
    }

    #endregion

    #region Panama

    /// <summary>
    /// The request type comes from the TfhkaPaWebService namespace, while the matching response
    /// type comes from PanamaModels.
    /// </summary>
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("发送数据Portugal")]
    public TfhkaPaWebService.DocumentoElectronico? RequestPanama { get => _requestPanama; set { if (Equals(_requestPanama, value)) return; _requestPanama = value; OnPropertyChanged(nameof(RequestPanamaStr)); OnPropertyChanged(nameof(RequestPanama)); } }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("发送数据Portugal")]
    public string? RequestPanamaStr
    {
        get { return (RequestPanama as TfhkaPaWebService.DocumentoElectronico)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(RequestPanamaStr)); }
    }

    /// <summary>
    /// The display text for ResponsePanama, declared ahead of it. Member order has no effect on
    /// binding or storage.
    /// </summary>
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("接收数据Peru")]
    public string? ResponsePanamaStr
    {
        get { return (ResponsePanama as PanamaEInvoiceRespone)?.ObjectToJsonIndented(); }
        set { if (_blankStr == value) return; _blankStr = value; OnPropertyChanged(nameof(ResponsePanamaStr)); }
    }
    /// <summary>
    /// Setting this raises the notice for ResponsePanamaStr, declared above, before the one for
    /// ResponsePanama.
    /// </summary>
    [JsonMap]
    [JsonProperty]

    [Column(StringLength = -2)]
    [DisplayName("接收数据Peru")]
    public PanamaEInvoiceRespone? ResponsePanama { get => _responsePanama; set { if (Equals(_responsePanama, value)) return; _responsePanama = value; OnPropertyChanged(nameof(ResponsePanamaStr)); OnPropertyChanged(nameof(ResponsePanama)); } }
    #endregion

    #region Invoice data
    /// <summary>
    /// Backing fields for the properties below. Their setters go through the base SetProperty
    /// rather than writing the compare-and-notify step inline like the members above.
    /// </summary>
    private string _customerID, _mentionInvoice, _tipoFactura, _invoiceLang, _invoiceTempFilePath, _invoiceFilePath, _printLang, _status, _taxNumber;
    /// <summary>
    /// Unlike RequestDate, this has no default, so it stays null until assigned.
    /// </summary>
    private DateTime? _operationDate;
    /// <summary>
    /// A decimal field starts at 0, so an unset total reads as 0, not as missing.
    /// </summary>
    private decimal _amountTotal;
    /// <summary>The customer the invoice is made out to (Customers.CustomerID).</summary>
    [JsonProperty, Column(StringLength = 255)]
    public string CustomerID { get => _customerID; set => SetProperty(ref _customerID, value); }
    /// <summary>
    /// Unbounded text, unlike the fixed limits on its neighbours.
    /// </summary>
    [JsonProperty, Column(StringLength = -1)]
    public string MentionInvoice { get => _mentionInvoice; set => SetProperty(ref _mentionInvoice, value); }
    /// <summary>The request kind (ProductType): a registration or an annulment.</summary>
    [JsonProperty, Column(StringLength = 50)]
    public string TipoFactura { get => _tipoFactura; set => SetProperty(ref _tipoFactura, value); }
    /// <summary>
    /// InvoiceLang and PrintLang are separate columns, so the language of the issued invoice and of
    /// its printout can differ.
    /// </summary>
    [JsonProperty, Column(StringLength = 50)]
    public string InvoiceLang { get => _invoiceLang; set => SetProperty(ref _invoiceLang, value); }
    /// <summary>
    /// The temporary and final file paths each take up to 500 characters in the column.
    /// </summary>
    [JsonProperty, Column(StringLength = 500)]
    public string InvoiceTempFilePath { get => _invoiceTempFilePath; set => SetProperty(ref _invoiceTempFilePath, value); }
    [JsonProperty, Column(StringLength = 500)]
    public string InvoiceFilePath { get => _invoiceFilePath; set => SetProperty(ref _invoiceFilePath, value); }
    [JsonProperty, Column(StringLength = 50)]
    public string PrintLang { get => _printLang; set => SetProperty(ref _printLang, value); }
    /// <summary>Signed or Rejected, as the service answered.</summary>
    [JsonProperty, Column(StringLength = 50)]
    public string status { get => _status; set => SetProperty(ref _status, value); }
    [JsonProperty, Column(StringLength = 50)]
    public string taxNumber { get => _taxNumber; set => SetProperty(ref _taxNumber, value); }
    [JsonProperty]
    public DateTime? OperationDate { get => _operationDate; set => SetProperty(ref _operationDate, value); }
    /// <summary>
    /// decimal(19,4) holds 19 digits with four after the point, leaving 15 before it. A value such
    /// as 1234.56789 has a fifth decimal place the column cannot keep.
    /// </summary>
    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal AmountTotal { get => _amountTotal; set => SetProperty(ref _amountTotal, value); }
    #endregion
}
/// <summary>
/// Shared by every *Str getter to turn a payload into readable text.
/// </summary>
static class ObjectExtensions
{
    /// <summary>
    /// Null members are dropped. An object whose only set field is A=1 gives {"A": 1} on indented
    /// lines, with no keys for the null fields.
    /// </summary>
    static Newtonsoft.Json.JsonSerializerSettings setting2 = new Newtonsoft.Json.JsonSerializerSettings()
    {
        NullValueHandling   = Newtonsoft.Json.NullValueHandling.Ignore,
        Formatting = Newtonsoft.Json.Formatting.Indented
        
    };
    /// <summary>
    /// Accepts any object. Callers reach it through ?. so it is never handed null here.
    /// </summary>
    internal static string ObjectToJsonIndented(this object obj)
    {
        // SerializeObject walks the public members of the runtime type, so a payload subclass
        // shows its extra members too. Reference loop handling is left at the library default,
        // which throws when an object graph refers back to itself.
        return Newtonsoft.Json.JsonConvert.SerializeObject(obj, setting2);
    }
}
