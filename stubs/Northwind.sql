-- Stand-in for the Northwind catalog: the Customers table that the program reads, with made-up rows.
CREATE TABLE Customers (CustomerID TEXT PRIMARY KEY, CompanyName TEXT NOT NULL COLLATE NOCASE);
INSERT INTO Customers VALUES
    ('CUST1', 'Harbor Lights Bakery'),
    ('CUST2', 'Zephyr Kites'),
    ('CUST3', 'Alpine Ropes'),
    ('CUST4', 'Millstone Grains'),
    ('CUST5', 'Corvid Books');
