-- Schema for SQLImporter: the plant's local databases (batching, batching2), the cloud database
-- (cloud_batch) and the two accounts that the connection strings in Program.vb use.
-- Only the columns that Program.vb reads or writes, plus the IDs.
-- Table names are written as Program.vb writes them; the server must run with lower_case_table_names=1.

CREATE DATABASE batching;
CREATE DATABASE batching2;
CREATE DATABASE cloud_batch;

USE batching;
-- Row 0 is the plant: name, address, number, material counts and the cloud customer ID (Field36).
CREATE TABLE Table1 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  Field1 VARCHAR(100),
  Field3 VARCHAR(100),
  Field6 VARCHAR(100),
  Field10 VARCHAR(100),
  Field11 VARCHAR(100),
  Field16 VARCHAR(100),
  Field34 VARCHAR(100),
  Field35 VARCHAR(100),
  Field36 VARCHAR(100)
);

-- Rows 0 to 20: the material names, agg1 to ice3.
CREATE TABLE table13 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  Field4 VARCHAR(100)
);

-- Outward entries.
CREATE TABLE table15 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  Field3 VARCHAR(100),
  Field6 VARCHAR(100),
  Field10 VARCHAR(100),
  Field11 VARCHAR(100),
  Field12 VARCHAR(100),
  Field13 VARCHAR(100),
  Field14 VARCHAR(100),
  Field15 VARCHAR(100),
  Field16 VARCHAR(100),
  Field17 VARCHAR(100),
  Field18 VARCHAR(100),
  Field19 VARCHAR(100),
  Field20 VARCHAR(100),
  Field21 VARCHAR(100),
  Field22 VARCHAR(100),
  Field23 VARCHAR(100),
  Field24 VARCHAR(100),
  Field25 VARCHAR(100),
  Field26 VARCHAR(100),
  Field27 VARCHAR(100),
  Field28 VARCHAR(100),
  Field29 VARCHAR(100),
  Field30 VARCHAR(100),
  Field32 VARCHAR(100)
);

-- Batch records, numbered by Field1 from 1.
CREATE TABLE table18 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  Field1 INT,
  Field4 VARCHAR(100),
  Field7 VARCHAR(100),
  Field9 VARCHAR(100),
  Field13 VARCHAR(100),
  Field15 VARCHAR(100),
  Field21 VARCHAR(100),
  Field32 VARCHAR(100)
);

USE batching2;
-- Inward entries; Field3 is the status ('deleted' when removed).
CREATE TABLE table7 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  Field1 VARCHAR(100),
  Field2 VARCHAR(100),
  Field3 VARCHAR(100),
  Field4 VARCHAR(100),
  Field5 VARCHAR(100),
  Field6 VARCHAR(100),
  Field7 VARCHAR(100),
  Field8 VARCHAR(100),
  Field9 VARCHAR(100),
  Field10 VARCHAR(100),
  Field11 VARCHAR(100),
  Field12 VARCHAR(100),
  Field13 VARCHAR(100),
  Field14 VARCHAR(100),
  Field15 VARCHAR(100),
  Field16 VARCHAR(100),
  Field17 VARCHAR(100),
  Field18 VARCHAR(100),
  Field19 VARCHAR(100),
  Field20 VARCHAR(100),
  Field21 VARCHAR(100),
  Field22 VARCHAR(100),
  Field23 VARCHAR(100),
  Field24 VARCHAR(100),
  Field33 VARCHAR(100)
);

USE cloud_batch;
-- Batch records.
CREATE TABLE table4 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  IOT_Cus_ID VARCHAR(100),
  Category VARCHAR(100),
  Plant_ID VARCHAR(100),
  Docket_No VARCHAR(100),
  Qty VARCHAR(100),
  Vehicle VARCHAR(100),
  Mix_Design VARCHAR(100),
  Site_Name VARCHAR(100),
  Customer VARCHAR(100),
  Recipe VARCHAR(100),
  Time TIME,
  Date DATE
);

-- Inward and outward entries; local_id is the local table7 or table15 ID.
CREATE TABLE table5 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  status VARCHAR(100),
  customer_vendor VARCHAR(100),
  vehicle_no VARCHAR(100),
  date DATE,
  time TIME,
  local_id INT,
  IOT_Cus_ID VARCHAR(100),
  category VARCHAR(100),
  Plant_ID VARCHAR(100),
  agg1 VARCHAR(100),
  agg2 VARCHAR(100),
  agg3 VARCHAR(100),
  agg4 VARCHAR(100),
  agg5 VARCHAR(100),
  agg6 VARCHAR(100),
  cem1 VARCHAR(100),
  cem2 VARCHAR(100),
  cem3 VARCHAR(100),
  cem4 VARCHAR(100),
  cem5 VARCHAR(100),
  cem6 VARCHAR(100),
  wat1 VARCHAR(100),
  wat2 VARCHAR(100),
  wat3 VARCHAR(100),
  admix1 VARCHAR(100),
  admix2 VARCHAR(100),
  admix3 VARCHAR(100),
  ice1 VARCHAR(100),
  ice2 VARCHAR(100),
  ice3 VARCHAR(100)
);

-- Plant configuration, one row per customer and plant.
CREATE TABLE table6 (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  IOT_Cus_ID VARCHAR(100),
  Plant_ID VARCHAR(100),
  agg_count VARCHAR(100),
  cem_count VARCHAR(100),
  wat_count VARCHAR(100),
  admix_count VARCHAR(100),
  ice_count VARCHAR(100),
  plant_name VARCHAR(100),
  plant_address VARCHAR(100),
  plant_number VARCHAR(100),
  agg1 VARCHAR(100),
  agg2 VARCHAR(100),
  agg3 VARCHAR(100),
  agg4 VARCHAR(100),
  agg5 VARCHAR(100),
  agg6 VARCHAR(100),
  cem1 VARCHAR(100),
  cem2 VARCHAR(100),
  cem3 VARCHAR(100),
  cem4 VARCHAR(100),
  cem5 VARCHAR(100),
  cem6 VARCHAR(100),
  wat1 VARCHAR(100),
  wat2 VARCHAR(100),
  wat3 VARCHAR(100),
  admix1 VARCHAR(100),
  admix2 VARCHAR(100),
  admix3 VARCHAR(100),
  ice1 VARCHAR(100),
  ice2 VARCHAR(100),
  ice3 VARCHAR(100)
);

CREATE USER 'Admin'@'%' IDENTIFIED BY '<password>';
GRANT ALL ON batching.* TO 'Admin'@'%';
GRANT ALL ON batching2.* TO 'Admin'@'%';
CREATE USER 'batch_admin'@'%' IDENTIFIED BY '<password>';
GRANT ALL ON cloud_batch.* TO 'batch_admin'@'%';
