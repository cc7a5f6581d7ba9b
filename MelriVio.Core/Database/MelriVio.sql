-- MelriVio database schema (SQL Server). Creates every table the data layer (005 MelriVio.Data) maps
-- and the VB reports read, and the SchemaVersions row that start-up checks. Database.CheckDatabase
-- provisions the rest (table names, admin user, sites) when the program first starts.

CREATE TABLE [Company] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [Country] nvarchar(50) NULL,
  [BusinessNumber] nvarchar(50) NULL,
  [TaxNumber] nvarchar(50) NULL
)
GO

CREATE TABLE [CompanyControl] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [CurrentEstimateNumber] int NOT NULL DEFAULT 0,
  [EstimatePrefix] nvarchar(50) NULL,
  [CurrentOrderNumber] int NOT NULL DEFAULT 0,
  [OrderPrefix] nvarchar(50) NULL,
  [CurrentInvoiceNumber] int NOT NULL DEFAULT 0,
  [InvoicePrefix] nvarchar(50) NULL,
  [CurrentCreditNumber] int NOT NULL DEFAULT 0,
  [CreditPrefix] nvarchar(50) NULL,
  [CurrentReceiptNumber] int NOT NULL DEFAULT 0,
  [ReceiptPrefix] nvarchar(50) NULL,
  [ZeroPadLength] int NOT NULL DEFAULT 0,
  [CompanyId] int NOT NULL,
  FOREIGN KEY ([CompanyId]) REFERENCES [Company] ([Id])
)
GO

CREATE TABLE [CreditCards] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL DEFAULT 0,
  [DiscountRate] float NOT NULL DEFAULT 0
)
GO

CREATE TABLE [PaidOuts] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL DEFAULT 0,
  [TransactionDate] datetime NOT NULL,
  [Payee] nvarchar(50) NULL,
  [Amount] money NOT NULL DEFAULT 0,
  [Subtotal] money NOT NULL DEFAULT 0,
  [Tax1] money NOT NULL DEFAULT 0,
  [Tax2] money NOT NULL DEFAULT 0,
  [Reference] nvarchar(255) NULL,
  [Comment] nvarchar(max) NULL
)
GO

CREATE TABLE [AuditLogs] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL DEFAULT 0,
  [EntryType] int NOT NULL DEFAULT 0,
  [EntityId] int NOT NULL DEFAULT 0,
  [Source] nvarchar(255) NULL,
  [TaskCategory] int NOT NULL DEFAULT 0,
  [Computer] nvarchar(255) NULL,
  [Data] nvarchar(max) NULL,
  [UserId] int NULL
)
GO

CREATE TABLE [TableNames] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [FriendlyName] nvarchar(255) NULL,
  [CustomFieldsCount] int NOT NULL DEFAULT 0
)
GO

CREATE TABLE [SchemaVersions] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Feature] nvarchar(50) NULL,
  [Version] int NOT NULL DEFAULT 0,
  [ApiKey] nvarchar(50) NULL,
  [LicenceKey] nvarchar(max) NULL
)
GO

CREATE TABLE [EditionProperties] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Edition] nvarchar(50) NULL,
  [Property] nvarchar(50) NULL,
  [Culture] nvarchar(50) NULL,
  [Value] nvarchar(max) NULL
)
GO

CREATE TABLE [Attachments] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [ParentType] nvarchar(50) NULL,
  [ParentId] int NOT NULL DEFAULT 0,
  [FileName] nvarchar(255) NULL,
  [Description] nvarchar(255) NULL,
  [Content] varbinary(max) NULL,
  [DateAdded] datetime NOT NULL
)
GO

CREATE TABLE [CustomFields] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL DEFAULT 0,
  [TableName] nvarchar(50) NULL,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  [CustomField6] nvarchar(100) NULL,
  [CustomField7] nvarchar(100) NULL,
  [CustomField8] nvarchar(100) NULL,
  [CustomField9] nvarchar(100) NULL,
  [CustomField10] nvarchar(100) NULL
)
GO

CREATE TABLE [Sites] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [Edition] nvarchar(50) NULL,
  [Provisioned] datetime NULL,
  [CompanyId] int NULL,
  FOREIGN KEY ([CompanyId]) REFERENCES [Company] ([Id])
)
GO

CREATE TABLE [DocumentTypes] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [EstimateText] nvarchar(255) NULL,
  [CreditText] nvarchar(255) NULL,
  [OrderText] nvarchar(255) NULL,
  [InvoiceText] nvarchar(255) NULL,
  [Culture] nvarchar(50) NULL,
  [NewEstimateText] nvarchar(255) NULL,
  [NewOrderText] nvarchar(255) NULL,
  [ConvertEstimateText] nvarchar(255) NULL,
  [OrdersText] nvarchar(255) NULL,
  [RepairOrderText] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [ResourceSchedules] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [Roles] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [FriendlyName] nvarchar(255) NULL,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [SiteId] int NOT NULL,
  [OrdersCanCreateEstimate] bit NOT NULL DEFAULT 0,
  [ManagementShowAdditionalFees] bit NOT NULL DEFAULT 0,
  [OrdersCanCreateOrder] bit NOT NULL DEFAULT 0,
  [ManagementShowCreditCards] bit NOT NULL DEFAULT 0,
  [OrdersCanVoid] bit NOT NULL DEFAULT 0,
  [ManagementShowCustomFields] bit NOT NULL DEFAULT 0,
  [OrdersCanCredit] bit NOT NULL DEFAULT 0,
  [ManagementShowLabourItems] bit NOT NULL DEFAULT 0,
  [OrdersCanCreateInvoice] bit NOT NULL DEFAULT 0,
  [ManagementShowLabourPriceChange] bit NOT NULL DEFAULT 0,
  [OrdersCanEditEstimate] bit NOT NULL DEFAULT 0,
  [ManagementCanSetBalanceForward] bit NOT NULL DEFAULT 0,
  [OrdersCanEditOrder] bit NOT NULL DEFAULT 0,
  [ManagementShowOptions] bit NOT NULL DEFAULT 0,
  [ManagementShowRoles] bit NOT NULL DEFAULT 0,
  [CustomersCanCreate] bit NOT NULL DEFAULT 0,
  [ManagementShowSalesCategories] bit NOT NULL DEFAULT 0,
  [ShowCustomersTab] bit NOT NULL DEFAULT 0,
  [CustomersCanDelete] bit NOT NULL DEFAULT 0,
  [ManagementShowStockCategories] bit NOT NULL DEFAULT 0,
  [CustomersCanEdit] bit NOT NULL DEFAULT 0,
  [ShowOrdersTab] bit NOT NULL DEFAULT 0,
  [ManagementShowStockPriceChange] bit NOT NULL DEFAULT 0,
  [CustomersCanAcceptPayment] bit NOT NULL DEFAULT 0,
  [ManagementShowTaxProfiles] bit NOT NULL DEFAULT 0,
  [ShowAppointmentsTab] bit NOT NULL DEFAULT 0,
  [CustomersCanApplyInterest] bit NOT NULL DEFAULT 0,
  [ManagementShowUsers] bit NOT NULL DEFAULT 0,
  [CustomersShowOrders] bit NOT NULL DEFAULT 0,
  [ShowSuppliersTab] bit NOT NULL DEFAULT 0,
  [ManagementShowReconciliationReport] bit NOT NULL DEFAULT 0,
  [CustomersShowServiceItems] bit NOT NULL DEFAULT 0,
  [ShowStockTab] bit NOT NULL DEFAULT 0,
  [ManagementShowInspectionsDueReport] bit NOT NULL DEFAULT 0,
  [CustomersShowSalesHistory] bit NOT NULL DEFAULT 0,
  [ManagementShowLabourCodeListReport] bit NOT NULL DEFAULT 0,
  [ShowServiceItemsTab] bit NOT NULL DEFAULT 0,
  [CustomersShowAppointments] bit NOT NULL DEFAULT 0,
  [ManagementShowSalesCategoryListReport] bit NOT NULL DEFAULT 0,
  [ShowOtherTab] bit NOT NULL DEFAULT 0,
  [CustomersShowAccountsReceivable] bit NOT NULL DEFAULT 0,
  [ManagementShowUnresolvedAttentionItemsReport] bit NOT NULL DEFAULT 0,
  [CustomersCanChangeAddress] bit NOT NULL DEFAULT 0,
  [ShowTechniciansTab] bit NOT NULL DEFAULT 0,
  [CustomersCanChangeFinancials] bit NOT NULL DEFAULT 0,
  [ShowManagementTab] bit NOT NULL DEFAULT 0,
  [TechniciansCanCreate] bit NOT NULL DEFAULT 0,
  [CustomersCanChangeName] bit NOT NULL DEFAULT 0,
  [TechniciansCanDelete] bit NOT NULL DEFAULT 0,
  [CustomersCanChangeTelephone] bit NOT NULL DEFAULT 0,
  [TechniciansCanEdit] bit NOT NULL DEFAULT 0,
  [AppointmentsCanCreate] bit NOT NULL DEFAULT 0,
  [CustomersShowListReport] bit NOT NULL DEFAULT 0,
  [TechniciansShowRate] bit NOT NULL DEFAULT 0,
  [AppointmentsCanDelete] bit NOT NULL DEFAULT 0,
  [CustomersShowStatementReport] bit NOT NULL DEFAULT 0,
  [TechniciansShowEfficiencyReport] bit NOT NULL DEFAULT 0,
  [AppointmentsCanEdit] bit NOT NULL DEFAULT 0,
  [CustomersShowChargeReport] bit NOT NULL DEFAULT 0,
  [TechniciansShowListReport] bit NOT NULL DEFAULT 0,
  [CustomersShowAgedListReport] bit NOT NULL DEFAULT 0,
  [CustomersShowAccountHistoryReport] bit NOT NULL DEFAULT 0,
  [PaidOutsCanCreate] bit NOT NULL DEFAULT 0,
  [SuppliersCanCreate] bit NOT NULL DEFAULT 0,
  [CustomersShowAccountStatementsReport] bit NOT NULL DEFAULT 0,
  [PaidOutsCanDelete] bit NOT NULL DEFAULT 0,
  [SuppliersCanDelete] bit NOT NULL DEFAULT 0,
  [PaidOutsCanEdit] bit NOT NULL DEFAULT 0,
  [CustomersShowCreditReport] bit NOT NULL DEFAULT 0,
  [SuppliersCanEdit] bit NOT NULL DEFAULT 0,
  [CustomersShowOustandingChargeListReport] bit NOT NULL DEFAULT 0,
  [OtherItemsCanCreate] bit NOT NULL DEFAULT 0,
  [SuppliersShowListReport] bit NOT NULL DEFAULT 0,
  [OtherItemsCanDelete] bit NOT NULL DEFAULT 0,
  [StockCanCreate] bit NOT NULL DEFAULT 0,
  [ServiceItemsCanCreate] bit NOT NULL DEFAULT 0,
  [OtherItemsCanEdit] bit NOT NULL DEFAULT 0,
  [StockCanDelete] bit NOT NULL DEFAULT 0,
  [StockCanEdit] bit NOT NULL DEFAULT 0,
  [ServiceItemsCanDelete] bit NOT NULL DEFAULT 0,
  [StockShowGrossMarginReport] bit NOT NULL DEFAULT 0,
  [ServiceItemsCanEdit] bit NOT NULL DEFAULT 0,
  [StockShowLocationListReport] bit NOT NULL DEFAULT 0,
  [ServiceItemsShowOrders] bit NOT NULL DEFAULT 0,
  [StockShowPriceBookReport] bit NOT NULL DEFAULT 0,
  [ServiceItemsShowSalesHistory] bit NOT NULL DEFAULT 0,
  [StockShowSalesHistoryReport] bit NOT NULL DEFAULT 0,
  [ServiceItemsShowAppointments] bit NOT NULL DEFAULT 0,
  [ServiceItemsShowHistoryReport] bit NOT NULL DEFAULT 0,
  [ManagementShowVoidsReport] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [TransactionTypes] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [FriendlyName] nvarchar(255) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [PaymentTypes] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [FriendlyName] nvarchar(255) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [TaxProfiles] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  [Tax1Name] nvarchar(255) NULL,
  [Tax2Name] nvarchar(255) NULL,
  [Tax1Rate] float NOT NULL DEFAULT 0,
  [Tax2Rate] float NOT NULL DEFAULT 0,
  [Tax2OnTax1] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [SalesCategories] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [Tax1] bit NOT NULL DEFAULT 0,
  [Tax2] bit NOT NULL DEFAULT 0,
  [Markup] float NOT NULL DEFAULT 0,
  [Margin] float NOT NULL DEFAULT 0,
  [ExcludeFromShopCalc] bit NOT NULL DEFAULT 0,
  [Inactive] bit NOT NULL DEFAULT 0,
  [SiteId] int NOT NULL,
  [IsSystem] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [StockCategories] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [Name] nvarchar(255) NULL,
  [FriendlyName] nvarchar(255) NULL,
  [IsSystem] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [AdditionalFees] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [Name] nvarchar(255) NULL,
  [Amount] money NOT NULL DEFAULT 0,
  [SalesCategoryId] int NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([SalesCategoryId]) REFERENCES [SalesCategories] ([Id])
)
GO

CREATE TABLE [Suppliers] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [Address] nvarchar(255) NULL,
  [City] nvarchar(50) NULL,
  [Province] nvarchar(50) NULL,
  [Country] nvarchar(50) NULL,
  [PostalCode] nvarchar(50) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [Contact] nvarchar(50) NULL,
  [Email] nvarchar(255) NULL,
  [Phone1] nvarchar(50) NULL,
  [Phone2] nvarchar(50) NULL,
  [Phone3] nvarchar(50) NULL,
  [SiteId] int NOT NULL,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  [CustomField6] nvarchar(100) NULL,
  [CustomField7] nvarchar(100) NULL,
  [CustomField8] nvarchar(100) NULL,
  [CustomField9] nvarchar(100) NULL,
  [CustomField10] nvarchar(100) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [Technicians] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Name] nvarchar(255) NULL,
  [SiteId] int NOT NULL,
  [Picture] varbinary(max) NULL,
  [AverageHourlyRate] money NOT NULL DEFAULT 0,
  [AverageHoursPerDay] float NOT NULL DEFAULT 0,
  [Province] nvarchar(50) NULL,
  [Country] nvarchar(50) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [Address] nvarchar(255) NULL,
  [City] nvarchar(50) NULL,
  [PostalCode] nvarchar(50) NULL,
  [Contact] nvarchar(50) NULL,
  [Email] nvarchar(255) NULL,
  [Notes] nvarchar(max) NULL,
  [Phone1] nvarchar(50) NULL,
  [Phone1Type] nvarchar(50) NULL,
  [Phone2] nvarchar(50) NULL,
  [Phone2Type] nvarchar(50) NULL,
  [Phone3] nvarchar(50) NULL,
  [Phone3Type] nvarchar(50) NULL,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  [ColorArgb] int NOT NULL DEFAULT 0,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [LabourItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Code] nvarchar(50) NULL,
  [Description] nvarchar(255) NULL,
  [SalesCategoryId] int NOT NULL,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [Inactive] bit NOT NULL DEFAULT 0,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([SalesCategoryId]) REFERENCES [SalesCategories] ([Id])
)
GO

CREATE TABLE [LabourSubItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Description] nvarchar(255) NULL,
  [Amount] money NOT NULL DEFAULT 0,
  [AllowedHours] float NOT NULL DEFAULT 0,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [LabourItemId] int NOT NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([LabourItemId]) REFERENCES [LabourItems] ([Id])
)
GO

CREATE TABLE [Interactions] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [Disclaimers] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [DocumentTypeId] int NOT NULL DEFAULT 0,
  [Description] nvarchar(max) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id])
)
GO

CREATE TABLE [Settings] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [DefaultChargeCustomer] bit NOT NULL DEFAULT 0,
  [DefaultInterestRate] float NOT NULL DEFAULT 0,
  [DefaultSendStatement] bit NOT NULL DEFAULT 0,
  [DefaultChargeInterest] bit NOT NULL DEFAULT 0,
  [DefaultMaxCharge] money NOT NULL DEFAULT 0,
  [DefaultCountry] nvarchar(50) NULL,
  [ShopSuppliesCalculationMethod] int NOT NULL DEFAULT 0,
  [ShopSuppliesRate] float NOT NULL DEFAULT 0,
  [ShopSuppliesMax] money NOT NULL DEFAULT 0,
  [DefaultMarkupStock] float NOT NULL DEFAULT 0,
  [DefaultGrossMargin] float NOT NULL DEFAULT 0,
  [SendToPrinter] bit NOT NULL DEFAULT 0,
  [EnforceManagerAccess] bit NOT NULL DEFAULT 0,
  [TechnicianHourlyRate] money NOT NULL DEFAULT 0,
  [TechnicianHoursPerDay] float NOT NULL DEFAULT 0,
  [SmtpServerPort] int NOT NULL DEFAULT 0,
  [DefaultProvince] nvarchar(50) NULL,
  [ShopSuppliesMin] money NOT NULL DEFAULT 0,
  [CustomerInvoiceReport] nvarchar(255) NULL,
  [CustomerInvoiceReportType] nvarchar(255) NULL,
  [EmailSignature] nvarchar(max) NULL,
  [DefaultTaxProfileId] int NULL,
  [DefaultLabourRate] money NOT NULL DEFAULT 0,
  [DefaultFeeSalesCategoryId] int NULL,
  [SiteId] int NOT NULL,
  [ShopSuppliesSalesCategoryId] int NOT NULL,
  [PrintBusinessNumber] bit NOT NULL DEFAULT 0,
  [PrintTaxNumber] bit NOT NULL DEFAULT 0,
  [LabourSalesCategoryId] int NULL,
  [PartSalesCategoryId] int NULL,
  [DiscountSalesCategoryId] int NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([ShopSuppliesSalesCategoryId]) REFERENCES [SalesCategories] ([Id]),
  FOREIGN KEY ([DefaultTaxProfileId]) REFERENCES [TaxProfiles] ([Id]),
  FOREIGN KEY ([LabourSalesCategoryId]) REFERENCES [SalesCategories] ([Id]),
  FOREIGN KEY ([PartSalesCategoryId]) REFERENCES [SalesCategories] ([Id]),
  FOREIGN KEY ([DefaultFeeSalesCategoryId]) REFERENCES [SalesCategories] ([Id]),
  FOREIGN KEY ([DiscountSalesCategoryId]) REFERENCES [SalesCategories] ([Id])
)
GO

CREATE TABLE [Users] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [MustChangePassword] bit NOT NULL DEFAULT 0,
  [UserName] nvarchar(255) NULL,
  [Locked] bit NOT NULL DEFAULT 0,
  [LoginAttempt] int NOT NULL DEFAULT 0,
  [IsSystem] bit NOT NULL DEFAULT 0,
  [Password] nvarchar(50) NULL,
  [EmailAddress] nvarchar(255) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [RoleId] int NULL,
  FOREIGN KEY ([RoleId]) REFERENCES [Roles] ([Id])
)
GO

CREATE TABLE [Customers] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [TaxProfileId] int NULL,
  [Picture] varbinary(max) NULL,
  [FirstName] nvarchar(255) NULL,
  [LastName] nvarchar(255) NULL,
  [CustomerTypeId] int NOT NULL DEFAULT 0,
  [AllowCharge] bit NOT NULL DEFAULT 0,
  [ChargeInterest] bit NOT NULL DEFAULT 0,
  [MaxBalance] money NOT NULL DEFAULT 0,
  [SendStatement] bit NOT NULL DEFAULT 0,
  [Address] nvarchar(255) NULL,
  [City] nvarchar(50) NULL,
  [Province] nvarchar(50) NULL,
  [Country] nvarchar(50) NULL,
  [PostalCode] nvarchar(50) NULL,
  [Contact] nvarchar(50) NULL,
  [Email] nvarchar(255) NULL,
  [LabourAmount] money NOT NULL DEFAULT 0,
  [ShowAlert] bit NOT NULL DEFAULT 0,
  [Alert] nvarchar(max) NULL,
  [ShowReminder] bit NOT NULL DEFAULT 0,
  [Reminder] nvarchar(max) NULL,
  [PriceLevel1] bit NOT NULL DEFAULT 0,
  [PriceLevel2] bit NOT NULL DEFAULT 0,
  [PriceLevel3] bit NOT NULL DEFAULT 0,
  [PriceLevel4] bit NOT NULL DEFAULT 0,
  [Tax1Exempt] bit NOT NULL DEFAULT 0,
  [Tax2Exempt] bit NOT NULL DEFAULT 0,
  [Phone1] nvarchar(50) NULL,
  [Phone1Type] nvarchar(50) NULL,
  [Phone2] nvarchar(50) NULL,
  [Phone2Type] nvarchar(50) NULL,
  [Phone3] nvarchar(50) NULL,
  [Phone3Type] nvarchar(50) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  [CustomField6] nvarchar(100) NULL,
  [CustomField7] nvarchar(100) NULL,
  [CustomField8] nvarchar(100) NULL,
  [CustomField9] nvarchar(100) NULL,
  [CustomField10] nvarchar(100) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([TaxProfileId]) REFERENCES [TaxProfiles] ([Id])
)
GO

CREATE TABLE [ServiceItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [CustomerId] int NOT NULL,
  [Make] nvarchar(50) NULL,
  [Model] nvarchar(50) NULL,
  [ModelYear] int NULL,
  [SerialNumber] nvarchar(50) NULL,
  [PlateNumber] nvarchar(50) NULL,
  [InspectionDue] datetime NULL,
  [LastServiced] datetime NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [Color] nvarchar(50) NULL,
  [Notes] nvarchar(max) NULL,
  [Counter] int NOT NULL DEFAULT 0,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  [CustomField6] nvarchar(100) NULL,
  [CustomField7] nvarchar(100) NULL,
  [CustomField8] nvarchar(100) NULL,
  [CustomField9] nvarchar(100) NULL,
  [CustomField10] nvarchar(100) NULL,
  [SiteId] int NOT NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([CustomerId]) REFERENCES [Customers] ([Id])
)
GO

CREATE TABLE [OrderDetailCustomer] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [CustomerId] int NOT NULL,
  FOREIGN KEY ([CustomerId]) REFERENCES [Customers] ([Id])
)
GO

CREATE TABLE [OrderDetailServiceItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [ServiceItemId] int NOT NULL,
  [Counter] int NOT NULL DEFAULT 0,
  FOREIGN KEY ([ServiceItemId]) REFERENCES [ServiceItems] ([Id])
)
GO

CREATE TABLE [OrderDetailServiceLabour] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [OrderHeaderId] int NOT NULL DEFAULT 0,
  [LabourItemId] int NULL,
  [LabourSubItemId] int NULL,
  [SalesCategoryId] int NOT NULL,
  [TechnicianId] int NULL,
  [Description] nvarchar(255) NULL,
  [Units] float NOT NULL DEFAULT 0,
  [Price] money NOT NULL DEFAULT 0,
  [DiscountPercent] float NOT NULL DEFAULT 0,
  [LineTotal] money NOT NULL DEFAULT 0,
  [Cost] money NOT NULL DEFAULT 0,
  [Tax1] bit NOT NULL DEFAULT 0,
  [Tax2] bit NOT NULL DEFAULT 0,
  [ShopSupplies] bit NOT NULL DEFAULT 0,
  [RootID] int NULL,
  [SortOrder] int NOT NULL DEFAULT 0,
  FOREIGN KEY ([LabourItemId]) REFERENCES [LabourItems] ([Id]),
  FOREIGN KEY ([LabourSubItemId]) REFERENCES [LabourSubItems] ([Id]),
  FOREIGN KEY ([SalesCategoryId]) REFERENCES [SalesCategories] ([Id]),
  FOREIGN KEY ([TechnicianId]) REFERENCES [Technicians] ([Id])
)
GO

CREATE TABLE [StockItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [PrimarySupplierId] int NULL,
  [SecondarySupplierId] int NULL,
  [SalesCategoryId] int NOT NULL,
  [Name] nvarchar(255) NULL,
  [SupplierCodeNumber] nvarchar(50) NULL,
  [InternalCodeNumber] nvarchar(50) NULL,
  [Location] nvarchar(255) NULL,
  [Manufacturer] nvarchar(50) NULL,
  [ProductSize] nvarchar(50) NULL,
  [OurCost] money NOT NULL DEFAULT 0,
  [SellingPrice1] money NOT NULL DEFAULT 0,
  [SellingPrice2] money NOT NULL DEFAULT 0,
  [SellingPrice3] money NOT NULL DEFAULT 0,
  [SellingPrice4] money NOT NULL DEFAULT 0,
  [StockCategoryId] int NOT NULL,
  [Notes] nvarchar(max) NULL,
  [Inactive] bit NOT NULL DEFAULT 0,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([StockCategoryId]) REFERENCES [StockCategories] ([Id]),
  FOREIGN KEY ([PrimarySupplierId]) REFERENCES [Suppliers] ([Id]),
  FOREIGN KEY ([SecondarySupplierId]) REFERENCES [Suppliers] ([Id]),
  FOREIGN KEY ([SalesCategoryId]) REFERENCES [SalesCategories] ([Id])
)
GO

CREATE TABLE [StockItemAdditionalFees] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [StockItemId] int NOT NULL,
  [AdditionalFeeId] int NOT NULL,
  FOREIGN KEY ([StockItemId]) REFERENCES [StockItems] ([Id]),
  FOREIGN KEY ([AdditionalFeeId]) REFERENCES [AdditionalFees] ([Id])
)
GO

CREATE TABLE [OtherItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [SiteId] int NOT NULL,
  [Name] nvarchar(255) NULL,
  [SupplierId] int NULL,
  [SalesCategoryId] int NOT NULL,
  [OurCost] money NOT NULL DEFAULT 0,
  [SellingPrice1] money NOT NULL DEFAULT 0,
  [Inactive] bit NOT NULL DEFAULT 0,
  [Notes] nvarchar(max) NULL,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([SupplierId]) REFERENCES [Suppliers] ([Id]),
  FOREIGN KEY ([SalesCategoryId]) REFERENCES [SalesCategories] ([Id])
)
GO

CREATE TABLE [Appointments] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [CustomerId] int NULL,
  [Subject] nvarchar(255) NULL,
  [SiteId] int NOT NULL DEFAULT 0,
  [AllDayEvent] bit NOT NULL DEFAULT 0,
  [BusyStatus] int NOT NULL DEFAULT 0,
  [Importance] int NOT NULL DEFAULT 0,
  [StartTime] datetime NOT NULL,
  [EndTime] datetime NOT NULL,
  [MeetingFlag] bit NOT NULL DEFAULT 0,
  [PrivateFlag] bit NOT NULL DEFAULT 0,
  [ScheduleId] int NULL,
  [TechnicianId] int NULL,
  [Location] nvarchar(255) NULL,
  [Body] nvarchar(max) NULL,
  [ServiceItemId] int NULL,
  FOREIGN KEY ([CustomerId]) REFERENCES [Customers] ([Id]),
  FOREIGN KEY ([TechnicianId]) REFERENCES [Technicians] ([Id])
)
GO

CREATE TABLE [OrderHeader] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [InteractionId] int NULL,
  [DocumentNumber] nvarchar(50) NULL,
  [DocumentDate] datetime NULL,
  [CustomerName] nvarchar(255) NULL,
  [StatusId] int NOT NULL DEFAULT 0,
  [DocumentTypeId] int NOT NULL DEFAULT 0,
  [PurchaseOrderNumber] nvarchar(50) NULL,
  [ServiceItemPlate] nvarchar(50) NULL,
  [VoidReason] nvarchar(255) NULL,
  [Notes] nvarchar(max) NULL,
  [OverrideShopSupplies] bit NOT NULL DEFAULT 0,
  [PrintNotes] bit NOT NULL DEFAULT 0,
  [MelriVio] nvarchar(50) NULL,
  [Tax1] money NOT NULL DEFAULT 0,
  [Tax2] money NOT NULL DEFAULT 0,
  [TotalDiscount] money NOT NULL DEFAULT 0,
  [Total] money NOT NULL DEFAULT 0,
  [TotalOther] money NOT NULL DEFAULT 0,
  [TotalService] money NOT NULL DEFAULT 0,
  [TotalShopSupplies] money NOT NULL DEFAULT 0,
  [TotalStock] money NOT NULL DEFAULT 0,
  [SubTotal] money NOT NULL DEFAULT 0,
  [DocumentLinkId] int NULL,
  [SiteId] int NOT NULL,
  [OrderDetailCustomerId] int NOT NULL,
  [OrderDetailServiceItemId] int NULL,
  [ResourceScheduleId] int NULL,
  [TechnicianId] int NULL,
  [CustomField1] nvarchar(100) NULL,
  [CustomField2] nvarchar(100) NULL,
  [CustomField3] nvarchar(100) NULL,
  [CustomField4] nvarchar(100) NULL,
  [CustomField5] nvarchar(100) NULL,
  FOREIGN KEY ([SiteId]) REFERENCES [Sites] ([Id]),
  FOREIGN KEY ([InteractionId]) REFERENCES [Interactions] ([Id]),
  FOREIGN KEY ([OrderDetailServiceItemId]) REFERENCES [OrderDetailServiceItems] ([Id]),
  FOREIGN KEY ([OrderDetailCustomerId]) REFERENCES [OrderDetailCustomer] ([Id]),
  FOREIGN KEY ([ResourceScheduleId]) REFERENCES [ResourceSchedules] ([Id]),
  FOREIGN KEY ([TechnicianId]) REFERENCES [Technicians] ([Id])
)
GO

CREATE TABLE [OrderDetailNeedAttention] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [OrderHeaderId] int NOT NULL,
  [ShowAlert] bit NOT NULL DEFAULT 0,
  [Comment] nvarchar(max) NULL,
  [Description] nvarchar(255) NULL,
  [Ignore] bit NOT NULL DEFAULT 0,
  [PrintOnOrder] bit NOT NULL DEFAULT 0,
  [Resolved] bit NOT NULL DEFAULT 0,
  [SortOrder] int NOT NULL DEFAULT 0,
  FOREIGN KEY ([OrderHeaderId]) REFERENCES [OrderHeader] ([Id])
)
GO

CREATE TABLE [OrderDetailStockItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [OrderHeaderId] int NOT NULL DEFAULT 0,
  [StockItemId] int NULL,
  [SalesCategoryId] int NOT NULL DEFAULT 0,
  [TechnicianId] int NULL,
  [Description] nvarchar(255) NULL,
  [Units] float NOT NULL DEFAULT 0,
  [Price] money NOT NULL DEFAULT 0,
  [LineTotal] money NOT NULL DEFAULT 0,
  [Cost] money NOT NULL DEFAULT 0,
  [SortOrder] int NOT NULL DEFAULT 0,
  [DiscountPercent] float NOT NULL DEFAULT 0,
  [ShopSupplies] bit NOT NULL DEFAULT 0,
  [Tax1] bit NOT NULL DEFAULT 0,
  [Tax2] bit NOT NULL DEFAULT 0,
  FOREIGN KEY ([StockItemId]) REFERENCES [StockItems] ([Id]),
  FOREIGN KEY ([TechnicianId]) REFERENCES [Technicians] ([Id])
)
GO

CREATE TABLE [OrderDetailOtherItems] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [OrderHeaderId] int NOT NULL DEFAULT 0,
  [OtherItemId] int NULL,
  [TechnicianId] int NULL,
  [SalesCategoryId] int NOT NULL DEFAULT 0,
  [Description] nvarchar(255) NULL,
  [Units] float NOT NULL DEFAULT 0,
  [Price] money NOT NULL DEFAULT 0,
  [LineTotal] money NOT NULL DEFAULT 0,
  [Cost] money NOT NULL DEFAULT 0,
  [DiscountPercent] float NOT NULL DEFAULT 0,
  [ShopSupplies] bit NOT NULL DEFAULT 0,
  [Tax1] bit NOT NULL DEFAULT 0,
  [Tax2] bit NOT NULL DEFAULT 0,
  [SortOrder] int NOT NULL DEFAULT 0,
  FOREIGN KEY ([OtherItemId]) REFERENCES [OtherItems] ([Id]),
  FOREIGN KEY ([TechnicianId]) REFERENCES [Technicians] ([Id])
)
GO

CREATE TABLE [OrderCheckoutDetail] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Amount] money NOT NULL DEFAULT 0,
  [CheckoutDate] datetime NOT NULL,
  [PaymentTypeId] int NOT NULL DEFAULT 0,
  [OriginalPaymentTypeId] int NULL,
  [CreditCardId] int NULL,
  [CustomerId] int NULL,
  [Notes] nvarchar(max) NULL,
  [Reference] nvarchar(255) NULL,
  [ServiceItemId] int NULL,
  [UpgradeId] int NULL,
  [OrderHeaderId] int NOT NULL,
  FOREIGN KEY ([CustomerId]) REFERENCES [Customers] ([Id]),
  FOREIGN KEY ([OrderHeaderId]) REFERENCES [OrderHeader] ([Id]),
  FOREIGN KEY ([CreditCardId]) REFERENCES [CreditCards] ([Id])
)
GO

CREATE TABLE [TransactionArHeader] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Amount] money NOT NULL DEFAULT 0,
  [CreditCardId] int NULL,
  [CurrentBalance] money NOT NULL DEFAULT 0,
  [PaymentTypeId] int NOT NULL DEFAULT 0,
  [Notes] nvarchar(max) NULL,
  [Reference] nvarchar(255) NULL,
  [SiteId] int NOT NULL DEFAULT 0,
  [SubLedger] nvarchar(50) NULL,
  [TransactionDate] datetime NOT NULL,
  [TransactionTypeId] int NOT NULL DEFAULT 0,
  [CustomerId] int NOT NULL,
  [OrderHeaderId] int NULL,
  [ReceiptNumber] nvarchar(50) NULL,
  FOREIGN KEY ([CustomerId]) REFERENCES [Customers] ([Id]),
  FOREIGN KEY ([OrderHeaderId]) REFERENCES [OrderHeader] ([Id]),
  FOREIGN KEY ([CreditCardId]) REFERENCES [CreditCards] ([Id])
)
GO

CREATE TABLE [TransactionArDetail] (
  [Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
  [Amount] money NOT NULL DEFAULT 0,
  [Notes] nvarchar(max) NULL,
  [OrderHeaderId] int NULL,
  [Reference] nvarchar(255) NULL,
  [TransactionDate] datetime NOT NULL,
  [TransactionTypeId] int NOT NULL DEFAULT 0,
  [RelatedTransactionArHeaderId] int NULL,
  [TransactionArHeaderId] int NOT NULL,
  FOREIGN KEY ([TransactionArHeaderId]) REFERENCES [TransactionArHeader] ([Id])
)
GO

INSERT INTO [SchemaVersions] ([Feature], [Version]) VALUES (N'MelriVio', 75)
GO
