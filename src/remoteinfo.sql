-- RemoteInfo database at version 1 (update_tables upgrades it on the first start); names compare without case, as in Jet,
-- and a Yes/No (BIT) column never holds Null.
CREATE TABLE einstellungen (Version INT, WindowsDomain VARCHAR(250), letztes_Statusmail DATETIME, erreicht_tage INT,
  SMTP_Server VARCHAR(250), SMTP_from VARCHAR(250), SMTP_To VARCHAR(250), SMTP_cc VARCHAR(250));
INSERT INTO einstellungen (Version, erreicht_tage) VALUES (1, 21);

CREATE TABLE computer (computer VARCHAR(50) COLLATE NOCASE, computername VARCHAR(50), username VARCHAR(100) COLLATE NOCASE,
  Betriebsystem VARCHAR(100), Betriebsystem_version VARCHAR(50), Betriebsystem_Servicepack VARCHAR(100),
  Modell VARCHAR(100), Seriennummer VARCHAR(50), Prozessor VARCHAR(100), Speicher VARCHAR(50), Grafikkarte VARCHAR(100),
  Monitor VARCHAR(100), Systemstart VARCHAR(50), Antivirus VARCHAR(100), antivirus_pattern VARCHAR(100),
  Updates VARCHAR(100), IE_Version VARCHAR(50), Windowsverzeichnis VARCHAR(250), Office_Word VARCHAR(50),
  Office_Excel VARCHAR(50), Office_Access VARCHAR(50), Office_Outlook VARCHAR(50), SQLServer VARCHAR(250),
  SQLServer_Version VARCHAR(100), Bemerkung TEXT, verbinden_als_user VARCHAR(100), verbinden_als_pwd VARCHAR(100),
  zuletzt_erreicht DATETIME, zuletzt_erreicht_ping DATETIME);
CREATE TABLE computer_sw (computer VARCHAR(50) COLLATE NOCASE, Hersteller VARCHAR(250), Beschreibung VARCHAR(250), Version VARCHAR(100),
  Installiert VARCHAR(50), Pfad VARCHAR(250), IdentifyingNumber VARCHAR(100), Registry VARCHAR(250), uninstall_string VARCHAR(250));
CREATE TABLE computer_netz (computer VARCHAR(50) COLLATE NOCASE, Card VARCHAR(10), IP VARCHAR(250), DHCP VARCHAR(10), Subnetz VARCHAR(250),
  Gateway VARCHAR(250), DNS VARCHAR(250), DHCP_Server VARCHAR(50), MAC VARCHAR(50), Beschreibung VARCHAR(250),
  DNS_Domain VARCHAR(100), MTU VARCHAR(10), WINS VARCHAR(50), Verbindung VARCHAR(100));
CREATE TABLE computer_drucker (computer VARCHAR(50) COLLATE NOCASE, Name VARCHAR(250), Portname VARCHAR(250), Sharename VARCHAR(100),
  Driverversion VARCHAR(50));
CREATE TABLE computer_laufwerke (computer VARCHAR(50) COLLATE NOCASE, DeviceID VARCHAR(10), Description VARCHAR(100), Drivetyp VARCHAR(50));
CREATE TABLE computer_services (computer VARCHAR(50) COLLATE NOCASE, DisplayName VARCHAR(250), State VARCHAR(50));
CREATE TABLE computer_autostart (computer VARCHAR(50) COLLATE NOCASE, caption VARCHAR(250), Befehl VARCHAR(250), Hersteller VARCHAR(250),
  Aufruf VARCHAR(250), Username VARCHAR(100));
CREATE TABLE computer_admins (computer VARCHAR(50) COLLATE NOCASE, name VARCHAR(100), class VARCHAR(50));
CREATE TABLE computer_patches (computer VARCHAR(50) COLLATE NOCASE, name VARCHAR(250), HotFixID VARCHAR(50), InstallDate VARCHAR(50),
  InstalledBy VARCHAR(100));
CREATE TABLE computer_user (computer VARCHAR(50) COLLATE NOCASE, name VARCHAR(100), Vollname VARCHAR(100));
CREATE TABLE computer_username (computer VARCHAR(50) COLLATE NOCASE, username VARCHAR(100) COLLATE NOCASE);
CREATE TABLE computer_drives (computer VARCHAR(50) COLLATE NOCASE, LW VARCHAR(10), Display VARCHAR(100));
CREATE TABLE computer_disks (computer VARCHAR(50) COLLATE NOCASE, Disk_index INT, Modell VARCHAR(100), Groesse FLOAT, Schnittstelle VARCHAR(50),
  Seriennummer VARCHAR(100), Partitionen INT, Status VARCHAR(50));
CREATE TABLE computer_partitions (computer VARCHAR(50) COLLATE NOCASE, Disk_index INT, Partition_index INT, Name VARCHAR(100), Groesse FLOAT,
  Boot VARCHAR(10), Primaer VARCHAR(10), Typ VARCHAR(100));
CREATE TABLE computer_shares (computer VARCHAR(50) COLLATE NOCASE, Name VARCHAR(100), Pfad VARCHAR(250), Beschreibung VARCHAR(250));

CREATE TABLE domain_user (username VARCHAR(100) COLLATE NOCASE, Full_name VARCHAR(250), loginscript VARCHAR(250), passwordexpired INT,
  Beschreibung1 VARCHAR(250), accountdisabled BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
  accountlockout BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0, datum_angelegt DATETIME, datum_gelöscht DATETIME);
CREATE TABLE domain_computer (computername VARCHAR(100) COLLATE NOCASE, datum_angelegt DATETIME, datum_gelöscht DATETIME);
CREATE TABLE domain_groups (Groupname VARCHAR(100) COLLATE NOCASE, datum_angelegt DATETIME, datum_gelöscht DATETIME);
CREATE TABLE domain_domainadmins (username VARCHAR(100) COLLATE NOCASE, datum_angelegt DATETIME, datum_gelöscht DATETIME);
