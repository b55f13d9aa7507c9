-- The internal database, .\DBSync.mdb: tasks, their field maps and the operation log.
-- Times, and the interval as typed, are kept as the text the program writes.
CREATE TABLE TaskList (
  TaskID INTEGER PRIMARY KEY,
  TaskName VARCHAR(255),
  SourceDBType INTEGER,
  SourceDBConnStr TEXT,
  SourceTable VARCHAR(255),
  TargetDBType INTEGER,
  TargetDBConnStr TEXT,
  TargetTable VARCHAR(255),
  SyncStyle INTEGER,
  SyncInsert INTEGER,
  SyncDelete INTEGER,
  SyncUpdate INTEGER,
  SyncRegulation INTEGER,
  SyncInterval TEXT,
  IntervalUnit INTEGER,
  SQLForSourceRange TEXT,
  SQLForTargetRange TEXT,
  SQLForUpdateSource TEXT,
  SQLForUpdateTarget TEXT,
  CreateTime TEXT,
  UpdateTime TEXT
);
CREATE TABLE FieldMap (
  ID INTEGER PRIMARY KEY,
  TaskID INTEGER,
  SourceFieldName VARCHAR(255),
  TargetFieldName VARCHAR(255),
  PrimaryKey INTEGER
);
CREATE TABLE OperateLog (
  TaskID INTEGER,
  Operation INTEGER,
  OperateTime TEXT,
  Description TEXT
);
CREATE TABLE Operation (
  Operation INTEGER PRIMARY KEY,
  Caption VARCHAR(50)
);
INSERT INTO Operation VALUES (1, '新增任务');
INSERT INTO Operation VALUES (2, '修改任务');
INSERT INTO Operation VALUES (3, '删除任务');
INSERT INTO Operation VALUES (4, '开始同步');
INSERT INTO Operation VALUES (5, '用户中止同步');
INSERT INTO Operation VALUES (6, '出错中止同步');
INSERT INTO Operation VALUES (7, '完成同步');
INSERT INTO Operation VALUES (8, '删除日志');
INSERT INTO Operation VALUES (9, '开始比较');
INSERT INTO Operation VALUES (10, '用户中止比较');
INSERT INTO Operation VALUES (11, '出错中止比较');
INSERT INTO Operation VALUES (12, '完成比较');
