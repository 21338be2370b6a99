-- Stand-in : tables de la base de l'application hôte que le module Entrepôt lit (bons de livraison/retour, leurs lignes et colis, fournisseurs/magasins, articles).
-- La ligne 1 de FournMag est le dépôt central (paramètre IdDepot = 1).

CREATE TABLE [dbo].[FournMag](
	[id] int NOT NULL,
	[raison_sociale] nvarchar(100) NOT NULL,
	CONSTRAINT [PK_FournMag] PRIMARY KEY ([id])
)
GO

CREATE TABLE [dbo].[Articles](
	[id] bigint NOT NULL,
	[code] nvarchar(20) NOT NULL,
	[ean] nvarchar(20) NULL,
	[designation] nvarchar(100) NOT NULL,
	[modele] nvarchar(50) NULL,
	[fournisseur] nvarchar(100) NULL,
	[categorie] nvarchar(50) NULL,
	[sous_categorie] nvarchar(50) NULL,
	CONSTRAINT [PK_Articles] PRIMARY KEY ([id])
)
GO

CREATE TABLE [dbo].[LivraisonRetour](
	[id] int IDENTITY(1,1) NOT NULL,
	[numero] int NOT NULL,
	[type] int NOT NULL,
	[idMag] int NOT NULL,
	[idFourn] int NOT NULL,
	[pointe] int NULL,
	[idMouvementEntrepot] int NULL,
	CONSTRAINT [PK_LivraisonRetour] PRIMARY KEY ([id])
)
GO

CREATE TABLE [dbo].[LigneLivr](
	[id] int IDENTITY(1,1) NOT NULL,
	[idBon] int NOT NULL,
	[idArt] bigint NOT NULL,
	[quantite] decimal(18, 3) NOT NULL,
	CONSTRAINT [PK_LigneLivr] PRIMARY KEY ([id]),
	CONSTRAINT [FK_LigneLivr_LivraisonRetour] FOREIGN KEY ([idBon]) REFERENCES [dbo].[LivraisonRetour] ([id])
)
GO

CREATE TABLE [dbo].[LigneLivrColis](
	[id] int IDENTITY(1,1) NOT NULL,
	[idBon] int NOT NULL,
	[idColis] bigint NOT NULL,
	[quantite] int NOT NULL,
	CONSTRAINT [PK_LigneLivrColis] PRIMARY KEY ([id]),
	CONSTRAINT [FK_LigneLivrColis_LivraisonRetour] FOREIGN KEY ([idBon]) REFERENCES [dbo].[LivraisonRetour] ([id])
)
GO

INSERT INTO [dbo].[FournMag] ([id], [raison_sociale]) VALUES (1, 'Dépôt central')
GO
