-- E_Rechnung_Codes.accdb, the codes database that ships beside the add-in's assembly. The build
-- turns this script into that file with sqlite3 (see ERechnung.vbproj); the OleDb stand-in in
-- stubs/OleDb reads it.

-- UN/ECE Recommendation 20 unit codes offered for the invoice positions (ZugferdUnitCodeRepository).
CREATE TABLE tblZugferdUnitCode (
    ZfUcID INTEGER PRIMARY KEY AUTOINCREMENT,
    ZfUcCode TEXT(3) NOT NULL,
    ZfUcName TEXT(100) NOT NULL,
    ZfUcCreatedAt DATETIME NOT NULL
);

INSERT INTO tblZugferdUnitCode (ZfUcCode, ZfUcName, ZfUcCreatedAt) VALUES
    ('C62', 'Stück', '2024-01-01 00:00:00'),
    ('H87', 'Stück (Teil)', '2024-01-01 00:00:00'),
    ('SET', 'Satz', '2024-01-01 00:00:00'),
    ('PR', 'Paar', '2024-01-01 00:00:00'),
    ('LS', 'Pauschale', '2024-01-01 00:00:00'),
    ('MIN', 'Minute', '2024-01-01 00:00:00'),
    ('HUR', 'Stunde', '2024-01-01 00:00:00'),
    ('DAY', 'Tag', '2024-01-01 00:00:00'),
    ('WEE', 'Woche', '2024-01-01 00:00:00'),
    ('MON', 'Monat', '2024-01-01 00:00:00'),
    ('ANN', 'Jahr', '2024-01-01 00:00:00'),
    ('GRM', 'Gramm', '2024-01-01 00:00:00'),
    ('KGM', 'Kilogramm', '2024-01-01 00:00:00'),
    ('TNE', 'Tonne', '2024-01-01 00:00:00'),
    ('MTR', 'Meter', '2024-01-01 00:00:00'),
    ('KMT', 'Kilometer', '2024-01-01 00:00:00'),
    ('MTK', 'Quadratmeter', '2024-01-01 00:00:00'),
    ('MTQ', 'Kubikmeter', '2024-01-01 00:00:00'),
    ('LTR', 'Liter', '2024-01-01 00:00:00'),
    ('KWH', 'Kilowattstunde', '2024-01-01 00:00:00'),
    ('P1', 'Prozent', '2024-01-01 00:00:00');

-- Namespaces of the CrossIndustryInvoice XML (NamespaceRepositoryAccess). Sequence 0 is the root
-- element's namespace; the mandatory ones are declared on every invoice.
CREATE TABLE tblZugferdNamespace (
    ZfNsID INTEGER PRIMARY KEY AUTOINCREMENT,
    ZfNsPrefix TEXT(10) NOT NULL,
    ZfNsName TEXT(255) NOT NULL,
    ZfNsSequence INTEGER NOT NULL,
    ZfNsMandatory BIT NOT NULL,
    ZfNsCreatedAt DATETIME NOT NULL
);

INSERT INTO tblZugferdNamespace (ZfNsPrefix, ZfNsName, ZfNsSequence, ZfNsMandatory, ZfNsCreatedAt) VALUES
    ('rsm', 'urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100', 0, 1, '2024-01-01 00:00:00'),
    ('qdt', 'urn:un:unece:uncefact:data:standard:QualifiedDataType:100', 1, 1, '2024-01-01 00:00:00'),
    ('ram', 'urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100', 2, 1, '2024-01-01 00:00:00'),
    ('udt', 'urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100', 3, 1, '2024-01-01 00:00:00'),
    ('xs', 'http://www.w3.org/2001/XMLSchema', 4, 0, '2024-01-01 00:00:00');
