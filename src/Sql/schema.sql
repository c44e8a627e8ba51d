-- Laundry outlet mapping: the hospitals, their departments and outlets, and which of them each
-- hospital's laundry outlet serves.

CREATE TABLE hospital (
    mh_code       varchar(10)  PRIMARY KEY,
    hospital_name varchar(100) NOT NULL
);

CREATE TABLE department (
    dp_code varchar(10)  PRIMARY KEY,
    mh_code varchar(10)  NOT NULL REFERENCES hospital,
    dp_name varchar(100) NOT NULL
);

-- ou_type: N nursing station, T theatre, O and C other outlets, U laundry outlet.
CREATE TABLE outlet (
    ou_code  varchar(10)  PRIMARY KEY,
    mh_code  varchar(10)  NOT NULL REFERENCES hospital,
    ouc_desc varchar(100) NOT NULL,
    ou_type  char(1)      NOT NULL CHECK (ou_type IN ('N', 'T', 'O', 'C', 'U'))
);

-- The laundry outlet stored for the hospital by the last save; none before the first.
ALTER TABLE hospital ADD COLUMN ll_ou_code varchar(10) REFERENCES outlet;

-- One row a mapped entry: a department (doc_type D, dp_code) or an outlet (ou_code).
CREATE TABLE laundry_outlet_mapping (
    mapping_id serial      PRIMARY KEY,
    mh_code    varchar(10) NOT NULL REFERENCES hospital,
    doc_type   char(1)     NOT NULL CHECK (doc_type IN ('D', 'N', 'T', 'O', 'C')),
    dp_code    varchar(10) REFERENCES department,
    ou_code    varchar(10) REFERENCES outlet,
    CHECK ((doc_type = 'D') = (dp_code IS NOT NULL) AND (doc_type = 'D') = (ou_code IS NULL))
);
