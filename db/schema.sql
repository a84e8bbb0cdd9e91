-- The company database tables that the receipt-details form reads.
create table hmconsultants (
    consid integer primary key,
    consname varchar(100)
);

create table hmservices (
    servcode integer primary key,
    servbrief varchar(30),
    iscancel integer
);

create table HMRecMast (
    ReceiptNo varchar(20) primary key,
    EntryDate date,
    MRNo integer,
    PatientName varchar(100),
    DrName varchar(100),
    staffshift varchar(20),
    consultation numeric(14,2),
    testcharges numeric(14,2),
    daycare numeric(14,2),
    Total numeric(14,2),
    Discount numeric(14,2),
    InsAmount numeric(14,2),
    collcash numeric(14,2),
    collcheq numeric(14,2),
    collcard numeric(14,2),
    PaidAmount numeric(14,2),
    Remainingamount numeric(14,2),
    iscancel integer
);

create table hmrectran (
    receiptno varchar(20),
    trantype varchar(10),
    trancode integer,
    tranamnt numeric(14,2)
);
