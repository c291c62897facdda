-- Sample data for the SQL Server stand-in (SQLite). Vouchers are dated from the first of the
-- current month, so the screen's default range (this month to today) finds them.
insert into branches values (1, 'Main'), (2, 'North');
insert into icitembrands values (1, 'Acme'), (2, 'Zenith');
insert into icitems2026 values (101, 'Steel Bolt'), (102, 'Copper Wire'), (201, 'Desk Lamp');
insert into glaccts2026 values ('S01', 'Salesperson Ali', null), ('S02', 'Salesperson Bina', null),
  ('C001', 'City Traders', 'S01'), ('C002', 'Harbor Stores', 'S02'), ('C003', 'Valley Mart', 'S01');
insert into glmast2026 values
  (1, 'CSL', 'CSL-001', date('now', 'start of month'), 'C001', 'City Traders', 0, null),
  (1, 'SLS', 'SLS-001', date('now', 'start of month'), 'C002', 'Harbor Stores', null, null),
  (1, 'SLS', 'SLS-002', date('now', 'start of month'), 'C003', 'Valley Mart', 1, null),
  (1, 'SOR', 'SOR-001', date('now', 'start of month'), 'C001', 'City Traders', 0, null),
  (1, 'SLS', 'SLS-003', date('now', 'start of month', '-1 day'), 'C001', 'City Traders', 0, null),
  (2, 'SLS', 'SLS-001', date('now', 'start of month'), 'C003', 'Valley Mart', 0, null);
-- brancode, vochtype, vochno, itemcode, itembrand, qty, qtydsp, rate, amount, discpct, discamnt,
-- staxpct, staxamnt, netamnt, drcrsign
insert into ictran2026 values
  (1, 'CSL', 'CSL-001', 101, 'Acme', 10, 4, 5, 50, 0, 0, 10, 5, 55, 1),
  (1, 'CSL', 'CSL-001', 201, 'Zenith', 2, 2, 30, 60, 0, 0, 10, 6, 66, 1),
  (1, 'SLS', 'SLS-001', 102, 'Acme', 5, null, 12.5, 62.5, 10, 6.25, 0, 0, 56.25, 1),
  (1, 'SLS', 'SLS-001', 201, 'Zenith', 3, 1, 30, 90, 0, 0, 10, 9, 99, 1),
  (1, 'SLS', 'SLS-002', 101, 'Acme', 7, 0, 5, 35, 0, 0, 0, 0, 35, 1),
  (1, 'SOR', 'SOR-001', 101, 'Acme', 8, 0, 5, 40, 0, 0, 0, 0, 40, 1),
  (1, 'SLS', 'SLS-003', 101, 'Acme', 6, 1, 5, 30, 0, 0, 0, 0, 30, 1),
  (2, 'SLS', 'SLS-001', 102, 'Acme', 4, 1, 12.5, 50, 0, 0, 0, 0, 50, 1);
