-- Schema of the tables the program's SQL reads and writes (MariaDB, utf8mb4).
-- Columns stand in the order that the readers expect by ordinal.
SET NAMES utf8mb4;

CREATE TABLE IF NOT EXISTS TB_KuaiJian (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  SiXuHao INT NOT NULL DEFAULT 0,
  ChuKuRiQi DATETIME NULL,
  DanHao VARCHAR(64) NOT NULL DEFAULT '',
  ZhongLiang DECIMAL(18,2) NOT NULL DEFAULT 0,
  CangWei VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanXingMing VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanGongHao VARCHAR(64) NOT NULL DEFAULT '',
  WenTiShuoMing VARCHAR(255) NOT NULL DEFAULT '',
  ShouJianRenID INT NULL,
  LingQuRenID INT NULL,
  KEY ix_kuaijian_danhao (DanHao),
  KEY ix_kuaijian_riqi (ChuKuRiQi)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS TB_ChuZhan (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(64) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS TB_GaoXiao (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(64) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS dingdan_main (
  xuhao INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  tianjiariqi DATETIME NULL,
  dingdanhao VARCHAR(64) NOT NULL DEFAULT '',
  biaoming VARCHAR(255) NOT NULL DEFAULT '',
  zhanghao VARCHAR(64) NOT NULL DEFAULT '',
  dingdanzhuangtai VARCHAR(32) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS sys_data_zhaopin (
  xuhao INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  weizhi VARCHAR(64) NOT NULL DEFAULT '',
  bianhao VARCHAR(64) NOT NULL DEFAULT '',
  pubdate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  UNIQUE KEY ux_zhaopin_bianhao (bianhao)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS yhsq (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  zdr DATETIME NULL,
  zhanghao VARCHAR(64) NOT NULL DEFAULT '',
  youxiang VARCHAR(128) NOT NULL DEFAULT '',
  shibiema VARCHAR(64) NOT NULL DEFAULT '',
  UNIQUE KEY ux_yhsq_zhanghao (zhanghao)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS Record (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  BillNo VARCHAR(64) NOT NULL DEFAULT '',
  ItemName VARCHAR(255) NOT NULL DEFAULT '',
  RecordTime DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
) DEFAULT CHARSET=utf8mb4;

-- activation rows of at.DateValidator (Licensing.ActivationInfo): per account the machine code
-- and the server time of its last login, and the app id and date; dates kept as text like the
-- record's fields
CREATE TABLE IF NOT EXISTS jihuo (
  fex INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  zhanghao VARCHAR(128) NOT NULL DEFAULT '',
  dnmac VARCHAR(128) NOT NULL DEFAULT '',
  dnriqi VARCHAR(32) NOT NULL DEFAULT '',
  appid VARCHAR(128) NOT NULL DEFAULT '',
  appriqi VARCHAR(32) NOT NULL DEFAULT '',
  UNIQUE KEY ux_jihuo_zhanghao (zhanghao)
) DEFAULT CHARSET=utf8mb4;

-- inbound scans (InboundData.DataRecordGateway), one row a waybill
CREATE TABLE IF NOT EXISTS TB_RuKu (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RuKuRiQi DATETIME NULL,
  DanHao VARCHAR(64) NOT NULL DEFAULT '',
  ZhongLiang DECIMAL(18,2) NOT NULL DEFAULT 0,
  CangWei VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanXingMing VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanGongHao VARCHAR(64) NOT NULL DEFAULT '',
  WenTiShuoMing VARCHAR(255) NOT NULL DEFAULT '',
  KEY ix_ruku_danhao (DanHao),
  KEY ix_ruku_riqi (RuKuRiQi)
) DEFAULT CHARSET=utf8mb4;

-- problem descriptions (EditorForms/ProblemEditor through Problems.ProblemGateway); the description is the key
CREATE TABLE IF NOT EXISTS sys_data_wenti (
  xuhao INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  wentishuoming VARCHAR(255) NOT NULL DEFAULT '',
  UNIQUE KEY ux_wenti_wentishuoming (wentishuoming)
) DEFAULT CHARSET=utf8mb4;

-- the log of saved inbound and outbound scans (StockOperations.OperationGateway)
CREATE TABLE IF NOT EXISTS TB_CaoZuo (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CaoZuoRiQi DATETIME NULL,
  CaoZuoLeiXing VARCHAR(32) NOT NULL DEFAULT '',
  DanHao VARCHAR(64) NOT NULL DEFAULT '',
  ZhongLiang DECIMAL(18,2) NOT NULL DEFAULT 0,
  CangWei VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanXingMing VARCHAR(64) NOT NULL DEFAULT '',
  YeWuYuanGongHao VARCHAR(64) NOT NULL DEFAULT '',
  WenTiShuoMing VARCHAR(255) NOT NULL DEFAULT '',
  KEY ix_caozuo_danhao (DanHao)
) DEFAULT CHARSET=utf8mb4;
