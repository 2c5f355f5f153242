-- Stand-in for the host program's own tables: the page's modules, their settings and the portal's files.
CREATE TABLE IF NOT EXISTS Modules (ModuleID serial PRIMARY KEY, PortalID int NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS ModuleSettings (ModuleID int NOT NULL, SettingName text NOT NULL, SettingValue text NOT NULL,
    PRIMARY KEY (ModuleID, SettingName));
CREATE TABLE IF NOT EXISTS Files (FileID serial PRIMARY KEY, PortalID int NOT NULL, Folder text NOT NULL, FileName text NOT NULL);

INSERT INTO Modules (PortalID) SELECT 0 WHERE NOT EXISTS (SELECT 1 FROM Modules);

CREATE OR REPLACE FUNCTION GetModules() RETURNS TABLE (ModuleID int, PortalID int) AS $$
    SELECT m.ModuleID, m.PortalID FROM Modules m ORDER BY m.ModuleID;
$$ LANGUAGE sql;

CREATE OR REPLACE FUNCTION UpdateModuleSetting(p_ModuleID int, p_SettingName text, p_SettingValue text) RETURNS void AS $$
    INSERT INTO ModuleSettings (ModuleID, SettingName, SettingValue) VALUES (p_ModuleID, p_SettingName, COALESCE(p_SettingValue, ''))
    ON CONFLICT (ModuleID, SettingName) DO UPDATE SET SettingValue = EXCLUDED.SettingValue;
$$ LANGUAGE sql;

CREATE OR REPLACE FUNCTION GetModuleSettings(p_ModuleID int) RETURNS TABLE (SettingName text, SettingValue text) AS $$
    SELECT s.SettingName, s.SettingValue FROM ModuleSettings s WHERE s.ModuleID = p_ModuleID;
$$ LANGUAGE sql;

CREATE OR REPLACE FUNCTION GetFileById(p_FileID int, p_PortalID int) RETURNS TABLE (Folder text, FileName text) AS $$
    SELECT f.Folder, f.FileName FROM Files f WHERE f.FileID = p_FileID AND f.PortalID = p_PortalID;
$$ LANGUAGE sql;
