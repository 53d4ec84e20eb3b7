-- Spool table of the virtual print server (002_IXLEZA7VirtualPrinterMulti), in the data database of
-- each connection. One row is one print job of a report (PRINT_Report.ID) for the virtual printer
-- named in VirtualServer (the print server's computer name). Qry to Qry5 fill XQRY to XQRY5 of the
-- report's selection formula; QryType is 1 number, 2 text, 3 date, 9 default, -99 test.
-- StartPage and EndPage 0 print all pages. Status: 0 waiting, 1 printed, 2 failed (ErrorText).
CREATE TABLE dbo.NETCOM_PrintSpooler_Virtual (
    ID            int IDENTITY(1,1) NOT NULL CONSTRAINT PK_NETCOM_PrintSpooler_Virtual PRIMARY KEY,
    VirtualServer nvarchar(100) NOT NULL,
    ID_Report     int NOT NULL,
    Qry           nvarchar(4000) NULL,
    Qry2          nvarchar(4000) NULL,
    Qry3          nvarchar(4000) NULL,
    Qry4          nvarchar(4000) NULL,
    Qry5          nvarchar(4000) NULL,
    QryType       int NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_QryType DEFAULT (9),
    Copies        int NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_Copies DEFAULT (1),
    DocName       nvarchar(255) NULL,
    StartPage     int NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_StartPage DEFAULT (0),
    EndPage       int NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_EndPage DEFAULT (0),
    Status        tinyint NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_Status DEFAULT (0),
    ErrorText     nvarchar(max) NULL,
    Created       datetime NOT NULL CONSTRAINT DF_NETCOM_PrintSpooler_Virtual_Created DEFAULT (GETDATE()),
    Printed       datetime NULL
);
GO
CREATE INDEX IX_NETCOM_PrintSpooler_Virtual_Waiting ON dbo.NETCOM_PrintSpooler_Virtual (VirtualServer, Status, ID);
GO
