-- The company database of the purchase screen: the tables its SQL names, columns as the queries
-- use them. Dates are dates; the *dttm stamps and the expiry fields are text.

create table if not exists adsetup (
  defaloca int,
  stckacct varchar(20),
  perdfrom date,
  perdupto date
);

create table if not exists adbranches (
  brancode int not null primary key,
  brandesc varchar(60)
);

create table if not exists glaccts (
  brancode int not null,
  acctcode varchar(20) not null,
  acctdesc varchar(60),
  address varchar(200),
  telno varchar(40),
  primary key (brancode, acctcode)
);

create table if not exists glmast (
  brancode int not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  vochdate date,
  vochseqno int,
  squoteno varchar(20),
  refno varchar(40),
  corrcode varchar(20),
  corrdesc varchar(60),
  prtyname varchar(60),
  address varchar(200),
  telno varchar(40),
  cartcode varchar(20),
  cartamnt decimal(18,2),
  invdisca decimal(18,2),
  invdiscp decimal(18,4),
  salesamnt decimal(18,2),
  remarks varchar(200),
  iscancel int,
  cancuser varchar(20),
  cancdttm varchar(20),
  entruser varchar(20),
  entrdttm varchar(20),
  updtuser varchar(20),
  updtdttm varchar(20),
  primary key (brancode, vochtype, vochno)
);

create table if not exists gltran (
  brancode int not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  vochdate date,
  acctcode varchar(20),
  debit decimal(18,2),
  credit decimal(18,2),
  iscancel int
);

create table if not exists icloca (
  brancode int not null,
  locacode int not null,
  locadesc varchar(60),
  iscancel int,
  inactive int,
  primary key (brancode, locacode)
);

create table if not exists icitems (
  itemcode int not null primary key,
  itemdesc varchar(100),
  pkngunit varchar(10),
  itemexpiry varchar(10),
  staxpct decimal(18,4),
  iscancel int,
  inactive int
);

create table if not exists ictran (
  brancode int not null,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  tranno int,
  vochdate date,
  locacode int,
  itemcode int,
  itemdesc varchar(100),
  pkngunit varchar(10),
  itemexpiry varchar(10),
  itembatchno varchar(40),
  mrprate decimal(18,4),
  expdate varchar(10),
  batchid varchar(60),
  sysbatchid varchar(60),
  qty decimal(18,4),
  rate decimal(18,4),
  amount decimal(18,2),
  discpct decimal(18,4),
  discamnt decimal(18,2),
  staxpct decimal(18,4),
  staxamnt decimal(18,2),
  netamnt decimal(18,2),
  othramnt decimal(18,2),
  itemconsprice decimal(18,2),
  calccost int,
  costqty decimal(18,4),
  costrate decimal(18,4),
  costamnt decimal(18,2),
  stcktran int,
  drcrtype char(1),
  drcrsign int,
  drqty decimal(18,4),
  dramount decimal(18,2),
  crqty decimal(18,4),
  cramount decimal(18,2),
  iscancel int
);

create table if not exists ictraninw (
  brancode int,
  itemcode int,
  itembatchno varchar(40),
  mrprate decimal(18,4),
  expdate varchar(10),
  batchid varchar(60),
  sysbatchid varchar(60),
  costqty decimal(18,4),
  costrate decimal(18,4),
  costamnt decimal(18,2),
  iscancel int
);

create table if not exists ictrancns (
  itemcode int,
  itembatchno varchar(40),
  mrprate decimal(18,4),
  expdate varchar(10),
  batchid varchar(60),
  sysbatchid varchar(60),
  qty decimal(18,4),
  iscancel int
);
