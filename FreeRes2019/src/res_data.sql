-- Base schema of the res_data database: the tables the program reads and writes but no code creates.
-- Columns that ClassUpdateDB.updateDB / Rservice.UpdateDB add or create later (configWeb, CusGroupName,
-- TaskList, OpeLog, E_Invoice, Orders.HisTotal, Config.webaut, ...) are left to that upgrade, which
-- runs on the first start. Column types follow the C# models (DORVOLIO/src/Models).
-- Orders.InvoiceLabel is here for its default: the main invoice series is the one whose label is empty
-- (DATALENGTH(InvoiceLabel)=0); the upgrade's own ALTER TABLE ... ADD InvoiceLabel then finds it there.

CREATE TABLE Orders (
    OrderID int NOT NULL PRIMARY KEY,
    CustomerID nvarchar(255) NULL,
    CustomerName nvarchar(255) NULL,
    FacturaID int NULL,
    AlbaranID int NULL,
    Body int NULL,
    Discount real NULL,
    Status nvarchar(50) NULL,
    OrderStatus nvarchar(50) NULL,
    PrintTimes int NULL,
    OrderDate datetime NULL,
    RequiredDate datetime NULL,
    TaxInclude bit NULL,
    SubTotal decimal(19,4) NULL,
    PayMode nvarchar(50) NULL,
    PaymentType nvarchar(50) NULL,
    Cash decimal(19,4) NULL,
    VISA decimal(19,4) NULL,
    PayOthers decimal(19,4) NULL,
    Vouchers decimal(19,4) NULL,
    txtInvoice nvarchar(150) NULL,
    Remark nvarchar(max) NULL,
    ShipCity nvarchar(50) NULL,
    ShipType nvarchar(255) NULL,
    InvoiceLabel nvarchar(100) NULL DEFAULT '',
    Mentions nvarchar(max) NULL,
    InvoiceLang nvarchar(50) NULL,
    PrintLang nvarchar(50) NULL,
    InvoiceFilePath nvarchar(500) NULL,
    InvoiceTempFilePath nvarchar(500) NULL
)

CREATE TABLE [Order Details] (
    OrderID int NULL,
    ProductID int NOT NULL DEFAULT 0,
    UserCode nvarchar(128) NULL,
    ProductName nvarchar(128) NULL,
    Quantity numeric(18,2) NULL,
    UnitPrice decimal(19,4) NOT NULL DEFAULT 0,
    Discount int NULL,
    Tax real NULL,
    Remark nvarchar(300) NULL,
    [Action] nvarchar(300) NULL,
    PrnQty numeric(18,2) NULL
)

CREATE TABLE Products (
    ProductID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BarCode nvarchar(128) NULL,
    UserCode nvarchar(128) NULL,
    ProductName nvarchar(255) NULL,
    ProductName2 nvarchar(255) NULL,
    ProductName3 nvarchar(255) NULL,
    ProductName4 nvarchar(255) NULL,
    ProductName5 nvarchar(255) NULL,
    PricePurchase decimal(19,4) NULL,
    UnitPrice decimal(19,4) NULL,
    UnitPrice2 decimal(19,4) NULL,
    UnitPrice3 decimal(19,4) NULL,
    UnitPrice4 decimal(19,4) NULL,
    UnitPrice5 decimal(19,4) NULL,
    UnitPrice6 decimal(19,4) NULL,
    UnitPrice7 decimal(19,4) NULL,
    UnitPrice8 decimal(19,4) NULL,
    UnitPriceAVG decimal(19,4) NULL,
    UnitPriceLast decimal(19,4) NULL,
    UnitPriceTaxExcluded decimal(19,4) NULL,
    PriceFactory decimal(19,4) NULL,
    PriceTransport decimal(19,4) NULL,
    Tax real NULL,
    SupplierID int NULL,
    CategoryID int NULL,
    QuantityPerUnit int NULL,
    QuantityPerUnit2nd int NULL,
    UnitsInStock float NULL,
    UnitsOnOrder float NULL,
    UnitsOnPurchase float NULL,
    ReorderLevel float NULL,
    QuantityTotal float NULL,
    MarketingNO int NULL,
    Discontinued bit NULL,
    Discount int NULL,
    DtoStartDate datetime NULL,
    DtoExipDate datetime NULL,
    Remark nvarchar(max) NULL,
    StorageLocation nvarchar(100) NULL,
    [timestamp] nvarchar(128) NULL,
    Picture nvarchar(max) NULL,
    fjson nvarchar(max) NULL,
    fjson2 nvarchar(max) NULL,
    hide bit NULL,
    Leng2ProductName nvarchar(255) NULL,
    Leng3ProductName nvarchar(255) NULL,
    Leng4ProductName nvarchar(255) NULL,
    Leng5ProductName nvarchar(255) NULL,
    Leng2Remark nvarchar(500) NULL,
    Leng3Remark nvarchar(500) NULL,
    Leng4Remark nvarchar(500) NULL,
    Leng5Remark nvarchar(500) NULL,
    BigProductID nvarchar(128) NULL,
    colorsize nvarchar(300) NULL,
    height float NULL,
    width float NULL,
    [length] float NULL,
    weight float NULL,
    MaxBultos2nd float NULL,
    Option1 int NULL,
    Option2 int NULL,
    Option3 int NULL,
    Option4 int NULL,
    Option5 int NULL,
    Option6 int NULL,
    Option7 int NULL,
    Option8 int NULL,
    OptionS1 nvarchar(255) NULL,
    OptionS2 nvarchar(255) NULL,
    UnboxLevel int NULL,
    Views int NULL,
    UUID uniqueidentifier NULL,
    SellerID int NULL,
    [limit] int NULL,
    limitQty int NULL,
    Step real NULL
)

CREATE TABLE Categories (
    CategoryID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CategoryName nvarchar(200) NULL,
    CategoryName2 nvarchar(200) NULL,
    Description nvarchar(max) NULL,
    Reserve_function nvarchar(200) NULL,
    type1 nvarchar(max) NULL,
    PrintCookTicket bit NULL,
    PrintCookTicket2 bit NULL,
    Visible bit NULL,
    SellerID int NULL,
    SupplierID int NULL,
    CategoryParentID int NOT NULL DEFAULT 0,
    fjson nvarchar(max) NULL
)

CREATE TABLE Customers (
    CustomerID nvarchar(255) NOT NULL PRIMARY KEY,
    CompanyName nvarchar(255) NULL,
    ContactName nvarchar(255) NULL,
    TaxNumber nvarchar(255) NULL,
    Address nvarchar(255) NULL,
    AddressNumber nvarchar(255) NULL,
    City nvarchar(255) NULL,
    PostalCode nvarchar(255) NULL,
    Region nvarchar(50) NULL,
    Phone nvarchar(255) NULL,
    Fax nvarchar(24) NULL,
    Email nvarchar(max) NULL,
    HomePage nvarchar(max) NULL,
    username nvarchar(255) NULL,
    password nvarchar(255) NULL,
    Discount real NULL,
    ConsumerOnOrder decimal(19,4) NULL,
    ConsumerOnPurchase decimal(19,4) NULL,
    last_operation nvarchar(128) NULL,
    lastOnline nvarchar(128) NULL,
    LastPurchaseDate datetime NULL,
    PayDays int NULL,
    Prepaid int NULL,
    Picture nvarchar(max) NULL,
    Remark nvarchar(max) NULL
)

CREATE TABLE Config (
    EmployeeID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UserID nvarchar(50) NULL,
    UserPW nvarchar(50) NULL,
    UidPublic nvarchar(255) NULL,
    EditProduct bit NOT NULL DEFAULT 0,
    EditCustomer bit NOT NULL DEFAULT 0,
    OrderList bit NOT NULL DEFAULT 0,
    ReportDay bit NOT NULL DEFAULT 0,
    ReportMonth bit NOT NULL DEFAULT 0,
    ReportHide bit NOT NULL DEFAULT 0,
    DelDB bit NOT NULL DEFAULT 0,
    [Config] bit NOT NULL DEFAULT 0,
    Authority1 bit NOT NULL DEFAULT 0,
    Authority2 bit NOT NULL DEFAULT 0,
    Authority3 bit NOT NULL DEFAULT 0,
    Authority4 bit NOT NULL DEFAULT 0,
    [Language] nvarchar(50) NULL,
    fjson2 nvarchar(max) NULL,
    Picture varbinary(max) NULL,
    SellerID int NULL,
    Code1 nvarchar(200) NULL,
    Code2 nvarchar(200) NULL,
    Code3 nvarchar(200) NULL,
    Permissions nvarchar(max) NULL
)

CREATE TABLE paymode (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    link nvarchar(50) NULL,
    btnname nvarchar(50) NULL,
    btnname_en nvarchar(50) NULL,
    btnname_es nvarchar(50) NULL,
    successCode nvarchar(50) NULL,
    unsuccessCode nvarchar(50) NULL,
    [enable] bit NULL,
    sorting int NULL
)

CREATE TABLE Orders_hitory (
    OrderID int NOT NULL PRIMARY KEY,
    OrderDate datetime NULL,
    OrderTime datetime NULL,
    RequiredDate datetime NULL,
    ShippedDate datetime NULL,
    CustomerID nvarchar(255) NULL,
    ShipCity nvarchar(255) NULL,
    ShipCustomerID nvarchar(255) NULL,
    FacturaID int NULL,
    SubTotal decimal(19,4) NULL,
    PayMode nvarchar(50) NULL,
    Cash decimal(19,4) NULL,
    VISA decimal(19,4) NULL,
    PayOthers decimal(19,4) NULL,
    Vouchers decimal(19,4) NULL,
    txtInvoice nvarchar(150) NULL,
    Body int NULL,
    Remark nvarchar(max) NULL
)

CREATE TABLE Orders_hitory_Details (
    OrderID int NULL,
    UserCode nvarchar(128) NULL,
    ProductName nvarchar(128) NULL,
    Quantity int NOT NULL DEFAULT 0,
    Discount real NOT NULL DEFAULT 0,
    UnitPrice decimal(19,4) NOT NULL DEFAULT 0,
    Tax real NULL
)

CREATE TABLE person (
    custid nvarchar(255) NULL,
    Email nvarchar(max) NULL
)

CREATE TABLE SpecList (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ProductID int NULL,
    SpecID int NOT NULL DEFAULT 0,
    SpecName nvarchar(255) NULL
)

CREATE TABLE Sys_log_All (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY
)

-- The settings rows of the printers and of printing that the program reads and updates (SetConfig only
-- updates a row) but no upgrade step inserts; the table is the one ClassUpdateDB creates when missing.
CREATE TABLE configWeb (
    [ID] Integer NOT NULL PRIMARY KEY IDENTITY(1, 1),
    [keyname] nvarchar(128) NOT NULL,
    [kevalue] nvarchar(max) NULL,
    Descr nvarchar(128),
    KeyType int NOT NULL DEFAULT 0,
    keyGroup nvarchar(128) NULL DEFAULT ''
)

INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('Printer', '', '小票打印机'), ('PrinterCook', '', '厨单打印机'), ('PrinterBar', '', '吧台打印机'),
    ('PrinterA0', '', 'A0'), ('PrinterA1', '', 'A1'), ('PrinterA2', '', 'A2'), ('PrinterA3', '', 'A3'), ('PrinterA4', '', 'A4'), ('PrinterA5', '', 'A5'),
    ('PrintEnable', '0', '打印')

-- The settings rows that the program reads and that no upgrade step inserts, as Rservice.AddBool / AddInt and the
-- PrintStr* rows of ClassUpdateDB write them: switches off (KeyType 2), numbers at the value the code falls back to
-- (KeyType 1), texts and addresses empty, labels with their label text (KeyType 0); Descr as ConfigKey describes it.
-- The three numbers whose fallback is 0 ship empty as texts: the upgrade makes a row of '0' a switch, and the settings
-- page holds an empty number row until a number is typed; the first read (GetConfigInt) rewrites each as a number.
-- The history reprint's CFG_RP_* labels hold the texts of the PrintStr* rows of the same caption (date, invoice, receipt,
-- quantity, description, price, subtotal, total, delivery), KitchenNo and CFG_RP_ShortOrderNo that of PrintPickupNumberStr.
INSERT INTO configWeb (keyname, kevalue, Descr, KeyType) VALUES ('AdminPW', '', 'Admin PW', 0), ('SiteName', '', 'Site Name', 0),
    ('公司名称', '', '公司名称', 0), ('NIF', '', 'NIF', 0), ('TicketBAI', '', 'Ticket BAI', 0), ('TicketBAI_Serie', '', 'Ticket BAI Serie', 0),
    ('ticketbaiApi', '', 'ticketbai Api', 0), ('ticketbaiApiKey', '', 'ticketbai Api Key', 0), ('银豹云打印机序列号', '', '银豹云打印机序列号', 0),
    ('Date', 'dd/MM/yyyy HH:mm:ss', 'Date', 0), ('DateTimePrint', 'Fecha: ', 'Date Time Print', 0), ('Bill', 'Factura : ', 'Bill', 0),
    ('Invoice', 'Factura : ', 'Invoice', 0), ('DocumentNo', 'TICKET : ', 'Document No', 0), ('qty', 'Can', 'qty', 0),
    ('Name', 'Descripcion', 'Name', 0), ('Price', 'Pre', 'Price', 0), ('Total', 'Total', 'Total', 0), ('Subtotal', 'Suma', 'Subtotal', 0),
    ('Discounts', 'DTO       -', 'Discounts', 0), ('ToPay', 'TOTAL     ', 'To Pay', 0), ('CFG_RP_Mesa1', 'Mesa : ', 'CFG RP Mesa1', 0),
    ('CFG_RP_Tel', 'Tel: ', 'CFG RP Tel', 0), ('CFG_Shop_name', '', 'CFG Shop name', 0), ('CFG_Payment_service', '', 'CFG Payment service', 0),
    ('CFG_Ticket_thanks', '', 'CFG Ticket thanks', 0), ('CFG_Ticket_footer', '', 'CFG Ticket footer', 0), ('CFG_TicketAmt', '', 'CFG Ticket Amt', 0),
    ('KeyBoardHeight', '500', 'Key Board Height', 1), ('OrderCtrlWidth', '100', 'Order Ctrl Width', 1),
    ('OrderDetalisListWidth', '240', 'Order Detalis List Width', 1), ('IvaPercentageDefault', '10', 'Iva Percentage Default', 1),
    ('APP_ReportIVA', '10', 'APP Report IVA', 1), ('ShowOrderLeftNumPad', 'false', 'Show Order Left Num Pad', 2),
    ('OrderLeftNumPadQuickConfirm', 'false', 'Order Left Num Pad Quick Confirm', 2), ('CFG_UseGBK', 'false', 'CFG Use GBK', 2),
    ('PrintInvoicePaperNV', 'false', 'Print Invoice Paper NV', 2), ('InvoiceA5', 'false', 'Invoice A5', 2), ('Fr', 'false', 'Fr', 2),
    ('Copy', 'false', 'Copy', 2), ('PrintKitchenNo1', 'false', 'Print Kitchen No1', 2), ('PrintTaxRates', 'false', 'Print Tax Rates', 2),
    ('CFG_NoPrintBarcodePhone', 'false', 'CFG No Print Barcode Phone', 2), ('CFG_takeaway_phoneKey', 'false', 'CFG takeaway phone Key', 2),
    ('renamePrinter', 'false', 'rename Printer', 2), ('PrintForeign', 'false', 'Print Foreign', 2),
    ('PrintCookTicketOnlyFirstPart', 'false', 'Print Cook Ticket Only First Part', 2), ('PrintCookTicketOnlyLastPart', 'false', 'Print Cook Ticket Only Last Part', 2),
    ('OrderMenu', 'false', 'Order Menu', 2), ('OrderbyCategoryName', 'false', 'Orderby Category Name', 2), ('passPrecator', 'false', 'pass Precator', 2),
    ('更改产品名称formString', 'false', '更改产品名称form String', 2), ('开启厨单复制到出菜口', 'false', '开启厨单复制到出菜口', 2),
    ('菜品显示名称的拼音排序', 'false', '菜品显示名称的拼音排序', 2), ('菜品显示收集打印机顺序', 'false', '菜品显示收集打印机顺序', 2),
    ('CFG_RP_Date', 'Fecha: ', 'CFG RP Date', 0), ('CFG_RP_Factura', 'Factura : ', 'CFG RP Factura', 0), ('CFG_RP_Invoice', 'Factura : ', 'CFG RP Invoice', 0),
    ('CFG_RP_OrderNo', 'TICKET : ', 'CFG RP Order No', 0), ('CFG_RP_ShortOrderNo', 'Número de recogida', 'CFG RP Short Order No', 0),
    ('CFG_RP_Qty', 'Can', 'CFG RP Qty', 0), ('CFG_RP_Product', 'Descripcion', 'CFG RP Product', 0), ('CFG_RP_Price', 'Pre', 'CFG RP Price', 0),
    ('CFG_RP_Amount', 'Suma', 'CFG RP Amount', 0), ('CFG_RP_Total', 'TOTAL     ', 'CFG RP Total', 0), ('CFG_RP_Customer', 'A Domicilio : ', 'CFG RP Customer', 0),
    ('KitchenNo', 'Número de recogida', 'Kitchen No', 0), ('CFG_Shop_Owner', '', 'CFG Shop Owner', 0), ('CFG_Shop_NIF', '', 'CFG Shop NIF', 0),
    ('CFG_Shop_Addr', '', 'CFG Shop Addr', 0), ('CFG_Shop_PostalCode', '', 'CFG Shop Postal Code', 0), ('CFG_Shop_City', '', 'CFG Shop City', 0),
    ('CFG_Shop_TEL', '', 'CFG Shop TEL', 0), ('CFG_wechat', '', 'CFG wechat', 0), ('APP_Printer', '', 'APP Printer', 0), ('CFG_Printer', '', 'CFG Printer', 0),
    ('CFG_Printer_CHU', '', 'CFG Printer CHU', 0), ('CFG_Barcode_TextPrint', '', 'CFG Barcode Text Print', 0), ('CFG_Barcode_TextKET', '', 'CFG Barcode Text KET', 0),
    ('CFG_InvoiceQrProvider', '', 'CFG Invoice Qr Provider', 0), ('打印EInvoice', '', '打印EInvoice', 0), ('银豹Saas打印地址', '', '银豹Saas打印地址', 0),
    ('CFG_takeaway_phoneKeyLength', '', 'CFG takeaway phone Key Length', 0), ('APP_PrinterCook40Column', 'false', 'APP Printer Cook40 Column', 2),
    ('CFG_CheckInvoice', 'false', 'CFG Check Invoice', 2), ('CFG_PrintNameFirstPart', 'false', 'CFG Print Name First Part', 2),
    ('CFG_PrintNameSecondPart', 'false', 'CFG Print Name Second Part', 2), ('CFG_PrintShopHead', 'false', 'CFG Print Shop Head', 2),
    ('CFG_PrintShortOrderNo', 'false', 'CFG Print Short Order No', 2), ('CFG_PrintTax', 'false', 'CFG Print Tax', 2), ('CFG_Print_Details', 'false', 'CFG Print Details', 2),
    ('CFG_Various_cooking_areas', 'false', 'CFG Various cooking areas', 2), ('CatalanLabel', 'false', 'Catalan Label', 2), ('SpanishLabel', 'false', 'Spanish Label', 2),
    ('OpenDrawer', 'false', 'Open Drawer', 2), ('OpenDrawer1', 'false', 'Open Drawer1', 2), ('barPrintCashier', 'false', 'bar Print Cashier', 2),
    ('cookPrintCashier', 'false', 'cook Print Cashier', 2), ('cookPrintCashierII', 'false', 'cook Print Cashier II', 2), ('cookPrintSplit', 'false', 'cook Print Split', 2),
    ('允许凌晨订单结算为前一天', 'false', '允许凌晨订单结算为前一天', 2), ('允许负数金额订单结账', 'false', '允许负数金额订单结账', 2), ('单据零元也出票', 'false', '单据零元也出票', 2),
    ('厨单分类打印单机打印合并', 'false', '厨单分类打印单机打印合并', 2), ('打印缩小适应纸张', 'false', '打印缩小适应纸张', 2), ('深夜转账', 'false', '深夜转账', 2)

-- The pay modes of the order page's pay buttons: link is the PayFormats box a payment goes to, btnname the
-- caption (btnname_es / btnname_en in those languages).
INSERT INTO paymode (link, btnname, btnname_en, btnname_es, [enable], sorting) VALUES ('Cash', '现金', 'Cash', 'Efectivo', 1, 1),
    ('VISA', '刷卡', 'Card', 'Tarjeta', 1, 2), ('PayOthers', '其他', 'Others', 'Otros', 1, 3), ('Vouchers', '饭票', 'Vouchers', 'Cheque de co', 1, 4)
