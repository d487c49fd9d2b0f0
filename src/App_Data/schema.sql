-- Bed shift requests, one row a request, as NS/PendingShiftRequests.aspx lists them.
CREATE TABLE IF NOT EXISTS bed_shift_request (
    ReqNo text PRIMARY KEY,
    HoCode text NOT NULL,
    OutletCode text NOT NULL,
    Pending char(1) NOT NULL,
    PT_NO text, IP_NO text, PATNAME text,
    RequestDate timestamp NOT NULL,
    AssetStatus char(1), IpStatus char(1), ShiftStatus char(1),
    BD_CODE text, RT_CODE text, RC_CODE text,
    BSC_REQRTCODE text, BSC_REQRCCODE text, BSC_OCCUPTYPE text,
    ROOMCATNAME text, ROOMTYPENAME text,
    BSC_REQBDCODE text, BSC_REQNSCODE text, BSC_REMARKS text,
    PAN_CODE text, rmallslno integer
);
