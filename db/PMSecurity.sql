-- Schema of the PMSecurity database: users, functional groups and feature keys (the EF model of
-- EVNODOR.Authorizations) and the membership tables aspnet_Users and aspnet_Membership.
-- The code deletes groups, features, modules and users without removing their link rows first, so
-- the link tables carry no foreign keys.

CREATE TABLE dbo.aspnet_Users (
    ApplicationId uniqueidentifier NOT NULL,
    UserId uniqueidentifier NOT NULL,
    UserName nvarchar(256) NOT NULL,
    LoweredUserName nvarchar(256) NOT NULL,
    MobileAlias nvarchar(16) NULL,
    IsAnonymous bit NOT NULL,
    LastActivityDate datetime NOT NULL,
    CONSTRAINT PK_aspnet_Users PRIMARY KEY (UserId))
GO
-- Password as the membership stand-in stores it, with its salt.
CREATE TABLE dbo.aspnet_Membership (
    UserId uniqueidentifier NOT NULL,
    Password nvarchar(128) NOT NULL,
    PasswordSalt nvarchar(128) NOT NULL,
    Email nvarchar(256) NULL,
    IsApproved bit NOT NULL,
    CreateDate datetime NOT NULL,
    CONSTRAINT PK_aspnet_Membership PRIMARY KEY (UserId),
    CONSTRAINT FK_aspnet_Membership_aspnet_Users FOREIGN KEY (UserId) REFERENCES dbo.aspnet_Users (UserId))
GO
CREATE TABLE dbo.users_Data (
    Id int IDENTITY(1,1) NOT NULL,
    RefUserId uniqueidentifier NOT NULL,
    UserName nvarchar(256) NOT NULL,
    Surname nvarchar(100) NOT NULL,
    Name nvarchar(100) NOT NULL,
    DisplayName nvarchar(200) NOT NULL,
    CreateDate datetime NOT NULL,
    Email nvarchar(256) NOT NULL,
    CONSTRAINT PK_users_Data PRIMARY KEY (Id),
    CONSTRAINT FK_users_Data_aspnet_Users FOREIGN KEY (RefUserId) REFERENCES dbo.aspnet_Users (UserId))
GO
CREATE TABLE dbo.GruppiFunzionali (
    Id int IDENTITY(1,1) NOT NULL,
    Descrizione nvarchar(200) NOT NULL,
    CONSTRAINT PK_GruppiFunzionali PRIMARY KEY (Id))
GO
CREATE TABLE dbo.UtentiGruppiFunzionali (
    Id int IDENTITY(1,1) NOT NULL,
    FK_Utente int NOT NULL,
    FK_Gruppo int NOT NULL,
    CONSTRAINT PK_UtentiGruppiFunzionali PRIMARY KEY (Id))
GO
CREATE TABLE dbo.ModuliApplicativi (
    Id int IDENTITY(1,1) NOT NULL,
    Descrizione nvarchar(200) NOT NULL,
    CONSTRAINT PK_ModuliApplicativi PRIMARY KEY (Id))
GO
-- CodiceFeature: a key of FeaturesApplicative, matched exactly (two keys hold an accented letter).
CREATE TABLE dbo.FeatureApplicative (
    Id int IDENTITY(1,1) NOT NULL,
    FK_Modulo int NOT NULL,
    Descrizione nvarchar(200) NOT NULL,
    CodiceFeature nvarchar(200) NOT NULL,
    CONSTRAINT PK_FeatureApplicative PRIMARY KEY (Id))
GO
CREATE TABLE dbo.FunzionalitaGruppiFunzionali (
    Id int IDENTITY(1,1) NOT NULL,
    FK_Funzionalità int NOT NULL,
    FK_Gruppo int NOT NULL,
    CONSTRAINT PK_FunzionalitaGruppiFunzionali PRIMARY KEY (Id))
GO
