-- Tables of the AD domains screen (PostgreSQL).
CREATE TABLE PrivilegedAccounts (
    PrivilegedAccountID serial PRIMARY KEY,
    Description varchar(255) NOT NULL,
    UserName varchar(255) NOT NULL,
    Password varchar(255) NOT NULL
);

CREATE TABLE SecurityAdminRoles (
    UserName varchar(255) NOT NULL,
    RoleName varchar(100) NOT NULL,
    PRIMARY KEY (UserName, RoleName)
);

CREATE TABLE ADDomains (
    ADDomainID serial PRIMARY KEY,
    NetBIOSName varchar(50) NOT NULL,
    LDAPQueryString varchar(100) NOT NULL,
    FQDN varchar(100) NOT NULL,
    PrivilegedAccountID integer REFERENCES PrivilegedAccounts,
    DomainControllers text,
    EventLogPrivilegedAccountID integer REFERENCES PrivilegedAccounts,
    DomainControllerFQDN varchar(100),
    DomainLabel varchar(50)
);
