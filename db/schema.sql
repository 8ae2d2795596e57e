CREATE DATABASE IF NOT EXISTS prepaid CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'prepaid'@'localhost' IDENTIFIED BY 'prepaid';
CREATE USER IF NOT EXISTS 'prepaid'@'127.0.0.1' IDENTIFIED BY 'prepaid';
GRANT ALL ON prepaid.* TO 'prepaid'@'localhost';
GRANT ALL ON prepaid.* TO 'prepaid'@'127.0.0.1';
USE prepaid;

CREATE TABLE IF NOT EXISTS Languages (
  LangID INT PRIMARY KEY,
  CultureName VARCHAR(20) NOT NULL,
  ShortDate VARCHAR(30) NOT NULL,
  ShortDateTime VARCHAR(30) NOT NULL,
  FullDateTimeFormat VARCHAR(40) NOT NULL,
  CurrencyFormat VARCHAR(20) NOT NULL
);
INSERT IGNORE INTO Languages VALUES (1, 'en-US', 'dd/MM/yyyy', 'dd/MM/yyyy HH:mm', 'dd MMMM yyyy HH:mm:ss', '#,##0.00');

CREATE TABLE IF NOT EXISTS MemberGroup (
  MemberGroupID INT PRIMARY KEY,
  MemberGroupName VARCHAR(100)
);

CREATE TABLE IF NOT EXISTS Members (
  MemberID INT PRIMARY KEY,
  MemberGroupID INT,
  MemberCode VARCHAR(50),
  MemberFirstName VARCHAR(100),
  MemberLastName VARCHAR(100),
  MemberGender INT COMMENT '1 male, 2 female',
  MemberBirthday DATE,
  MemberEMail VARCHAR(100),
  MemberTelephone VARCHAR(50),
  MemberMobile VARCHAR(50)
);

CREATE TABLE IF NOT EXISTS PrepaidCard (
  CardID INT,
  CardProductLevelID INT,
  CardNo VARCHAR(50),
  MemberID INT,
  CreateDate DATETIME,
  UpdateDate DATETIME,
  ExpireDate DATE,
  CurrentAmountMoney DECIMAL(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (CardID, CardProductLevelID)
);

CREATE TABLE IF NOT EXISTS PrepaidHistory (
  HistoryID INT AUTO_INCREMENT PRIMARY KEY,
  CardID INT NOT NULL,
  CardProductLevelID INT NOT NULL,
  HistoryDate DATETIME NOT NULL,
  Description VARCHAR(200),
  Amount DECIMAL(18,2) NOT NULL,
  KEY (CardID, CardProductLevelID, HistoryDate)
);
