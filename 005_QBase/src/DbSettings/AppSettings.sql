CREATE TABLE [RecentDbFiles] (
    [Path] nvarchar(255) NOT NULL PRIMARY KEY,
    [GUID] uniqueidentifier,
    [Name] nvarchar(255),
    [Created] datetime,
    [Modified] datetime,
    [RecentOrder] int,
    [IsRecent] bit,
    [Pinned] bit,
    [Image] image,
    [Color] int,
    [Status] int);
GO
