-- The purchase invoice program's tables on PostgreSQL. Loading this again starts afresh.
drop table if exists glmast, ictran, gltran, glaccts, icloca, icitems, icitemrate, icitembrands, icunits, adbranches;

-- The given SQL calls SQL Server's two-argument isnull.
create or replace function isnull(anycompatible, anycompatible) returns anycompatible language sql as 'select coalesce($1,$2)';

create table adbranches (
  brancode integer primary key,
  brandesc varchar(60)
);

create table glaccts (
  brancode integer not null,
  acctcode varchar(20) not null,
  acctdesc varchar(100),
  address varchar(200),
  telno varchar(40),
  strno varchar(40),
  primary key (brancode, acctcode)
);

create table icloca (
  brancode integer not null,
  locacode integer not null,
  locadesc varchar(60),
  iscancel integer default 0,
  inactive integer default 0,
  primary key (brancode, locacode)
);

create table icunits (
  unitcode varchar(10) primary key,
  unitdesc varchar(40)
);

create table icitembrands (
  brandcode varchar(20) primary key,
  branddesc varchar(60)
);

create table icitems (
  itemcode varchar(30) primary key,
  refitemcode varchar(30),
  itemdesc varchar(150),
  pkngunit varchar(10),
  packsize numeric(18,4),
  wtpunit numeric(18,4),
  brandcode varchar(20),
  iscancel integer default 0,
  inactive integer default 0
);

create table icitemrate (
  brancode integer not null,
  itemcode varchar(30) not null,
  prprice numeric(18,4),
  staxpct numeric(18,4),
  iscancel integer default 0,
  primary key (brancode, itemcode)
);

create table glmast (
  brancode integer not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  vochdate date,
  vochseqno integer,
  refno varchar(40),
  refdate date,
  porno varchar(20),
  squoteno varchar(20),
  sinvtype varchar(10),
  sinvno varchar(20),
  corrcode varchar(20),
  corrdesc varchar(100),
  prtyname varchar(100),
  address varchar(200),
  telno varchar(40),
  spercode varchar(20),
  cartcode varchar(20),
  cartamnt numeric(18,2),
  invdiscp numeric(18,4),
  invdisca numeric(18,2),
  salesamnt numeric(18,2),
  remarks varchar(200),
  footer1 varchar(200),
  footer2 varchar(200),
  iscancel integer default 0,
  cancuser varchar(20),
  cancdttm varchar(20),
  entruser varchar(20),
  entrdttm varchar(20),
  updtuser varchar(20),
  updtdttm varchar(20),
  primary key (brancode, vochtype, vochno)
);

create table ictran (
  brancode integer not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  tranno integer,
  vochdate date,
  locacode integer,
  itemcode varchar(30),
  itemdesc varchar(150),
  batchid varchar(120),
  pkngunit varchar(10),
  baseunit varchar(10),
  qty numeric(18,4), qtyc numeric(18,4), qtyp numeric(18,4), freeqty numeric(18,4), qtydsp numeric(18,4),
  rate numeric(18,4), curramnt numeric(18,4), exrate numeric(18,4), amount numeric(18,2),
  discpct numeric(18,4), discamnt numeric(18,2), staxpct numeric(18,4), staxamnt numeric(18,2),
  othramnt numeric(18,2), netamnt numeric(18,2), amtbcomm2 numeric(18,2),
  invdiscp numeric(18,4), invdisca numeric(18,2), commpct numeric(18,4), commamnt numeric(18,2), commamnt2 numeric(18,2),
  stcktran integer, calccost integer, costqty numeric(18,4), costrate numeric(18,4), costamnt numeric(18,2),
  drcrtype varchar(1), drcrsign integer, drqty numeric(18,4), dramount numeric(18,2), crqty numeric(18,4), cramount numeric(18,2),
  trantype varchar(10),
  iscancel integer default 0
);
create index ictran_voch on ictran (brancode, vochtype, vochno);

create table gltran (
  brancode integer not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  vochdate date,
  tranno integer,
  acctcode varchar(20),
  narration varchar(200),
  dramount numeric(18,2),
  cramount numeric(18,2),
  iscancel integer default 0
);
create index gltran_voch on gltran (brancode, vochtype, vochno);
