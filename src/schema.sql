-- Tables and columns that the WMS Stock Ledger reads. Codes that its SQL compares unquoted
-- (brancode, locacode, stocktypecode) are integers.
create table branches (brancode integer primary key, brandesc varchar(60));
create table icitems (itemcode varchar(20) primary key, itemdesc varchar(100), iscancel integer);
create table ictran (brancode integer, itemcode varchar(20), stcktran integer, iscancel integer);
create table icloca (brancode integer, locacode integer, locadesc varchar(60), iscancel integer);
create table icstocktypes (stocktypecode integer primary key, stocktypedesc varchar(60));
create table glaccts (brancode integer, acctcode varchar(20), acctdesc varchar(100));
create table glmast (brancode integer, vochtype varchar(10), vochno varchar(20), vochdate date,
    refno varchar(30), corrcode varchar(20), refvochno varchar(20));
create table wmstran (brancode integer, locacode integer, stocktypecode integer, vochtype varchar(10),
    vochno varchar(20), vochdate date, itemcode varchar(20), qty numeric(16,3), holdqty numeric(16,3),
    releaseqty numeric(16,3), drcrsign integer, stcktran integer, iscancel integer);
