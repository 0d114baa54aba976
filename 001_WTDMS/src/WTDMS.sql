-- WTDMS schema (MariaDB). Load with: mysql < WTDMS.sql
CREATE DATABASE IF NOT EXISTS `wtdms` DEFAULT CHARACTER SET gbk;
USE `wtdms`;

CREATE TABLE `系统记录表` (
  `序号` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `时间` DATETIME NOT NULL,
  `用户名` VARCHAR(32) NOT NULL,
  `数据表` VARCHAR(32) NOT NULL,
  `内容` MEDIUMTEXT NOT NULL
);

-- One column per COL_RIGHTS member, named as the member: 登录 禁止/开启, 系统记录 禁止/只读,
-- the others 禁止/只读/读写.
CREATE TABLE `帐号表` (
  `序号` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `用户名` VARCHAR(32) NOT NULL UNIQUE,
  `密码` VARCHAR(32) NOT NULL,
  `备注` VARCHAR(64) NOT NULL DEFAULT '',
  `登录` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `系统记录` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `用户管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `料号管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `原料库存管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `成品库存管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `BOM管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `供应商管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `ECN管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `公司管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `部门管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `仓库管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `库位管理` VARCHAR(4) NOT NULL DEFAULT '禁止',
  `财务管理` VARCHAR(4) NOT NULL DEFAULT '禁止'
);

-- The first account, with every right open, so that a new install can log in.
INSERT INTO `帐号表` (`用户名`, `密码`, `备注`, `登录`, `系统记录`, `用户管理`, `料号管理`, `原料库存管理`, `成品库存管理`,
  `BOM管理`, `供应商管理`, `ECN管理`, `公司管理`, `部门管理`, `仓库管理`, `库位管理`, `财务管理`)
VALUES ('admin', 'admin', '管理员', '开启', '只读', '读写', '读写', '读写', '读写', '读写', '读写', '读写', '读写', '读写', '读写', '读写', '读写');

CREATE TABLE `供应商信息表` (
  `供应商ID` VARCHAR(32) NOT NULL PRIMARY KEY,
  `供应商名称` VARCHAR(64) NOT NULL
);

-- 料号表's columns in the order of CPartNumber.m_COLS_NAME.
CREATE TABLE `料号表` (
  `序号` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `料号PN` VARCHAR(32) NOT NULL UNIQUE,
  `物料名称` VARCHAR(128) NOT NULL,
  `规格描述` VARCHAR(1024) NOT NULL,
  `单位` VARCHAR(20) NOT NULL,
  `单重` DOUBLE NOT NULL DEFAULT 0,
  `图片` MEDIUMBLOB NULL,
  `供应商ID` VARCHAR(32) NOT NULL DEFAULT ''
);

CREATE TABLE `仓库表` (
  `序号` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `仓库名称` VARCHAR(64) NOT NULL UNIQUE
);

-- The in/out ledger: 出入库动作 holds OUT_IN_TYPE (0 in, 1 out).
CREATE TABLE `原料库存表` (
  `序号` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `料号` VARCHAR(32) NOT NULL,
  `仓库` VARCHAR(64) NOT NULL,
  `物料数量` INT NOT NULL,
  `出入库动作` INT NOT NULL
);
