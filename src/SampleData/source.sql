-- Sample source database, .\SampleData\source.mdb.
CREATE TABLE Customer (
  ID INTEGER PRIMARY KEY,
  Name VARCHAR(50),
  City VARCHAR(50),
  Balance DOUBLE,
  JoinDate DATETIME
);
INSERT INTO Customer VALUES (1, '张三', '北京', 1200.5, '2024-01-15 00:00:00');
INSERT INTO Customer VALUES (2, '李四', '上海', 300, '2024-02-20 00:00:00');
INSERT INTO Customer VALUES (3, '王五', '广州', 75.25, '2024-03-05 00:00:00');
INSERT INTO Customer VALUES (4, '赵六', '深圳', 0, '2024-04-10 00:00:00');
INSERT INTO Customer VALUES (6, '孙八', '杭州', 980, '2024-06-01 00:00:00');
