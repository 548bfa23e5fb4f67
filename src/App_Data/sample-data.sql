-- Sample data: EXAMPLECORP\admin holds the role of the AD domains screen, EXAMPLECORP\helpdesk none.
-- The domain controller stand-in that start.sh runs accepts EXAMPLECORP\svc-reset only.
INSERT INTO SecurityAdminRoles (UserName, RoleName) VALUES ('EXAMPLECORP\admin', 'PR Active Directory Domains');

INSERT INTO PrivilegedAccounts (Description, UserName, Password) VALUES
    ('Reset Service Account', 'EXAMPLECORP\svc-reset', 'Reset-2026!'),
    ('Event Log Reader', 'EXAMPLECORP\svc-eventlog', 'EventLog-2026!'),
    ('Audit Account', 'EXAMPLECORP\svc-audit', 'Audit-2026!');
