-- The tables that OEVIEWUNDEL reads, for the year tag 2026 (the sYearTag setting).
-- Plain SQL that SQL Server and SQLite both take.
create table branches (brancode int, brandesc varchar(40));
create table glmast2026 (brancode int, vochtype varchar(3), vochno varchar(20), vochdate datetime,
  corrcode varchar(20), corrdesc varchar(60), iscancel int, projcode int);
-- itembrand holds the brand's description (icitembrands.branddesc).
create table ictran2026 (brancode int, vochtype varchar(3), vochno varchar(20), itemcode int,
  itembrand varchar(40), qty decimal(18,3), qtydsp decimal(18,3), rate decimal(18,3), amount decimal(18,3),
  discpct decimal(18,3), discamnt decimal(18,3), staxpct decimal(18,3), staxamnt decimal(18,3),
  netamnt decimal(18,3), drcrsign int);
create table icitems2026 (itemcode int, itemdesc varchar(60));
create table icitembrands (brandcode int, branddesc varchar(40));
-- spercode holds the acctcode of the account's salesperson.
create table glaccts2026 (acctcode varchar(20), acctdesc varchar(60), spercode varchar(20));
