-- Schema of the program's data file (data\RechargeData.accdb), kept as SQLite. The OleDb stand-in
-- (stubs/OleDb) runs this when the file is missing. Column order matters where the code reads
-- "select *" by position or inserts without a column list. Date/Time columns are DATETIME and hold
-- 'yyyy-MM-dd HH:mm:ss' text; Yes/No columns are BIT; text compares without case, as in Access.

CREATE TABLE rechargetable (AutoNo INTEGER PRIMARY KEY, SimOrSMS TEXT COLLATE NOCASE, SendSms TEXT COLLATE NOCASE,
  SMSTo TEXT COLLATE NOCASE, Service TEXT COLLATE NOCASE, SerType TEXT COLLATE NOCASE, Amount DOUBLE DEFAULT 0,
  Channel TEXT COLLATE NOCASE, Status TEXT COLLATE NOCASE, ChannelBalance DOUBLE DEFAULT 0, SimBalance DOUBLE DEFAULT 0,
  RequestDuration TEXT COLLATE NOCASE, ResponseDuration TEXT COLLATE NOCASE, ProcessTime DATETIME,
  SimTransId TEXT COLLATE NOCASE, TransId TEXT COLLATE NOCASE, ClientTransID TEXT COLLATE NOCASE,
  SMSText TEXT COLLATE NOCASE, SMSFrom TEXT COLLATE NOCASE, CurTime DATETIME, UserName TEXT COLLATE NOCASE,
  RechargeMobileNo TEXT COLLATE NOCASE, ReProcess_Count INTEGER DEFAULT 0);
CREATE TABLE Received (AutoNo INTEGER PRIMARY KEY, MobileNo TEXT COLLATE NOCASE, Message TEXT COLLATE NOCASE,
  CreatedDtTime DATETIME, Channel TEXT COLLATE NOCASE, ReadMsg BIT);
CREATE TABLE notify (AutoNo INTEGER, Notified BIT, Response TEXT COLLATE NOCASE, ReadMsg BIT);
CREATE TABLE CouponEntry (Autono INTEGER PRIMARY KEY, Service TEXT COLLATE NOCASE, Type TEXT COLLATE NOCASE,
  Amount DOUBLE, Vno TEXT COLLATE NOCASE, SrNo TEXT COLLATE NOCASE, Status TEXT COLLATE NOCASE, CDateTime DATETIME,
  RechargeID INTEGER, CouponRemark TEXT COLLATE NOCASE, Remark TEXT COLLATE NOCASE);
CREATE TABLE UserInfo (UName TEXT COLLATE NOCASE, MobileNo TEXT COLLATE NOCASE, PIN INTEGER,
  TypeName TEXT COLLATE NOCASE, Parent TEXT COLLATE NOCASE, Balance DOUBLE);
CREATE TABLE ChannelBalance (ChannelId TEXT COLLATE NOCASE, Balance DOUBLE);
CREATE TABLE CreditDetail (CreatedDate DATETIME, Remark TEXT COLLATE NOCASE, PaymentType TEXT COLLATE NOCASE,
  Amount DOUBLE, CurrentBalance DOUBLE, CreditType TEXT COLLATE NOCASE, DebitFromUser TEXT COLLATE NOCASE,
  RechargeId INTEGER, UserName TEXT COLLATE NOCASE);
CREATE TABLE DebitDetail (CreatedDate DATETIME, Remark TEXT COLLATE NOCASE, PaymentType TEXT COLLATE NOCASE,
  Amount DOUBLE, CurrentBalance DOUBLE, DebitType TEXT COLLATE NOCASE, CreditToUser TEXT COLLATE NOCASE,
  RechargeId INTEGER, UserName TEXT COLLATE NOCASE);
CREATE TABLE dailystatement ([Date] DATETIME, Name TEXT COLLATE NOCASE, OpeningBalance DOUBLE, ClosingBalance DOUBLE,
  TransType TEXT COLLATE NOCASE, Type TEXT COLLATE NOCASE, Amnt DOUBLE);
CREATE TABLE baltally (autono INTEGER PRIMARY KEY, OpeningBal DOUBLE, NewBal DOUBLE, UnusedBal DOUBLE,
  UsedBal DOUBLE, Difference DOUBLE, ClosingBal DOUBLE, curtime DATETIME);
CREATE TABLE GlobalSettings (KeyName TEXT COLLATE NOCASE, Val TEXT COLLATE NOCASE);
CREATE TABLE GlobalService (Service TEXT COLLATE NOCASE);
CREATE TABLE mobilecircle (circle TEXT COLLATE NOCASE, series TEXT COLLATE NOCASE);
CREATE TABLE backup (Path TEXT COLLATE NOCASE);
CREATE TABLE PortSetting (HttpPort INTEGER);
CREATE TABLE settings (InternetURL TEXT COLLATE NOCASE, MobileFormat TEXT COLLATE NOCASE, MobPerRequest INTEGER,
  ThreadCount INTEGER, Response TEXT COLLATE NOCASE);
CREATE TABLE PersonalNotification (UName TEXT COLLATE NOCASE, ApiSuccess TEXT COLLATE NOCASE,
  ApiFail TEXT COLLATE NOCASE, Source TEXT COLLATE NOCASE);
CREATE TABLE ReProcess (ChannelId TEXT COLLATE NOCASE, Timeout BIT, InProcess BIT, Timeout_Time INTEGER,
  InProcess_Time INTEGER, Timeout_Buffer INTEGER, InProcess_Buffer INTEGER, Active BIT);
CREATE TABLE SmsTemplate (TemplateName TEXT COLLATE NOCASE, TemplateValue TEXT COLLATE NOCASE);
CREATE TABLE cominfo (channel TEXT COLLATE NOCASE, SimSms TEXT COLLATE NOCASE, SimApp TEXT COLLATE NOCASE,
  ComPort TEXT COLLATE NOCASE, PduMode BIT, EmailId TEXT COLLATE NOCASE, Pword TEXT COLLATE NOCASE);
CREATE TABLE SmsSetting (SmsApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE GtalkSetting (SmsApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE YahooSetting (SmsApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE FbSetting (SmsApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE UssdSetting (UssdApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE UssdStkSetting (UssdApplication TEXT COLLATE NOCASE, SmsFrom TEXT COLLATE NOCASE);
CREATE TABLE CouponSetting (Service TEXT COLLATE NOCASE, CFrom TEXT COLLATE NOCASE);
CREATE TABLE RechargeApiSetting (SmsApplication TEXT COLLATE NOCASE, ApiFrom TEXT COLLATE NOCASE);
CREATE TABLE MessageParser (Service TEXT COLLATE NOCASE, SuccessGrammer TEXT DEFAULT '', SuccessMessage TEXT DEFAULT '',
  SuccessPhrase TEXT DEFAULT '', FailGrammer TEXT DEFAULT '', FailMessage TEXT DEFAULT '', FailPhrase TEXT DEFAULT '',
  ServiceDownGrammer TEXT DEFAULT '', ServiceDownMessage TEXT DEFAULT '', ServiceDownPhrase TEXT DEFAULT '');

-- Rows the program only ever updates.
INSERT INTO GlobalSettings VALUES ('CheckHttp', '30'), ('CsvPath', ''), ('UserInfoTime', ''),
  ('UserInfoTimerActive', 'False'), ('NotifyVia', 'Sms'), ('API1', ''), ('API2', '');
INSERT INTO PortSetting VALUES (8085);
INSERT INTO ChannelBalance VALUES ('Channel0', 0), ('Channel1', 0), ('Channel2', 0), ('Channel3', 0), ('Channel4', 0),
  ('Channel5', 0), ('Channel6', 0), ('Channel7', 0), ('Channel8', 0);
