-- Stand-in for the vendor's data service database (SQLite). The columns are those the
-- program's SQL names. A table that the program names two ways (obreren_ and mdp_) is held
-- once; its other name is a view, with triggers for the writes the program makes through it.

CREATE TABLE obreren_product (id INTEGER PRIMARY KEY, product_id TEXT, product_name TEXT,
    version_major INTEGER, version_minor INTEGER, version_revision INTEGER, release_date TEXT,
    release_type TEXT, active TEXT);
CREATE VIEW mdp_product AS SELECT * FROM obreren_product;

CREATE TABLE obreren_site (id INTEGER PRIMARY KEY, site_id TEXT, account_id TEXT, site_name TEXT);
CREATE VIEW mdp_site AS SELECT * FROM obreren_site;

CREATE TABLE mdp_account (account_id TEXT, max_view_count INTEGER);
CREATE TABLE mdp_view (site_id TEXT, view_name TEXT, state TEXT);

CREATE TABLE obreren_user (id INTEGER PRIMARY KEY, site_id TEXT, user_id TEXT, password TEXT,
    first_name TEXT, last_name TEXT, permission_level TEXT);
CREATE VIEW v_mdp_site_user AS
    SELECT u.*, s.site_name, s.account_id FROM obreren_user u JOIN obreren_site s ON s.site_id = u.site_id;

CREATE TABLE obreren_user_message (id INTEGER PRIMARY KEY, site_id TEXT, product_id TEXT DEFAULT '',
    user_id TEXT DEFAULT '', message TEXT, user_lockout TEXT DEFAULT 'N', repeating TEXT DEFAULT 'N',
    active TEXT DEFAULT 'Y');
CREATE VIEW mdp_user_message AS SELECT * FROM obreren_user_message;
CREATE TRIGGER mdp_user_message_update INSTEAD OF UPDATE ON mdp_user_message BEGIN
    UPDATE obreren_user_message SET active = NEW.active WHERE id = OLD.id;
END;

CREATE TABLE obreren_license (id INTEGER PRIMARY KEY, account_id TEXT, product_id TEXT,
    license_id TEXT, computer_id TEXT, product_version TEXT, license_type TEXT, expiration_date TEXT);
CREATE VIEW mdp_license AS SELECT * FROM obreren_license;
CREATE TRIGGER mdp_license_delete INSTEAD OF DELETE ON mdp_license BEGIN
    DELETE FROM obreren_license WHERE id = OLD.id;
END;
-- The licence server's answers: this stand-in never grants a licence, whatever rows are added.
CREATE VIEW v_obreren_license AS
    SELECT s.account_id, s.site_id, NULL AS max_spca_count FROM obreren_site s WHERE 0;
CREATE VIEW v_obreren_license_type AS SELECT * FROM obreren_license WHERE 0;

CREATE TABLE obreren_client_folder (id INTEGER PRIMARY KEY, site_id TEXT, computer_id TEXT,
    security_id TEXT, folder TEXT, folder_type TEXT, client_application TEXT);
CREATE VIEW mdp_client_folder AS SELECT * FROM obreren_client_folder;
CREATE TRIGGER mdp_client_folder_delete INSTEAD OF DELETE ON mdp_client_folder BEGIN
    DELETE FROM obreren_client_folder WHERE id = OLD.id;
END;

CREATE TABLE obreren_document (id INTEGER PRIMARY KEY, site_id TEXT, category_name TEXT,
    file_name TEXT, display TEXT DEFAULT 'Y', active TEXT DEFAULT 'Y', ready_to_delete TEXT DEFAULT 'N');
CREATE VIEW mdp_document AS SELECT * FROM obreren_document;
CREATE TRIGGER mdp_document_update INSTEAD OF UPDATE ON mdp_document BEGIN
    UPDATE obreren_document SET display = NEW.display, active = NEW.active,
        ready_to_delete = NEW.ready_to_delete WHERE id = OLD.id;
END;

CREATE TABLE obreren_ftp (id INTEGER PRIMARY KEY, site_id TEXT, account_type TEXT, box_password TEXT,
    box_login TEXT, box_api_key TEXT, box_authorization_ticket TEXT, date_created TEXT, active TEXT);

-- Seed: one site, its account, an administrator and the program's product row.
INSERT INTO obreren_site (site_id, account_id, site_name) VALUES ('100200300', '500600700', 'Example Site');
INSERT INTO mdp_account (account_id, max_view_count) VALUES ('500600700', 10);
INSERT INTO obreren_user (site_id, user_id, password, first_name, last_name, permission_level)
    VALUES ('100200300', 'admin@example.com', 'secret1', 'Ada', 'Admin', 'Administrator');
INSERT INTO obreren_product (product_id, product_name, version_major, version_minor, version_revision,
    release_date, release_type, active) VALUES ('SPCA', 'SharePoint Collector Admin', 1, 0, 0, '2026-01-01', 'RELEASE', 'Y');
