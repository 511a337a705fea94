-- The pubs authors table for the SQL Server stand-in, with made-up authors. The stand-in builds its
-- database from this script each time it starts.
CREATE TABLE authors (
    au_id varchar(11) NOT NULL PRIMARY KEY,
    au_lname varchar(40) NOT NULL,
    au_fname varchar(20) NOT NULL,
    phone varchar(12) NOT NULL,
    address varchar(40),
    city varchar(20),
    state varchar(2),
    zip varchar(5),
    contract bit NOT NULL
);

INSERT INTO authors VALUES ('101-20-3001', 'Marlow', 'Edith', '415 555-0101', '12 Birch Ln.', 'Oakland', 'CA', '94609', 1);
INSERT INTO authors VALUES ('102-30-4002', 'Quill', 'Oscar', '408 555-0102', '88 Harbor St.', 'San Jose', 'CA', '95128', 0);
INSERT INTO authors VALUES ('103-40-5003', 'Ferris', 'Nadia', '503 555-0103', '7 Elm Ct.', 'Portland', 'OR', '97201', 1);
INSERT INTO authors VALUES ('104-50-6004', 'Hollis', 'Ben', '801 555-0104', '401 Canyon Rd.', 'Provo', 'UT', '84601', 1);
INSERT INTO authors VALUES ('105-60-7005', 'Acker', 'June', '615 555-0105', NULL, 'Nashville', 'TN', '37215', 0);
