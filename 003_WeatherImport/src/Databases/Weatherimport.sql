-- Weatherimport.mdb: WeatherImport's working database. The build makes it into bin/Databases/
-- with sqlite3; fMain_Load copies it beside the program at each start.
CREATE TABLE dly_temp (
  Year INTEGER, Month INTEGER, Day INTEGER,
  SRAD DOUBLE DEFAULT 999, Tmax DOUBLE DEFAULT 999, Tmin DOUBLE DEFAULT 999, precip DOUBLE DEFAULT 999,
  RHUM DOUBLE DEFAULT 999, wind DOUBLE DEFAULT 999, CO2 DOUBLE DEFAULT 999);
CREATE INDEX "dly_temp.date" ON dly_temp (Year, Month, Day);

CREATE TABLE DlyTempAve (
  JdateL INTEGER DEFAULT 0, Jdate INTEGER DEFAULT 0, Month INTEGER DEFAULT 0, Day INTEGER DEFAULT 0,
  Num INTEGER DEFAULT 0, NumS INTEGER DEFAULT 0, NumT INTEGER DEFAULT 0, NumR INTEGER DEFAULT 0,
  NumW INTEGER DEFAULT 0, NumP INTEGER DEFAULT 0,
  SRAD DOUBLE DEFAULT 0, Tmax DOUBLE DEFAULT 0, Tmin DOUBLE DEFAULT 0, precip DOUBLE DEFAULT 0,
  RHUM DOUBLE DEFAULT 0, wind DOUBLE DEFAULT 0, SRADA DOUBLE DEFAULT 0, TmaxA DOUBLE DEFAULT 0,
  TminA DOUBLE DEFAULT 0, precipA DOUBLE DEFAULT 0, RHUMA DOUBLE DEFAULT 0, windA DOUBLE DEFAULT 0);
CREATE INDEX "DlyTempAve.Idate" ON DlyTempAve (Month, Day);

CREATE TABLE TempMonth (
  LOOKUP TEXT, JANUARY DOUBLE, FEBRUARY DOUBLE, MARCH DOUBLE, APRIL DOUBLE, MAY DOUBLE, JUNE DOUBLE,
  JULY DOUBLE, AUGUST DOUBLE, SEPTEMBER DOUBLE, OCTOBER DOUBLE, NOVEMBER DOUBLE, DECEMBER DOUBLE,
  FIELD_NAME TEXT);

CREATE TABLE NetAddress (AdresNum INTEGER, Address TEXT, AdobeFile TEXT, dlyexe TEXT, Tidle TEXT);
CREATE INDEX "NetAddress.AdNum" ON NetAddress (AdresNum);
CREATE INDEX "NetAddress.Address" ON NetAddress (Address);
INSERT INTO NetAddress VALUES (1, 'https://www.ncdc.noaa.gov/cdo-web/', 'NOAA.pdf', 'NOAAFIlter.exe', 'Convert NOAA Weather .txt File To Weather File(.dly)');
INSERT INTO NetAddress VALUES (2, 'https://texaset.tamu.edu/', 'TexasET.pdf', 'TexasEtFilter.exe', 'Convert TexasET Weather .txt File To Weather File(.dly)');
INSERT INTO NetAddress VALUES (3, 'https://beaumont.tamu.edu/', 'Beaumont.pdf', 'BeaumontFilter.exe', 'Convert Beaumont Weather .txt File To Weather File(.dly)');
INSERT INTO NetAddress VALUES (4, 'https://cwp.tamu.edu/', 'CWP.pdf', 'ExCalcwp.exe', 'Convert CWP Weather .txt File To Weather File(.dly)');
