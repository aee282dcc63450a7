-- EditDLY.mdb: the filters' working database. The build makes it into bin/ with sqlite3.
CREATE TABLE dly_temp (
  Year INTEGER, Month INTEGER, Day INTEGER,
  Solar_Radiation DOUBLE DEFAULT 0, Max_Temperature DOUBLE DEFAULT 0, Min_Temperature DOUBLE DEFAULT 0,
  Total_Precipitation DOUBLE DEFAULT 0, Relative_Humidity DOUBLE DEFAULT 0, Wind_Speed DOUBLE DEFAULT 0,
  CO2 DOUBLE DEFAULT 0);
CREATE INDEX "dly_temp.date" ON dly_temp (Year, Month, Day);
