-- Drops the source tables of the old data model once their data has been migrated
-- (MigrationInitialization.DropOriginalData, unless PreserveOriginalData is set).
IF OBJECT_ID('PageExtension', 'U') IS NOT NULL DROP TABLE PageExtension;
IF OBJECT_ID('DocumentExtension', 'U') IS NOT NULL DROP TABLE DocumentExtension;
IF OBJECT_ID('FolderExtension', 'U') IS NOT NULL DROP TABLE FolderExtension;
IF OBJECT_ID('Extension', 'U') IS NOT NULL DROP TABLE Extension;
IF OBJECT_ID('TableRow', 'U') IS NOT NULL DROP TABLE TableRow;
IF OBJECT_ID('DocumentField', 'U') IS NOT NULL DROP TABLE DocumentField;
IF OBJECT_ID('FolderField', 'U') IS NOT NULL DROP TABLE FolderField;
IF OBJECT_ID('Field', 'U') IS NOT NULL DROP TABLE Field;
IF OBJECT_ID('Page', 'U') IS NOT NULL DROP TABLE Page;
IF OBJECT_ID('BinaryData', 'U') IS NOT NULL DROP TABLE BinaryData;
IF OBJECT_ID('Document', 'U') IS NOT NULL DROP TABLE Document;
IF OBJECT_ID('ObjectHierarchy', 'U') IS NOT NULL DROP TABLE ObjectHierarchy;
IF OBJECT_ID('Folder', 'U') IS NOT NULL DROP TABLE Folder;
