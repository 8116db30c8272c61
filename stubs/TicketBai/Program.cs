// Stand-in for the TicketBAI e-invoice web API that the program reaches at configWeb ticketbaiApi
// (Rservice.TicketBai/BuildTicket/InvoiceRequests/EInvoice through AppResService.fetch,
// TicketBAI.Services.cs for /informe_iva), written from those callers only. It listens on 127.0.0.1
// (--port, default 5244), keeps the invoices it
// registers in memory (and in the --data JSON file when given), and answers the JSON shapes the
// DORVOLIO.TicketBAI types read. Every answer is HTTP 200 with ErrorCodigo (0 = done) and
// ErrorDescripcion. The issuer's API key (titular.codigo) is the account: numbering, look-ups and
// reports are per key (any non-empty key).
// Registrations are not sent to any tax office, so they carry entorno "Prueba".
using System.Globalization;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.Encodings.Web;
using System.Text.Json;
using System.Text.Json.Nodes;

int port = 5244;
string dataFile = null;
for (int i = 0; i + 1 < args.Length; i += 2)
{
    if (args[i] == "--port") port = int.Parse(args[i + 1]);
    else if (args[i] == "--data") dataFile = args[i + 1];
}
var ci = CultureInfo.InvariantCulture;
var json = new JsonSerializerOptions { IncludeFields = true, Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping };
var store = dataFile != null && File.Exists(dataFile)
    ? JsonSerializer.Deserialize<List<Inv>>(File.ReadAllText(dataFile), json) : new List<Inv>();
var self = $"http://127.0.0.1:{port}";
var listener = new HttpListener();
listener.Prefixes.Add(self + "/");
listener.Start();
Console.WriteLine($"TicketBAI stand-in on {self}, {store.Count} invoices" + (dataFile != null ? $", data {Path.GetFullPath(dataFile)}" : ""));

while (true)
{
    var ctx = await listener.GetContextAsync();
    var path = ctx.Request.Url.AbsolutePath.TrimEnd('/');
    object answer;
    try
    {
        // /comprobar_nif comes as text/plain: the body is read as JSON whatever the content type.
        var body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd();
        if (ctx.Request.HttpMethod != "POST") throw new Fail(1, "Solo se admite POST");
        var r = JsonNode.Parse(body, new JsonNodeOptions { PropertyNameCaseInsensitive = true }) as JsonObject
            ?? throw new Fail(1, "Petición vacía");
        answer = path switch
        {
            "/factura/alta" => Rejecting(r, Alta),
            "/factura/anulacion" => Rejecting(r, Anulacion),
            "/factura/datos" => Datos(r),
            "/verificacion_presencial" => Presencial(r),
            "/comprobar_nif" => ComprobarNif(r),
            "/informe_iva" => Informe(r),
            _ => throw new Fail(1, $"Ruta desconocida: {path}"),
        };
    }
    catch (Fail f) { answer = new { ErrorCodigo = f.Code, ErrorDescripcion = f.Message }; }
    catch (Exception e) when (e is JsonException or FormatException or InvalidOperationException)
    { answer = new { ErrorCodigo = 1, ErrorDescripcion = "Petición no válida: " + e.Message }; }
    var text = JsonSerializer.Serialize(answer, json);
    Console.WriteLine($"{ctx.Request.HttpMethod} {path} -> {(text.Length > 160 ? text[..160] + "…" : text)}");
    var bytes = Encoding.UTF8.GetBytes(text);
    ctx.Response.ContentType = "application/json; charset=utf-8";
    ctx.Response.ContentLength64 = bytes.Length;
    ctx.Response.OutputStream.Write(bytes);
    ctx.Response.Close();
}

// ---- endpoints ----

// Register an invoice (FacturasAlta). Series and number come from factura (or cabecera); a request
// without them gets series T (simplified) or F (standard) and the next number of the series.
object Alta(JsonObject r)
{
    var (nif, codigo) = Titular(r);
    if (!Nif(nif).ok) throw new Fail(3, $"NIF del emisor no válido: {nif} ({Nif(nif).info})");
    var f = r["factura"];
    bool simpl = I(f?["FacturaTipo"]) == 1 || I(r["sujetoFactura"]?["tipoFactura"]) == 1;
    var dest = r["destinatario"] ?? (r["destinatarios"] as JsonArray)?.FirstOrDefault();
    if (!simpl)
    {
        var dn = S(dest?["nif"]);
        if (string.IsNullOrWhiteSpace(dn)) throw new Fail(7, "Factura completa sin NIF del destinatario");
        if (!Nif(dn).ok) throw new Fail(7, $"NIF del destinatario no válido: {dn} ({Nif(dn).info})");
    }
    var (serie, numero, fecha) = Ref(r);
    if (string.IsNullOrWhiteSpace(serie)) serie = simpl ? "T" : "F";
    if (numero == 0) numero = store.Where(x => x.Codigo == codigo && x.Serie == serie).Select(x => x.Numero).DefaultIfEmpty(0).Max() + 1;
    if (numero < 0) throw new Fail(8, $"Número de factura no válido: {numero}");
    fecha ??= DateTime.Now.ToString("dd-MM-yyyy", ci);
    Day(fecha);
    if (store.Any(x => x.Codigo == codigo && x.Serie == serie && x.Numero == numero))
        throw new Fail(4, $"La factura {serie}/{numero} ya está registrada");
    if (r["detalles"] is not JsonArray ds || ds.Count == 0) throw new Fail(8, "Factura sin líneas (detalles)");

    bool conIva = I(f?["detalles_con_iva"]) == 1;
    var lineas = ds.Select(d =>
    {
        var l = new Linea
        {
            detalle = S(d?["detalle"]), cantidad = D(d?["cantidad"]), importe_unitario = D(d?["importe_unitario"]),
            descuento = D(d?["descuento"]), importe_total = D(d?["importe_total"]), exenta = d?["NoSujecion"] is JsonObject,
        };
        if (l.importe_total == 0) l.importe_total = Math.Round(l.cantidad * l.importe_unitario, 2) - l.descuento;
        l.iva_tipo = l.exenta ? 0 : D(d?["iva_tipo"]);
        if (l.iva_tipo < 0 || l.iva_tipo > 100) throw new Fail(8, $"Tipo de IVA no válido: {l.iva_tipo}");
        return l;
    }).ToList();
    // Totals by VAT rate. Amounts include VAT when detalles_con_iva is 1.
    var ivas = lineas.GroupBy(l => l.iva_tipo).OrderBy(g => g.Key).Select(g =>
    {
        decimal rate = g.Key, sum = g.Sum(l => l.importe_total);
        var v = new Iva { tipo_iva = rate };
        v.@base = conIva ? Math.Round(sum / (1 + rate / 100), 2) : sum;
        v.cuota_iva = conIva ? sum - v.@base : Math.Round(v.@base * rate / 100, 2);
        v.total = v.@base + v.cuota_iva;
        return v;
    }).ToList();

    var x = new Inv
    {
        Codigo = codigo, Nif = nif.Trim().ToUpperInvariant(), Serie = serie, Numero = numero, Fecha = fecha,
        Hora = DateTime.Now.ToString("HH:mm:ss", ci), Zona = TimeZoneInfo.Local.Id, Simplificada = simpl,
        DestNif = S(dest?["nif"]), DestNombre = S(dest?["nombre"]), Email = S(f?["email"]),
        Lineas = lineas, Ivas = ivas, Total = ivas.Sum(v => v.total), Estado = "Correcto",
    };
    // Identifier: TBAI-NIF-ddMMyy-13 characters of the invoice's hash-CRC8; the QR text is a check URL on this server.
    var sig = Convert.ToBase64String(SHA256.HashData(Encoding.UTF8.GetBytes(
        $"{codigo}|{x.Nif}|{serie}|{numero}|{fecha}|{x.Hora}|{x.Total.ToString(ci)}")))[..13];
    x.Tbai = $"TBAI-{x.Nif}-{Day(fecha):ddMMyy}-{sig}-";
    x.Tbai += Crc8(x.Tbai);
    x.Qr = $"{self}/qr?id={Uri.EscapeDataString(x.Tbai)}&s={Uri.EscapeDataString(serie)}&nf={numero}&i={x.Total.ToString("0.00", ci)}";
    x.Qr += "&cr=" + Crc8(x.Qr);
    store.Add(x);
    Save();
    return Answer(x);
}

// Annul a registered invoice (FormatoRetorno, or a FacturasAlta with factura serie/numero/fecha).
object Anulacion(JsonObject r)
{
    var x = Find(r);
    if (x.Estado == "Anulado") throw new Fail(6, $"La factura {x.Serie}/{x.Numero} ya está anulada");
    x.Estado = "Anulado";
    Save();
    return Answer(x);
}

// Look up a registered invoice: FacturaExistQueryParam (flat) or FacturaExist.
object Datos(JsonObject r)
{
    try
    {
        var x = Find(r);
        return new { ErrorCodigo = 0, ErrorDescripcion = "", id = x.Tbai, rt = Answer(x) };
    }
    catch (Fail f) { return new { ErrorCodigo = f.Code, ErrorDescripcion = f.Message, id = (string)null, rt = (object)null }; }
}

// Face-to-face check of the issuer's credentials: a known API key and a well-formed NIF.
object Presencial(JsonObject r)
{
    var (nif, _) = Titular(r);
    var (ok, info) = Nif(nif);
    if (!ok) throw new Fail(3, $"NIF del emisor no válido: {nif} ({info})");
    return new { ErrorCodigo = 0, ErrorDescripcion = $"Verificación correcta: {nif} ({info}), {store.Count(x => x.Nif == nif.Trim().ToUpperInvariant())} facturas registradas" };
}

// Check a customer's NIF from its form (DNI, NIE, special NIF K/L/M, CIF).
object ComprobarNif(JsonObject r)
{
    Titular(r);
    var nif = S(r["comprobar"]?["nif"]);
    if (string.IsNullOrWhiteSpace(nif)) throw new Fail(7, "Falta el NIF a comprobar");
    var (ok, info) = Nif(nif);
    if (!ok) throw new Fail(7, $"NIF no válido: {nif} ({info})");
    return new { ErrorCodigo = 0, ErrorDescripcion = $"NIF válido: {nif} ({info})" };
}

// VAT report of the account's invoices in force dated desde..hasta, by month (yyyy-MM) or day (dd-MM-yyyy) and rate.
object Informe(JsonObject r)
{
    var (nif, codigo) = Titular(r);
    string desdeS = S(r["desde"]), hastaS = S(r["hasta"]), agr = S(r["agrupacion"]);
    if (desdeS == null || hastaS == null) throw new Fail(8, "Faltan las fechas desde/hasta");
    DateTime desde = Day(desdeS), hasta = Day(hastaS);
    if (desde > hasta) throw new Fail(8, "La fecha desde es posterior a hasta");
    if (agr != "mes" && agr != "dia") throw new Fail(8, $"Agrupación no válida: {agr} (mes o dia)");
    var facturas = store.Where(x => x.Codigo == codigo && x.Estado != "Anulado" && Day(x.Fecha) >= desde && Day(x.Fecha) <= hasta).ToList();
    var detalles = facturas
        .SelectMany(x => x.Ivas.Select(v => (x, v, day: Day(x.Fecha))))
        .GroupBy(t => (periodo: agr == "mes" ? t.day.ToString("yyyy-MM", ci) : t.x.Fecha, t.v.tipo_iva))
        .OrderBy(g => g.Min(t => t.day)).ThenBy(g => g.Key.tipo_iva)
        .Select(g => new
        {
            g.Key.periodo, g.Key.tipo_iva, @base = g.Sum(t => t.v.@base), cuota_iva = g.Sum(t => t.v.cuota_iva),
            cuota_re = g.Sum(t => t.v.cuota_re), total = g.Sum(t => t.v.total), n_facturas = g.Select(t => t.x).Distinct().Count(),
        }).ToList();
    return new { ErrorCodigo = 0, ErrorDescripcion = "", nombre = nif, n_facturas = facturas.Count, detalles };
}

// ---- helpers ----

// The registered invoice as FacturasRespone (the answer to alta and anulacion, rt of datos).
object Answer(Inv x) => new
{
    ErrorCodigo = 0, ErrorDescripcion = "", estado = x.Estado,
    cabecera = new { serie = x.Serie, numero = x.Numero },
    factura = new
    {
        serie = x.Serie, numero = x.Numero, fecha = x.Fecha, hora = x.Hora, zonahoraria = x.Zona,
        importe_total_factura = x.Total, estado = x.Estado, entorno = "Prueba", tbai = x.Tbai, qr = x.Qr,
    },
    detalles = x.Lineas, ivas = x.Ivas, RespuestaLineas = Array.Empty<object>(),
    value = new { Valor = $"{x.Serie}/{x.Numero}", EmailDestino = x.Email },
    enlaceQR = x.Qr,
};

// Alta and anulacion answer a refusal as a rejected FacturasRespone, so factura and value are there to read.
object Rejecting(JsonObject r, Func<JsonObject, object> op)
{
    try { return op(r); }
    catch (Fail f)
    {
        var (serie, numero, fecha) = Ref(r);
        return new
        {
            ErrorCodigo = f.Code, ErrorDescripcion = f.Message, estado = "Rechazado",
            cabecera = new { serie, numero },
            factura = new { serie, numero, fecha, estado = "Rechazado", entorno = "Prueba" },
            value = new { Valor = $"{serie}/{numero}" },
            RespuestaLineas = new[] { new { CodigoRespuesta = f.Code.ToString(ci), Descripcion = f.Message } },
        };
    }
}

(string nif, string codigo) Titular(JsonObject r)
{
    string nif = S(r["titular"]?["nif"]), codigo = S(r["titular"]?["codigo"]);
    if (string.IsNullOrWhiteSpace(codigo))
        throw new Fail(2, "Autenticación fallida: código (API key) del titular desconocido");
    if (string.IsNullOrWhiteSpace(nif)) throw new Fail(3, "Falta el NIF del titular");
    return (nif, codigo);
}

// Series, number and date of the request in any of the shapes the program sends.
(string serie, int numero, string fecha) Ref(JsonObject r)
{
    var f = r["factura"];
    var serie = S(r["serie"]) ?? S(f?["serie"]) ?? S(r["cabecera"]?["serie"]);
    var numero = new[] { I(r["numero"]), I(f?["numero"]), I(r["cabecera"]?["numero"]) }.FirstOrDefault(n => n != 0);
    return (serie, numero, S(r["fecha"]) ?? S(f?["fecha"]));
}

Inv Find(JsonObject r)
{
    var (_, codigo) = Titular(r);
    var (serie, numero, fecha) = Ref(r);
    var x = store.FirstOrDefault(x => x.Codigo == codigo && x.Serie == serie && x.Numero == numero);
    if (x == null) throw new Fail(5, $"No existe la factura {serie}/{numero}");
    if (fecha != null && fecha != x.Fecha) throw new Fail(5, $"No existe la factura {serie}/{numero} de fecha {fecha} (es del {x.Fecha})");
    return x;
}

void Save()
{
    if (dataFile != null) File.WriteAllText(dataFile, JsonSerializer.Serialize(store, json));
}

DateTime Day(string s) => DateTime.TryParseExact(s, "dd-MM-yyyy", ci, DateTimeStyles.None, out var d) ? d
    : throw new Fail(8, $"Fecha no válida: {s} (dd-MM-yyyy)");

static string S(JsonNode n) => n is JsonValue v ? (v.TryGetValue<string>(out var s) ? s : v.ToJsonString()) : null;

static decimal D(JsonNode n) => n is not JsonValue v ? 0 : v.TryGetValue<decimal>(out var d) ? d
    : decimal.TryParse(S(n), NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? d : 0;

static int I(JsonNode n) => (int)D(n);

// Equivalence surcharge rate for a VAT rate.

static string Crc8(string s)
{
    byte c = 0;
    foreach (var b in Encoding.UTF8.GetBytes(s))
    {
        c ^= b;
        for (int i = 0; i < 8; i++) c = (byte)((c & 0x80) != 0 ? (c << 1) ^ 0x07 : c << 1);
    }
    return c.ToString("D3");
}

// Spanish NIF by its form: DNI (8 digits + letter), NIE (X/Y/Z + 7 digits + letter), special NIF
// (K/L/M + 7 digits + letter), CIF (entity letter + 7 digits + control digit or letter).
static (bool ok, string info) Nif(string raw)
{
    var s = new string((raw ?? "").ToUpperInvariant().Where(char.IsLetterOrDigit).ToArray());
    if (s.Length == 11 && s.StartsWith("ES")) s = s[2..];
    if (s.Length != 9) return (false, "debe tener 9 caracteres");
    const string letras = "TRWAGMYFPDXBNJZSQVHLCKE";
    char first = s[0], last = s[8];
    var mid = s[1..8];
    if (!mid.All(char.IsDigit)) return (false, "formato no reconocido");
    (bool, string) Letra(string digits, string kind) =>
        letras[(int)(long.Parse(digits) % 23)] == last ? (true, kind) : (false, $"{kind} con letra de control incorrecta");
    if (char.IsDigit(first)) return Letra(s[..8], "DNI");
    if ("XYZ".Contains(first)) return Letra("XYZ".IndexOf(first) + mid, "NIE");
    if ("KLM".Contains(first)) return Letra(mid, "NIF especial");
    if (!"ABCDEFGHJNPQRSUVW".Contains(first)) return (false, "formato no reconocido");
    int sum = 0;
    for (int i = 0; i < 7; i++)
    {
        int d = mid[i] - '0';
        sum += i % 2 == 0 ? d * 2 / 10 + d * 2 % 10 : d;
    }
    int c = (10 - sum % 10) % 10;
    bool soloLetra = "PQRSNW".Contains(first) || mid.StartsWith("00"), soloDigito = "ABEH".Contains(first);
    bool ok = last == (char)('0' + c) && !soloLetra || last == "JABCDEFGHI"[c] && !soloDigito;
    return ok ? (true, "CIF") : (false, "CIF con dígito de control incorrecto");
}

class Fail(int code, string message) : Exception(message) { public int Code = code; }

class Inv
{
    public string Codigo, Nif, Serie, Fecha, Hora, Zona, Tbai, Qr, Estado, Email, DestNif, DestNombre;
    public int Numero;
    public bool Simplificada;
    public decimal Total;
    public List<Linea> Lineas;
    public List<Iva> Ivas;
}

class Linea
{
    public string detalle;
    public decimal cantidad, importe_unitario, descuento, importe_total, iva_tipo;
    public bool exenta;
}

class Iva
{
    public decimal tipo_iva, @base, cuota_iva, tipo_re, cuota_re, total;
}
