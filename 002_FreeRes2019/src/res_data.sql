-- Base schema of the res_data database: the tables the program reads and writes but no code creates.
-- Columns that ClassUpdateDB.updateDB / Rservice.UpdateDB add or create later (configWeb, CusGroupName,
-- TaskList, OpeLog, E_Invoice, Orders.HisTotal, Config.webaut, ...) are left to that upgrade, which
-- runs on the first start. Column types follow the C# models (003_DORVOLIO/src/DORVOLIO/Models).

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
