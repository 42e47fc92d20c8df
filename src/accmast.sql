CREATE TABLE accmast (
    accode varchar(20) NOT NULL PRIMARY KEY,
    Name varchar(100),
    Address1 varchar(100),
    Address2 varchar(100),
    Address3 varchar(100),
    Address4 varchar(100),
    Tam_Name nvarchar(100),
    Tam_Address1 nvarchar(100),
    Tam_Address2 nvarchar(100),
    Tam_Address3 nvarchar(100),
    Tam_Address4 nvarchar(100)
);
