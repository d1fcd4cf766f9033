-- Schema of the ExportDb database. Every value is stored as text, as the pages send it.
CREATE TABLE Export (
    JobCreateDate NVARCHAR(50),
    JobNo NVARCHAR(50),
    BillNo NVARCHAR(50),
    InvoiceNo NVARCHAR(50),
    PartyName NVARCHAR(200),
    GrossWt NVARCHAR(50),
    PortOfLading NVARCHAR(100),
    PortOfDischarge NVARCHAR(100),
    VesselVoyage NVARCHAR(100),
    ProviderName NVARCHAR(50),
    OBLDeliveredOnTo NVARCHAR(100),
    ThroughDocReceive NVARCHAR(100),
    NoOfPkgs NVARCHAR(50),
    NoOfContainers NVARCHAR(50),
    ESealCFSSeal NVARCHAR(100),
    Phyto NVARCHAR(10),
    Fumigation NVARCHAR(10),
    NameOfFumgnAgent NVARCHAR(100),
    COO_OR_GSP NVARCHAR(100),
    NameOfGoods NVARCHAR(200),
    CartingSend NVARCHAR(100),
    CartingReceivedOn NVARCHAR(100),
    BLDraftMadeOn NVARCHAR(100),
    VesselSailedOn NVARCHAR(100),
    SBNo NVARCHAR(50),
    DocumentSendToDockOn NVARCHAR(100),
    Remarks NVARCHAR(500)
);
GO
CREATE TABLE ExportContainer (
    JobNo NVARCHAR(50),
    BookingNo NVARCHAR(50),
    ContainerSealNo NVARCHAR(100),
    TareWt NVARCHAR(50),
    PayLoad NVARCHAR(50),
    VGMWt NVARCHAR(50),
    LorryNo NVARCHAR(50),
    PickedOn NVARCHAR(100),
    ReachAtFactory NVARCHAR(100),
    ReleaseFromFactory NVARCHAR(100),
    EntryAtDock NVARCHAR(100),
    ActualUnloadingOn NVARCHAR(100),
    TransportName NVARCHAR(100),
    RemarkOfContainer NVARCHAR(500)
);
GO
-- The grid on Export.aspx shows this view after its Select button, so the container columns
-- (BookingNo to RemarkOfContainer) must stay the 26th to 38th columns.
CREATE VIEW vw_ExportDetls AS
SELECT e.JobCreateDate, e.JobNo, e.BillNo, e.InvoiceNo, e.PartyName, e.GrossWt, e.PortOfLading,
    e.PortOfDischarge, e.VesselVoyage, e.ProviderName, e.OBLDeliveredOnTo, e.ThroughDocReceive,
    e.NoOfPkgs, e.NoOfContainers, e.ESealCFSSeal, e.Phyto, e.Fumigation, e.NameOfFumgnAgent,
    e.COO_OR_GSP, e.NameOfGoods, e.CartingSend, e.CartingReceivedOn, e.BLDraftMadeOn,
    e.VesselSailedOn, e.SBNo,
    c.BookingNo, c.ContainerSealNo, c.TareWt, c.PayLoad, c.VGMWt, c.LorryNo, c.PickedOn,
    c.ReachAtFactory, c.ReleaseFromFactory, c.EntryAtDock, c.ActualUnloadingOn, c.TransportName,
    c.RemarkOfContainer
FROM Export e INNER JOIN ExportContainer c ON c.JobNo = e.JobNo;
GO
