-- The local database Tickets.mdb shared by the service and the client.
CREATE TABLE Settings (SmsUser TEXT NOT NULL, SmsPass TEXT, SmsSender TEXT, ReSendOutBox INTEGER, Port TEXT, ReceiveSMS INTEGER, Version TEXT, EndSMS TEXT,
  DBUsrName TEXT, DBUsrPass TEXT, DBName TEXT, DBHost TEXT, FieldChk BIT NOT NULL DEFAULT 0, FieldNo INTEGER, TcktUserName TEXT, TcktPassword TEXT,
  PortConnect BIT DEFAULT 0, PortSupport BIT DEFAULT 0, MaxPay INTEGER, MaxIssued INTEGER, MaxTktRply INTEGER);
INSERT INTO Settings (SmsUser, SmsSender, ReSendOutBox, Port, ReceiveSMS, Version, FieldChk, FieldNo, TcktUserName, TcktPassword)
  VALUES ('mobile', 'evtelor', 1, 'Com1', 5, '0.1', 0, 0, '', '');
CREATE TABLE Inbox (ID INTEGER PRIMARY KEY, MobileNo TEXT, Msg TEXT, MsgDate TEXT, AutoSMS INTEGER DEFAULT 0);
CREATE TABLE OutBox (ID INTEGER PRIMARY KEY, MobileNo TEXT, Sender TEXT, Msg TEXT, MsgDate TEXT, Result TEXT, InboxID INTEGER);
CREATE TABLE Sent (ID INTEGER PRIMARY KEY, MobileNo TEXT, Sender TEXT, Msg TEXT, MsgDate TEXT, InboxID INTEGER);
CREATE TABLE TxtSMS (ID INTEGER, "From" TEXT, "Time" TEXT, Sms TEXT);
CREATE TABLE HexSms (ID TEXT, SmsCount INTEGER, SmsIndx INTEGER, Sms TEXT);
CREATE TABLE Classes (DeptNo TEXT PRIMARY KEY, ClassName TEXT);
CREATE TABLE SMSStart (DeptNo TEXT, SMSStart TEXT);
