' Brings a restaurant database's schema and its configWeb settings up to date, using the numeric
' "Ver" entry in configWeb as a migration counter. updateDB makes sure configWeb exists and reads
' Ver. It hands the whole job to Rservice.UpdateDB for any stored version of 77 or more. Below
' that, a loop runs one numbered step per pass, each made of raw SQL sent through SQL_quiry1, the
' ORM's CodeFirst sync, or Rservice config helpers, and each step writes the next number with
' UpVer. The loop rereads Ver after every step, so a step that does not advance the stored number
' is run again on the next pass.
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models.Entity

''' <summary>
''' Holds the single shared entry point that upgrades the database, keeping no state of its own
''' between calls.
''' </summary>
Public Class ClassUpdateDB

    ''' <summary>
    ''' When resetVer is True the stored version is forced to 0 before it is read, so every step
    ''' from 0 upward is replayed.
    ''' </summary>
    Public Shared Sub updateDB(Optional resetVer As Boolean = False)

        ' One Rservice instance is shared by every step; it reads and writes Ver, builds column
        ' and default SQL, and adds typed config keys.
        Dim svc As New DORVOLIO.Restaurant.Rservice
        G.isAppVer = True
        ' configWeb must exist before anything else, because the version is read from it and most
        ' early steps insert rows into it. On a fresh database it is created here already carrying
        ' KeyType and keyGroup.
        SQL_quiry1("if not exists(SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = N'configWeb')  CREATE Table configWeb (
    [ID] Integer Not NULL PRIMARY KEY  IDENTITY(1, 1),
	[keyname] nvarchar(128) Not NULL,
    [kevalue]nvarchar(max) NULL, 
    Descr nvarchar(128), 
    KeyType int Not NULL DEFAULT 0,
    keyGroup nvarchar(128) NULL Default '');")

        ' Replaying from 0 re-runs every step; the configWeb inserts guarded by "if not exists"
        ' leave keys that are already present untouched.
        If resetVer Then svc.UpVer(0)
        ' The stored value comes back as text, so it is checked before CInt converts it.
        Dim ver = svc.GetConfigFromkeyname("Ver")

        ' Any value that Rservice.IsNumeric rejects is treated as version 0, which both keeps the
        ' later CInt calls from throwing and starts the chain at step 0, the step that inserts the
        ' Ver row itself.
        If Not DORVOLIO.Restaurant.Rservice.IsNumeric(ver) Then ver = "0"
        ' This runs on every start, before the version check, so databases handed to svc.UpdateDB
        ' get it too. Step 69/70 issues the same call.
        SQL_quiry1(svc.添加默认值("Products", "QuantityPerUnit", "1"))
        ' A stored version of 77 or more goes straight to svc.UpdateDB and skips the loop. Steps 77
        ' and 78 below therefore run only when the loop started under 77. Example: a stored 76
        ' runs step 76, then 77, then 78, which leaves 79 for the Case Else hand-off if verFinal
        ' is higher.
        If CInt(ver) >= 77 Then
            svc.UpdateDB()
            Exit Sub
        End If

        ' Each pass runs one step, and that step ends by storing its successor version. The loop
        ' stops once the stored version reaches svc.verFinal.
        Do While CInt(ver) < svc.verFinal
            ' Only the case matching the current version runs on each pass. The cases are listed
            ' from highest to lowest, but that order has no effect.
            Select Case CInt(ver)
                ' Adds three boolean copy flags for the cook, second cook and bar printers, each
                ' defaulting to False, then moves the stored version to 79.
                Case 78
                    svc.AddBool(ConfigKey.PrinterCookCopy, Nothing, False)
                    svc.AddBool(ConfigKey.PrinterCookIICopy, Nothing, False)
                    svc.AddBool(ConfigKey.PrinterBarCopy, Nothing, False)
                    svc.UpVer(79)
                Case 77
                    ' Gives Orders_hitory the same three e-invoice columns, with the same types,
                    ' that steps 71 and 75 added to Orders. TableAddColumn only builds the SQL
                    ' text; SQL_quiry1 executes it.
                    SQL_quiry1(svc.TableAddColumn("Orders_hitory", "EInvoiceUUID", "nvarchar(450)", ""))
                    SQL_quiry1(svc.TableAddColumn("Orders_hitory", "EInvoiceNote", "nvarchar(450)", ""))
                    SQL_quiry1(svc.TableAddColumn("Orders_hitory", "EInvoiceNumber", "nvarchar(100)", ""))

                    svc.UpVer(78)
                Case 76
                    ' The TaskList table is synced to its entity class, then a default of '0' is
                    ' put on Format, the same work step 68 does, and the pair is repeated for
                    ' TaskList2.
                    DORVOLIO.Restaurant.Startup.fsql.CodeFirst.SyncStructure(Of DORVOLIO.Models.Entity.TaskList)()
                    SQL_quiry1("ALTER TABLE TaskList  ADD  DEFAULT (('0')) FOR[Format]")
                    DORVOLIO.Restaurant.Startup.fsql.CodeFirst.SyncStructure(Of DORVOLIO.Models.Entity.TaskList2)()
                    SQL_quiry1("ALTER TABLE TaskList2  ADD  DEFAULT (('0')) FOR[Format]")
                    svc.UpVer(77)
                Case 75
                    SQL_quiry1(svc.TableAddColumn("Orders", "EInvoiceNumber", "nvarchar(100)", ""))

                    svc.UpVer(76)
                Case 74
                    ' Sets Tax to 0.1 on products whose Tax is null or exactly 0; products with
                    ' any other tax keep it. The 0.1 matches the column default set in step 69/70.
                    ' The affected-row count that ExecuteAffrows returns is not used.
                    DORVOLIO.Restaurant.Startup.fsql.Update(Of DORVOLIO.Models.Entity.Products).Set(Function(x) x.Tax = 0.1).Where(Function(x) x.Tax Is Nothing OrElse x.Tax.Value = 0).ExecuteAffrows

                    svc.UpVer(75)
                Case 73
                    ' Stores DefaultTax as the integer 10.
                    svc.AddInt(ConfigKey.DefaultTax, 10, Nothing)
                    svc.UpVer(74)
                Case 72
                    ' The three e-invoice keys are created with empty values for later
                    ' configuration.
                    svc.Add(ConfigKey.EInvoiceCode, "", Nothing)
                    svc.Add(ConfigKey.TicketBAICode, "", Nothing)
                    svc.Add(ConfigKey.TicketBAI_API, "", Nothing)
                    svc.UpVer(73)
                Case 71
                    ' The E_Invoice table is synced from its entity before the columns it goes
                    ' with are added to Customers, Order Details and Orders. PriceBase passes "0"
                    ' as the last argument, where the text columns pass an empty string.
                    DORVOLIO.Restaurant.Startup.fsql.CodeFirst.SyncStructure(Of DORVOLIO.Models.Entity.E_Invoice)()
                    SQL_quiry1(svc.TableAddColumn("Customers", "Region", "nvarchar(50)", ""))
                    SQL_quiry1(svc.TableAddColumn("[Order Details]", "PriceBase", "decimal(19,4)", "0"))
                    SQL_quiry1(svc.TableAddColumn("Orders", "EInvoiceUUID", "nvarchar(450)", ""))
                    SQL_quiry1(svc.TableAddColumn("Orders", "EInvoiceNote", "nvarchar(450)", ""))
                    svc.UpVer(72)
                ' Versions 69 and 70 run the same step; step 68 stores 69, and no step in this
                ' method stores 70, so both reach 71 through here.
                Case 70, 69
                    ' Each foreign key is dropped only when OBJECT_ID finds it, so the three drops
                    ' do nothing on a replay. They run before Products is synced to its entity.
                    SQL_quiry1("IF OBJECT_ID(N'[dbo].[FK_Order Details_Products]', 'F') IS NOT NULL ALTER TABLE [Order Details] DROP CONSTRAINT [FK_Order Details_Products];")
                    SQL_quiry1("IF OBJECT_ID(N'[dbo].[FK_Orders_Customers]', 'F') IS NOT NULL ALTER TABLE Orders DROP CONSTRAINT[FK_Orders_Customers];")
                    SQL_quiry1("IF OBJECT_ID(N'[dbo].[FK_Order Details_Orders]', 'F') IS NOT NULL ALTER TABLE[Order Details] DROP CONSTRAINT[FK_Order Details_Orders]; ")
                    DORVOLIO.Restaurant.Startup.fsql.CodeFirst.SyncStructure(Of DORVOLIO.Models.Entity.Products)()
                    ' 添加默认值 builds the SQL for a column default and SQL_quiry1 runs it; the list
                    ' covers Products columns plus Purchase.TaxInclude. The QuantityPerUnit
                    ' default of 1 is also issued on every start, before the version check.
                    SQL_quiry1(svc.添加默认值("Products", "UnitPrice", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "UnitsOnPurchase", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "UnitsOnOrder", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "UnitsInStock", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "QuantityPerUnit", "1"))
                    SQL_quiry1(svc.添加默认值("Products", "QuantityPerUnit2nd", "1"))
                    SQL_quiry1(svc.添加默认值("Products", "Discount", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "Tax", "0.1"))
                    ' This default is on the Purchase table, not Products.
                    SQL_quiry1(svc.添加默认值("Purchase", "TaxInclude", "1"))
                    SQL_quiry1(svc.添加默认值("Products", "PricePurchase", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "SupplierID", "1"))
                    SQL_quiry1(svc.添加默认值("Products", "CategoryID", "1"))
                    SQL_quiry1(svc.添加默认值("Products", "Option1", "0"))
                    SQL_quiry1(svc.添加默认值("Products", "MarketingNO", "0"))

                    svc.UpVer(71)

                Case 68
                    DORVOLIO.Restaurant.Startup.fsql.CodeFirst.SyncStructure(Of DORVOLIO.Models.Entity.TaskList)()
                    SQL_quiry1("ALTER TABLE TaskList  ADD  DEFAULT (('0')) FOR[Format]")
                    svc.UpVer(69)
                Case 67
                    ' Steps 59 to 67 each add one boolean config key, defaulting to False except
                    ' RePrintTicket in step 62, and advance the version by exactly one.
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.FreekeyTimer, Nothing, False)
                    svc.UpVer(68)
                Case 66
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.QuicklyOrder, Nothing, False)
                    svc.UpVer(67)
                Case 65
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.SearchWithPrix, Nothing, False)
                    svc.UpVer(66)
                Case 64
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.ShowSearchBar, Nothing, False)
                    svc.UpVer(65)
                Case 63
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.EnableReturnProducts, Nothing, False)
                    svc.UpVer(64)
                Case 62
                    ' RePrintTicket is the only key in this run of flags that starts as True.
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.RePrintTicket, Nothing, True)
                    svc.UpVer(63)
                Case 61
                    ' PrintPickupNumberStr holds the label text printed with the pickup number;
                    ' the flag that turns pickup-number printing on starts False.
                    svc.Add(DORVOLIO.EnumsRes.ConfigKey.PrintPickupNumberStr, "Número de recogida", Nothing)
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.PrintPickupNumber, Nothing, False)
                    svc.UpVer(62)
                Case 60
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.OrderMenuOrderByCode, Nothing, False)
                    svc.UpVer(61)
                Case 59
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.OrderMenuShowCodes, Nothing, False)
                    svc.UpVer(60)
                Case 58

                    ' Step 58 adds KeyType and keyGroup to a configWeb table that is older than
                    ' these columns.
                    SQL_quiry1("alter table configWeb add KeyType int Not NULL DEFAULT 0")
                    SQL_quiry1(String.Format("update configWeb set KeyType = {0} where KeyType= NULL", 0))
                    ' Rows whose value looks boolean get KeyType 2; other rows keep the column
                    ' default 0. Example: PrintCajonEnable with '1' becomes 2, DefaultCusGroup
                    ' with '3' and PrintStrTel with 'Tel: ' stay 0.
                    SQL_quiry1(String.Format("update configWeb set KeyType = {0} where kevalue='0' Or kevalue='1' Or kevalue='True' Or kevalue='False'", 2))

                    SQL_quiry1("alter table configWeb add keyGroup nvarchar(128) NULL Default ''")

                    ' CookTicketCopy starts at 1.
                    svc.AddInt(DORVOLIO.EnumsRes.ConfigKey.CookTicketCopy, 1, Nothing)
                    svc.UpVer(59)
                Case 57
                    svc.Add(DORVOLIO.EnumsRes.ConfigKey.PrintStrCurrency, "€", Nothing)
                    svc.UpVer(58)
                Case 56
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.reportHistoryWithRecivedDetails, Nothing, False)
                    svc.UpVer(57)
                Case 55
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.enablePhoto, Nothing, False)
                    svc.UpVer(56)
                Case 54
                    svc.AddBool(DORVOLIO.EnumsRes.ConfigKey.logCancelOp, Nothing, False)
                    svc.UpVer(55)
                Case 53
                    ' OpeLog gets an identity key and a required Ope text; OrderID, date and total
                    ' may be null.
                    SQL_quiry1("CREATE Table OpeLog (
    [ID] Integer Not NULL PRIMARY KEY  IDENTITY(1, 1),
	[Ope] nvarchar(128) Not NULL,
    [OrderID] nvarchar(128) NULL,
    [date] datetime ,
    [total] money)")
                    svc.UpVer(54)
                Case 52
                    SQL_quiry1("alter table Customers add  [Color] nvarchar(128) null")
                    svc.UpVer(53)
                Case 51
                    SQL_quiry1("alter table [Order Details] add [tag] int DEFAULT 0;")
                    svc.UpVer(52)
                Case 50
                    ' The insert is skipped when the key already exists, so a value someone has
                    ' already changed is kept.
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrTotalEarly') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrTotalEarly','TOTAL*    ','小票自定义-折前合计');")
                    svc.UpVer(51)
                Case 49
                    ' SQL Server leaves existing rows NULL when a nullable column with a DEFAULT
                    ' is added, so User_hide is set to 0 explicitly on the next line.
                    SQL_quiry1("alter table [Config] add fjson [nvarchar](max) NULL ")
                    SQL_quiry1("alter table [Config] add  User_hide [bit] DEFAULT 0 NULL")
                    SQL_quiry1("UPDATE Config  SET  User_hide = 0")
                    svc.UpVer(50)

                Case 48
                    SQL_quiry1("ALTER table Sys_log_All add [type] nvarchar(128) NULL;")
                    svc.UpVer(49)

                Case 47
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'FreeResKey') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('FreeResKey','','FreeRes 令牌');")
                    svc.UpVer(48)

                Case 46
                    ' The table stores a name as sysname and the row count and size figures as
                    ' fixed or variable text columns.
                    SQL_quiry1("CREATE TABLE tb_SpaceInfoTable(ID int identity(1,1),name sysname,rows char(11),reserved varchar(18),data varchar(18),index_size varchar(18),unused varchar(18))")
                    svc.UpVer(47)

                Case 45
                    ' Every Config row gets webaut 1, overriding the split made in step 42.
                    ' Example: a row with a null UserPW got 0 in step 42 and ends with 1 here.
                    SQL_quiry1("update [Config] set [webaut]=1")
                    svc.UpVer(46)

                Case 44

                    SQL_quiry1("alter table [Config] add  CustomerPay [bit] DEFAULT 0 NULL")
                    ' Existing rows take CustomerPay from their DelDB value instead of the column
                    ' default.
                    SQL_quiry1("UPDATE Config  SET  CustomerPay = DelDB")
                    svc.UpVer(45)

                Case 43

                    ' As with the other nullable columns added to Config, existing rows start
                    ' NULL, so each new column is filled explicitly below.
                    SQL_quiry1("alter table [Config] add  Authority_Vouchers [bit] DEFAULT 0 NULL")
                    SQL_quiry1("UPDATE Config  SET  Authority_Vouchers = 0")

                    SQL_quiry1("alter table [Config] add [ProductionRecord] int DEFAULT 0;")
                    SQL_quiry1("alter table [Config] add [FeePaymentRecord] int DEFAULT 0;")
                    SQL_quiry1("alter table [Config] add [SalesRecord] int DEFAULT 0;")
                    ' These updates touch only rows left NULL by the ALTERs above, giving every
                    ' Config row a value of 0.
                    SQL_quiry1("update [Config] set ProductionRecord=0 where ProductionRecord is null;")
                    SQL_quiry1("update [Config] set FeePaymentRecord=0 where FeePaymentRecord is null;")
                    SQL_quiry1("update [Config] set SalesRecord=0 where SalesRecord is null;")
                    svc.UpVer(44)

                Case 42

                    SQL_quiry1("alter table [Config] add [webaut] bit DEFAULT 0;")
                    ' Both updates run in one batch: rows with a UserPW get webaut 1 and rows
                    ' without one get 0.
                    SQL_quiry1("update [Config] set [webaut]=1 where UserPW is not null;update [Config] set [webaut]=0 where UserPW is  null")
                    svc.UpVer(43)

                Case 41
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'EnableCannotReduceWithoutLoggingIn') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('EnableCannotReduceWithoutLoggingIn','0','未登录不能减菜');")
                    svc.UpVer(42)

                Case 40
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'EnableTransferModule') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('EnableTransferModule','0','启用传菜模块');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'EnableCookMonitorModule') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('EnableCookMonitorModule','0','启用厨房显示器模块');")
                    svc.UpVer(41)

                Case 39
                    SQL_quiry1("alter table Products add  [Color] nvarchar(128) null")
                    svc.UpVer(40)


                Case 38
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'OrderByPrintGroup') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('OrderByPrintGroup','0','餐单排序使用分组');")
                    svc.UpVer(39)
                Case 37

                    ' Null prices are set to 0 first so that the next line copies 0, not NULL,
                    ' into UnitPrice2. Example: a product with both prices null ends with both at
                    ' 0.
                    SQL_quiry1("update Products set UnitPrice=0 where UnitPrice is null;")
                    SQL_quiry1("update Products set UnitPrice2=UnitPrice where UnitPrice2 is null;")
                    svc.UpVer(38)
                Case 36

                    ' UsePrice2 is added as a nullable bit with no default, so existing groups
                    ' keep NULL.
                    SQL_quiry1("alter table CusGroupName add UsePrice2 bit NULL;")
                    svc.UpVer(37)
                Case 35
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'UseTaskListPrint') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('UseTaskListPrint','0','使用打印队列');")
                    svc.UpVer(36)
                Case 34
                    SQL_quiry1("alter table Orders add HisTotal money null;")
                    svc.UpVer(35)
                Case 33
                    ' Overwrites RequiredDate with OrderDate on every order.
                    SQL_quiry1("update [Orders] set RequiredDate=OrderDate")
                    svc.UpVer(34)
                Case 32
                    ' fun_getPY walks its input one character at a time, dropping the first
                    ' character on each pass. Characters whose code point is between 19968 and
                    ' 40869 are replaced by one letter: the first letter, alphabetically, whose
                    ' boundary character sorts at or after the input character under the
                    ' Chinese_PRC_CS_AS_KS_WS collation. Any other character is copied unchanged,
                    ' so "A1" returns "A1". The lookup has no rows for I, U or V.
                    SQL_quiry1("
Create function fun_getPY(@str nvarchar(4000)) 
returns nvarchar(4000) 
as 
begin 
declare @word nchar(1),@PY nvarchar(4000) 
set @PY='' 
while len(@str)>0 
begin 
set @word=left(@str,1) 
--如果非汉字字符，返回原字符 
set @PY=@PY+(case when unicode(@word) between 19968 and 19968+20901 
then ( 
select top 1 PY 
from 
( 
select 'A' as PY,N'驁' as word 
union all select 'B',N'簿' 
union all select 'C',N'錯' 
union all select 'D',N'鵽' 
union all select 'E',N'樲' 
union all select 'F',N'鰒' 
union all select 'G',N'腂' 
union all select 'H',N'夻' 
union all select 'J',N'攈' 
union all select 'K',N'穒' 
union all select 'L',N'鱳' 
union all select 'M',N'旀' 
union all select 'N',N'桛' 
union all select 'O',N'漚' 
union all select 'P',N'曝' 
union all select 'Q',N'囕' 
union all select 'R',N'鶸' 
union all select 'S',N'蜶' 
union all select 'T',N'籜' 
union all select 'W',N'鶩' 
union all select 'X',N'鑂' 
union all select 'Y',N'韻' 
union all select 'Z',N'咗' 
) T 
where word>=@word collate Chinese_PRC_CS_AS_KS_WS 
order by PY ASC 
) 
else @word 
end) 
set @str=right(@str,len(@str)-1) 
end 
return @PY 
end ")


                    svc.UpVer(33)
                Case 31
                    ' TaskList starts with just Task and Code; steps 68 and 76 later reshape it
                    ' from the entity class.
                    SQL_quiry1("CREATE Table TaskList (
    [ID] Integer Not NULL PRIMARY KEY  IDENTITY(1, 1),
	[Task] nvarchar(128) Not NULL,
    [Code] nvarchar(128) NULL)")

                    svc.UpVer(32)
                Case 30
                    ' Adds a nullable image column to Products.
                    SQL_quiry1("alter table Products add Image image null;")
                    svc.UpVer(31)
                Case 29
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'ExpiredDate') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('ExpiredDate','','ExpiredDate');")
                    svc.UpVer(30)
                Case 28
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'AutCode') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('AutCode','','授权码');")
                    svc.UpVer(29)
                Case 27
                    ' Categories whose PrintGroup is null or 0 are put in group 1; rows that
                    ' existed before step 13 added the column are still NULL and are filled here.
                    SQL_quiry1("update Categories set PrintGroup =1 where PrintGroup is null or PrintGroup=0;")
                    svc.UpVer(28)
                Case 26
                    SQL_quiry1("alter table paymode add btnname_it nvarchar(50);")
                    ' The new Italian button name starts as a copy of the English one.
                    SQL_quiry1("update paymode set btnname_it = btnname_en;")
                    svc.UpVer(27)
                Case 25
                    ' When step 20 has already inserted this group, the existence check finds the
                    ' row and nothing is added.
                    SQL_quiry1("if not exists(select * from CusGroupName where CusGroupname= '隐藏') INSERT INTO [CusGroupName]  ([CusGroupname])  VALUES ('隐藏');")

                    svc.UpVer(26)
                Case 24
                    ' Steps 14, 16 and 24 widen text columns to nvarchar(255) in place, one column
                    ' per statement.
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN username nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN password nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN Region nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN CompanyName nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN Address nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN AddressNumber nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN City nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN PostalCode nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN Phone nvarchar(255);")
                    SQL_quiry1("ALTER  table Customers ALTER COLUMN TaxNumber nvarchar(255);")
                    svc.UpVer(25)
                Case 23
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintDoubleDeliveryTicket') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintDoubleDeliveryTicket','0','外卖打印两份');")
                    svc.UpVer(24)
                Case 22
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'DefaultCusGroup') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('DefaultCusGroup','3','默认外卖客户分组');")
                    svc.UpVer(23)
                Case 21
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'ReportDelay5h') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('ReportDelay5h','1','日报表延迟(次日5时前都算当天帐)');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'LocalPhoneNumberLength') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('LocalPhoneNumberLength','9','本地电话号码长度');")
                    svc.UpVer(22)
                Case 20

                    ' The table is created only when missing. The three inserts that follow have
                    ' no existence check, and on a newly created table they receive IDs 1, 2 and 3
                    ' in the order they are written.
                    SQL_quiry1("if not exists(SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = N'CusGroupName')  CREATE Table CusGroupName (
    [CusGroupID] Integer Not NULL PRIMARY KEY  IDENTITY(1, 1),
	[CusGroupname] nvarchar(128) Not NULL);")
                    SQL_quiry1("INSERT INTO [CusGroupName]  ([CusGroupname])  VALUES ('餐台');")
                    SQL_quiry1("INSERT INTO [CusGroupName]  ([CusGroupname])  VALUES ('外卖');")
                    SQL_quiry1("INSERT INTO [CusGroupName]  ([CusGroupname])  VALUES ('隐藏');")
                    svc.UpVer(21)
                Case 19

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDelivery') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDelivery','A Domicilio : ','小票自定义-外卖');")

                    svc.UpVer(20)
                Case 18
                    ' datalength counts bytes, not characters, and the split at 5 is made on that
                    ' byte count. A null Phone gives a null datalength and matches neither update,
                    ' so it keeps the CusGroup of 1 set in step 15.
                    SQL_quiry1("update Customers set CusGroup=1 where datalength(Phone)<=5;")
                    SQL_quiry1("update Customers set CusGroup=2 where datalength(Phone)>5;")
                    svc.UpVer(19)
                Case 17
                    SQL_quiry1("alter table Orders add ShipCustomerID nvarchar(255);")
                    svc.UpVer(18)
                Case 16
                    SQL_quiry1("ALTER  table [Orders] ALTER COLUMN [ShipCity] nvarchar(255);")
                    svc.UpVer(17)
                Case 15
                    ' Adding the column leaves existing customers NULL, so the update puts every
                    ' customer in group 1.
                    SQL_quiry1("alter table Customers add CusGroup int default 1;")
                    SQL_quiry1("update Customers set CusGroup=1;")
                    svc.UpVer(16)

                Case 14

                    SQL_quiry1("ALTER  table [Categories] ALTER COLUMN  [CategoryName] nvarchar(255);")
                    SQL_quiry1("ALTER  table Products ALTER COLUMN ProductName nvarchar(255);")
                    SQL_quiry1("ALTER  table Products ALTER COLUMN ProductName2 nvarchar(255);")
                    SQL_quiry1("ALTER  table Products ALTER COLUMN ProductName3 nvarchar(255);")
                    SQL_quiry1("ALTER  table Products ALTER COLUMN ProductName4 nvarchar(255);")
                    SQL_quiry1("ALTER  table Products ALTER COLUMN ProductName5 nvarchar(255);")
                    svc.UpVer(15)

                Case 13

                    ' Existing categories stay NULL here; step 27 later moves NULL or 0 values to
                    ' 1.
                    SQL_quiry1("alter table Categories add PrintGroup int default 1;")

                    svc.UpVer(14)

                Case 12
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'InvoiceIILabel') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('InvoiceIILabel','II','专用发票号前缀');")

                    svc.UpVer(13)

                Case 11
                    ' Adds a nullable InvoiceLabel to Orders.
                    SQL_quiry1("alter table Orders add  InvoiceLabel nvarchar(100) null")
                    svc.UpVer(12)

                Case 10
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'ModInvoiceNoEnable') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('ModInvoiceNoEnable','0','手改发票号');")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintCookFontSizeBig') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintCookFontSizeBig','0','厨单字体特大');")
                    svc.UpVer(11)

                Case 9
                    SQL_quiry1("alter table Products add  Parent nvarchar(128) null")

                    svc.UpVer(10)

                Case 8
                    ' The label text keeps its trailing spaces.
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDiscount') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDiscount','DTO       -','小票自定义-折扣');")

                    svc.UpVer(9)

                Case 7
                    ' Step 7 seeds the receipt text, tax, title and invoice-printer keys, each
                    ' inserted only when its keyname is missing, so a replay leaves values that
                    ' were already set untouched.
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDesk') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDesk','Mesa : ','小票自定义-桌号');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrTel') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrTel','Tel: ','小票自定义-电话');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDate') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDate','Fecha: ','小票自定义-日期');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDateFormat') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDateFormat','dd/MM/yyyy HH:mm:ss','小票自定义-日期格式');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrInvoice') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrInvoice','Factura : ','小票自定义-发票');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrReceipt') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrReceipt','TICKET : ','小票自定义-收据');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrInvoiceWithClientInfo') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrInvoiceWithClientInfo','Factura : ','小票自定义-正式发票');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrQty') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrQty','Can','小票自定义-数量');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrDescription') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrDescription','Descripcion','小票自定义-菜名');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrPrice') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrPrice','Pre','小票自定义-售价');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrSubtotal') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrSubtotal','Suma','小票自定义-小计');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrTaxRate') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrTaxRate','10','小票自定义-税%');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrTax') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrTax','Iva(10%)   ','小票自定义-税');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrExcludingTax') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrExcludingTax','Base      ','小票自定义-不含税');")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintStrTotal') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintStrTotal','TOTAL     ','小票自定义-合计');")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintTitleEnable') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintTitleEnable','1','打印抬头');")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintTaxEnable') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintTaxEnable','1','打印税率信息');")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrinterInvoice') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrinterInvoice','','专用发票打印机');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintInvoiceNoSerial2Enable') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrintInvoiceNoSerial2Enable','0','专用发票有抬头启用另一套票号');")

                    svc.UpVer(8)
                Case 6
                    ' The same delete was already issued in step 4; it removes the row again if it
                    ' exists.
                    SQL_quiry1("delete from configWeb where keyname= 'PrinterCook2';")

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrinterCopyToCookII') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrinterCopyToCookII','0','厨单复制打印到厨单打印机II');")
                    svc.UpVer(7)
                Case 5
                    ' Every product gets limitQty -1 and Step 1, whatever its current values.
                    SQL_quiry1("Update Products Set limitQty = -1,Step=1;")
                    svc.UpVer(6)
                Case 4

                    SQL_quiry1("delete from configWeb where keyname= 'PrinterCook2';")

                    ' The old PrinterCook2 row is removed before PrinterCookII is created with a
                    ' default value, so only the new key remains.
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrinterCookII') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrinterCookII','kitchen-printer.example:9101:40','厨单打印机II');")

                    svc.UpVer(5)
                Case 3
                    SQL_quiry1("alter table Categories add PrintCookTicketII bit NULL;")

                    svc.UpVer(4)

                Case 2

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrinterCookSplit') INSERT INTO configWeb (keyname, kevalue, Descr) VALUES ('PrinterCookSplit','0','厨单分开打印');")

                    svc.UpVer(3)

                Case 1

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'QRCodeDeskEnable') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('QRCodeDeskEnable','0','餐桌二维码');")
                    ' Each token is created by RandomPassword(9) and placed in the SQL text
                    ' through String.Format. The existence check means a replay keeps the existing
                    ' token.
                    SQL_quiry1(String.Format("if not exists(select * from configWeb where keyname= 'QRCodeDeskTOKEN') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('QRCodeDeskTOKEN','{0}','餐桌二维码TOKEN');", RandomPassword(9)))
                    System.Threading.Thread.Sleep(10)
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'QRCodeInsideEnable') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('QRCodeInsideEnable','0','店内二维码');")
                    SQL_quiry1(String.Format("if not exists(select * from configWeb where keyname= 'QRCodeInsideTOKEN') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('QRCodeInsideTOKEN','{0}','店内二维码TOKEN');", RandomPassword(9)))

                    svc.UpVer(2)

                Case 0

                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintCajonEnable') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('PrintCajonEnable','1','收款开钱箱');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'PrintCajonEnable2') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('PrintCajonEnable2','1','非收款开钱箱');")
                    ' Step 0 creates the Ver row with '1' if it is missing, so the UpVer(1) below
                    ' has a row to write to.
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'Ver') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('Ver','1','版本');")
                    SQL_quiry1("if not exists(select * from configWeb where keyname= 'km800') INSERT INTO configWeb (keyname,kevalue,Descr) VALUES ('km800','8468','km800');")
                    svc.UpVer(1)

                ' This branch is reached only by a version that has no step of its own. A version
                ' of 77 or more passes control to svc.UpdateDB, the same as at method entry.
                Case Else
                    ' Only versions with no case of their own reach this branch.
                    If CInt(ver) >= 77 Then
                        svc.UpdateDB()

                        Exit Sub
                    End If
            End Select
            ' The version is read again after each step, so what ends the loop is the stored value
            ' written by UpVer, not a local counter.
            ver = svc.GetConfigFromkeyname("Ver")

            ' A non-numeric value reread here is treated as 0, which sends the next pass to step 0
            ' again.
            If Not DORVOLIO.Restaurant.Rservice.IsNumeric(ver) Then ver = "0"

        Loop


    End Sub
End Class
