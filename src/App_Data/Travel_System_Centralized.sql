-- Travel_System_Centralized: tables and seed rows (T-SQL)

CREATE TABLE [dbo].[Company] (
	[CompanyID] int IDENTITY(1,1) PRIMARY KEY,
	[Name_Unused] nvarchar(100)
)
GO
CREATE TABLE [dbo].[Application] (
	[ApplicationID] int IDENTITY(1,1) PRIMARY KEY,
	[ApplicationName] nvarchar(100)
)
GO
CREATE TABLE [dbo].[City] (
	[CityID] int IDENTITY(1,1) PRIMARY KEY,
	[Name_Unused] nvarchar(100)
)
GO
CREATE TABLE [dbo].[Language] (
	[LanguageID] int IDENTITY(1,1) PRIMARY KEY,
	[LanguageName] nvarchar(50)
)
GO
CREATE TABLE [dbo].[UserType] (
	[UserTypeID] int IDENTITY(1,1) PRIMARY KEY,
	[UserTypeName] nvarchar(50),
	[Sort] int,
	[Show] bit
)
GO
CREATE TABLE [dbo].[Users] (
	[UserID] int IDENTITY(1,1) PRIMARY KEY,
	[UserName] nvarchar(50) NOT NULL,
	[Password] nvarchar(50) NOT NULL,
	[FullName] nvarchar(100),
	[UserTypeID] int,
	[CompanyID] int
)
GO
CREATE TABLE [dbo].[UserTypePermission] (
	[UserTypeID] int NOT NULL,
	[TableName] nvarchar(50) NOT NULL,
	[CanList] bit,
	[CanView] bit,
	[CanAdd] bit,
	[CanEdit] bit,
	[CanDelete] bit,
	PRIMARY KEY ([UserTypeID], [TableName])
)
GO
CREATE TABLE [dbo].[Client] (
	[ClientID] int IDENTITY(1,1) PRIMARY KEY,
	[CompanyID] int,
	[RegisteredFromApplicationID] int,
	[ClientName] nvarchar(100),
	[ClientCityID] int,
	[ClientMail] nvarchar(50),
	[RegisterDate] datetime,
	[UserID] int,
	[UserID_Add] int,
	[Date_Add] datetime,
	[UserID_Edit] int,
	[Date_Edit] datetime
)
GO
CREATE TABLE [dbo].[Currency] (
	[CurrencyID] int IDENTITY(1,1) PRIMARY KEY,
	[Name_Unused] nvarchar(50),
	[ISO_Name] nvarchar(3),
	[Symbol] nvarchar(3),
	[Show] bit,
	[UserID_Add] int,
	[Date_Add] datetime,
	[UserID_Edit] int,
	[Date_Edit] datetime
)
GO
CREATE TABLE [dbo].[TransportCompany] (
	[TransportCompanyID] int IDENTITY(1,1) PRIMARY KEY,
	[TransportCompanyName] nvarchar(255),
	[Sort] int,
	[Show] bit,
	[UserID_Add] int,
	[Date_Add] datetime,
	[UserID_Edit] int,
	[Date_Edit] datetime
)
GO
CREATE TABLE [dbo].[BookingClients] (
	[BookingClientID] int IDENTITY(1,1) PRIMARY KEY,
	[ClientMail] nvarchar(50)
)
GO
CREATE TABLE [dbo].[SiteManagement] (
	[SiteManagementID] int IDENTITY(1,1) PRIMARY KEY,
	[TitleAR] nvarchar(255),
	[TitleEN] nvarchar(255),
	[SortAR] int,
	[SortEN] int,
	[ViewsAR] int,
	[ViewsEN] int
)
GO
CREATE TABLE [dbo].[CompanyTerms] (
	[CompanyTermsID] int IDENTITY(1,1) PRIMARY KEY,
	[CompanyID] int,
	[Title] nvarchar(255)
)
GO
CREATE TABLE [dbo].[CompanyTermsDictionary] (
	[DictionaryID] int IDENTITY(1,1) PRIMARY KEY,
	[CompanyTermsID] int NOT NULL,
	[LanguageID] int NOT NULL,
	[Terms] nvarchar(max)
)
GO
CREATE TABLE [dbo].[CompanyFAQDictionary] (
	[DictionaryID] int IDENTITY(1,1) PRIMARY KEY,
	[FAQID] int NOT NULL,
	[LanguageID] int NOT NULL,
	[Question] nvarchar(max),
	[Answer] nvarchar(max)
)
GO
CREATE TABLE [dbo].[CompanyBranchDictionary] (
	[DictionaryID] int IDENTITY(1,1) PRIMARY KEY,
	[BranchID] int NOT NULL,
	[LanguageID] int NOT NULL,
	[Name] nvarchar(max),
	[Address] nvarchar(max)
)
GO
CREATE TABLE [dbo].[CompanyApplicationServices] (
	[CompanyApplicationServiceID] int IDENTITY(1,1) PRIMARY KEY,
	[CompanyID] int,
	[ApplicationID] int,
	[ApplicationServiceID] int,
	[FromDate] datetime,
	[ToDate] datetime,
	[IsActive] bit,
	[IsPaid] bit,
	[Email] nvarchar(100)
)
GO

INSERT INTO [dbo].[Company] ([Name_Unused]) VALUES
	(N'Desert Star Travel'),
	(N'Blue Nile Tours'),
	(N'Atlas Journeys')
GO
INSERT INTO [dbo].[Application] ([ApplicationName]) VALUES
	(N'Web Site'),
	(N'Android App'),
	(N'iPhone App')
GO
INSERT INTO [dbo].[City] ([Name_Unused]) VALUES
	(N'Cairo'),
	(N'Dubai'),
	(N'Paris'),
	(N'Amman')
GO
INSERT INTO [dbo].[Language] ([LanguageName]) VALUES
	(N'English'),
	(N'Arabic'),
	(N'French')
GO
INSERT INTO [dbo].[UserType] ([UserTypeName], [Sort], [Show]) VALUES
	(N'Administrator', 1, 1),
	(N'Viewer', 2, 1),
	(N'Agent', 3, 0)
GO
INSERT INTO [dbo].[Users] ([UserName], [Password], [FullName], [UserTypeID], [CompanyID]) VALUES
	(N'admin', N'admin', N'Site Administrator', 1, 1),
	(N'guest', N'guest', N'Guest Viewer', 2, 1),
	(N'nile', N'nile', N'Nile Agent', 3, 2)
GO
INSERT INTO [dbo].[UserTypePermission] ([UserTypeID], [TableName], [CanList], [CanView], [CanAdd], [CanEdit], [CanDelete]) VALUES
	(1, N'Client', 1, 1, 1, 1, 1),
	(1, N'Currency', 1, 1, 1, 1, 1),
	(1, N'TransportCompany', 1, 1, 1, 1, 1),
	(1, N'BookingClients', 1, 1, 1, 1, 1),
	(1, N'UserType', 1, 1, 1, 1, 1),
	(1, N'SiteManagement', 1, 1, 1, 1, 1),
	(1, N'CompanyTerms', 1, 1, 1, 1, 1),
	(1, N'CompanyTermsDictionary', 1, 1, 1, 1, 1),
	(1, N'CompanyFAQDictionary', 1, 1, 1, 1, 1),
	(1, N'CompanyBranchDictionary', 1, 1, 1, 1, 1),
	(1, N'CompanyApplicationServices', 1, 1, 1, 1, 1),
	(1, N'Users', 1, 1, 1, 1, 1),
	(2, N'Client', 1, 1, 0, 0, 0),
	(2, N'Currency', 1, 1, 0, 0, 0),
	(2, N'TransportCompany', 1, 1, 0, 0, 0),
	(2, N'BookingClients', 1, 1, 0, 0, 0),
	(2, N'UserType', 1, 1, 0, 0, 0),
	(2, N'SiteManagement', 1, 1, 0, 0, 0),
	(2, N'CompanyTerms', 1, 1, 0, 0, 0),
	(2, N'CompanyTermsDictionary', 1, 1, 0, 0, 0),
	(2, N'CompanyFAQDictionary', 1, 1, 0, 0, 0),
	(2, N'CompanyBranchDictionary', 1, 1, 0, 0, 0),
	(2, N'CompanyApplicationServices', 1, 1, 0, 0, 0),
	(2, N'Users', 1, 1, 0, 0, 0)
GO
INSERT INTO [dbo].[Client] ([CompanyID], [RegisteredFromApplicationID], [ClientName], [ClientCityID], [ClientMail], [RegisterDate], [UserID], [UserID_Add], [Date_Add], [UserID_Edit], [Date_Edit]) VALUES
	(1, 1, N'Omar Haddad', 1, N'omar.haddad@example.com', '2023-01-10 09:15:00', 1, 1, '2023-01-10 09:15:00', 1, '2023-01-10 09:15:00'),
	(1, 2, N'Layla Mansour', 2, N'layla.mansour@example.com', '2023-02-14 11:30:00', 1, 1, '2023-02-14 11:30:00', 1, '2023-03-01 08:00:00'),
	(1, 3, N'Pierre Dubois', 3, N'pierre.dubois@example.com', '2023-03-21 16:45:00', 2, 1, '2023-03-21 16:45:00', 1, '2023-03-21 16:45:00'),
	(1, 1, N'Sara Khalil', 4, N'sara.khalil@example.com', '2023-04-05 10:00:00', 2, 1, '2023-04-05 10:00:00', 1, '2023-04-05 10:00:00')
GO
INSERT INTO [dbo].[Currency] ([Name_Unused], [ISO_Name], [Symbol], [Show], [UserID_Add], [Date_Add], [UserID_Edit], [Date_Edit]) VALUES
	(N'US Dollar', N'USD', N'$', 1, 1, '2023-01-01 08:00:00', 1, '2023-01-01 08:00:00'),
	(N'Euro', N'EUR', N'€', 1, 1, '2023-01-01 08:05:00', 1, '2023-01-01 08:05:00'),
	(N'Egyptian Pound', N'EGP', N'E£', 0, 1, '2023-01-01 08:10:00', 1, '2023-01-01 08:10:00'),
	(N'UAE Dirham', N'AED', N'د.إ', 1, 1, '2023-01-01 08:15:00', 1, '2023-01-01 08:15:00')
GO
INSERT INTO [dbo].[TransportCompany] ([TransportCompanyName], [Sort], [Show], [UserID_Add], [Date_Add], [UserID_Edit], [Date_Edit]) VALUES
	(N'Nile Express Coaches', 1, 1, 1, '2023-05-01 08:00:00', 1, '2023-05-01 08:00:00'),
	(N'Red Sea Ferries', 2, 1, 1, '2023-05-01 08:10:00', 1, '2023-05-01 08:10:00'),
	(N'Sahara Shuttle', 3, 0, 1, '2023-05-01 08:20:00', 1, '2023-05-01 08:20:00'),
	(N'Gulf Air Link', 4, 1, 1, '2023-05-01 08:30:00', 1, '2023-05-01 08:30:00'),
	(N'Levant Buses', 5, 1, 1, '2023-05-01 08:40:00', 1, '2023-05-01 08:40:00'),
	(N'Cedar Coach Lines', 6, 0, 1, '2023-05-01 08:50:00', 1, '2023-05-01 08:50:00'),
	(N'Petra Transfers', 7, 1, 1, '2023-05-01 09:00:00', 1, '2023-05-01 09:00:00'),
	(N'Delta Rail Tours', 8, 1, 1, '2023-05-01 09:10:00', 1, '2023-05-01 09:10:00'),
	(N'Oasis Car Rental', 9, 0, 1, '2023-05-01 09:20:00', 1, '2023-05-01 09:20:00'),
	(N'Falcon Limousines', 10, 1, 1, '2023-05-01 09:30:00', 1, '2023-05-01 09:30:00'),
	(N'Riviera Cruises', 11, 1, 1, '2023-05-01 09:40:00', 1, '2023-05-01 09:40:00'),
	(N'Atlas Mountain Jeeps', 12, 0, 1, '2023-05-01 09:50:00', 1, '2023-05-01 09:50:00'),
	(N'Bosphorus Boats', 13, 1, 1, '2023-05-01 10:00:00', 1, '2023-05-01 10:00:00'),
	(N'Seine River Shuttles', 14, 1, 1, '2023-05-01 10:10:00', 1, '2023-05-01 10:10:00'),
	(N'Alpine Coaches', 15, 0, 1, '2023-05-01 10:20:00', 1, '2023-05-01 10:20:00'),
	(N'Sinai Safari Trucks', 16, 1, 1, '2023-05-01 10:30:00', 1, '2023-05-01 10:30:00'),
	(N'Jordan Valley Taxis', 17, 1, 1, '2023-05-01 10:40:00', 1, '2023-05-01 10:40:00'),
	(N'Emirates Road Cars', 18, 0, 1, '2023-05-01 10:50:00', 1, '2023-05-01 10:50:00'),
	(N'Marrakech Minibuses', 19, 1, 1, '2023-05-01 11:00:00', 1, '2023-05-01 11:00:00'),
	(N'Tunis Coastal Lines', 20, 1, 1, '2023-05-01 11:10:00', 1, '2023-05-01 11:10:00'),
	(N'Aegean Sea Link', 21, 0, 1, '2023-05-01 11:20:00', 1, '2023-05-01 11:20:00'),
	(N'Luxor Balloon Flights', 22, 1, 1, '2023-05-01 11:30:00', 1, '2023-05-01 11:30:00'),
	(N'Aswan Felucca Co', 23, 1, 1, '2023-05-01 11:40:00', 1, '2023-05-01 11:40:00'),
	(N'Beirut City Tours', 24, 0, 1, '2023-05-01 11:50:00', 1, '2023-05-01 11:50:00'),
	(N'Doha Desert Rides', 25, 1, 1, '2023-05-01 12:00:00', 1, '2023-05-01 12:00:00'),
	(N'Muscat Harbour Boats', 26, 1, 1, '2023-05-01 12:10:00', 1, '2023-05-01 12:10:00'),
	(N'Zanzibar Island Hops', 27, 0, 1, '2023-05-01 12:20:00', 1, '2023-05-01 12:20:00')
GO
INSERT INTO [dbo].[BookingClients] ([ClientMail]) VALUES
	(N'booking1@example.com'),
	(N'amira.saleh@example.com'),
	(N'jean.martin@example.com'),
	(N'khaled.nasser@example.com'),
	(N'zoe.lambert@example.com'),
	(N'yousef.amin@example.com')
GO
INSERT INTO [dbo].[SiteManagement] ([TitleAR], [TitleEN], [SortAR], [SortEN], [ViewsAR], [ViewsEN]) VALUES
	(N'من نحن', N'About Us', 1, 1, 120, 340),
	(N'اتصل بنا', N'Contact Us', 2, 2, 85, 210),
	(N'العروض', N'Offers', 3, 3, 430, 515),
	(N'الأسئلة الشائعة', N'FAQ', 4, 4, 60, 150),
	(N'سياسة الخصوصية', N'Privacy Policy', 5, 5, 12, 47)
GO
INSERT INTO [dbo].[CompanyTerms] ([CompanyID], [Title]) VALUES
	(1, N'Booking Terms'),
	(1, N'Cancellation Policy')
GO
INSERT INTO [dbo].[CompanyTermsDictionary] ([CompanyTermsID], [LanguageID], [Terms]) VALUES
	(1, 1, N'Bookings are confirmed once full payment is received.'),
	(1, 2, N'يتم تأكيد الحجز عند استلام كامل المبلغ.'),
	(1, 3, N'Les réservations sont confirmées dès réception du paiement complet.'),
	(2, 1, N'Cancellations made 14 days before departure are refunded in full.')
GO
INSERT INTO [dbo].[CompanyFAQDictionary] ([FAQID], [LanguageID], [Question], [Answer]) VALUES
	(1, 1, N'How do I change my booking?', N'Contact our office at least 48 hours before departure.'),
	(1, 2, N'كيف يمكنني تعديل حجزي؟', N'تواصل مع مكتبنا قبل موعد السفر بثمان وأربعين ساعة على الأقل.'),
	(1, 3, N'Comment modifier ma réservation ?', N'Contactez notre agence au moins 48 heures avant le départ.')
GO
INSERT INTO [dbo].[CompanyBranchDictionary] ([BranchID], [LanguageID], [Name], [Address]) VALUES
	(1, 1, N'Head Office', N'12 Tahrir Square, Cairo'),
	(1, 2, N'المكتب الرئيسي', N'12 ميدان التحرير، القاهرة'),
	(1, 3, N'Siège social', N'12 place Tahrir, Le Caire')
GO
INSERT INTO [dbo].[CompanyApplicationServices] ([CompanyID], [ApplicationID], [ApplicationServiceID], [FromDate], [ToDate], [IsActive], [IsPaid], [Email]) VALUES
	(1, 1, 1, '2023-01-01 00:00:00', '2023-12-31 23:59:00', 1, 1, N'web@desertstar.example.com'),
	(1, 2, 2, '2023-02-01 00:00:00', '2024-01-31 23:59:00', 1, 0, N'android@desertstar.example.com'),
	(1, 3, 3, '2023-03-01 00:00:00', '2024-02-29 23:59:00', 0, 0, N'ios@desertstar.example.com'),
	(2, 1, 1, '2023-04-01 00:00:00', '2024-03-31 23:59:00', 1, 1, N'web@bluenile.example.com'),
	(3, 2, 2, '2023-05-01 00:00:00', '2024-04-30 23:59:00', 0, 1, N'android@atlas.example.com')
GO
