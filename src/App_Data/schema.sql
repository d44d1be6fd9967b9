-- The tables that the SearchDocumentTemplate page reads, the same in a shop's database and in HQ's.

-- The inventories (shops)
CREATE TABLE productlevel (
  ProductLevelID INT NOT NULL PRIMARY KEY,
  ProductLevelName VARCHAR(100) NOT NULL
);

-- The inventories that may be viewed from an inventory
CREATE TABLE inventoryview (
  ProductLevelID INT NOT NULL,
  ViewProductLevelID INT NOT NULL,
  PRIMARY KEY (ProductLevelID, ViewProductLevelID)
);

-- The inventories that a staff role may use for a document type (0: the template screen)
CREATE TABLE staffroleinventory (
  StaffRoleID INT NOT NULL,
  DocumentTypeID INT NOT NULL,
  ProductLevelID INT NOT NULL,
  PRIMARY KEY (StaffRoleID, DocumentTypeID, ProductLevelID)
);

-- The server and database of a shop (shop 1: HQ)
CREATE TABLE shopconnection (
  ShopID INT NOT NULL PRIMARY KEY,
  IPConnection VARCHAR(100) NOT NULL,
  DatabaseName VARCHAR(100) NOT NULL
);

-- AddReduceType: 1 adds stock, 2 reduces stock; RequestOnlineMode: 1 when a request type works online with HQ
CREATE TABLE documenttype (
  DocumentTypeID INT NOT NULL PRIMARY KEY,
  DocumentTypeName VARCHAR(100) NOT NULL,
  DocumentTypeNameEN VARCHAR(100) NOT NULL,
  HasTemplate TINYINT NOT NULL DEFAULT 0,
  AddReduceType INT NOT NULL DEFAULT 0,
  RequestOnlineMode TINYINT NOT NULL DEFAULT 0
);

-- TemplateStatus: 0 inactive, 1 active; ToDate NULL: no end date
CREATE TABLE documenttemplate (
  TemplateID INT NOT NULL,
  ShopID INT NOT NULL,
  DocumentTypeID INT NOT NULL,
  InventoryID INT NOT NULL,
  VendorID INT NOT NULL DEFAULT 0,
  TemplateCode VARCHAR(50) NOT NULL,
  TemplateName VARCHAR(200) NOT NULL,
  TemplateStatus INT NOT NULL DEFAULT 1,
  FromDate DATE NOT NULL,
  ToDate DATE NULL,
  TemplateNote VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (TemplateID, ShopID)
);

INSERT INTO documenttype VALUES
  (1, 'ใบสั่งซื้อ', 'Purchase Order', 1, 0, 0),
  (7, 'ใบปรับเพิ่มสต๊อก', 'Add Stock', 1, 1, 0),
  (8, 'ใบปรับลดสต๊อก', 'Reduce Stock', 1, 2, 0),
  (17, 'ใบขอสินค้า', 'Request', 1, 0, 1),
  (19, 'ใบรับสินค้าเข้าคลัง', 'Stock Receipt', 0, 1, 0),
  (20, 'ใบเบิกสินค้า', 'Stock Withdrawal', 0, 2, 0),
  (1002, 'ใบขอโอนสินค้า', 'Transfer Request', 1, 0, 0);
