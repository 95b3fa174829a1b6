-- database: pexdm
-- Stands in for the finance ledger tables behind the maker's PSF posting API and the Proactis/Dream
-- lookups (nominal categories, accounts, VAT codes and rates) that the journal sheet checks and posts to.
-- Idempotent: run as often as wanted.

-- Nominal codes. category: which kind of journal row the code makes (column 8 of the journal sheet).
-- account_type: the type of account the nominal takes (2 = refunds and drawings, posts without a flag;
-- 1 = other accounts, flagged for a look). An account fits the nominal when its account_type is the same.
CREATE TABLE IF NOT EXISTS nominal (
    code         varchar(20)  PRIMARY KEY,
    description  varchar(100) NOT NULL,
    category     varchar(10)  NOT NULL CHECK (category IN ('Normal', 'Control', 'VAT')),
    account_type integer      NOT NULL
);

-- Accounts. account_type: as nominal.account_type. ledger: the ledger the account is kept in;
-- 'CRM', 'Bank' and 'Prepayment Control' need no VAT care, 'Purchase' and 'Nominal' are flagged.
CREATE TABLE IF NOT EXISTS account (
    code         varchar(20)  PRIMARY KEY,
    name         varchar(100) NOT NULL,
    account_type integer      NOT NULL,
    ledger       varchar(30)  NOT NULL
);

CREATE TABLE IF NOT EXISTS vat_code (
    code        varchar(10)  PRIMARY KEY,
    description varchar(100) NOT NULL
);

-- A VAT code's rate in percent from effective_from until the next row of the same code.
CREATE TABLE IF NOT EXISTS vat_rate (
    code           varchar(10)   NOT NULL REFERENCES vat_code (code),
    effective_from date          NOT NULL,
    rate           numeric(7, 3) NOT NULL,
    PRIMARY KEY (code, effective_from)
);

CREATE SEQUENCE IF NOT EXISTS journal_document_no_seq START WITH 1001;

CREATE TABLE IF NOT EXISTS journal_header (
    document_no     integer      PRIMARY KEY,
    document_type   varchar(20)  NOT NULL,
    document_date   date         NOT NULL,
    year_code       varchar(10)  NOT NULL,
    period          varchar(10)  NOT NULL,
    currency        varchar(10)  NOT NULL,
    reversed        boolean      NOT NULL,
    regular_payment boolean      NOT NULL,
    posted_by       varchar(100) NOT NULL,
    posted_at       timestamp    NOT NULL DEFAULT now()
);

-- One row per journal sheet row, columns as the sheet's (GetGridData), signs reversed when posted reversed.
CREATE TABLE IF NOT EXISTS journal_line (
    document_no integer        NOT NULL REFERENCES journal_header (document_no),
    line_no     integer        NOT NULL,
    nominal     varchar(20)    NOT NULL,
    account     varchar(20)    NOT NULL,
    description varchar(200)   NOT NULL,
    value       numeric(18, 2) NOT NULL,
    user_value  numeric(18, 2) NOT NULL,
    vat_code    varchar(10)    NOT NULL,
    vat_value   numeric(18, 2) NOT NULL,
    nom_cat     varchar(10)    NOT NULL,
    PRIMARY KEY (document_no, line_no)
);

-- Every logon of this database may read the lookups and post journals (not change or remove them).
GRANT SELECT ON nominal, account, vat_code, vat_rate TO PUBLIC;
GRANT SELECT, INSERT ON journal_header, journal_line TO PUBLIC;
GRANT USAGE ON SEQUENCE journal_document_no_seq TO PUBLIC;

INSERT INTO nominal (code, description, category, account_type) VALUES
    ('4000', 'Sales', 'Normal', 2),
    ('4100', 'Refunds', 'Normal', 2),
    ('6000', 'Rent', 'Normal', 2),
    ('7100', 'Drawings', 'Normal', 2),
    ('5000', 'Purchases', 'Normal', 1),
    ('1100', 'Debtors control', 'Control', 2),
    ('1200', 'Bank current account', 'Control', 2),
    ('2100', 'Creditors control', 'Control', 1),
    ('2200', 'VAT control', 'VAT', 2),
    ('2210', 'VAT on purchases', 'VAT', 2)
ON CONFLICT (code) DO NOTHING;

INSERT INTO account (code, name, account_type, ledger) VALUES
    ('C001', 'Customer One', 2, 'CRM'),
    ('C002', 'Customer Two', 2, 'CRM'),
    ('B001', 'Main bank', 2, 'Bank'),
    ('P001', 'Prepayments', 2, 'Prepayment Control'),
    ('S001', 'Supplier One', 2, 'Purchase'),
    ('N001', 'General ledger', 2, 'Nominal'),
    ('S002', 'Supplier Two', 1, 'Purchase'),
    ('B002', 'Petty cash', 1, 'Bank'),
    ('X001', 'Suspense', 2, 'Suspense')
ON CONFLICT (code) DO NOTHING;

INSERT INTO vat_code (code, description) VALUES
    ('S', 'Standard rate'),
    ('R', 'Reduced rate'),
    ('Z', 'Zero rated'),
    ('E', 'Exempt')
ON CONFLICT (code) DO NOTHING;

INSERT INTO vat_rate (code, effective_from, rate) VALUES
    ('S', '2008-12-01', 15),
    ('S', '2010-01-01', 17.5),
    ('S', '2011-01-04', 20),
    ('R', '1997-09-01', 5),
    ('Z', '1973-04-01', 0),
    ('E', '1973-04-01', 0)
ON CONFLICT (code, effective_from) DO NOTHING;
