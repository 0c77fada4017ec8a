-- The Melrerex database that ChangeAppset writes: the module flags (SaveSelection) and the trial
-- start value computed from DefaultRodkhastFilePath (LoadRecords). PostgreSQL, served through the
-- SQL Server stand-in in stubs/.
CREATE SCHEMA dbo;
SET search_path = dbo;
CREATE TABLE "tblSetting" (
    "SettingName" varchar(50) PRIMARY KEY,
    "SettingValue" integer NOT NULL DEFAULT 0,
    "DefaultRodkhastFilePath" varchar(50)
);
CREATE TABLE "LookupCalendar" (
    "ID" serial PRIMARY KEY,
    "TaggedTag" bytea
);
INSERT INTO "tblSetting" ("SettingName", "SettingValue") VALUES
    ('IncludeData', 0), ('IncludeSchema', 0), ('Option3', 0), ('Option4', 0), ('Option5', 0),
    ('Option6', 0), ('Option7', 0), ('Option8', 0), ('Option9', 0), ('Option10', 0), ('Option11', 0),
    ('Option122', 0), ('DropExisting', 0), ('Option16', 0), ('Option17', 0), ('Option182', 0);
