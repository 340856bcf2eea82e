-- The stats database (dorvedex) that frmLogin writes its usage log to and reads the admin
-- password from: the tables and columns that its SQL names.
CREATE TABLE surfstats (
    machinename VARCHAR(50),
    requesttype VARCHAR(50),
    timevalue INT,
    sessiontimestamp DATETIME
);

-- One row for each kiosk: its name and the admin password that Send Req. fetches (third column).
CREATE TABLE surfpasswords (
    ID INTEGER PRIMARY KEY,
    MACHINEID VARCHAR(50),
    PASSWORD VARCHAR(50)
);
