-- Tables du module Entrepôt (base SQL Server de l'application hôte).
-- Le secteur 1 est le secteur par défaut du dépôt ; il est créé ici pour le dépôt d'id 1.

CREATE TABLE [dbo].[SecteurEntrepot](
	[Id] int IDENTITY(1,1) NOT NULL,
	[Code] nvarchar(10) NOT NULL,
	[Nom] nvarchar(50) NOT NULL,
	[IdDepot] int NOT NULL,
	CONSTRAINT [PK_SecteurEntrepot] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [dbo].[AlleeEntrepot](
	[Id] int IDENTITY(1,1) NOT NULL,
	[Code] nvarchar(5) NOT NULL,
	[IdSecteur] int NOT NULL,
	CONSTRAINT [PK_AlleeEntrepot] PRIMARY KEY ([Id]),
	CONSTRAINT [FK_AlleeEntrepot_SecteurEntrepot] FOREIGN KEY ([IdSecteur]) REFERENCES [dbo].[SecteurEntrepot] ([Id]) ON DELETE CASCADE
)
GO

CREATE TABLE [dbo].[RangeeEntrepot](
	[Id] int IDENTITY(1,1) NOT NULL,
	[Code] nvarchar(5) NOT NULL,
	[IdAllee] int NOT NULL,
	CONSTRAINT [PK_RangeeEntrepot] PRIMARY KEY ([Id]),
	CONSTRAINT [FK_RangeeEntrepot_AlleeEntrepot] FOREIGN KEY ([IdAllee]) REFERENCES [dbo].[AlleeEntrepot] ([Id]) ON DELETE CASCADE
)
GO

CREATE TABLE [dbo].[EtagereEntrepot](
	[Id] int IDENTITY(1,1) NOT NULL,
	[Code] nvarchar(20) NOT NULL,
	[EAN] nvarchar(20) NULL,
	[Picking] bit NOT NULL,
	[IdRangee] int NOT NULL,
	CONSTRAINT [PK_EtagereEntrepot] PRIMARY KEY ([Id]),
	CONSTRAINT [FK_EtagereEntrepot_RangeeEntrepot] FOREIGN KEY ([IdRangee]) REFERENCES [dbo].[RangeeEntrepot] ([Id]) ON DELETE CASCADE
)
GO

CREATE TABLE [dbo].[RangementEntrepot](
	[id] int IDENTITY(1,1) NOT NULL,
	[idEtag] int NOT NULL,
	[idArt] bigint NOT NULL,
	[qtt] decimal(18, 3) NOT NULL,
	[lastChange] datetime NOT NULL,
	CONSTRAINT [PK_RangementEntrepot] PRIMARY KEY ([id]),
	CONSTRAINT [FK_RangementEntrepot_EtagereEntrepot] FOREIGN KEY ([idEtag]) REFERENCES [dbo].[EtagereEntrepot] ([Id]) ON DELETE CASCADE
)
GO

CREATE TABLE [dbo].[MouvementEntrepot](
	[Id] int IDENTITY(1,1) NOT NULL,
	[Nom] nvarchar(250) NOT NULL,
	[TypeMouvement] tinyint NOT NULL,
	[DateCreation] datetime NOT NULL,
	[Termine] bit NOT NULL,
	[DateTermine] datetime NULL,
	[IsGroupement] bit NOT NULL,
	[IdMouvementParent] int NOT NULL DEFAULT 0,
	CONSTRAINT [PK_MouvementEntrepot] PRIMARY KEY ([Id])
)
GO

CREATE TABLE [dbo].[MouvementEntrepotItem](
	[id] int IDENTITY(1,1) NOT NULL,
	[idMouvement] int NOT NULL,
	[idArt] bigint NOT NULL,
	[idEtagere] int NOT NULL,
	[idStockage] int NULL,
	[qtt] decimal(18, 3) NOT NULL,
	[idMouvementOrig] int NULL,
	CONSTRAINT [PK_MouvementEntrepotItem] PRIMARY KEY ([id]),
	CONSTRAINT [FK_MouvementEntrepotItem_MouvementEntrepot] FOREIGN KEY ([idMouvement]) REFERENCES [dbo].[MouvementEntrepot] ([Id]),
	CONSTRAINT [FK_MouvementEntrepotItem_EtagereEntrepot] FOREIGN KEY ([idEtagere]) REFERENCES [dbo].[EtagereEntrepot] ([Id]),
	CONSTRAINT [FK_MouvementEntrepotItem_EtagereStockage] FOREIGN KEY ([idStockage]) REFERENCES [dbo].[EtagereEntrepot] ([Id])
)
GO

CREATE TABLE [dbo].[AccesMobile](
	[Id] int IDENTITY(1,1) NOT NULL,
	[NomDevice] nvarchar(50) NOT NULL,
	[IMEI] nvarchar(20) NOT NULL,
	[Status] int NOT NULL,
	[DateOperation] datetime NOT NULL,
	[isBeta] bit NOT NULL,
	CONSTRAINT [PK_AccesMobile] PRIMARY KEY ([Id])
)
GO

INSERT INTO [dbo].[SecteurEntrepot] ([Code], [Nom], [IdDepot]) VALUES ('1', 'Secteur par défaut', 1)
GO
