-- Sample rows for trying and testing: this shop's database `inventory` and HQ's `inventory_hq`.
-- Template dates are counted from today.
USE inventory;
INSERT INTO productlevel VALUES (1, 'HQ Store'), (2, 'Siam Branch'), (3, 'Chiang Mai Branch');
INSERT INTO inventoryview VALUES (1, 1), (1, 2), (1, 3), (2, 2), (3, 3);
INSERT INTO staffroleinventory VALUES (2, 0, 1), (2, 0, 2);
INSERT INTO shopconnection VALUES (1, '127.0.0.1', 'inventory_hq');
INSERT INTO documenttemplate VALUES
  (1, 1, 1, 1, 5, 'PO-001', 'Weekly vegetables', 1, CURDATE() - INTERVAL 400 DAY, NULL, 'Every Monday'),
  (2, 1, 1, 1, 6, 'PO-002', 'Fruit & juice', 0, CURDATE() - INTERVAL 100 DAY, CURDATE() + INTERVAL 30 DAY, 'Summer <menu>'),
  (3, 1, 1, 1, 5, 'PO-003', 'Old supplier', 1, CURDATE() - INTERVAL 400 DAY, CURDATE() - INTERVAL 40 DAY, ''),
  (4, 1, 1, 1, 5, 'PO-004', 'Next season', 1, CURDATE() + INTERVAL 20 DAY, NULL, ''),
  (5, 2, 1, 2, 5, 'PO-101', 'Branch order', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (6, 1, 7, 1, 0, 'AS-001', 'Stock count surplus', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (7, 1, 8, 1, 0, 'RS-001', 'Damaged goods', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (8, 1, 8, 1, 0, 'RS-002', 'Expired goods', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (9, 2, 17, 2, 0, 'RQ-201', 'Branch request', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (10, 2, 1002, 2, 0, 'TR-201', 'Branch transfer', 1, CURDATE() - INTERVAL 10 DAY, NULL, '');

USE inventory_hq;
INSERT INTO productlevel SELECT * FROM inventory.productlevel;
INSERT INTO inventoryview SELECT * FROM inventory.inventoryview;
INSERT INTO staffroleinventory VALUES (2, 17, 2);
INSERT INTO shopconnection SELECT * FROM inventory.shopconnection;
INSERT INTO documenttemplate VALUES
  (1, 1, 17, 2, 0, 'HQ-RQ-01', 'Dry goods for Siam', 1, CURDATE() - INTERVAL 10 DAY, NULL, ''),
  (2, 1, 17, 2, 0, 'HQ-RQ-02', 'Drinks for Siam', 1, CURDATE() - INTERVAL 10 DAY, CURDATE() + INTERVAL 10 DAY, ''),
  (3, 1, 1002, 2, 0, 'HQ-TR-01', 'HQ transfer', 1, CURDATE() - INTERVAL 10 DAY, NULL, '');
