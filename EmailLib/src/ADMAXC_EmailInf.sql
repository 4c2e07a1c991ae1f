-- ADMAXC_EmailInf.mdb (beside ADMAXC_DB.mdb in [DB] PATH): one row of mail settings per user number (CID).
-- dlgOption inserts a row holding only ID; clsSetEmailInfo.setParm (Outlook) / setParm3 (mail server) fill it.
CREATE TABLE EMAIL_INF1 (
  ID INT NOT NULL PRIMARY KEY,
  MAIL_FROM VARCHAR(100),
  OUTLOOK_PROFILE VARCHAR(100),
  SMTP_SERVER VARCHAR(100),
  SMTP_PORT INT,
  SMTP_SSL BIT,
  SMTP_USER VARCHAR(100),
  SMTP_PWD VARCHAR(100)
);
