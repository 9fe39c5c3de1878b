-- Master database: the VAT groups that the stock transfer maps each card's VAT rate to.
CREATE TABLE KDVKISIM (KDVKISNO INT PRIMARY KEY, KDVKISORAN DECIMAL(5, 2));
