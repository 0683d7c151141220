-- Marketing.sql: schema and first-run seed of the TeleMarketing site's SQLite database
-- (sqlite3 3.40). start.sh builds App_Data/Marketing.db from this script when it is missing.
--
-- The pages' SQL is Access (Jet) SQL run unchanged on SQLite, so:
--  * every table and column the code-behind reads or writes is declared here;
--  * ids are INTEGER PRIMARY KEY AUTOINCREMENT; columns holding ids of other rows are INTEGER
--    (pages often write them quoted, e.g. '5': INTEGER affinity stores and compares them as 5);
--  * DelFlg is BOOLEAN (pages write DelFlg=True / '1' and filter DelFlg=False);
--  * other flags that pages write as True/False or numbers and read back (IsHTML, IsDraft,
--    AppConform, OverHanded, Status) are INTEGER with default 0;
--  * dates are TEXT, because pages write them as text (DateTime.Now.ToString(), form input) and
--    Mono.Data.Sqlite throws on non-ISO text in DATETIME columns;
--  * emails, names and keys looked up by name are COLLATE NOCASE, as Jet compares them.
--    Passwords stay case-sensitive: SignUp compares the password exactly after the lookup.
-- The CREATE statements are safe to run again; the seed uses fixed ids / unique keys with
-- INSERT OR IGNORE, so running the whole script twice adds nothing.

BEGIN TRANSACTION;

-------------------------------------------------------------------------------------------
-- Operators, roles and site settings
-------------------------------------------------------------------------------------------

CREATE TABLE IF NOT EXISTS tbl_Master_Roles (
    RoleID      INTEGER PRIMARY KEY AUTOINCREMENT,
    RoleName    TEXT COLLATE NOCASE,
    Description TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Roles holds the RoleID of tbl_Master_Roles.
CREATE TABLE IF NOT EXISTS tblUsers (
    UserID      INTEGER PRIMARY KEY AUTOINCREMENT,
    Email       TEXT COLLATE NOCASE,
    [Password]  TEXT,
    Roles       INTEGER,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- One row per user (Profile.aspx); Country holds a CountryID ('0' = none chosen).
CREATE TABLE IF NOT EXISTS tblUserDetails (
    DetailID    INTEGER PRIMARY KEY AUTOINCREMENT,
    UserID      INTEGER,
    Title       TEXT,
    FirstName   TEXT COLLATE NOCASE,
    MiddleName  TEXT COLLATE NOCASE,
    LastName    TEXT COLLATE NOCASE,
    Gender      TEXT,
    Address1    TEXT,
    Address2    TEXT,
    City        TEXT COLLATE NOCASE,
    State       TEXT COLLATE NOCASE,
    ZIPCode     TEXT,
    Country     INTEGER,
    PhoneNo     TEXT,
    MobileNo    TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Resource strings: the data layer reads
--   SELECT ResourceValue FROM tbl_Master_Resources WHERE ResourceName=@key AND DelFlg=0
-- (Resources.aspx.vb names the columns ResourceID, ResourceName, ResourceValue).
CREATE TABLE IF NOT EXISTS tbl_Master_Resources (
    ResourceID    INTEGER PRIMARY KEY AUTOINCREMENT,
    ResourceName  TEXT NOT NULL COLLATE NOCASE UNIQUE,
    ResourceValue TEXT,
    DelFlg        BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy     INTEGER,
    CreatedDt     TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy    INTEGER,
    ModifiedDt    TEXT
);

-- The site owner's company (MasterData.aspx, master page header). Country holds a CountryID.
CREATE TABLE IF NOT EXISTS tbl_Master_Company (
    CompanyID   INTEGER PRIMARY KEY AUTOINCREMENT,
    FirstName   TEXT COLLATE NOCASE,
    LastName    TEXT COLLATE NOCASE,
    CompanyName TEXT COLLATE NOCASE,
    Email       TEXT COLLATE NOCASE,
    Logo        TEXT,
    LogoAltText TEXT,
    PhoneNo     TEXT,
    MobileNo    TEXT,
    FaxNo       TEXT,
    Address1    TEXT,
    Address2    TEXT,
    City        TEXT COLLATE NOCASE,
    State       TEXT COLLATE NOCASE,
    ZipCode     TEXT,
    Country     INTEGER,
    Comment     TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Content pages (StaticPage.aspx; Default/AboutUs/ContactUs read them by Name).
-- IconSize is one of '16x16', '24x24', '48x48'.
CREATE TABLE IF NOT EXISTS tbl_Master_StaticPage (
    PageID      INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    Description TEXT,
    Icon        TEXT,
    IconSize    TEXT DEFAULT '16x16',
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Mail templates (SignUp.aspx reads 'Recover Password'; Body tokens [__USERID], [__PWD]).
CREATE TABLE IF NOT EXISTS tbl_Master_EmailFormat (
    FormatID    INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    Subject     TEXT,
    Sender      TEXT COLLATE NOCASE,
    Body        TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-------------------------------------------------------------------------------------------
-- Master lists (MasterData.aspx)
-------------------------------------------------------------------------------------------

CREATE TABLE IF NOT EXISTS tbl_Master_BoundType (
    BoundID     INTEGER PRIMARY KEY AUTOINCREMENT,
    BoundType   TEXT COLLATE NOCASE,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_Country (
    CountryID   INTEGER PRIMARY KEY AUTOINCREMENT,
    CountryName TEXT COLLATE NOCASE,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_IndusType (
    IndusID      INTEGER PRIMARY KEY AUTOINCREMENT,
    IndustryType TEXT COLLATE NOCASE,
    Description  TEXT,
    DelFlg       BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy    INTEGER,
    CreatedDt    TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy   INTEGER,
    ModifiedDt   TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_Preference (
    PreferID    INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_Product (
    ProductID   INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    Title       TEXT COLLATE NOCASE,
    Description TEXT,
    ImageURL    TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_Reference (
    ReferenceID INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Master_ResponseType (
    ResponseID   INTEGER PRIMARY KEY AUTOINCREMENT,
    ResponseType TEXT COLLATE NOCASE,
    DelFlg       BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy    INTEGER,
    CreatedDt    TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy   INTEGER,
    ModifiedDt   TEXT
);

-- Services offered (ServiceList.aspx edits, Services.aspx / UC_ServiceList show).
CREATE TABLE IF NOT EXISTS tbl_Master_Service (
    ServiceID   INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    Title       TEXT COLLATE NOCASE,
    Description TEXT,
    ImageURL    TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Showcase clients (MasterData.aspx edits, OurClient.aspx / UC_OurClient show).
CREATE TABLE IF NOT EXISTS tblOurClient (
    ClientID    INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    LogoURL     TEXT,
    Description TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

CREATE TABLE IF NOT EXISTS tbl_Newsletter_Subscriber (
    SubscriberID INTEGER PRIMARY KEY AUTOINCREMENT,
    Email        TEXT COLLATE NOCASE,
    DelFlg       BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy    INTEGER,
    CreatedDt    TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy   INTEGER,
    ModifiedDt   TEXT
);

-------------------------------------------------------------------------------------------
-- Clients and their follow-up
-------------------------------------------------------------------------------------------

-- Country, CompCountry: CountryID; IndusType: IndusID; ReferanceID (sic): ReferenceID;
-- BoundType: BoundID.
CREATE TABLE IF NOT EXISTS tblClient (
    ClientID    INTEGER PRIMARY KEY AUTOINCREMENT,
    FirstName   TEXT COLLATE NOCASE,
    LastName    TEXT COLLATE NOCASE,
    Email       TEXT COLLATE NOCASE,
    PhoneNo     TEXT,
    MobileNo    TEXT,
    Fax         TEXT,
    HouseNumber TEXT,
    StreetName  TEXT COLLATE NOCASE,
    City        TEXT COLLATE NOCASE,
    State       TEXT COLLATE NOCASE,
    Zip         TEXT,
    Country     INTEGER,
    CompanyName TEXT COLLATE NOCASE,
    Designation TEXT COLLATE NOCASE,
    CompPhoneNo TEXT,
    CompFax     TEXT,
    IndusType   INTEGER,
    CompURL     TEXT,
    CompAdd1    TEXT,
    CompAdd2    TEXT,
    CompCity    TEXT COLLATE NOCASE,
    CompState   TEXT COLLATE NOCASE,
    CompZip     TEXT,
    CompCountry INTEGER,
    ReferanceID INTEGER,
    BoundType   INTEGER,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Assignment of a client to an operator (ClientList.aspx). LogID groups one assignment run
-- (Max(ID)+1); OverHanded=1 once the client is handed to another operator; Status=1 once
-- the operator has followed the client up.
CREATE TABLE IF NOT EXISTS tblClientListing (
    ID          INTEGER PRIMARY KEY AUTOINCREMENT,
    LogID       INTEGER,
    ClientID    INTEGER,
    CallOn      TEXT,
    OperatorID  INTEGER,
    OverHanded  INTEGER NOT NULL DEFAULT 0,
    Status      INTEGER NOT NULL DEFAULT 0,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Follow-up notes (FollowClient.aspx). ResponseType holds a ResponseID.
CREATE TABLE IF NOT EXISTS tblClientFollow (
    ID           INTEGER PRIMARY KEY AUTOINCREMENT,
    LogID        INTEGER,
    ClientID     INTEGER,
    OperatorID   INTEGER,
    ResponseType INTEGER,
    Description  TEXT,
    ReminderMe   TEXT,
    ReminderTime TEXT,
    DelFlg       BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy    INTEGER,
    CreatedDt    TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy   INTEGER,
    ModifiedDt   TEXT
);

-- Appointments (Appointment.aspx, UC_AppointmentList). AppConform: 0 pending, 1 accepted,
-- 2 cancelled.
CREATE TABLE IF NOT EXISTS tblAppointment (
    AppointmentID INTEGER PRIMARY KEY AUTOINCREMENT,
    LogID         INTEGER,
    ClientID      INTEGER,
    Subject       TEXT COLLATE NOCASE,
    Description   TEXT,
    AppDate       TEXT,
    AppTime       TEXT,
    OperatorID    INTEGER,
    AppConform    INTEGER NOT NULL DEFAULT 0,
    DelFlg        BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy     INTEGER,
    CreatedDt     TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy    INTEGER,
    ModifiedDt    TEXT
);

-------------------------------------------------------------------------------------------
-- Visitor input (ContactUs, Enquiry, Feedback; listed in EnquiryInfo.aspx)
-------------------------------------------------------------------------------------------

CREATE TABLE IF NOT EXISTS tblContactUsDetail (
    CID         INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    PhoneNo     TEXT,
    Email       TEXT COLLATE NOCASE,
    Subject     TEXT COLLATE NOCASE,
    Message     TEXT,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- [Like]: PreferID, Products: ProductID, Reference: ReferenceID.
CREATE TABLE IF NOT EXISTS tblProductEnquiry (
    EnquiryID     INTEGER PRIMARY KEY AUTOINCREMENT,
    FirstName     TEXT COLLATE NOCASE,
    LastName      TEXT COLLATE NOCASE,
    CompanyName   TEXT COLLATE NOCASE,
    Designation   TEXT COLLATE NOCASE,
    PhoneNo       TEXT,
    MobileNo      TEXT,
    Email         TEXT COLLATE NOCASE,
    PostalAddress TEXT,
    Suburb        TEXT COLLATE NOCASE,
    PostCode      TEXT,
    State         TEXT COLLATE NOCASE,
    [Like]        INTEGER,
    Products      INTEGER,
    Reference     INTEGER,
    Comment       TEXT,
    DelFlg        BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy     INTEGER,
    CreatedDt     TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy    INTEGER,
    ModifiedDt    TEXT
);

-- Ratings are numbers from the form's lists; ProductID, CountryID reference the masters.
CREATE TABLE IF NOT EXISTS tblClientFeedback (
    FeedBackID     INTEGER PRIMARY KEY AUTOINCREMENT,
    FirstName      TEXT COLLATE NOCASE,
    LastName       TEXT COLLATE NOCASE,
    CompanyName    TEXT COLLATE NOCASE,
    Satisfaction   INTEGER,
    Quality        INTEGER,
    Costs          INTEGER,
    TimelyDelivery INTEGER,
    ProductID      INTEGER,
    Rating         INTEGER,
    Comment        TEXT,
    CountryID      INTEGER,
    DelFlg         BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy      INTEGER,
    CreatedDt      TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy     INTEGER,
    ModifiedDt     TEXT
);

-------------------------------------------------------------------------------------------
-- Calendar (Holiday.aspx, Reminder.aspx and their calendar controls)
-------------------------------------------------------------------------------------------

-- MonthName is the month number 1-12, DayName the day number 1-31.
CREATE TABLE IF NOT EXISTS tblHoliday (
    HolidayID   INTEGER PRIMARY KEY AUTOINCREMENT,
    Name        TEXT COLLATE NOCASE,
    Description TEXT,
    MonthName   INTEGER,
    DayName     INTEGER,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- ReminderDate is the date text the form posts; UC_Reminder matches it against the date
-- formatted with the DateFormat resource.
CREATE TABLE IF NOT EXISTS tblReminder (
    ReminderID   INTEGER PRIMARY KEY AUTOINCREMENT,
    Name         TEXT COLLATE NOCASE,
    Description  TEXT,
    ReminderDate TEXT,
    DelFlg       BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy    INTEGER,
    CreatedDt    TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy   INTEGER,
    ModifiedDt   TEXT
);

-------------------------------------------------------------------------------------------
-- Mail (Newsletter.aspx, SendMail.aspx, Quotation.aspx)
-------------------------------------------------------------------------------------------

-- Sent newsletters (one row per recipient) and saved newsletters (IsDraft=1).
CREATE TABLE IF NOT EXISTS tblNewsletter (
    [ID]        INTEGER PRIMARY KEY AUTOINCREMENT,
    Subject     TEXT COLLATE NOCASE,
    Body        TEXT,
    Sender      TEXT COLLATE NOCASE,
    [To]        TEXT COLLATE NOCASE,
    CC          TEXT,
    BCC         TEXT,
    IsHTML      INTEGER NOT NULL DEFAULT 0,
    IsDraft     INTEGER NOT NULL DEFAULT 0,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Sent mails and drafts (IsDraft=1).
CREATE TABLE IF NOT EXISTS tblMail (
    MailID      INTEGER PRIMARY KEY AUTOINCREMENT,
    [To]        TEXT COLLATE NOCASE,
    CC          TEXT,
    BCC         TEXT,
    Subject     TEXT COLLATE NOCASE,
    Body        TEXT,
    Sender      TEXT COLLATE NOCASE,
    IsHTML      INTEGER NOT NULL DEFAULT 0,
    IsDraft     INTEGER NOT NULL DEFAULT 0,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Sent quotations.
CREATE TABLE IF NOT EXISTS tblQuotation (
    QuotationID INTEGER PRIMARY KEY AUTOINCREMENT,
    [To]        TEXT COLLATE NOCASE,
    CC          TEXT,
    BCC         TEXT,
    Subject     TEXT COLLATE NOCASE,
    Body        TEXT,
    Sender      TEXT COLLATE NOCASE,
    IsHTML      INTEGER NOT NULL DEFAULT 0,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-- Saved quotations (the tree in Quotation.aspx).
CREATE TABLE IF NOT EXISTS tbl_Master_Quotation (
    QuotationID INTEGER PRIMARY KEY AUTOINCREMENT,
    [To]        TEXT COLLATE NOCASE,
    CC          TEXT,
    BCC         TEXT,
    Subject     TEXT COLLATE NOCASE,
    Body        TEXT,
    Sender      TEXT COLLATE NOCASE,
    IsHTML      INTEGER NOT NULL DEFAULT 0,
    DelFlg      BOOLEAN NOT NULL DEFAULT 0,
    CreatedBy   INTEGER,
    CreatedDt   TEXT DEFAULT (datetime('now','localtime')),
    ModifiedBy  INTEGER,
    ModifiedDt  TEXT
);

-------------------------------------------------------------------------------------------
-- Seed: what a fresh site needs. Master lists are the operator's to enter.
-------------------------------------------------------------------------------------------

-- The operator account: admin@telemarket.local / admin123, role Administrator.
INSERT OR IGNORE INTO tbl_Master_Roles (RoleID, RoleName, Description, CreatedBy)
VALUES (1, 'Administrator', 'Full access to the operator side of the site.', 1);

INSERT OR IGNORE INTO tblUsers (UserID, Email, [Password], Roles, CreatedBy)
VALUES (1, 'admin@telemarket.local', 'admin123', 1, 1);

-- Title, Gender and Country hold '0', the "not chosen" first item of their lists.
INSERT OR IGNORE INTO tblUserDetails
    (DetailID, UserID, Title, FirstName, MiddleName, LastName, Gender,
     Address1, Address2, City, State, ZIPCode, Country, PhoneNo, MobileNo, CreatedBy)
VALUES (1, 1, '0', 'Site', '', 'Admin', '0', '', '', '', '', '', 0, '', '', 1);

-- The company (no logo; Country 0 = none chosen).
INSERT OR IGNORE INTO tbl_Master_Company
    (CompanyID, FirstName, LastName, CompanyName, Email, Logo, LogoAltText, PhoneNo, MobileNo,
     FaxNo, Address1, Address2, City, State, ZipCode, Country, Comment)
VALUES (1, '', '', 'TeleMarketing Services', 'info@telemarket.local', NULL, '', '', '',
        '', '', '', '', '', '', 0, '');

-- Public content pages.
INSERT OR IGNORE INTO tbl_Master_StaticPage (PageID, Name, Description, CreatedBy) VALUES
 (1, 'Home',
  '<h3>Welcome to TeleMarketing Services</h3><p>We help businesses reach, follow up and keep their clients by telephone and mail.</p>',
  1),
 (2, 'AboutUs',
  '<h3>About Us</h3><p>TeleMarketing Services runs outbound and inbound calling, appointment setting and client follow-up for companies of every size.</p>',
  1),
 (3, 'ContactUs',
  '<h3>Contact Us</h3><p>Write to us at <a href="mailto:info@telemarket.local">info@telemarket.local</a> or use the form below.</p>',
  1);

-- Password recovery mail (SignUp.aspx).
INSERT OR IGNORE INTO tbl_Master_EmailFormat (FormatID, Name, Subject, Sender, Body, CreatedBy)
VALUES (1, 'Recover Password', 'Your TeleMarketing password', 'info@telemarket.local',
        '<p>Hello,</p><p>You asked for your TeleMarketing sign-in details.</p><p>User ID: [__USERID]<br/>Password: [__PWD]</p><p>TeleMarketing Services</p>',
        1);

-- Resource strings: every key the code asks for with GetResourceItem, plus DateFormat
-- (GetMarketingDateFormat). Messages go inside a JavaScript alert('...'): no quotes.
INSERT OR IGNORE INTO tbl_Master_Resources (ResourceName, ResourceValue) VALUES
 ('SiteName',                   'TeleMarketing'),
 ('SeparatorSymbol',            ' :: '),
 ('SMTPServer',                 '127.0.0.1'),
 ('DateFormat',                 'yyyy-MM-dd'),
 -- page titles
 ('AboutUs.title',              'About Us'),
 ('Appointment.title',          'Appointment'),
 ('ChangePassword.title',       'Change Password'),
 ('Client.title',               'Client'),
 ('ClientList.title',           'Client List'),
 ('ContactUs.title',            'Contact Us'),
 ('Enquiry.title',              'Enquiry'),
 ('Feedback.title',             'Feedback'),
 ('FollowClient.title',         'Follow Client'),
 ('Holiday.title',              'Holiday'),
 ('Home.title',                 'Home'),
 ('Master.title',               'Master Settings'),
 ('NewsLetter.title',           'Newsletter'),
 ('OurClient.title',            'Our Clients'),
 ('Profile.title',              'Profile'),
 ('Quotation.title',            'Quotation'),
 ('Reminder.title',             'Reminder'),
 ('Resources.title',            'Resources'),
 ('Roles.title',                'Roles'),
 ('SendMail.title',             'Send Mail'),
 ('ServiceList.title',          'Service List'),
 ('Services.title',             'Services'),
 ('SignUp.title',               'Sign Up'),
 ('StaticPage.title',           'Content Management'),
 ('Users.title',                'Users'),
 -- messages
 ('CommonError.msg',            'Sorry, something went wrong. Please try again later.'),
 ('AcceptAppointment.msg',      'The appointment has been accepted.'),
 ('DeclineAppointment.msg',     'The appointment has been declined.'),
 ('CreateAppointment.msg',      'The appointment has been created.'),
 ('ClientProfileCreate.msg',    'The client has been created.'),
 ('ClientProfileUpdate.msg',    'The client has been updated.'),
 ('DeleteClient.msg',           'The client has been deleted.'),
 ('ContactUsSubmit.msg',        'Your message has been sent.'),
 ('DeleteContactUs.msg',        'The contact message has been deleted.'),
 ('SubmitEnquiry.msg',          'Thank you for your enquiry.'),
 ('DeleteProductEnquiry.msg',   'The enquiry has been deleted.'),
 ('SubmitFeedback.msg',         'Thank you for your feedback.'),
 ('DeleteFeedback.msg',         'The feedback has been deleted.'),
 ('CreateBoundType.msg',        'The bound type has been created.'),
 ('UpdateBoundType.msg',        'The bound type has been updated.'),
 ('DeleteBoundType.msg',        'The bound type has been deleted.'),
 ('CreateCompProfile.msg',      'The company profile has been created.'),
 ('UpdateCompProfile.msg',      'The company profile has been updated.'),
 ('CreateCountryName.msg',      'The country has been created.'),
 ('UpdateCountryName.msg',      'The country has been updated.'),
 ('DeleteCountryName.msg',      'The country has been deleted.'),
 ('CreateIndustryType.msg',     'The industry type has been created.'),
 ('UpdateIndustryType.msg',     'The industry type has been updated.'),
 ('DeleteIndustryType.msg',     'The industry type has been deleted.'),
 ('CreatePreferenceType.msg',   'The preference has been created.'),
 ('UpdatePreferenceType.msg',   'The preference has been updated.'),
 ('DeletePreferenceType.msg',   'The preference has been deleted.'),
 ('CreateProductType.msg',      'The product has been created.'),
 ('UpdateProductType.msg',      'The product has been updated.'),
 ('DeleteProductType.msg',      'The product has been deleted.'),
 ('CreateReferenceType.msg',    'The reference has been created.'),
 ('UpdateReferenceType.msg',    'The reference has been updated.'),
 ('DeleteReferenceType.msg',    'The reference has been deleted.'),
 ('CreateResponseType.msg',     'The response type has been created.'),
 ('UpdateResponseType.msg',     'The response type has been updated.'),
 ('DeleteResponseType.msg',     'The response type has been deleted.'),
 ('DeleteSubscriberType.msg',   'The subscriber has been deleted.'),
 ('CreateOurClient.msg',        'The client has been added to our clients.'),
 ('UpdateOurClient.msg',        'The client has been updated.'),
 ('DeleteOurClient.msg',        'The client has been removed from our clients.'),
 ('CreateHoliday.msg',          'The holiday has been created.'),
 ('UpdateHoliday.msg',          'The holiday has been updated.'),
 ('DeleteHoliday.msg',          'The holiday has been deleted.'),
 ('CreatedReminder.msg',        'The reminder has been created.'),
 ('UpdatedReminder.msg',        'The reminder has been updated.'),
 ('DeleteReminder.msg',         'The reminder has been deleted.'),
 ('CreateService.msg',          'The service has been created.'),
 ('UpdateService.msg',          'The service has been updated.'),
 ('DeleteService.msg',          'The service has been deleted.'),
 ('CreateRole.msg',             'The role has been created.'),
 ('UpdateRole.msg',             'The role has been updated.'),
 ('DeleteRole.msg',             'The role has been deleted.'),
 ('CreateUser.msg',             'The user has been created.'),
 ('DeleteUser.msg',             'The user has been deleted.'),
 ('ProfileCreated.msg',         'Your profile has been created.'),
 ('ProfileUpdated.msg',         'Your profile has been updated.'),
 ('PwdChanged.msg',             'Your password has been changed.'),
 ('MisMatchPwdChange.msg',      'The old password is not correct.'),
 ('SignUpError.msg',            'Invalid email or password.'),
 ('ForgotPwdSent.msg',          'Your password has been sent to your email address.'),
 ('ForgotPwdNotRegistered.msg', 'This email address is not registered.'),
 ('StaticPageSave.msg',         'The page has been saved.'),
 ('StaticPageUpdate.msg',       'The page has been updated.'),
 ('StaticPageDelete.msg',       'The page has been deleted.'),
 ('NewsletterSave.msg',         'The newsletter has been saved.'),
 ('NewsletterUpdate.msg',       'The newsletter has been updated.'),
 ('SubscribeNewsletter.msg',    'You have subscribed to our newsletter.'),
 ('Un-SubscribeNewsletter.msg', 'You have unsubscribed from our newsletter.'),
 ('UnknownSubscriber.msg',      'This email address is not subscribed.'),
 ('SendMail.msg',               'Your mail has been sent.'),
 ('MailSave.msg',               'The mail has been saved as a draft.'),
 ('MailUpdate.msg',             'The draft has been updated.'),
 ('CreateQuotation.msg',        'The quotation has been saved.'),
 ('QuotationUpdate.msg',        'The quotation has been updated.'),
 ('QuotationSend.msg',          'The quotation has been sent.');

COMMIT;
