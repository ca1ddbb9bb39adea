-- The Customers table and a few made-up rows. CustomerBLL reads the columns by position,
-- so keep this order. Running this file again recreates the table.
DROP TABLE IF EXISTS Customers;

CREATE TABLE Customers (
    CustomerID   varchar(5)  NOT NULL PRIMARY KEY,
    CompanyName  varchar(40) NOT NULL,
    ContactName  varchar(30) NOT NULL,
    ContactTitle varchar(30) NOT NULL,
    Address      varchar(60) NOT NULL,
    City         varchar(15) NOT NULL,
    Region       varchar(15),
    PostalCode   varchar(10) NOT NULL,
    Country      varchar(15) NOT NULL,
    Phone        varchar(24) NOT NULL,
    Fax          varchar(24)
);

INSERT INTO Customers VALUES
    ('ARAUJ', 'Araujo Tecidos Ltda', 'Helena Araujo', 'Owner', 'Rua das Flores 120', 'Recife', 'PE', '50010-230', 'Brazil', '(81) 3224-1180', '(81) 3224-1181'),
    ('BREMA', 'Bremer Mühle GmbH', 'Jonas Keller', 'Sales Manager', 'Uferweg 7', 'Bremen', NULL, '28195', 'Germany', '0421-556130', '0421-556131'),
    ('LUZES', 'Luzes do Porto', 'Rita Campos', 'Buyer', 'Avenida Boavista 88', 'Porto', NULL, '4100-112', 'Portugal', '22 601 4470', NULL),
    ('O''BRI', 'O''Brien Hardware', 'Sean O''Brien', 'Accountant', '14 Quay Street', 'Galway', 'Connacht', 'H91 C2F5', 'Ireland', '091 562 840', NULL);
