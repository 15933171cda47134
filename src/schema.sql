-- The counters database. Make one with: sqlite3 counters.db < src/schema.sql
CREATE TABLE TblCounters (
    CounterName TEXT PRIMARY KEY,
    CounterValue DOUBLE,
    Timestamp DATETIME
);

CREATE TABLE TblCounterHistory (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    CounterName TEXT,
    CounterValue DOUBLE,
    Timestamp DATETIME
);
