CREATE TABLE [DbParams] (
    [DbKey] nvarchar(100) NOT NULL PRIMARY KEY,
    [DbValue] nvarchar(255));
GO
CREATE TABLE [DBInfo] (
    [DbParam] int NOT NULL PRIMARY KEY,
    [DbValue] nvarchar(255),
    [Key] nvarchar(100),
    [Value] int);
GO
INSERT INTO [DBInfo] ([DbParam], [DbValue], [Key], [Value]) VALUES (1, '1', 'DbVer', 1);
GO
CREATE TABLE [TreeInfo] (
    [NodeGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [NodeName] nvarchar(255),
    [NodeStyle] int,
    [NodeObjectGuid] uniqueidentifier,
    [NodeParentGUID] uniqueidentifier,
    [NodeOrder] int,
    [NodeImgKey] nvarchar(255));
GO
CREATE TABLE [ListInfo] (
    [ListGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ListName] nvarchar(255));
GO
CREATE TABLE [ListViewInfo] (
    [ViewGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ListGUID] uniqueidentifier,
    [ViewName] nvarchar(255),
    [ViewFilter] nvarchar(4000),
    [ViewFilterYN] bit,
    [ViewFilterSqlYN] bit,
    [ViewSort] nvarchar(4000),
    [ViewSortYN] bit,
    [ViewSortByUserYN] bit,
    [ViewGroupByColGuid] uniqueidentifier,
    [ViewGroupingYN] bit,
    [ViewSubtotalsYN] bit,
    [ViewTotalsYN] bit,
    [ViewTotalsBelowDetailYN] bit,
    [ViewRowColorByColGuid] uniqueidentifier,
    [ViewRowIconByColGuid] uniqueidentifier,
    [ViewRightPaneYN] bit,
    [ViewRightPaneWidth] int,
    [ViewBottomPaneYN] bit,
    [ViewBottomPaneHeight] int,
    [ViewAllowInPaneEditing] bit);
GO
CREATE TABLE [CatListInfo] (
    [CatListGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [CatListName] nvarchar(255),
    [CatListType] tinyint,
    [CatListStyle] tinyint);
GO
CREATE TABLE [CategoriesAndChecklists] (
    [CatItemGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [CatListGUID] uniqueidentifier,
    [CatItemName] nvarchar(255),
    [CatItemOrder] int,
    [CatItemColor] int,
    [CatItemImgKey] nvarchar(255),
    [CatItemIsDefault] bit);
GO
CREATE TABLE [ColInfo] (
    [ColGuid] uniqueidentifier NOT NULL PRIMARY KEY,
    [ColListGuid] uniqueidentifier,
    [ColName] nvarchar(255),
    [ColType] int,
    [ColOrder] int,
    [ColHint] nvarchar(4000),
    [ColFormat] nvarchar(255),
    [ColDateTimeFormat] nvarchar(100),
    [ColThousandsSep] nvarchar(5),
    [ColDecimalPlaces] tinyint,
    [ColCurrency] nvarchar(3),
    [ColDefValue] nvarchar(4000),
    [ColMinValue] nvarchar(4000),
    [ColMaxValue] nvarchar(4000),
    [ColFormula] nvarchar(4000),
    [ColValidationStr] nvarchar(4000),
    [ColIdSeed] bigint,
    [ColIdIncrement] bigint,
    [ColIdLastVal] bigint,
    [ColLinkRelation] int,
    [ColAggregateFunction] int,
    [ColLinkedList] uniqueidentifier,
    [ColLinkedColumn] uniqueidentifier,
    [ColParentList] uniqueidentifier,
    [ColCase] int,
    [ColUsedInCalendar] int,
    [ColStyle] int,
    [ColFont] nvarchar(255),
    [ColBackColor] int,
    [ColRequiredYN] bit,
    [ColFieldHiddenYN] bit,
    [ColWordWrapYN] bit,
    [ColFieldNameAboveYN] bit,
    [ColDisplayFieldNameYN] bit,
    [ColAutocompleteYN] bit,
    [ColCheckBoxVisibleWhenOffYN] bit,
    [ColFieldSeparatorYN] bit,
    [ColHiddenYN] bit,
    [ColIsKeyYN] bit,
    [ColShowCalcButtonYN] bit,
    [ColShowOnSnippetYN] bit,
    [ColValueIsUniqueYN] bit,
    [ColUsedForRowColorYN] bit,
    [ColUsedForRowIconYN] bit);
GO
CREATE TABLE [ColViewInfo] (
    [ColGuid] uniqueidentifier NOT NULL,
    [ViewGuid] uniqueidentifier NOT NULL,
    [ListGuid] uniqueidentifier,
    [ColViewOrder] int,
    [ColViewWidth] int,
    [ColViewVisibleYN] bit,
    [ColViewWordWrapYN] bit,
    [ColViewFilterYN] bit,
    [ColViewFilter] nvarchar(4000),
    CONSTRAINT [PK_ColViewInfo] PRIMARY KEY ([ColGuid], [ViewGuid]));
GO
CREATE TABLE [FieldViewInfo] (
    [ColGuid] uniqueidentifier NOT NULL,
    [ViewGuid] uniqueidentifier NOT NULL,
    [ListGuid] uniqueidentifier,
    [FieldViewOnCardGuid] uniqueidentifier,
    [FieldViewOrder] int,
    [FieldViewVisibleYN] bit,
    [FieldViewFlowBreakYN] bit,
    [FieldViewWordWrapYN] bit,
    [FieldViewWidth] int,
    [FieldViewWidthPer] tinyint,
    [FieldViewHeight] int,
    [FieldViewHeightPer] tinyint,
    [FieldViewLinkedListView] uniqueidentifier,
    CONSTRAINT [PK_FieldViewInfo] PRIMARY KEY ([ColGuid], [ViewGuid]));
GO
CREATE TABLE [CardInfo] (
    [CardGUID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ViewGUID] uniqueidentifier,
    [ListGUID] uniqueidentifier,
    [CardName] nvarchar(255),
    [CardOrder] int);
GO
CREATE TABLE [CellLinks] (
    [ColGUID] uniqueidentifier NOT NULL,
    [RowGUID] uniqueidentifier NOT NULL,
    [ListGUID] uniqueidentifier,
    [LinkedColGuid] uniqueidentifier,
    [LinkedRowGuid] uniqueidentifier NOT NULL,
    [LinkedListGuid] uniqueidentifier,
    CONSTRAINT [PK_CellLinks] PRIMARY KEY ([ColGUID], [RowGUID], [LinkedRowGuid]));
GO
CREATE TABLE [Attachments] (
    [AttColGuid] uniqueidentifier NOT NULL,
    [AttRowGuid] uniqueidentifier NOT NULL,
    [AttIndex] int NOT NULL,
    [AttListGuid] uniqueidentifier,
    [AttFileName] nvarchar(255),
    [AttFileExtension] nvarchar(50),
    [AttFileSize] bigint,
    [AttDateCreated] datetime,
    [AttDateModified] datetime,
    [AttThumbIndexBytes] image,
    [AttContentBytes] image,
    CONSTRAINT [PK_Attachments] PRIMARY KEY ([AttColGuid], [AttRowGuid], [AttIndex]));
GO
CREATE TABLE [FormattingInfo] (
    [ViewGuid] uniqueidentifier NOT NULL,
    [FmtOrder] int NOT NULL,
    [ListGuid] uniqueidentifier,
    [FmtName] nvarchar(255),
    [FmtBoldYN] bit,
    [FmtItalicsYN] bit,
    [FmtFontColor] int,
    [FmtRowColor] int,
    [FmtAdvSqlYN] bit,
    [FmtFilterChunks] nvarchar(4000),
    [FmtFilterSql] nvarchar(4000),
    CONSTRAINT [PK_FormattingInfo] PRIMARY KEY ([ViewGuid], [FmtOrder]));
GO
CREATE TABLE [UserAccounts] (
    [UserGuid] uniqueidentifier NOT NULL PRIMARY KEY,
    [UserName] nvarchar(100),
    [UserPassword] nvarchar(100),
    [UserIsAdminYN] bit);
GO
CREATE TABLE [UserPermissions] (
    [UserGuid] uniqueidentifier NOT NULL,
    [ElementGuid] uniqueidentifier NOT NULL,
    [ElementID] int NOT NULL,
    [ReadYN] bit,
    [ChangeYN] bit,
    CONSTRAINT [PK_UserPermissions] PRIMARY KEY ([UserGuid], [ElementGuid], [ElementID]));
GO
CREATE TABLE [UserIcons] (
    [IconKey] nvarchar(255) NOT NULL PRIMARY KEY,
    [IconContent] image);
GO
