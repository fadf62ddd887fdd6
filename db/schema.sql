-- The editor's database: the tables its pages read and write, and the agent that the README signs in with.
CREATE DATABASE IF NOT EXISTS autoprov;
CREATE USER IF NOT EXISTS 'autoprov'@'127.0.0.1' IDENTIFIED BY 'autoprov';
CREATE USER IF NOT EXISTS 'autoprov'@'localhost' IDENTIFIED BY 'autoprov';
GRANT ALL ON autoprov.* TO 'autoprov'@'127.0.0.1';
GRANT ALL ON autoprov.* TO 'autoprov'@'localhost';
USE autoprov;

-- PageRights: PAGE=LEVEL;... of ePages and accessLevels; AdminRights: names of PageRightsAdmin, ';'-separated
CREATE TABLE IF NOT EXISTS Agents (
    GUID VARCHAR(32) PRIMARY KEY,
    AgentType INT NOT NULL,
    Language VARCHAR(10) NOT NULL DEFAULT 'en',
    Brands TINYINT(1) NOT NULL DEFAULT 0,
    Schemes TEXT NOT NULL,
    PageRights TEXT NOT NULL,
    AdminRights TEXT NOT NULL
);

-- the provisioning schemes (profiles)
CREATE TABLE IF NOT EXISTS Phones (
    GUID VARCHAR(32) PRIMARY KEY,
    phoneId VARCHAR(32) NOT NULL,
    Description VARCHAR(255) NOT NULL,
    active TINYINT(1) NOT NULL DEFAULT 1,
    isBrand TINYINT(1) NOT NULL DEFAULT 0,
    brandId INT NOT NULL DEFAULT 0,
    setupTemplate VARCHAR(64) NOT NULL DEFAULT '',
    AlternativeSetupTemplate VARCHAR(255) NOT NULL DEFAULT '',
    disablePoll TINYINT(1) NOT NULL DEFAULT 0,
    pollTimer INT NOT NULL DEFAULT 60,
    priorPoll TINYINT(1) NOT NULL DEFAULT 0,
    pollIndex INT NOT NULL DEFAULT 0,
    ACSActive TINYINT(1) NOT NULL DEFAULT 0,
    ACSServer VARCHAR(255) NOT NULL DEFAULT '',
    maxLicences INT NOT NULL DEFAULT 0,
    validUntil DATE NOT NULL DEFAULT '1899-12-31',
    fetchUrlSequence INT NOT NULL DEFAULT 0,
    forceDisplayName TINYINT(1) NOT NULL DEFAULT 0,
    forceUsername TINYINT(1) NOT NULL DEFAULT 0,
    forceAuthUsername TINYINT(1) NOT NULL DEFAULT 0,
    forcePassword TINYINT(1) NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS SetupTemplates (
    BrandID INT NOT NULL,
    Version VARCHAR(32) NOT NULL,
    Build VARCHAR(32) NOT NULL
);

CREATE TABLE IF NOT EXISTS LicensePricing (
    SchemeGUID VARCHAR(32) NOT NULL,
    Article VARCHAR(255) NOT NULL,
    Price DECIMAL(10,2) NOT NULL
);

CREATE TABLE IF NOT EXISTS IP_TEL_REQ_CUSTOMERS (
    GUID VARCHAR(32) PRIMARY KEY,
    Name VARCHAR(255) NOT NULL
);

CREATE TABLE IF NOT EXISTS IP_TEL_REQ_HISTORY (
    CustomerGUID VARCHAR(32) NOT NULL,
    SchemeGUID VARCHAR(32) NOT NULL,
    CreatedDate DATETIME NOT NULL
);

CREATE TABLE IF NOT EXISTS IP_TEL_REQ_CALCULATION_HARDCOPY (
    GUID VARCHAR(32) PRIMARY KEY,
    CustomerGUID VARCHAR(32) NOT NULL,
    SchemeGUID VARCHAR(32) NOT NULL,
    CalculationMonth DATE NOT NULL,
    PDF LONGBLOB NOT NULL
);

INSERT IGNORE INTO Agents VALUES ('a0000000000000000000000000000001', 1, 'en', 1, '',
    'EDITOR_BUILDER_TABLES_PHONE_PARAMS_SCHEME=FULL_ACCESS', 'AdminLicensing_Show;AdminLicensing_Edit');
