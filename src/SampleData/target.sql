-- Sample target database, .\SampleData\target.mdb: rows 1 and 4 as in the source, 2 and 3
-- changed, 5 only here, 6 missing.
CREATE TABLE Customer (
  ID INTEGER PRIMARY KEY,
  Name VARCHAR(50),
  City VARCHAR(50),
  Balance DOUBLE,
  JoinDate DATETIME
);
INSERT INTO Customer VALUES (1, '张三', '北京', 1200.5, '2024-01-15 00:00:00');
INSERT INTO Customer VALUES (2, '李四', '南京', 300, '2024-02-20 00:00:00');
INSERT INTO Customer VALUES (3, '王五', '广州', 50, '2024-03-05 00:00:00');
INSERT INTO Customer VALUES (4, '赵六', '深圳', 0, '2024-04-10 00:00:00');
INSERT INTO Customer VALUES (5, '钱七', '成都', 410, '2024-05-12 00:00:00');
