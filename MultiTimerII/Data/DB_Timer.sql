-- Schema of the timer database Data/DB_Timer.sdf, with SQL Server Compact's column types. The Linux
-- build makes the empty file from it with sqlite3 (the SqlServerCe stand-in reads it through SQLite):
-- bit columns hold 'True'/'False' and datetime columns the date text the programs write.
CREATE TABLE Main (
    ID nvarchar(3) NOT NULL PRIMARY KEY,
    IsUse bit,
    Name nvarchar(50) COLLATE NOCASE,
    Unit int,
    TimerValue money,
    StartTime datetime,
    processid int,
    xlocation int,
    ylocation int
);
CREATE TABLE Media (
    ID nvarchar(3) NOT NULL PRIMARY KEY,
    mediapath nvarchar(255),
    isautorepeat bit,
    volume int,
    issystemsound bit,
    isuse bit
);
-- The first column holds the database version that a restore compares between two files.
CREATE TABLE System (
    Version nvarchar(10) NOT NULL
);
INSERT INTO System (Version) VALUES ('1.0');
